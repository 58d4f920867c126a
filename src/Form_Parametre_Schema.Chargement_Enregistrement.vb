' Loads and saves the settings of the electrical schema: company details, logo path, three
' attribute grids and miscellaneous options, all kept in sections of the INI/XML settings file
' through Class_Fichier_Ini. Intialiser_informations fills the controls from that file, and the
' buttons write values back under the same section and key names, so a key renamed on one side
' only would split load and save. Afficher_Logo and Effacer_Logo share the SOCIETE/INFO-LOGO key,
' and a stored path that cannot be loaded is replaced by the default logo path. Closing only hides
' the form, so the same instance and its control values are kept between showings.
Option Compare Text
Imports System.ComponentModel

Partial Public Class Form_Parametre_Schema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the controls from the settings file. Because of On Error Resume Next, a read that
    ''' fails or returns a value that cannot convert skips only that line and leaves the control
    ''' with its previous value. An empty string assigned to the Boolean Checked or to the Decimal
    ''' NumericUpDown value is one such case.
    ''' </summary>
    Public Sub Intialiser_informations()
        On Error Resume Next
        Afficher_Logo()
        Dim Fichier_INI As New Class_Fichier_Ini

        TextBox_Nom_Société.Text = Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        TextBox_Adresse.Text = Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        TextBox_Ville.Text = Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        TextBox_Contact.Text = Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")

        Dim Fichier As New Class_Fichier_Ini
        ' Each grid is filled from its own section, and these are the section names the save
        ' buttons write back to.
        Fichier.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-CARTOUCHE", DataGridView_Cartouche)
        Fichier.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-INDICE", DataGridView_Indice)
        Fichier.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", DataGridView_Repere)
        Dim Class_F_INI As New Class_Fichier_Ini
        CheckBox_AVIS.Checked = Class_F_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "AVIS")
        NumericUpDown_debut_Reperage.Value = Class_F_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "DEBUT_REPERAGE")
        CheckBox_BD_Unifiliare.Checked = Class_F_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE")
        ComboBox_Trie_pour_carnet_cable.Text = Class_F_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "TRIE_CARNET_CABLE")
        ComboBox_trier_bornes.Text = Class_F_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "TRIE_BORNIERS")

        CheckBox_Supprimer_espace_borne.Checked = Class_F_INI.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "SUP_ESPACE")


        ' The three grid tabs are removed from the tab control after their grids are loaded, so
        ' the user does not see them while the grids still hold the loaded rows.
        TabControl_DRANERO.TabPages.Remove(TabPage_Cartouche)
        TabControl_DRANERO.TabPages.Remove(TabPage_Indice)
        TabControl_DRANERO.TabPages.Remove(TabPage_Repererage)


    End Sub

    Private Sub Form_Parametre_Schema_Load(sender As Object, e As EventArgs)
        Intialiser_informations()

        ' The terminal sort combo is made visible only when the email in the main schema form is
        ' non-empty and contains the marker in any letter case, because the text is upper-cased
        ' before the Contains check.
        If Form_Schema_Elec.TextBox_Email.Text <> "" Then
            If Form_Schema_Elec.TextBox_Email.Text.ToUpper.Contains("DRANERO") Then
                ComboBox_trier_bornes.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Immporter_Attributs fills the grid that is passed to it.
    ''' </summary>
    Private Sub Button_Importer_mes_blocs_Cartouche_Click(sender As Object, e As EventArgs) Handles Button_Importer_mes_blocs_Cartouche.Click
        Immporter_Attributs(DataGridView_Cartouche)
    End Sub





    Private Sub Button_importer_indice_revision_Click(sender As Object, e As EventArgs) Handles Button_importer_indice_revision.Click
        Immporter_Attributs(DataGridView_Indice)
    End Sub


    ''' <summary>
    ''' Writes the current rows of the revision grid to their section, and this includes any rows
    ''' imported or deleted since the last save.
    ''' </summary>
    Private Sub Button_Enregistrer_indice_Click(sender As Object, e As EventArgs) Handles Button_Enregistrer_indice.Click
        Dim Fichier As New Class_Fichier_Ini
        Fichier.Function_Save_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-INDICE", DataGridView_Indice)

    End Sub
    Private Sub ToolStripMenuItem_SUp_Indice_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_SUp_Indice.Click

        ' The prompt shows the value of the first selected cell, and only that cell's row is
        ' removed, even if cells in several rows are selected. The settings file changes only when
        ' the grid is saved.
        If DataGridView_Indice.SelectedCells.Count > 0 Then


            Dim REPONSE As MsgBoxResult
            REPONSE = MsgBox(My.Resources.Resources.Etes_vous_sur_de_vouloir_suppr0 & vbNewLine & DataGridView_Indice.SelectedCells.Item(0).Value, MsgBoxStyle.OkCancel, "Suppresion ligne")
            If REPONSE = Global.Microsoft.VisualBasic.MsgBoxResult.Ok Then
                DataGridView_Indice.Rows.RemoveAt(DataGridView_Indice.SelectedCells.Item(0).RowIndex)
            End If
        End If

    End Sub
    Private Sub Button_ouvrir_Click(sender As Object, e As EventArgs) Handles Button_ouvrir.Click
        Dim CodeRetour As DialogResult = OpenFileDialog_JPG.ShowDialog
        If CodeRetour = Windows.Forms.DialogResult.OK Then
            Dim Fichier As New Class_Fichier_Ini
            ' The path is stored first and then Afficher_Logo reads it back from the file, so the
            ' display follows the stored value. A file that fails to load is reset to the default
            ' logo.
            Fichier.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", OpenFileDialog_JPG.FileName)
            Afficher_Logo()
        End If
    End Sub

    Private Sub Button_supprimer_Click(sender As Object, e As EventArgs) Handles Button_supprimer.Click
        ' Effacer_Logo stores the default logo path, then Afficher_Logo loads and shows it.
        If MsgBox(My.Resources.Resources.Etes_vous_sur_de_vouloir_suppr, MsgBoxStyle.OkCancel, "Effacer Logo") = MsgBoxResult.Ok Then
            Effacer_Logo()
            Afficher_Logo()
        End If

    End Sub

    ''' <summary>
    ''' Saves the four company fields under the same SOCIETE keys that Intialiser_informations
    ''' reads.
    ''' </summary>
    Private Sub Button_Save_Click(sender As Object, e As EventArgs) Handles Button_Save.Click
        Dim Fichier_INI As New Class_Fichier_Ini
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM", TextBox_Nom_Société.Text)
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE", TextBox_Adresse.Text)
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE", TextBox_Ville.Text)
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT", TextBox_Contact.Text)
        MsgBox(My.Resources.Resources.Enregistrement_réussi, MsgBoxStyle.Information, "DRANERO BrasaNix")

    End Sub
    ''' <summary>
    ''' Stores the default model logo path as the current logo, and the next Afficher_Logo call
    ''' picks it up.
    ''' </summary>
    Private Sub Effacer_Logo()
        Dim Fichier_INI As New Class_Fichier_Ini
        Dim Logiciel_DRANERO As New Class_Logiciel_DRANERO_Brasanix
        Fichier_INI.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", Logiciel_DRANERO.Path_Logo_Modele_DRANERO())
    End Sub
    Private Sub Afficher_Logo()
        Dim Fichier_INI As New Class_Fichier_Ini
        Try
            ' The old image is disposed only after the new one loads, so a failed load leaves the
            ' current picture in place. Image.FromFile keeps its file open until the image is
            ' disposed, which is why the replaced image is released.
            Dim Ancienne_Image As Image = PictureBox_Logo.Image
            PictureBox_Logo.Image = Image.FromFile(Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO"))
            If Ancienne_Image IsNot Nothing Then Ancienne_Image.Dispose()
        Catch
            ' No second load is tried in this call, so the picture stays unchanged while the text
            ' box below shows the default path just stored.
            Effacer_Logo()
        End Try
        TextBox_Path_Logo.Text = Fichier_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO")

    End Sub

    Private Sub Button_Blocs_reperer_Click(sender As Object, e As EventArgs) Handles Button_Blocs_reperer.Click
        Immporter_Attributs(DataGridView_Repere)
    End Sub

    Private Sub Button_save_repere_Click(sender As Object, e As EventArgs) Handles Button_save_repere.Click
        Dim Fichier As New Class_Fichier_Ini
        Fichier.Function_Save_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", DataGridView_Repere)
    End Sub

    ''' <summary>
    ''' Same rule as the revision grid: only the first selected cell's row is removed, and the
    ''' change reaches the file only through Button_save_repere.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If DataGridView_Repere.SelectedCells.Count > 0 Then


            Dim REPONSE As MsgBoxResult
            REPONSE = MsgBox(My.Resources.Resources.Etes_vous_sûr_de_vouloir_suppr0 & vbNewLine & DataGridView_Repere.SelectedCells.Item(0).Value, MsgBoxStyle.OkCancel, My.Resources.Resources.Suppresion_ligne)
            If REPONSE = Global.Microsoft.VisualBasic.MsgBoxResult.Ok Then
                DataGridView_Repere.Rows.RemoveAt(DataGridView_Repere.SelectedCells.Item(0).RowIndex)
            End If
        End If

    End Sub

    Private Sub Form_Parametre_Schema_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' The close is cancelled and the form is hidden, so every close shows the restart notice
        ' and the instance is kept for the next showing.
        MsgBox("Merci de rédemarrer l'application pour prise en compte", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        e.Cancel = True
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Each key is written in its own Try, so one failure does not stop the rest, and Sauvegarde_OK
    ''' records whether any write threw. The Checked Booleans are converted to text implicitly, and
    ''' Intialiser_informations converts them back when reading.
    ''' </summary>
    Private Sub Button_Save_MON_model_Click(sender As Object, e As EventArgs) Handles Button_Save_MON_model.Click
        Dim Fichier As New Class_Fichier_Ini
        Dim Sauvegarde_OK As Boolean = True
        Try
            Fichier.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "DEBUT_REPERAGE", NumericUpDown_debut_Reperage.Value.ToString)
        Catch
            Sauvegarde_OK = False
        End Try
        Try
            Fichier.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "AVIS", CheckBox_AVIS.Checked.ToString)
        Catch
            Sauvegarde_OK = False
        End Try

        Try
            Fichier.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", CheckBox_BD_Unifiliare.Checked)
        Catch
            Sauvegarde_OK = False
        End Try
        Try
            Fichier.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "TRIE_CARNET_CABLE", ComboBox_Trie_pour_carnet_cable.Text)
        Catch
            Sauvegarde_OK = False
        End Try

        Try
            Fichier.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "SUP_ESPACE", CheckBox_Supprimer_espace_borne.Checked)
        Catch
            Sauvegarde_OK = False
        End Try

        Try
            Fichier.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "TRIE_BORNIERS", ComboBox_trier_bornes.Text)
        Catch
            Sauvegarde_OK = False
        End Try

        If Sauvegarde_OK Then
            MsgBox("Sauvegarde éfectuée", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        Else
            MsgBox("Erreur lors de la sauvegarde", MsgBoxStyle.Critical, "DRANERO-BrasaNix")
        End If
    End Sub
End Class
