''' <summary>
''' Find and replace in the departures grid of Form_AUTO. The caller does the replacing after OK,
''' in the selected cells when RadioButton_cellule_select is checked, otherwise in the whole grid.
''' </summary>
Public Class Dialog_recherch_remplace

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
