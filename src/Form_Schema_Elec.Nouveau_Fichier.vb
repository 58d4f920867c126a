' Keeps the electrical-schema form and its drawing database `db` in step with the user's inputs.
' Revision-index rows and company details are pushed into `db` through short-lived
' `Class_Outils_Schema` helpers, and the panel's rendering device is then resized and redrawn.
' Other members do the following: fill default revision letters, bulk-toggle the processing
' options, copy a template DWG to the chosen save path, and run numbering steps according to flags
' read from an Excel sheet. Outcomes reach the caller through `ByRef` parameters.
Option Compare Text

Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the revision grid into `db`, then refreshes company info, then resizes the view to
    ''' the panel. The `Using` block disposes the helper before the redraw. The skip flag is read
    ''' from the `My.Forms` default instance of this form rather than from `Me`.
    ''' </summary>
    Public Sub Valider_les_informations_depuis_excel()

        Dim Rectangle_Panel As Rectangle

        Using Me_Class_Outils As New Class_Outils_Schema
            Me_Class_Outils.Mise_a_jour_informations_Indice_de_revision(db, DataGridView_Indice)
        End Using

        Me.Maj_info_societe()

        'Mise à jour de l'image si necessaire 
        Rectangle_Panel = panel1.Bounds
        ' The device is resized even when the redraw below is skipped, so a later `Update` draws
        ' at the current panel size.
        hDevice.OnSize(Rectangle_Panel)
        If My.Forms.Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
            hDevice.Update()
        End If

    End Sub

    ''' <summary>
    ''' Appends 11 rows, then labels rows 0 to 10 with A to K. The labels land on the expected rows
    ''' only when the grid started empty. The grid needs a column named `Column_Indice`.
    ''' </summary>
    Private Sub MAJ_Indice_Revision()

        Dim index As Integer

        'Remplissage par défaut de : 11 lignes
        For index = 0 To 10
            DataGridView_Indice.Rows.Add()
        Next

        'Mise à jour de l'affichage avec valeur par défaut 
        DataGridView_Indice.Item("Column_Indice", 0).Value = "A"
        DataGridView_Indice.Item("Column_Indice", 1).Value = "B"
        DataGridView_Indice.Item("Column_Indice", 2).Value = "C"
        DataGridView_Indice.Item("Column_Indice", 3).Value = "D"
        DataGridView_Indice.Item("Column_Indice", 4).Value = "E"
        DataGridView_Indice.Item("Column_Indice", 5).Value = "F"
        DataGridView_Indice.Item("Column_Indice", 6).Value = "G"
        DataGridView_Indice.Item("Column_Indice", 7).Value = "H"
        DataGridView_Indice.Item("Column_Indice", 8).Value = "I"
        DataGridView_Indice.Item("Column_Indice", 9).Value = "J"
        DataGridView_Indice.Item("Column_Indice", 10).Value = "K"

    End Sub

    ''' <summary>
    ''' The textboxes are filled first, so `db` receives exactly the four values read from the
    ''' `SOCIETE` section. An empty setting is stored as whatever the reader returns for it.
    ''' </summary>
    Private Sub Indique_renseigne_sur_nouveau_fichier_info_societe()

        Dim My_Class_Fichier_Ini = New Class_Fichier_Ini

        TextBox_nom_societe.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        TextBox_Adresse.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        TextBox_Code_postal_et_ville.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        TextBox_Contact.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")

        Using Me_Class_Outils As New Class_Outils_Schema

            Me_Class_Outils.Mise_a_jour_informations_societe(db, TextBox_nom_societe.Text, TextBox_Adresse.Text, TextBox_Code_postal_et_ville.Text, TextBox_Contact.Text)

        End Using


    End Sub

    ''' <summary>
    ''' Checks the same 13 option boxes that `Button_decocher_Click` clears. An option added to one
    ''' list must be added to the other.
    ''' </summary>
    Private Sub Button_cocher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_cocher.Click
        Me.CheckBox_disj.Checked = True
        Me.CheckBox_bornes.Checked = True
        Me.CheckBox_Bornes_Type_2.Checked = True
        Me.CheckBox_folio.Checked = True
        Me.CheckBox_contacteur.Checked = True
        Me.CheckBox_reperer_bobine_mx.Checked = True
        Me.CheckBox_tel.Checked = True
        Me.CheckBox_nombre_folio.Checked = True
        Me.CheckBox_MAJ_Sommaire.Checked = True
        Me.CheckBox_MAJ_Carnet_cables.Checked = True
        Me.CheckBox_last_indice_folio.Checked = True
        Me.CheckBox_Mise_a_jour_bornier.Checked = True
        Me.CheckBox_Nomenclature.Checked = True
    End Sub

    Private Sub Button_decocher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_decocher.Click
        Me.CheckBox_disj.Checked = False
        Me.CheckBox_bornes.Checked = False
        Me.CheckBox_Bornes_Type_2.Checked = False
        Me.CheckBox_folio.Checked = False
        Me.CheckBox_contacteur.Checked = False
        Me.CheckBox_reperer_bobine_mx.Checked = False
        Me.CheckBox_tel.Checked = False
        Me.CheckBox_nombre_folio.Checked = False
        Me.CheckBox_MAJ_Sommaire.Checked = False
        Me.CheckBox_MAJ_Carnet_cables.Checked = False
        Me.CheckBox_last_indice_folio.Checked = False
        Me.CheckBox_Mise_a_jour_bornier.Checked = False
        Me.CheckBox_Nomenclature.Checked = False
    End Sub

    ''' <summary>
    ''' Acts only when the caller passes `Ok`. It sets `Msg_result_message` to `Cancel` when the
    ''' target is in use or a Teigha exception occurs, so the caller can stop. The open dialog's
    ''' file name is set to the save path even if the copy is then cancelled.
    ''' </summary>
    Private Sub Creer_nouveau_fichier_dwg(ByRef Msg_result_message As Microsoft.VisualBasic.MsgBoxResult, ByVal Str_Lien_DWG As String)
        If Msg_result_message = MsgBoxResult.Ok Then

            OpenFileDialog_DWG.FileName = SaveFileDialog_DWG.FileName

            Dim My_Class_Logiciel As New Class_Logiciel_DRANERO_Brasanix

            Try
                Dim Class_Outils = New Class_Outils

                If Not Class_Outils.FileInUse(SaveFileDialog_DWG.FileName) Then
                    ' The final `True` overwrites an existing file at the save path. Exceptions
                    ' other than `Teigha.Runtime.Exception` are not caught here and leave the
                    ' method.
                    My.Computer.FileSystem.CopyFile(Str_Lien_DWG, SaveFileDialog_DWG.FileName, True)
                Else
                    MsgBox("Fichier en cours d'utilisation", vbInformation, "DRANERO-BrasaNix")
                    Msg_result_message = MsgBoxResult.Cancel
                End If

            Catch ex As Teigha.Runtime.Exception
                MsgBox(My.Resources.Erreur_restauration_Merci_de_f, vbInformation, "DRANERO-BrasaNix")
                Msg_result_message = MsgBoxResult.Cancel
            End Try
        End If

    End Sub

    Private Sub Reperer(ByRef My_class_excel As Class_DRANERO_Excel)

        'Gestion des erreurs
        On Error Resume Next

        'Lecture des valeurs dans excel
        Dim Str_bornes As String = My_class_excel.oSheet.Cells(38, 19).Value
        Dim Str_disj As String = My_class_excel.oSheet.Cells(39, 19).Value
        Dim Str_RCD As String = My_class_excel.oSheet.Cells(40, 19).Value
        Dim Str_APRES_DISJ As String = My_class_excel.oSheet.Cells(41, 19).Value
        ' Option Compare Text makes this match case-insensitive, so "oui" or "OUI" also trigger a
        ' step. The steps run in the order of rows 38 to 41 of column 19 (S): terminals, breakers,
        ' breaker accessories (RCD), then elements after the breaker.
        If Str_bornes = "Oui" Then
            Reperer_bornes()
        End If
        If Str_disj = "Oui" Then
            Reperer_disjoncteur()
        End If
        If Str_RCD = "Oui" Then
            Reperer_Accessoire_disjoncteur()
        End If
        If Str_APRES_DISJ = "Oui" Then
            Reperer_Element_apres_disjoncteur()
        End If

    End Sub

End Class
