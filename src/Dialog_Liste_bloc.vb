Option Compare Text
Imports Teigha.DatabaseServices

''' <summary>
''' Lets the user pick one block definition of a drawing. The caller reads the drawing, passes
''' its database to Load_DB before ShowDialog, and after OK takes the name from ComboBox1.Text.
''' </summary>
Public Class Dialog_Liste_bloc

    ''' <summary>
    ''' Lists the drawing's block definitions through Liste_Blocks_BD_dans_ComboBox, which leaves
    ''' out anonymous and layout blocks ("*"), external references and their blocks ("|") and
    ''' definitions without geometry. The first name is preselected so that OK returns a usable
    ''' name; with no block the text stays "".
    ''' </summary>
    Public Sub Load_DB(ByVal db As Database)
        Using My_Outils_Carnet_Cables As New Class_Outils_Carnet_Cables
            My_Outils_Carnet_Cables.Liste_Blocks_BD_dans_ComboBox(ComboBox1, db)
        End Using

        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
