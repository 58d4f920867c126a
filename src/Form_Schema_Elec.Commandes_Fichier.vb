' Event handlers and helpers for a Windows Forms form that edits an electrical schematic stored in
' a Teigha drawing database (db) and shown in panel1 through the graphics device hDevice. The
' DataGridView_Départs grid is the central data: double-clicks on it highlight drawing blocks by
' handle, checks colour its cells, and exports write it to Excel. The flag bool_open_dwg gates
' most actions, and Reset_appli clears it. Nouveau and Open ask whether to save the current work
' before calling Lancement_application, and success sets the flag again. Save, PDF export and the
' Excel exports all read from the same db and grid. With Option Compare Text, every string "=" and
' InStr here ignores case.
Option Compare Text
Imports System
Imports Teigha
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Runtime
Imports Teigha.GraphicsSystem
Imports System.Linq
Imports System.Text
Imports System.Security.AccessControl
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization


Imports Unikey.Net

Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the drawing block that belongs to the double-clicked cell. The column name picks which
    ''' handle column of the same row is read, and that handle is passed to Afficher_bloc_Handle
    ''' together with the device, the database and the panel.
    ''' </summary>
    Private Sub DataGridView_Départs_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Départs.CellDoubleClick
        ' Any runtime error, such as a missing handle column or a value that cannot convert to
        ' String, is skipped, and execution goes on with the next line.
        On Error Resume Next
        ' A RowIndex of -1 is the column header row, which has no handle to show.
        If e.RowIndex < 0 Then Exit Sub
        Dim name_colonne As String
        name_colonne = DataGridView_Départs.Columns(e.ColumnIndex).Name
        Dim Str_handle As String

        ' Under Option Compare Text these name tests are case-insensitive. Each column name
        ' appears in only one group, so at most one block is shown per double-click.
        If name_colonne = "NOM_DEPART" Or name_colonne = "DESCRIPTION" Or name_colonne = "TYPE_CABLE" Or name_colonne = "CABLE" Or name_colonne = "PUISSANCE" Or name_colonne = "LONGUEUR" Or name_colonne = "COMMENTAIRE" Then
            ''''''''''''si Handle départ ''''''''''''''''''''''
            Str_handle = DataGridView_Départs("HANDLE_DEPART", e.RowIndex).Value

            ' A new Teigha helper is created and disposed for each display call, so it keeps no
            ' state between clicks.
            Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Afficher_bloc_Handle(hDevice, db, panel1, Str_handle)
            End Using
        End If
        ''''''''''''si Handle protection ''''''''''''''''''''''
        If name_colonne = "REPERE" Or name_colonne = "INTENSITE" Or name_colonne = "TYPE" Or name_colonne = "TYPE_2" Or name_colonne = "TYPE_3" Or name_colonne = "DIFFERENTIEL" Or name_colonne = "TYPE_PROTECTION" Or name_colonne = "PROTECTION" Then
            Str_handle = DataGridView_Départs("HANDLE_PROTECTION", e.RowIndex).Value

            Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Afficher_bloc_Handle(hDevice, db, panel1, Str_handle)
            End Using
        End If
        ''''''''''''si Handle Accessoire_protection ''''''''''''''''''''''
        If name_colonne = "ACCESSOIRE_PROTECTION" Or name_colonne = "REPERE_ACCESSOIRE_PROTECTION" Then
            Str_handle = DataGridView_Départs("HANDLE_ACCESSOIRE_PROTECTION", e.RowIndex).Value

            Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Afficher_bloc_Handle(hDevice, db, panel1, Str_handle)
            End Using
        End If
        ''''''''''''si Handle Apres_prot ''''''''''''''''''''''
        If name_colonne = "APRES_PROT" Or name_colonne = "REPERE_APRES_PROT" Then
            Str_handle = DataGridView_Départs("HANDLE_APRES_PROT", e.RowIndex).Value

            Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Afficher_bloc_Handle(hDevice, db, panel1, Str_handle)
            End Using
        End If
        ''''''''''''si Handle Raccordement ''''''''''''''''''''''
        If name_colonne = "RACCORDEMENT" Or name_colonne = "REPERE_RACCORDEMENT" Or name_colonne = "Column_Nom_bornier" Then
            Str_handle = DataGridView_Départs("HANDLE_RACCORDEMENT", e.RowIndex).Value

            Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Afficher_bloc_Handle(hDevice, db, panel1, Str_handle)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' This Enter handler and the seven below it share one pattern: when a drawing is open, the
    ''' device is resized to panel1's current bounds and then redrawn, unless the form flag
    ''' Bool_ne_plus_afficher_image turns redrawing off.
    ''' </summary>
    Private Sub DataGridView_Indice_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Indice.CellEnter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_numero_plan_Enter(sender As Object, e As EventArgs) Handles TextBox_numero_plan.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_ss_titre_plan_Enter(sender As Object, e As EventArgs) Handles TextBox_ss_titre_plan.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_titre_plan_Enter(sender As Object, e As EventArgs) Handles TextBox_titre_plan.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_ss_titre_affaire_Enter(sender As Object, e As EventArgs) Handles TextBox_ss_titre_affaire.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_titre_affaire_Enter(sender As Object, e As EventArgs) Handles TextBox_titre_affaire.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_service_client_Enter(sender As Object, e As EventArgs) Handles TextBox_service_client.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_nom_client_Enter(sender As Object, e As EventArgs) Handles TextBox_nom_client.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    Private Sub TextBox_numero_affaire_Enter(sender As Object, e As EventArgs) Handles TextBox_numero_affaire.Enter
        If bool_open_dwg = True Then
            Dim rc As Rectangle = panel1.Bounds
            hDevice.OnSize(rc)
            If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the focus handlers, this tab change resizes and redraws only when
    ''' bool_modif_Datagridview is also set.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl_Schema.SelectedIndexChanged
        If bool_open_dwg = True Then
            If bool_modif_Datagridview = True Then
                Dim rc As Rectangle = panel1.Bounds
                hDevice.OnSize(rc)
                If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copy and paste pass the same form field, int_row_ligne_copier, to the Class_Outils helpers,
    ''' which use it as their shared row reference.
    ''' </summary>
    Private Sub CopierLigneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierLigneToolStripMenuItem.Click
        Dim Class_outil As New Class_Outils
        Class_outil.Copier_Ligne_Datagridview(DataGridView_Départs, int_row_ligne_copier)
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim Class_outil As New Class_Outils
        Class_outil.Coller_Ligne_Datagridview(DataGridView_Départs, int_row_ligne_copier)
    End Sub

    ''' <summary>
    ''' While the progress bar runs, builds a cable book from layout plans using the departures
    ''' grid. The import form is shown only when the build returns True, and that result is also
    ''' kept in bool_Import_plan_implantations.
    ''' </summary>
    Private Sub ToolStripMenuItem_open_verif_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_open_verif.Click
        If bool_open_dwg = True Then
            Active_Progress_bar()
            bool_Import_plan_implantations = My_Form_Import_depuis_plan.Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec(DataGridView_Départs)
            Arret_Progress_bar()
            If bool_Import_plan_implantations = True Then My_Form_Import_depuis_plan.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs the duplicate check only while the duplicate menu item is checked. The helper returns
    ''' the number of duplicates found and also receives the menu item. Bool_afficher_message
    ''' controls whether that count is reported to the user.
    ''' </summary>
    Private Sub Verifier_doublon(Bool_afficher_message As Boolean)

        Dim Int_nbdoublon As Integer
        If ToolStripMenuItem_Doublon.Checked = True Then
            Using Class_outil_schema = New Class_Outils_Schema
                Int_nbdoublon = Class_outil_schema.Verifier_Doublon_Schema_Elec_Depart(DataGridView_Départs, ToolStripMenuItem_Doublon)
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If Bool_afficher_message = True Then
                    If Int_nbdoublon = 0 Then
                        MsgBox("Aucun doublon trouvé", MsgBoxStyle.Information, "DRANERO-BrasaNix")
                    Else
                        MsgBox(My.Resources.Resources.Doublons_trouvés_ils_sont_indi, MsgBoxStyle.Information, "DRANERO-BrasaNix")
                    End If
                End If


            End Using
        End If
    End Sub

    ''' <summary>
    ''' Removes accents. FormD splits a letter such as "é" into "e" plus a combining accent, which
    ''' is a NonSpacingMark and is dropped. FormC then recomposes what is left, so "Tétra" becomes
    ''' "Tetra".
    ''' </summary>
    Private Shared Function RemoveDiacritics(ByVal stIn As String) As String
        Dim stFormD As String = stIn.Normalize(NormalizationForm.FormD)
        Dim sb As New StringBuilder()

        For ich As Integer = 0 To stFormD.Length - 1
            Dim uc As UnicodeCategory = CharUnicodeInfo.GetUnicodeCategory(stFormD(ich))
            If uc <> UnicodeCategory.NonSpacingMark Then
                sb.Append(stFormD(ich))
            End If
        Next

        Return (sb.ToString().Normalize(NormalizationForm.FormC))
    End Function

    ''' <summary>
    ''' Compares each row's TYPE_PROTECTION with its normalised COMMENTAIRE and colours mismatching
    ''' type cells LightCoral. Example: type "Tri" with comment "Coffret Tri différentiel"
    ''' normalises to "Tri" and passes, while type "Tri" with comment "Mono" is coloured and the
    ''' count becomes 1.
    ''' </summary>
    Private Sub Verifier_description_egale_type(Bool_afficher_message As Boolean)
        Dim Int_NB_ERREUR As Integer = 0

        ' When this menu item is unchecked, the loop is skipped, the count stays 0, and the
        ' summary below reports no error.
        If ToolStripMenuItem_Descrption_Type_Verif.Checked = True Then
            '1_Description egale type' 

            For i = 0 To DataGridView_Départs.RowCount - 1
                Dim Str_type As String = DataGridView_Départs.Item("TYPE_PROTECTION", i).Value
                Dim Str_commentaire As String = Mise_en_forme_Commentaire_pour_verif(DataGridView_Départs.Item("COMMENTAIRE", i).Value)
                ' In VB, comparing a String to Nothing also matches "". A row with no comment or
                ' no type is therefore skipped and never counted.
                If Str_commentaire = Nothing Then GoTo 5
                If Str_commentaire = "" Then GoTo 5
                If Str_type = Nothing Then GoTo 5
                If Str_type = "" Then GoTo 5
                ' The equality is case-insensitive under Option Compare Text, so "tri" matches
                ' "Tri".
                If Str_type = Str_commentaire Then GoTo 5
                ''''''''''''''''''''''''''''''''''' animation datagrid + stockage rubrique ERREUR si ca marche pas  '''''''''''
                DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = Color.LightCoral
                Int_NB_ERREUR = Int_NB_ERREUR + 1
5:
            Next i
        End If

        ' One summary message is shown after the whole grid is scanned, never one per row.
        If Int_NB_ERREUR = 0 Then
            MsgBox("Aucune Erreur trouvée", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        Else

            MsgBox("Erreur type de protection trouvée, indiqué en rouge dans le tableau", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If


    End Sub

    ''' <summary>
    ''' Reduces a free-text description to one of four phase keywords by substring search. The tests
    ''' run in a fixed order, and the first hit wins. Text with no keyword is returned unchanged,
    ''' and Nothing comes back as "".
    ''' </summary>
    Function Mise_en_forme_Commentaire_pour_verif(Str_description As String) As String
        'va permettre de mettre en forme le commentaire pour le comparer au type de protection (ex: "Coffret Tri différentiel" devient "Tri")
        If Str_description = Nothing Then
            Str_description = ""
        End If

        ' The input is the default result, so text with no keyword, for example "Eclairage", comes
        ' back as it was given.
        Mise_en_forme_Commentaire_pour_verif = Str_description
        ' "MONO" is tested first, so "Mono tri" gives "Mono".
        If InStr(Str_description.ToUpper, "MONO") <> 0 Then
            Mise_en_forme_Commentaire_pour_verif = "Mono"
            Exit Function
        End If

        ' Accents are removed before this test so that "Tétra" and "Tetra" both match. Because it
        ' runs before the "TRI" test, "Tétra électrique" gives "Tétra" even though "ÉLECTRIQUE"
        ' contains "TRI".
        If InStr(RemoveDiacritics(Str_description).ToUpper, "TETRA") <> 0 Then
            Mise_en_forme_Commentaire_pour_verif = "Tétra"
            Exit Function
        End If

        If InStr(Str_description.ToUpper, "TRI") <> 0 Then
            Mise_en_forme_Commentaire_pour_verif = "Tri"
            Exit Function
        End If

        ' "UNI" is tested last and matches anywhere inside a word, for example in "UNITE".
        If InStr(Str_description.ToUpper, "UNI") <> 0 Then
            Mise_en_forme_Commentaire_pour_verif = "Uni+Neutre"
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Toggles the duplicate check. Turning it on runs the check with its message at once.
    ''' </summary>
    Private Sub ToolStripMenuItem_Doublon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Doublon.Click
        If ToolStripMenuItem_Doublon.Checked = False Then
            ToolStripMenuItem_Doublon.Checked = True
            Verifier_doublon(True)
        Else
            ToolStripMenuItem_Doublon.Checked = False
            ' Turning it off restores each LightCoral NOM_DEPART cell to the background colour of
            ' the DESCRIPTION cell in the same row, which serves as the reference colour. Cells of
            ' any other colour are left as they are.
            For i = 0 To DataGridView_Départs.RowCount - 1
                If DataGridView_Départs.Item("NOM_DEPART", i).Style.BackColor = Color.LightCoral Then
                    DataGridView_Départs.Item("NOM_DEPART", i).Style.BackColor = DataGridView_Départs.Item("DESCRIPTION", i).Style.BackColor
                End If
            Next i
        End If
    End Sub
    Private Sub Button_creation_repere_cable_dwg_Click(sender As Object, e As EventArgs)
        ''''''''''''''attribution du repere cable '''''''''''
        Active_Progress_bar()

        Using class_Excel = New Class_Outils_Schema
        End Using

        Arret_Progress_bar()
    End Sub

    ''' <summary>
    ''' Exports the cable book. The chosen path first receives a copy of the template workbook,
    ''' overwriting any existing file, and the Excel helper then fills that copy from the departures
    ''' grid and the drawing's file name.
    ''' </summary>
    Private Sub Button_Creation_carnet_cable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Creation_carnet_cable.Click
        Active_Progress_bar()

        If SaveFileDialog_Excel_XLSX.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim VerifFichier As New Class_Outils
            ' A file that is already open elsewhere is refused before anything is copied over it.
            If VerifFichier.FileInUse(SaveFileDialog_Excel_XLSX.FileName) = False Then
                Try
                    Using Class_Teigha As New Class_DRANERO_Teigha
                        ''''''''''''''''recherche des elements + EXCEL '''''''''''''''''''''''''
                        Dim Class_logiciel_DRANEROBrasanix As Class_Logiciel_DRANERO_Brasanix = New Class_Logiciel_DRANERO_Brasanix
                        ' The copy must come before the Excel call, because
                        ' Schema_Carnet_cables_dans_excel writes into the file at this path.
                        My.Computer.FileSystem.CopyFile(Class_logiciel_DRANEROBrasanix.Path_SCHEMA_ELEC_Carnet_Cables_SAVE_DRANERO_EXCEL,
                                           SaveFileDialog_Excel_XLSX.FileName, True)
                        Using class_EXCEL As Class_DRANERO_Excel = New Class_DRANERO_Excel
                            class_EXCEL.Schema_Carnet_cables_dans_excel(DataGridView_Départs, SaveFileDialog_Excel_XLSX.FileName, OpenFileDialog_DWG.SafeFileName)
                        End Using
                    End Using

                    If MsgBox("Souahitez vous ouvrir le fichier EXCEL", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                        Process.Start(SaveFileDialog_Excel_XLSX.FileName)
                    End If

                Catch ex As Teigha.Runtime.Exception
                    ' Only Teigha runtime exceptions are reported here, with the resource text
                    ' followed by the exception message.
                    MsgBox(My.Resources.Erreur_lors_de_la_création_du_0 + vbNewLine + ex.Message, MsgBoxStyle.Information, "DRANERO-BrasaNix - Erreur")
                End Try
            Else : MsgBox("Fichier en cours d'utilisation", MsgBoxStyle.Information, "DRANERO-BrasaNix") : End If


        End If
        ' This runs on every path through the method, including a cancelled dialog and a file that
        ' is in use.
        Arret_Progress_bar()
    End Sub
    ''' <summary>
    ''' Lets through only backspace (code 8) and the digits "0" to "9" (codes 48 to 57). Setting
    ''' Handled drops any other typed key.
    ''' </summary>
    Private Sub ToolStripTextBox_Nbre_folio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ToolStripTextBox_Nbre_folio.KeyPress
        'Pour autoriser uniquement les chiffres et le retour arrière
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the four company text boxes into the drawing database through the schematic helper.
    ''' </summary>
    Sub Maj_info_societe()


        Using class_Outils_Schema As New Class_Outils_Schema
            class_Outils_Schema.Mise_a_jour_informations_societe(db, TextBox_nom_societe.Text,
                            TextBox_Adresse.Text,
                            TextBox_Code_postal_et_ville.Text,
                            TextBox_Contact.Text)
        End Using


    End Sub
    ''' <summary>
    ''' Marks the drawing as modified before writing the company information, so the change counts
    ''' as unsaved work.
    ''' </summary>
    Private Sub Button_Maj_Info_Societe_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Maj_Info_Societe.Click
        If bool_open_dwg = True Then
            Bool_modification_du_dwg = True
            Maj_info_societe()
            MsgBox(My.Resources.Traitement_terminé, MsgBoxStyle.Information, "DRANERO-BRASANIX")
        End If

    End Sub

    Private Sub DataGridView_Départs_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Départs.CellContentClick

    End Sub

    ''' <summary>
    ''' Works like the cable book export, but starts from the empty workbook template and also
    ''' passes db, so the Excel helper can read the drawing as well as the grid.
    ''' </summary>
    Private Sub Note_de_calcul_Model_DRANERO()
        Active_Progress_bar()
        If SaveFileDialog_Excel_XLSX.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim VerifFichier As New Class_Outils
            If VerifFichier.FileInUse(SaveFileDialog_Excel_XLSX.FileName) = False Then
                Try
                    Using Class_Teigha As New Class_DRANERO_Teigha
                        ''''''''''''''''recherche des elements + EXCEL '''''''''''''''''''''''''

                        Dim Class_logiciel_DRANEROBrasanix As Class_Logiciel_DRANERO_Brasanix = New Class_Logiciel_DRANERO_Brasanix
                        ' The empty template overwrites any file at the chosen path, and the note
                        ' is then written into that copy.
                        My.Computer.FileSystem.CopyFile(Class_logiciel_DRANEROBrasanix.Path_EXCEL_FICHIER_VIDE,
                                                        SaveFileDialog_Excel_XLSX.FileName, True)
                        Using Class_EXCEL As Class_DRANERO_Excel = New Class_DRANERO_Excel
                            Class_EXCEL.Schema_excel_note_de_calcul(DataGridView_Départs, SaveFileDialog_Excel_XLSX.FileName, OpenFileDialog_DWG.SafeFileName, db)
                        End Using
                    End Using

                    If MsgBox("Souahitez vous ouvrir le fichier EXCEL", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                        Process.Start(SaveFileDialog_Excel_XLSX.FileName)
                    End If

                Catch ex As Teigha.Runtime.Exception
                    MsgBox(My.Resources.Erreur_lors_de_la_création_du_ + vbNewLine + ex.Message, MsgBoxStyle.Information, "DRANERO-BrasaNix - Erreur")
                End Try
            Else
                MsgBox("Fichier en cours d'utilisation", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            End If
        End If

        Arret_Progress_bar()
    End Sub

    Private Sub SchémaElectriqueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SchémaElectriqueToolStripMenuItem.Click
        My_Form_Parametre.Show()
    End Sub


    Private Sub EnregistrerToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnregistrerToolStripButton.Click
        If bool_open_dwg = True Then
            Save()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current view location into the drawing first, so that it is stored with the file,
    ''' and then saves under a new name while keeping the version format the file was opened in.
    ''' </summary>
    Private Sub Save_AS_DWG()
        Using class_DRANERO_Teigha = New Class_DRANERO_Teigha
            class_DRANERO_Teigha.Save_localisation_view(db, hDevice)
            Dim Bool_save = True
            class_DRANERO_Teigha.Save_AS_DB(db, Bool_save, OpenFileDialog_DWG, db.OriginalFileVersion)
            ' The modified flag is cleared and the window title changes only when Bool_save is
            ' True after the save call.
            If Bool_save = True Then
                Bool_modification_du_dwg = False
                MsgBox(My.Resources.Sauvegarde_effectuée, MsgBoxStyle.Information,
                       My.Resources.DRANERO_BrasaNix_Sauvegarde)
                Me.Text = "DRANERO-BrasaNix - " & OpenFileDialog_DWG.FileName
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Exports every folio to a single PDF. The proposed file name is the drawing path with ".dwg"
    ''' replaced by ".pdf". The values 210 and 297 match the A4 sheet size in millimetres, and the
    ''' layout combo box is passed along as well.
    ''' </summary>
    Public Sub Imprimer()
        Active_Progress_bar()
        Dim SaveFileDialog_PDF_ALL As New System.Windows.Forms.SaveFileDialog
        SaveFileDialog_PDF_ALL.Filter = My.Resources.Fichier_PDF_pdf_pdf
        SaveFileDialog_PDF_ALL.FileName = Replace(OpenFileDialog_DWG.FileName, ".dwg", ".pdf")
        If SaveFileDialog_PDF_ALL.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Bool_export_ok As Boolean = False
            Using class_Pdf As New Class_PDF
                Bool_export_ok = class_Pdf.Export_All_Folios_PDF(db, SaveFileDialog_PDF_ALL.FileName, 210, 297, ToolStripComboBox_Liste_presentation)
            End Using
            ' The offer to open the file depends only on what Export_All_Folios_PDF returns.
            If Bool_export_ok = True Then
                If MsgBox(My.Resources.Souhaitez_vous_ouvrir_le_fichi1, MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                    Process.Start(SaveFileDialog_PDF_ALL.FileName)
                End If
            End If
        End If
        Arret_Progress_bar()
    End Sub


    Private Sub ImprimerToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimerToolStripButton.Click
        If bool_open_dwg = True Then
            Imprimer()
        End If
    End Sub

    Private Sub ImpressionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpressionToolStripMenuItem.Click
        If bool_open_dwg = True Then
            Imprimer()
        End If
    End Sub

    ''' <summary>
    ''' Each save path here goes through Save_DWG and only runs while a drawing is open.
    ''' </summary>
    Sub Save()
        If bool_open_dwg = True Then
            Save_DWG()
        End If
    End Sub
    Private Sub EnregistrerToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnregistrerToolStripMenuItem1.Click
        If bool_open_dwg = True Then
            Save()
        End If
    End Sub



    ''' <summary>
    ''' Returns the form to its no-document state. It empties both grids, every title-block,
    ''' company, supply and logo field, the two check menu states and the folio tree, then clears
    ''' bool_open_dwg so that the guarded handlers do nothing until a drawing is opened again.
    ''' </summary>
    Private Sub Reset_appli()

        DataGridView_Indice.Rows.Clear()
        DataGridView_Indice.Update()
        DataGridView_Départs.Rows.Clear()
        DataGridView_Départs.Update()
        ''''''''''''''''''''''''''''''name plan'''''''''''''''''''''''''''''''''''''''
        TextBox_nom_societe.Text = ""
        TextBox_Adresse.Text = ""
        TextBox_Code_postal_et_ville.Text = ""
        TextBox_Contact.Text = ""
        TextBox_IK1.Text = ""
        TextBox_IK2.Text = ""
        TextBox_Régime_de_neutre.Text = ""
        TextBox_origine.Text = ""
        TextBox_Reseau.Text = ""
        TextBox_nom_coffret.Text = ""

        ''''''' arrivé
        TextBox_Arrivée_description.Text = ""
        TextBox_Arrivée_type_cable.Text = ""
        TextBox_Arrivée_cable.Text = ""
        TextBox_Arrivée_longueur.Text = ""
        TextBox_Arrivée_puissance.Text = ""
        TextBox_Arrivée_commentaire.Text = ""


        '''''''rechercher info cartouche
        TextBox_description_1.Text = ""
        TextBox_description_2.Text = ""
        TextBox_description_3.Text = ""

        TextBox_numero_affaire.Text = ""
        TextBox_nom_client.Text = ""
        TextBox_service_client.Text = ""

        TextBox_titre_affaire.Text = ""
        TextBox_ss_titre_affaire.Text = ""

        TextBox_titre_plan.Text = ""
        TextBox_ss_titre_plan.Text = ""
        TextBox_numero_plan.Text = ""
        ''''''''''''''''''''''''loogo'''''''''''''''''''''''''''''''
        Str_adresse_logo = ""
        TextBox_Logo.Text = ""
        PictureBox_logo.Image = Nothing
        ToolStripMenuItem_Doublon.Checked = False
        ToolStripMenuItem_Descrption_Type_Verif.Checked = False
        ' Called after DataGridView_Indice has been emptied, so the revision update sees no
        ' revision rows.
        MAJ_Indice_Revision()
        Bool_New_fichier_dwg = False
        ''dgb folio'''''''''''''''''''''''''''''''''''''''''''''
        TreeView_Folio.Nodes("Noeud_Folios").Nodes.Clear()
        ' Double_debut_schema is reset to a fixed large negative value along with the rest of the
        ' state.
        Double_debut_schema = -10000000000000.0#
        bool_open_dwg = False
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub
    ''' <summary>
    ''' Creates a new schematic from the template drawing. The user is first asked about saving, and
    ''' Cancel stops the progress bar before leaving.
    ''' </summary>
    Sub Nouveau()
        Active_Progress_bar()
        Dim Msg_result As MsgBoxResult = Proposer_Enregistrement()
        If Msg_result = MsgBoxResult.Cancel Then
            Arret_Progress_bar()
            Exit Sub
        End If
        ''''''''''''''''''''''''''''''''''''''''
        Bool_New_fichier_dwg = True
        Dim Bool_ok As Boolean = False
        Dim Class_logiciel_Dranero_brasanix As Class_Logiciel_DRANERO_Brasanix = New Class_Logiciel_DRANERO_Brasanix
        Lancement_application(Bool_ok, Class_logiciel_Dranero_brasanix.Path_Schema_Elec_Modele_Dwg, "")
        ' The open flag follows the launch result both ways, so a failed launch leaves the form
        ' with no drawing open.
        If Bool_ok = True Then bool_open_dwg = True Else bool_open_dwg = False
        Arret_Progress_bar()
    End Sub
    ''' <summary>
    ''' Opens a drawing. The save prompt runs before the progress bar starts, so Cancel can leave
    ''' without stopping it.
    ''' </summary>
    Private Sub Open()
        Dim Msg_result As MsgBoxResult = Proposer_Enregistrement()
        If Msg_result = MsgBoxResult.Cancel Then Exit Sub

        Active_Progress_bar()
        Bool_New_fichier_dwg = False
        Dim Bool_ok As Boolean = False
        Dim Class_logiciel_Dranero_brasanix As Class_Logiciel_DRANERO_Brasanix = New Class_Logiciel_DRANERO_Brasanix

        ' The same template path and empty string are passed as in Nouveau, and the new-file flag
        ' set just above is what differs. On failure bool_open_dwg is left unchanged.
        Lancement_application(Bool_ok, Class_logiciel_Dranero_brasanix.Path_Schema_Elec_Modele_Dwg, "")
        If Bool_ok = True Then
            bool_open_dwg = True
        End If
        Arret_Progress_bar()
    End Sub
    Private Sub OuvrirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripMenuItem.Click
        Open()
    End Sub

    Private Sub NouveauToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NouveauToolStripMenuItem.Click
        Nouveau()

    End Sub

    Private Sub NouveauToolStripButton_Click(sender As Object, e As EventArgs) Handles NouveauToolStripButton.Click
        Nouveau()
    End Sub

    Private Sub OuvrirToolStripButton_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripButton.Click
        Open()
    End Sub

    ''' <summary>
    ''' Closing the form shuts down Teigha with the device, the database and the services object.
    ''' </summary>
    Private Sub Form_Schema_Elec_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Using Class_DRANERO_Teigha = New Class_DRANERO_Teigha
            Class_DRANERO_Teigha.Arret_Teigha(hDevice, db, services)
        End Using
    End Sub
    ''' <summary>
    ''' Checks the licence using the e-mail and key text boxes and closes the form only in the
    ''' Key_Bloqué state. Any other state leaves the form open.
    ''' </summary>
    Private Sub Function_verification_connexion()
        Dim Class_Validation As New Class_Validation
        Dim Etat As Class_Validation.Etat_Licence
        Etat = Class_Validation.Verification_Logiciel(TextBox_Email.Text, TextBox_Key.Text)
        If Etat = Class_Validation.Etat_Licence.Key_Bloqué Then
            Me.Close()
        End If
    End Sub

    Private Sub panel1_Paint(sender As Object, e As PaintEventArgs) Handles panel1.Paint

    End Sub
End Class
