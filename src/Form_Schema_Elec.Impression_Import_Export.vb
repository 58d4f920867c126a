' Runs the schematic form's batch processing of folios, spreadsheet import and export of the
' feeder grid, the automatic design wizard, and the grid events that write cell edits into the
' open drawing. Batch processing opens each listed drawing into the shared db, applies the options
' ticked in the dialog, exports a PDF and saves, then leaves a new blank drawing open. Grid edits
' store the old value for undo when editing starts, and write the new value to db and redraw when
' it changes. Shared form flags tell the handlers whether to redraw, show messages or mark the
' edit as coming from an import. Option Compare Text makes every string = and <> in this file
' ignore case, so a layout named "model" matches "Model".
Option Compare Text

Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form

    ' Déclaration des variables pour le dessin de l'aperçu

    ' Déclaration globale de l'objet Form2 pour conception auto 

    'Declaration Form3 carnet cable
    'Detection de modif BD_DRANERO

#Region "IMPRESSIONS SCHÉMA"
    ''' <summary>
    ''' The ticked options run on each folio in a fixed order: company info, job info, revision
    ''' index, numbering, layouts, PDF, save. Because of this order the PDF shows all earlier edits
    ''' and the save stores them. Choosing Cancel at the save prompt stops the sub before the dialog
    ''' opens.
    ''' </summary>
    Private Sub Imprimer_plusieurs_plans()
        '####################################################################################################
        ' PROCEDURE QUI PERMET D'IMPRIMER PLUSIEURS FOLIOS SCHÉMA 
        '####################################################################################################
        If Proposer_Enregistrement() = MsgBoxResult.Cancel Then Exit Sub

        Dim My_Form_AC As New Dialog_Imprimer_plusieurs_schémas
        Dim Class_BRASANIX As New Class_Logiciel_DRANERO_Brasanix
        If My_Form_AC.ShowDialog = DialogResult.OK Then
            If My_Form_AC.DataGridView_Liste.Rows.Count > 0 Then

                ' The form stays disabled for the whole loop so user clicks cannot reach the grid
                ' or the drawing while db moves from one folio to the next.
                Me.Enabled = False

                ' Each row's "Column_LIEN" cell holds the full path of one drawing, and rows are
                ' handled in grid order. The Count check above means an empty list never reaches
                ' this loop.
                For i As Integer = 0 To My_Form_AC.DataGridView_Liste.Rows.Count - 1
                    ' DEFINITION DU PATH DU DWG
                    Dim Path_dwg_folio As String = My_Form_AC.DataGridView_Liste.Item("Column_LIEN", i).Value
                    ' "F01.dwg" gives "F01.pdf" next to the drawing, whatever the extension's case.
                    Dim Path_pdf As String = IO.Path.ChangeExtension(My_Form_AC.DataGridView_Liste.Item("Column_LIEN", i).Value.ToString(), ".pdf")

                    ' Loading the folio replaces db and the form's current drawing state, so every
                    ' later step in this iteration acts on this folio only.
                    Lancement_application(True, Class_BRASANIX.Path_Schema_Elec_Modele_Dwg, Path_dwg_folio)

                    ' Edits are made in model space. Because of Option Compare Text, a combo
                    ' already showing "MODEL" or "model" is left unchanged.
                    If ToolStripComboBox_Liste_presentation.Text <> "Model" Then ToolStripComboBox_Liste_presentation.Text = "Model"

                    ' The dialog fields stay the same during the loop, so every folio in the batch
                    ' gets the same company name, address, postcode and contact before
                    ' Maj_info_societe runs.
                    If My_Form_AC.CheckBox_mise_ajour_info_société.Checked Then
                        TextBox_nom_societe.Text = My_Form_AC.TextBox_nom_societe.Text
                        TextBox_Adresse.Text = My_Form_AC.TextBox_Adresse.Text
                        TextBox_Code_postal_et_ville.Text = My_Form_AC.TextBox_Code_postal_et_ville.Text
                        TextBox_Contact.Text = My_Form_AC.TextBox_Contact.Text
                        Maj_info_societe()
                    End If
                    ' The five job fields are copied in the same way, so every folio gets
                    ' identical job number, client, service, title and subtitle values.
                    If My_Form_AC.CheckBox_maj_info_affaire.Checked Then
                        TextBox_numero_affaire.Text = My_Form_AC.TextBox_numero_affaire.Text
                        TextBox_nom_client.Text = My_Form_AC.TextBox_nom_client.Text
                        TextBox_service_client.Text = My_Form_AC.TextBox_service_client.Text
                        TextBox_titre_affaire.Text = My_Form_AC.TextBox_titre_affaire.Text
                        TextBox_ss_titre_affaire.Text = My_Form_AC.TextBox_ss_titre_affaire.Text
                        Maj_info_affaire()
                    End If
                    If My_Form_AC.CheckBox_modifier_lindice.Checked Then
                        ' The whole dialog is passed in, so the index routine reads its own
                        ' settings from it and not from this form.
                        Modifie_indice_suivant_form_multi_impression(My_Form_AC)
                    End If

                    ' Numbering runs before the PDF export, so the exported sheets carry the
                    ' updated marks.
                    If My_Form_AC.CheckBox_Reperer.Checked Then
                        Reperer()
                    End If

                    If My_Form_AC.CheckBox_Présentations.Checked Then
                        mise_a_jour_presentation()
                    End If

                    If My_Form_AC.CheckBox_imprimer.Checked Then
                        Using cls_pdf As New Class_PDF
                            ' The values 210 and 297 are passed unchanged for every folio, with
                            ' the layout combo so that the exporter can go through the drawing's
                            ' layouts.
                            cls_pdf.Export_All_Folios_PDF(db, Path_pdf, 210, 297, ToolStripComboBox_Liste_presentation)
                        End Using
                    End If
                    ' A failed save only shows a warning naming the folio, and the loop goes on to
                    ' the next row. Exceptions of other types are not caught here.
                    If My_Form_AC.CheckBox_Save.Checked Then
                        Try
                            db.Save()
                        Catch ex As Teigha.Runtime.Exception
                            MsgBox("Impossible de sauvegarder le fichier : " & Path_dwg_folio, 48, "DRANERO-BrasaNix")
                        End Try
                    End If

                    ' A forced collection and a wait for finalizers between folios release the
                    ' previous drawing's objects before the next one is loaded.
                    GC.Collect()
                    GC.WaitForPendingFinalizers()

                Next

                Me.Enabled = True

                ' After the batch, a blank drawing is built at the empty-file path and that path
                ' becomes the current file name, so the form does not stay on the last processed
                ' folio.
                OpenFileDialog_DWG.FileName = Class_BRASANIX.Path_fichier_vide_dwg
                Using cls_teigha As New Class_DRANERO_Teigha
                    cls_teigha.Creation_Bac_DRANERO_File_DWG(OpenFileDialog_DWG.FileName)
                End Using



                GC.Collect()
                GC.WaitForPendingFinalizers()

                ' The last folio's database is disposed before the blank file is opened into db.
                ' Any Teigha exception raised while disposing is ignored.
                If Not db = Nothing Then
                    Try
                        db.Dispose()
                        GC.Collect()
                    Catch ex As Teigha.Runtime.Exception
                    End Try
                End If

                Using cls_teigha As New Class_DRANERO_Teigha
                    ' The blank drawing is opened into db and attached to the view device and the
                    ' layout combo, which is passed for two parameters.
                    cls_teigha.Open_DWG(db, hDevice, lm, ToolStripComboBox_Liste_presentation, panel1, OpenFileDialog_DWG.FileName, ToolStripComboBox_Liste_presentation, True, False)
                End Using

                ' Resetting the application state and the window title makes the form look like a
                ' freshly opened empty drawing before the confirmation appears.
                Reset_appli()
                Me.Text = My.Resources.DRANERO_BrasaNix_Schéma_Electrique
                MsgBox("Impressions éffectuées", 64, "DRANERO-BrasaNix")
            Else
                ' This branch is reached only when the dialog returned OK with no rows.
                MsgBox("Aucun fichier dans la liste, merci d'éffectuer un glisser/déposer dans la fenetre", 64, "DRANERO-BrasaNix")
            End If
        End If
    End Sub

    Private Sub UnifilaireOuMultifilaireToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UnifilaireOuMultifilaireToolStripMenuItem1.Click
        ' CLICK SUR LE MENU DE PASSAGE DU MULTICAIBLE AU MONOCABLE
        Unifilaire_ou_multifilaire()
    End Sub
    Private Sub ImprimerPlusieursSchémasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimerPlusieursSchémasToolStripMenuItem.Click
        ' While the flag is raised, CellValueChanged skips hDevice.Update. The many grid edits
        ' made during the batch therefore do not each cause a screen redraw. The flag is lowered
        ' when the batch returns.
        Bool_ne_plus_afficher_image = True
        Imprimer_plusieurs_plans()
        Bool_ne_plus_afficher_image = False
    End Sub

#End Region

#Region "IMPORTATION EXPORTE CSV MODIFIEE"
    ''' <summary>
    ''' Copies the template workbook to the chosen file, then writes the feeder grid into that copy
    ''' and passes it the drawing's short file name. The target is first checked with FileInUse so
    ''' that the copy never overwrites a workbook that is open elsewhere.
    ''' </summary>
    Private Sub ToolStripMenuItem_carnet_exporter_excel_Click(sender As Object, e As EventArgs)
        '####################################################################################################
        ' PROCEDURE QUI PERMET D'EXPORTER LES ATTRIBUTS VERS UN FICHER EXCEL 
        '####################################################################################################

        If bool_open_dwg Then

            ' The progress bar starts before the save dialog. It is stopped at the end of the sub
            ' on every path, including Cancel.
            Active_Progress_bar()
            If SaveFileDialog_Excel_XLSX.ShowDialog = DialogResult.OK Then

                If MsgBox(" Confirmer l'EXPORTATION des attributs vers le fichier : " + SaveFileDialog_Excel_XLSX.FileName, MsgBoxStyle.YesNo, "EXPORTATION") = MsgBoxResult.Yes Then
                    Me.Progress_Bar_UP()

                    Dim Class_Outils As New Class_Outils
                    If Class_Outils.FileInUse(SaveFileDialog_Excel_XLSX.FileName) = False Then
                        Try
                            Using cls_teigha As New Class_DRANERO_Teigha
                                Me.Progress_Bar_UP()
                                Dim Class_BRASANIX As New Class_Logiciel_DRANERO_Brasanix
                                ' The third argument True overwrites an existing file. The grid is
                                ' then written into a workbook that already has the template's
                                ' layout.
                                My.Computer.FileSystem.CopyFile(Class_BRASANIX.Path_CARNET_CABLES_EXCEL, SaveFileDialog_Excel_XLSX.FileName, True)

                                Using cls_excel As New Class_DRANERO_Excel
                                    cls_excel.Liste_Départs_dans_excel(DataGridView_Départs, SaveFileDialog_Excel_XLSX.FileName, OpenFileDialog_DWG.SafeFileName)
                                End Using
                                DataGridView_Départs.AutoResizeColumns()
                            End Using
                            If MsgBox("Souahitez vous ouvrir le fichier EXCEL", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                                System.Diagnostics.Process.Start(SaveFileDialog_Excel_XLSX.FileName)
                            End If
                        Catch ex As Teigha.Runtime.Exception
                            ' Only Teigha exceptions are reported here. The message joins a
                            ' resource text with the exception's own message.
                            MsgBox(My.Resources.Erreur_lors_de_la_création_du_0 & vbCrLf & ex.Message, 64, "DRANERO-BrasaNix - Erreur")
                        End Try
                    Else
                        MsgBox("Fichier en cours d'utilisation", 64, "DRANERO-BrasaNix")
                    End If
                End If
            End If
            Arret_Progress_bar()
        End If
    End Sub

    ''' <summary>
    ''' The import flag stays raised for the whole handler, including the Cancel paths.
    ''' CellValueChanged passes it on to the write-through routine, so cells changed by the import
    ''' are flagged as coming from a workbook. The flag is lowered at the end in every case.
    ''' </summary>
    Private Sub ToolStripMenuItem_carnet_importer_excel_Click(sender As Object, e As EventArgs)
        '####################################################################################################
        ' PROCEDURE QUI PERMET D'IMPORTER LES DÉPARTS DEPUIS UN FICHIER EXCEL
        '####################################################################################################
        If bool_open_dwg Then
            bool_schema_depuis_excel = True
            If OpenFileDialog_Excel_XLSX.ShowDialog = DialogResult.OK Then

                If MsgBox(" Confirmer l'IMPORTATION du fichier : " + OpenFileDialog_Excel_XLSX.FileName, MsgBoxStyle.YesNo, "IMPORTATION") = MsgBoxResult.Yes Then
                    Active_Progress_bar()
                    ' The drawing is marked as modified before any row is imported.
                    Bool_modification_du_dwg = True
                    Using cls_excel As New Class_DRANERO_Excel
                        cls_excel.Importer_Carnet_cables_depuis_excel(DataGridView_Départs, OpenFileDialog_Excel_XLSX.FileName)
                    End Using
                    Arret_Progress_bar()
                End If
            End If
            bool_schema_depuis_excel = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the TYPE_CABLE combo column accept typed values. A value missing from the column's item
    ''' list is added to the list before validation ends, so the combo cell accepts it. The cell is
    ''' then set to that value, and the new item becomes available in every row.
    ''' </summary>
    Private Sub DataGridView_Départs_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView_Départs.CellValidating
        If e.ColumnIndex = TYPE_CABLE.Index Then
            If Not TYPE_CABLE.Items.Contains(e.FormattedValue) Then
                TYPE_CABLE.Items.Add(e.FormattedValue)
                Me.DataGridView_Départs(e.ColumnIndex, e.RowIndex).Value = e.FormattedValue
            End If
        End If
    End Sub
    ''' <summary>
    ''' Changing the editing combo to DropDown lets the user type free text in TYPE_CABLE. TryCast
    ''' returns Nothing when the editor is not a combo, and then nothing is changed.
    ''' </summary>
    Private Sub DataGridView_Départs_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView_Départs.EditingControlShowing
        If Me.DataGridView_Départs.CurrentCellAddress.X = Me.TYPE_CABLE.Index Then
            Dim cmb As ComboBox = TryCast(e.Control, ComboBox)
            If cmb IsNot Nothing Then cmb.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub
#End Region

#Region "CONCEPTION AUTO"
    Private Sub Button17_Click_1(sender As Object, e As EventArgs)
        Remplir_affaire_depuis_nom_fichier()
    End Sub
    Sub Conception_auto()
        ' This form is hidden while the wizard is shown as a modal dialog. Both outcomes show this
        ' form again and hide the cable-book form.
        Me.Hide()
        ' Mono garde le OK du dernier "Générer" quand l'assistant est remontré (.NET le remet à None) :
        ' seul un nouveau "Générer" doit lancer la génération.
        My_Form_Conception_AUTO.DialogResult = DialogResult.None
        If My_Form_Conception_AUTO.ShowDialog() = DialogResult.OK Then
            Me.My_Form_Carnet_cable.Hide()
            Me.Show()

            ' Bool_mise_a_jour_dwg set to False makes CellValueChanged return before redrawing,
            ' for every cell the generator writes. Both flags and the form are restored once
            ' generation is finished.
            Bool_afficher_message = False
            Bool_mise_a_jour_dwg = False
            Me.Enabled = False

            ' LECTURE DES POINTS
            Dim Class_Conception_Auto As New Class_Conception_Auto
            ' Importer must run first, because Creation_Schema_AUTOMATIQUEMENT builds the
            ' schematic from the data read from the wizard.
            Class_Conception_Auto.Importer(My_Form_Conception_AUTO)

            Class_Conception_Auto.Creation_Schema_AUTOMATIQUEMENT()

            Me.Enabled = True


            Bool_mise_a_jour_dwg = True
            Bool_afficher_message = True
        Else
            Me.Show()
            Me.My_Form_Carnet_cable.Hide()
        End If
    End Sub
    Sub Conception_auto_JALRINIA()
    End Sub
#End Region

#Region "DataGridView_Départs"

    Private Sub ToolStripButton_undo_Depart_Click(sender As Object, e As EventArgs) Handles ToolStripButton_undo_Depart.Click
        ' Restores the value stored by the CellBeginEdit handler below.
        Undo_Datagridview_SCHEMA.Undo_Datagriview(DataGridView_Départs)
    End Sub
    Private Sub DataGridView_Départs_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_Départs.CellBeginEdit
        ' SAUVEGARDE DES VALEURS AVANT MODIFICATION
        If e.RowIndex = -1 Then Exit Sub
        ' Row -1 is the header row and is skipped. The value is stored before the edit is
        ' committed, so that Undo can bring back the previous content.
        Undo_Datagridview_SCHEMA.Sauvegarder_valeur_datagridview(DataGridView_Départs, e.RowIndex, e.ColumnIndex)
    End Sub
    ''' <summary>
    ''' Only the row at e.RowIndex receives a tag, and the counter goes up by one per event,
    ''' whatever e.RowCount is. For example, a counter at 5 tags the new row 5 and moves on to 6.
    ''' </summary>
    Private Sub DataGridView_Départs_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView_Départs.RowsAdded
        '####################################################################################################
        ' MODIFIE LE TAG DE LA LIGNE
        '####################################################################################################

        ' LE --tag-- DES LIGNE SERT A RETROUVER LE LIEN AVEC LE CARNET CABLE

        DataGridView_Départs.Rows(e.RowIndex).Tag = int_Tag_row_SCHEMA

        int_Tag_row_SCHEMA += 1
    End Sub

    Private Sub Button_generer_etiquette_dwg_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox_Logo_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Logo.TextChanged
    End Sub

    ''' <summary>
    ''' The chosen path is kept in TextBox_Logo even when the image cannot be loaded, because a
    ''' failure in Image.FromFile is silently ignored.
    ''' </summary>
    Private Sub Button_parcourir_logo_Click(sender As Object, e As EventArgs) Handles Button_parcourir_logo.Click
        If OpenFileDialog_JPG.ShowDialog = DialogResult.OK Then
            TextBox_Logo.Text = OpenFileDialog_JPG.FileName
            Try
                PictureBox_logo.Image = Image.FromFile(OpenFileDialog_JPG.FileName)
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Nothing is written while bool_modif_Datagridview is False. When it is True, the order is:
    ''' mark as modified, check duplicates, write to db, check duplicates again on the menu item,
    ''' then redraw if allowed.
    ''' </summary>
    Private Sub DataGridView_Départs_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Départs.CellValueChanged

        'GESTION DE LA MISE A JOUR VIA DATAGRIDVIEW DU DWG EN TEMPS RÊEL

        If bool_modif_Datagridview = False Then Exit Sub
        Bool_modification_du_dwg = True

        ' RECUPERATION DE L'ENTETE ASSOCIEE A L'INDEX DE COLONNE
        Dim name_Header As String = DataGridView_Départs.Columns(e.ColumnIndex).Name

        ' Feeder names are checked for duplicates before the value is written, and checked again
        ' after the write, this time updating ToolStripMenuItem_Doublon.
        If name_Header = "NOM_DEPART" Then Verifier_doublon(False)


        Using cls_read_save_schema As New Class_Read_Save_Schema
            ' The changed cell is written to db using its row and column name. The call also
            ' passes whether typed feeders are being inserted and whether the change comes from a
            ' spreadsheet import.
            cls_read_save_schema.DataGridView_Départs_Mise_a_jour_valeur(db, DataGridView_Départs, e.RowIndex, name_Header, ToolStripMenuItem_Inserer_des_départs_types.Checked, bool_schema_depuis_excel)
        End Using

        If name_Header = "NOM_DEPART" Then
            Using cls As New Class_Outils_Schema
                cls.Verifier_Doublon_Schema_Elec_Depart(DataGridView_Départs, ToolStripMenuItem_Doublon)
            End Using
        End If


        ' When the automatic design has turned live updates off, the method stops here and no
        ' redraw happens.
        If Bool_mise_a_jour_dwg = False Then Exit Sub
        If bool_effacer_ligne = False Then
            ' When no row is being deleted, the device is resized to the panel's bounds and
            ' redrawn. The redraw is skipped during batch printing.
            Dim bonds As Rectangle = panel1.Bounds
            hDevice.OnSize(bonds)
            If Not Me.Bool_ne_plus_afficher_image Then hDevice.Update()
        End If
    End Sub

    Private Sub DataGridView_Départs_CellBorderStyleChanged(sender As Object, e As EventArgs) Handles DataGridView_Départs.CellBorderStyleChanged

    End Sub

#End Region 'Datagridview_Départs

    Private Sub ToolStripButton_conception_auto_Click(sender As Object, e As EventArgs) Handles ToolStripButton_conception_auto.Click
        ' Both an open drawing and a non-empty db are required before the wizard is shown.
        If bool_open_dwg = False Then
            MsgBox("Merci de créer un nouveau fichier", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            Exit Sub
        End If
        If db = Nothing Then
            MsgBox("Merci de créer un nouveau fichier", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            Exit Sub
        End If
        Conception_auto()
    End Sub

    ''' <summary>
    ''' Inserts Carnet_cables elements, with the quantity taken from the folio count box. CInt
    ''' rounds a value such as "2.5" to 2, using banker's rounding.
    ''' </summary>
    Private Sub InsérerUnBornierToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If bool_open_dwg = False Then
            Exit Sub
        End If
        ' A folio count that is empty or not numeric inserts nothing. After insertion the count
        ' goes back to 1.
        If Not IsNumeric(ToolStripTextBox_Nbre_folio.Text) Then Exit Sub
        Dim Nbre_de_folio_multiple As Integer = CInt(ToolStripTextBox_Nbre_folio.Text)
        Bool_modification_du_dwg = True
        Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Carnet_cables, Nbre_de_folio_multiple)
        ' The Integer 1 is converted to the text "1" when it is assigned.
        ToolStripTextBox_Nbre_folio.Text = 1
    End Sub

    Private Sub TextBox_nom_societe_TextChanged(sender As Object, e As EventArgs) Handles TextBox_nom_societe.TextChanged

    End Sub

    ''' <summary>
    ''' Works like the handler above but inserts bornier elements. For example, a count of "3"
    ''' creates 3, after which the box is reset to "1".
    ''' </summary>
    Private Sub InsérerUnBornierToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles InsérerUnBornierToolStripMenuItem.Click
        ' INSERTION DES BORNIERS
        If bool_open_dwg = False Then
            Exit Sub
        End If
        If Not IsNumeric(ToolStripTextBox_Nbre_folio.Text) Then Exit Sub
        Dim Nbre_de_folio_multiple As Integer = CInt(ToolStripTextBox_Nbre_folio.Text)
        Bool_modification_du_dwg = True
        Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.bornier, Nbre_de_folio_multiple)
        ToolStripTextBox_Nbre_folio.Text = 1

    End Sub

    Private Sub Button_type_caneco_Click(sender As Object, e As EventArgs) Handles Button_type_caneco.Click
        ' The progress bar frames the breaker-type import and is stopped once both helper objects
        ' have been disposed.
        Active_Progress_bar()
        Using CLS_DB As New Class_DRANERO_Teigha
            Using cls As New Class_Outils_Schema
                cls.Importation_type_disjoncteur_depuis_caneco()
            End Using
        End Using
        Arret_Progress_bar()
    End Sub

    Private Sub Form_Schema_Elec_DoubleClick(sender As Object, e As EventArgs)
    End Sub

    Private Sub Label42aaa_Click(sender As Object, e As EventArgs) Handles Label42aaa.Click

    End Sub

    Private Sub ToolStripButton_Exporter_Excel_schema_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Exporter_Excel_schema.Click
        Dim cls As New Class_Outils()
        Try
            ' filePath starts empty, so the save dialog is always shown. Cancel leaves the sub
            ' before anything is written, and OverwritePrompt asks before replacing an existing
            ' file.
            Dim filePath As String = ""
            If String.IsNullOrWhiteSpace(filePath) Then
                Using dlg As New System.Windows.Forms.SaveFileDialog()
                    dlg.Title = "Choisir le fichier Excel"
                    dlg.Filter = "Classeur Excel (*.xlsx)|*.xlsx|Classeur Excel 97-2003 (*.xls)|*.xls|Tous les fichiers (*.*)|*.*"
                    dlg.AddExtension = True
                    dlg.OverwritePrompt = True
                    If dlg.ShowDialog() = DialogResult.OK Then
                        filePath = dlg.FileName
                    Else
                        Exit Sub
                    End If
                End Using
            End If

            ' vérif si un fichier est déjà ouvert par l'utilisateur
            If Not cls.FileInUse(filePath) Then
                Using cls_db_Teigha As New Class_DRANERO_Teigha
                    Using cls_ex As New Class_DRANERO_Excel
                        cls_ex.Liste_Attribut_dans_excel(DataGridView_Départs, filePath)
                    End Using
                End Using

                ' ouverture
                If System.IO.File.Exists(filePath) Then
                    Process.Start(filePath)
                Else
                    MsgBox("Le fichier n'a pas été trouvé après l'export : " & filePath, MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Fichier en cours d'utilisation. Fermez le fichier Excel puis réessayez.", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Teigha.Runtime.Exception
            MsgBox("Erreur pendant l'export vers Excel : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ToolStripButton_imoorter_excel_Click(sender As Object, e As EventArgs) Handles ToolStripButton_imoorter_excel.Click
        Dim cls As New Class_Outils()
        Try
            ' The confirmation comes before the file choice, so answering No skips the dialog
            ' altogether.
            If MsgBox("Confirmer importation ?", MsgBoxStyle.YesNo, "Import Excel") <> MsgBoxResult.Yes Then Exit Sub

            ' Choix du fichier import
            Dim filePath As String = OpenFileDialog_Excel_XLSX.FileName
            Using dlg As New OpenFileDialog()
                dlg.Title = "Sélectionner le fichier Excel à importer"
                dlg.Filter = "Classeur Excel (*.xlsx;*.xlsm;*.xls)|*.xlsx;*.xlsm;*.xls|Tous les fichiers (*.*)|*.*"
                dlg.CheckFileExists = True
                If dlg.ShowDialog() = DialogResult.OK Then
                    filePath = dlg.FileName
                    Try
                        OpenFileDialog_Excel_XLSX.FileName = filePath
                    Catch : End Try
                Else
                    Exit Sub
                End If
            End Using

            If System.IO.File.Exists(filePath) Then
                Using cls_db_Teigha As New Class_DRANERO_Teigha
                    Using cls_ex As New Class_DRANERO_Excel
                        ' Rows are matched using the name of the HANDLE_DEPART column, and a fixed
                        ' name string is passed to the importer. Only Teigha exceptions are caught
                        ' around the import.
                        cls_ex.Importer_ATTRIBUTS_depuis_excel(DataGridView_Départs, HANDLE_DEPART.Name, filePath, "BD_DRANERO")
                    End Using
                End Using
                MsgBox("Import terminé.", MsgBoxStyle.Information)
            Else
                MsgBox("Le fichier sélectionné est introuvable : " & filePath, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Teigha.Runtime.Exception
            MsgBox("Erreur pendant l'import depuis Excel : " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub ActivationToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

End Class
