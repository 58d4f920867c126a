' Edits company details, a logo path and a grid of cable-book variables, all stored through
' Class_Fichier_Ini under the "SOCIETE" and "CARNET-CABLES-MYBLOC" sections. On load it shows the
' logo and fills the text boxes and the grid from those entries. Button_Save writes only the
' company text fields, while the grid is written by Button_Save_datagridview_variable, which then
' closes the form. Logo actions write the path first and then call Afficher_Logo to reload it. The
' grid can also be filled from block attributes of a drawing read through Teigha.
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode
Imports System.Windows.Forms.DataGridViewAutoSizeColumnMode

Public Class Form_Parametre_Carnet_cables

    '     ***************************
    '     *** PARAMETRE COMMUN DRANERO ***
    '     ***************************

    '   ------------------------------
    '   --- A remplir par chaque DRANERO - a laisser vide si non utilisé par la dranero---
    '   ------------------------------
    Private Sub Button_ouvrir_Click(sender As Object, e As EventArgs) Handles Button_ouvrir.Click

        Dim resultat = OpenFileDialog_JPG.ShowDialog()
        If resultat <> DialogResult.OK Then
            Exit Sub
        End If

        Dim Data_Ini_data As New Class_Fichier_Ini
        ' The path is stored before anyone checks that it loads as an image; if it fails,
        ' Afficher_Logo falls back through Effacer_Logo.
        Data_Ini_data.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", OpenFileDialog_JPG.FileName)

        Afficher_Logo()

    End Sub

    Private Sub Button_supprimer_Click(sender As Object, e As EventArgs) Handles Button_supprimer.Click

        ' The comparisons run left to right as (answer <> Ok) = True, so any answer other than OK
        ' leaves the logo untouched.
        If MsgBox(My.Resources.Etes_vous_sur_de_vouloir_suppr, MsgBoxStyle.OkCancel, "Effacer Logo") <> MsgBoxResult.Ok = True Then
            Exit Sub
        End If
        ' Effacer_Logo only rewrites the stored path, so Afficher_Logo must follow to update the
        ' picture box and the path text box.
        Effacer_Logo()
        Afficher_Logo()

    End Sub

    Private Sub Button_Save_Click(sender As Object, e As EventArgs) Handles Button_Save.Click

        Dim Data_Ini_data As New Class_Fichier_Ini
        Data_Ini_data.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM", TextBox_Nom_Société.Text)
        Data_Ini_data.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE", TextBox_Adresse.Text)
        Data_Ini_data.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE", TextBox_Ville.Text)
        Data_Ini_data.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT", TextBox_Contact.Text)
        MsgBox(My.Resources.Enregistrement_réussi, MsgBoxStyle.Information, "DRANERO BrasaNix")

    End Sub

    Private Sub Effacer_Logo()

        Dim Data_Ini_data As New Class_Fichier_Ini
        Dim Outils_Prog As New Class_Logiciel_DRANERO_Brasanix
        ' Erasing does not empty the key; it points it at the path returned by
        ' Path_Logo_Modele_DRANERO.
        Data_Ini_data.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", Outils_Prog.Path_Logo_Modele_DRANERO())

    End Sub

    Private Sub Afficher_Logo()

        Dim Data_Ini_data As New Class_Fichier_Ini
        Try
            ' The old image is kept so it can be disposed only after the new one is assigned.
            ' Image.FromFile keeps its file locked until the image is disposed.
            Dim Ancien_Logo As Image = PictureBox_Logo.Image
            PictureBox_Logo.Image = Image.FromFile(Data_Ini_data.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO"))
            If Ancien_Logo IsNot Nothing Then Ancien_Logo.Dispose()
        Catch ex As System.Exception
            ' On a missing or unreadable file, the key is reset to the model logo path and the
            ' picture box keeps its previous image.
            Effacer_Logo()
        End Try

        ' The key is read again after the Try, so after a failure the text box shows the reset
        ' path rather than the one that failed.
        TextBox_Path_Logo.Text = Data_Ini_data.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO")

    End Sub

    Private Sub Form_Parametre_Carnet_cables_Load(sender As Object, e As EventArgs) Handles Me.Load

        '   --------------------------------------------------
        '   --- Chargement des valeur et mise en tableaux affichés  ---
        '   --------------------------------------------------

        '   A copier /coller /adapter sur les Dranero
        '   ---------------------------------------------------------------
        '   --- Debut de Code à Copier dans les plugin pour affichage ---
        '   ---------------------------------------------------------------

        '   Chargement du logo
        Afficher_Logo()

        '   Chargement des info de la société
        Dim Data_Ini_data As New Class_Fichier_Ini
        TextBox_Nom_Société.Text = Data_Ini_data.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        TextBox_Adresse.Text = Data_Ini_data.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        TextBox_Ville.Text = Data_Ini_data.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        TextBox_Contact.Text = Data_Ini_data.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")

        '   chargement des variables
        Dim Class_DGV_Params = New Class_Fichier_Ini
        ' The grid rows come from the "CARNET-CABLES-MYBLOC" section, which is the same section
        ' the save buttons write.
        Class_DGV_Params.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("CARNET-CABLES-MYBLOC", DataGridView_Liste_variable)

        '   ----------------------------------------------
        '   --- Fin de Code à Copier dans les plugin A  ---
        '   ----------------------------------------------

    End Sub

    Private Sub Button_Annuler_Click(sender As Object, e As EventArgs) Handles Button_Annuler.Click
        Me.Close()
    End Sub

    Private Sub Button_Importer_mes_blocs_Click(sender As Object, e As EventArgs) Handles Button_Importer_mes_blocs.Click

        Dim resultat = OpenFileDialog_DWG.ShowDialog()
        If resultat <> DialogResult.OK Then
            Exit Sub
        End If

        ' A database built with these arguments starts empty and is not tied to an open document;
        ' ReadDwgFile then fills it from the chosen file.
        Dim Db1 As Database = New Database(False, False)
        Try
            Db1.ReadDwgFile(OpenFileDialog_DWG.FileName, FileOpenMode.OpenForReadAndAllShare, False, Nothing)

            Using dial As New Dialog_Liste_bloc
                dial.Load_DB(Db1)
                If dial.ShowDialog() = DialogResult.OK Then
                    Using Data As New Class_Outils_Carnet_Cables
                        ' The block name is the text the user left in the dialog's ComboBox1. The
                        ' database stays open until the Finally block, so the import must finish
                        ' inside this Using.
                        Data.Importer_attribut_bloc_Datagriview_Liste_variable(DataGridView_Liste_variable, Db1, dial.ComboBox1.Text, 1, 0, 2)
                    End Using
                End If
            End Using

        Finally
            ' Runs even when reading the file throws or the dialog is cancelled, so the drawing is
            ' always released.
            Db1.Dispose()
        End Try

    End Sub

    Private Sub SupprimerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerToolStripMenuItem.Click

        ' Only the first selected cell is used, for both the message and the row that is removed.
        If DataGridView_Liste_variable.SelectedCells.Count <= 0 Then
            Exit Sub
        End If

        Dim resultat = MsgBox(My.Resources.Etes_vous_sûr_de_vouloir_suppr0 + vbNewLine & DataGridView_Liste_variable.SelectedCells(0).Value, MsgBoxStyle.OkCancel, "Suppresion ligne")
        If resultat = MsgBoxResult.Ok Then
            ' The row is removed only from the grid; the stored section changes only when a save
            ' button writes the grid.
            DataGridView_Liste_variable.Rows.RemoveAt(DataGridView_Liste_variable.SelectedCells(0).RowIndex)
        End If

    End Sub

    Private Sub Button_Save_datagridview_variable_Click(sender As Object, e As EventArgs) Handles Button_Save_datagridview_variable.Click

        Dim Class_DGV_Params = New Class_Fichier_Ini
        Class_DGV_Params.Function_Save_DATAGRDIVEIW_Fichier_INI_XML("CARNET-CABLES-MYBLOC", DataGridView_Liste_variable)
        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form_Parametre_Carnet_cables_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Shown on every close, including the cancel buttons, whether or not anything was saved.
        MsgBox(My.Resources.Modification_prise_en_charge_à, MsgBoxStyle.Information, "DRANERO-BrasaNix")
    End Sub

    Private Sub Button_save_data_schema_Click(sender As Object, e As EventArgs)

        Dim Class_DGV_Params = New Class_Fichier_Ini
        Class_DGV_Params.Function_Save_DATAGRDIVEIW_Fichier_INI_XML("CARNET-CABLES-MYBLOC", DataGridView_Liste_variable)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub Form_Parametre_Carnet_cables_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

    End Sub

End Class
