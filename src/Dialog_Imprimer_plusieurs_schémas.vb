Option Compare Text
Imports System.IO

''' <summary>
''' Lists the folio drawings to update and print one after another, with the options the caller
''' (Form_Schema_Elec.Imprimer_plusieurs_plans) applies to each of them. Column_LIEN holds each
''' drawing's full path. Files are added with the Ajouter button.
''' </summary>
Public Class Dialog_Imprimer_plusieurs_schémas

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one row per drawing. Only .dwg files are taken (any case, under Option Compare Text),
    ''' and a drawing already in the list is not added twice.
    ''' </summary>
    Public Sub Ajouter_fichier(ByVal Str_path As String)
        If Path.GetExtension(Str_path) <> ".dwg" Then Exit Sub

        For Int_ligne As Integer = 0 To DataGridView_Liste.Rows.Count - 1
            If CStr(DataGridView_Liste.Item("Column_LIEN", Int_ligne).Value) = Str_path Then Exit Sub
        Next

        Dim Int_NEW As Integer = DataGridView_Liste.Rows.Add()
        DataGridView_Liste.Item("Column_LIEN", Int_NEW).Value = Str_path
    End Sub

    Private Sub Button_Ajouter_Click(sender As Object, e As EventArgs) Handles Button_Ajouter.Click
        If OpenFileDialog_DWG.ShowDialog <> DialogResult.OK Then Exit Sub
        ' Multiselect is on, so every chosen file is added.
        For Each Str_fichier As String In OpenFileDialog_DWG.FileNames
            Ajouter_fichier(Str_fichier)
        Next
    End Sub

End Class
