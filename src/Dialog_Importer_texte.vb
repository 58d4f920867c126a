''' <summary>
''' Options for importing drawing texts into the cable book. The caller fills
''' CheckedListBox_liste_cable with the drawing's layers before showing the dialog, and
''' Class_Outils_Carnet_Cables reads the choices afterwards: the checked layers, the text filter
''' (TextBox1), the duplicate options and the split option (CheckBox1).
''' </summary>
Public Class Dialog_Importer_texte

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
