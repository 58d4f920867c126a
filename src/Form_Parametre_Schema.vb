' Lets the user fill and maintain settings grids on this schema form. The import routine has the
' user pick a DWG file and reads it into a temporary Teigha database. It then asks in a dialog
' which block to use and passes the grid, database and block name to the cable-notebook tool,
' which imports the attributes. The database is disposed afterwards. The title-block grid can be
' saved under a fixed title, and its rows can be removed after confirmation.
Imports Microsoft.Office.Interop
Imports TD = Teigha.DatabaseServices
Imports TG = Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Partial Public Class Form_Parametre_Schema
    Inherits System.Windows.Forms.Form

    Private Sub Immporter_Attributs(ByRef My_Datagridview As DataGridView)
        If OpenFileDialog_DWG.ShowDialog = Windows.Forms.DialogResult.OK Then


            Dim My_new_db As Teigha.DatabaseServices.Database

            ' The arguments False, False build an empty database that is not tied to a document,
            ' so ReadDwgFile can fill it.
            My_new_db = New Teigha.DatabaseServices.Database(False, False)
            Try
                ' This share mode leaves the file open to other programs. If reading throws, the
                ' Finally block still disposes the database.
                My_new_db.ReadDwgFile(OpenFileDialog_DWG.FileName, Teigha.DatabaseServices.FileOpenMode.OpenForReadAndAllShare, False, Nothing)

                Using My_Form_list_bloc As Dialog_Liste_bloc = New Dialog_Liste_bloc()
                    My_Form_list_bloc.Load_DB(My_new_db)

                    ' The import runs only when the dialog returns OK, and the block name comes
                    ' from the text of the dialog's ComboBox1.
                    If My_Form_list_bloc.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Using My_Outil_Carnet_Cables = New Class_Outils_Carnet_Cables()
                            My_Outil_Carnet_Cables.Importer_attribut_bloc_Datagriview_Liste_variable(My_Datagridview, My_new_db, My_Form_list_bloc.ComboBox1.Text, 1, 0, 2)
                        End Using
                    End If
                End Using
            Finally
                ' libération
                My_new_db.Dispose()
            End Try
        End If

    End Sub

    Private Sub Button_Save_datagridview_cartouche_Click(sender As Object, e As EventArgs) Handles Button_Save_datagridview_cartouche.Click
        Dim Myfichier_INI = New Class_Fichier_Ini()
        Dim Titre As String

        Titre = "SHEMA-ELEC-CARTOUCHE"

        Myfichier_INI.Function_Save_DATAGRDIVEIW_Fichier_INI_XML(Titre, DataGridView_Cartouche)

    End Sub


    Private Sub SupprimerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerToolStripMenuItem.Click
        If DataGridView_Cartouche.SelectedCells.Count > 0 Then

            Dim MyValue = MsgBox(My.Resources.Resources.Etes_vous_sûr_de_vouloir_suppr0 & vbCrLf & DataGridView_Cartouche.SelectedCells(0).Value, MsgBoxStyle.OkCancel, "Suppresion ligne")

            If MyValue = MsgBoxResult.Ok Then
                ' Only the row of the first selected cell is removed, even when the selection
                ' spans several rows.
                DataGridView_Cartouche.Rows.RemoveAt(DataGridView_Cartouche.SelectedCells(0).RowIndex)

            End If

        End If
    End Sub

End Class
