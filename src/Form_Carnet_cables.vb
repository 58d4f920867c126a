' Keeps a cable schedule grid, DataGridView_Carnet_Cables, and fills it from four sources: block
' references read from a DWG file through Teigha, text on chosen layers, cable data built from a
' layout plan through the staging grid DataGridView_Prov, or a spreadsheet workbook. Imports add
' fixed columns by name through Ajouter_colonne_dranero, and block attributes add further columns,
' so later steps find values by column Name rather than by position. Rows can be filtered with the
' column and value combos, exported, checked against existing departures, or copied into the
' departure and BAES grids of Form_Schema_Elec.My_Form_Conception_AUTO through a mapping dialog.
' The filter combos fill themselves when dropped down and are emptied after each import so they
' are rebuilt from the new columns. Option Compare Text makes every "=" and InStr string
' comparison in the file case-insensitive, including column-name lookups and filter matches.
Option Compare Text
Public Class Form_Carnet_cables
    Private bool_importation_avec_dranero As Boolean = False

    ''' <summary>
    ''' Cancelling the close and hiding instead keeps this form object and its grid alive, so
    ''' showing the form again brings back the same cable schedule instead of an empty one.
    ''' </summary>
    Private Sub Form_Carnet_cables_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each radio button of the import dialog is tested on its own, and only an OK result runs any
    ''' import. After a block, text or layout-plan import the filter combos are emptied, because
    ''' their lists came from the previous columns and values. The spreadsheet path clears them
    ''' inside Import_par_excel, which also wipes the grid first.
    ''' </summary>
    Private Sub OuvrirToolStripButton_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripButton.Click
        Dim My_dialog_importer As New Dialog_Importer
        If My_dialog_importer.ShowDialog = DialogResult.OK Then
            If My_dialog_importer.RadioButton_Bloc.Checked = True Then
                Importer_bloc_dwg()
                ToolStripComboBox_colonne.Items.Clear()
                ToolStripComboBox_colonne.Text = ""
                ToolStripComboBox_tenant.Items.Clear()
                ToolStripComboBox_tenant.Text = ""
            End If
            If My_dialog_importer.RadioButton_texte.Checked = True Then
                Importer_texte()
                ToolStripComboBox_colonne.Items.Clear()
                ToolStripComboBox_colonne.Text = ""
                ToolStripComboBox_tenant.Items.Clear()
                ToolStripComboBox_tenant.Text = ""
            End If
            If My_dialog_importer.RadioButton_carnet_cable_dranero.Checked = True Then
                Creer_carnet_cable_depuis_plsbrasanix_dwg()
                ToolStripComboBox_colonne.Items.Clear()
                ToolStripComboBox_colonne.Text = ""
                ToolStripComboBox_tenant.Items.Clear()
                ToolStripComboBox_tenant.Text = ""
            End If
            If My_dialog_importer.RadioButton_excel.Checked = True Then
                Import_par_excel()

            End If
        End If
        ' A form opened with ShowDialog is not disposed when it closes, so it is disposed here
        ' whether the user confirmed or cancelled.
        My_dialog_importer.Dispose()
    End Sub

    ''' <summary>
    ''' Builds cable rows from a layout drawing in two steps:
    ''' Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec fills the staging grid, then
    ''' each staging row is appended to the cable grid. Rows already in the cable grid are kept. If
    ''' the user cancels the file dialog, the staging grid stays empty and nothing is added.
    ''' </summary>
    Private Sub Creer_carnet_cable_depuis_plsbrasanix_dwg()
        ' The staging grid is emptied first so only rows from this run are copied; any rows left
        ' from an earlier run would otherwise be appended again.
        DataGridView_Prov.Rows.Clear()
        '--------------------------------------------------------------------------------------
        'Creer un dataprov contenant toutes les infos sur les départs :
        '--------------------------------------------------------------------------------------

        Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec(DataGridView_Prov)

        '--------------------------------------------------------------------------------------
        'Importer toutes les infos sur les départs ici Carnet Cables:
        '--------------------------------------------------------------------------------------
        If DataGridView_Prov.Rows.Count > 0 Then
            ' The eight fixed columns are made sure to exist before rows are copied because the
            ' copy below writes cells by column Name. A column that already exists is reused with
            ' its current header. The staging grid must have columns with the same eight names, or
            ' the lookups by name fail.
            Ajouter_colonne_dranero("Column_Reperer", "Repère câble")
            Ajouter_colonne_dranero("Column_Armoire", "Tenant")
            Ajouter_colonne_dranero("Column_Section", "Section câble")
            Ajouter_colonne_dranero("Column_Type", "Type de câble")
            Ajouter_colonne_dranero("Column_Description", "Description")
            Ajouter_colonne_dranero("Column_Puissance", "Puissance")
            Ajouter_colonne_dranero("Column_Longueur", "Longueur")
            Ajouter_colonne_dranero("Column_Commentaire", "Commentaire")
            For compt_nombre_ligne_datagridview As Integer = 0 To DataGridView_Prov.Rows.Count - 1
                ' Rows.Add returns the index of the new row. That index is then used to fill each
                ' cell, so rows appended in the same run never overwrite each other.
                Dim int_Ajout_ligne As Integer = DataGridView_Carnet_Cables.Rows.Add()
                DataGridView_Carnet_Cables.Item("Column_Reperer", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Reperer", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Armoire", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Armoire", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Section", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Section", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Type", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Type", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Description", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Description", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Puissance", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Puissance", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Longueur", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Longueur", compt_nombre_ligne_datagridview).Value
                DataGridView_Carnet_Cables.Item("Column_Commentaire", int_Ajout_ligne).Value = DataGridView_Prov.Item("Column_Commentaire", compt_nombre_ligne_datagridview).Value
            Next
        End If


    End Sub


    ''' <summary>
    ''' Reads the chosen DWG into a fresh database, lets the user pick a block name in
    ''' Dialog_Liste_bloc, then adds one grid row per matching block reference. The Finally block
    ''' disposes the database even when reading the file or the import throws. An empty block choice
    ''' imports nothing and shows no message.
    ''' </summary>
    Private Sub Importer_bloc_dwg()

        If OpenFileDialog_DWG.ShowDialog = DialogResult.OK Then
            ' The two False arguments create a database without a default drawing, which
            ' ReadDwgFile then fills from the file.
            Dim database As New Teigha.DatabaseServices.Database(False, False)
            Try
                ' FileShare.ReadWrite lets the file be read while another program holds it open
                ' for writing.
                database.ReadDwgFile(OpenFileDialog_DWG.FileName, IO.FileShare.ReadWrite, False, Nothing)
                Dim My_dialog_liste_bloc As New Dialog_Liste_bloc
                My_dialog_liste_bloc.Load_DB(database)
                If My_dialog_liste_bloc.ShowDialog = DialogResult.OK Then
                    ' In VB a string compared with Nothing is treated as empty, so both tests
                    ' reject a blank block name.
                    If My_dialog_liste_bloc.ComboBox1.Text <> Nothing Then
                        If My_dialog_liste_bloc.ComboBox1.Text <> "" Then
                            ' These four columns must exist before
                            ' Importer_BLOC_Datagrdiview_Carnet_cable runs, since it writes each
                            ' new row's colour, layer and position by these column Names.
                            Ajouter_colonne_dranero("COULEUR", "Couleur")
                            Ajouter_colonne_dranero("LAYER", "Calque")
                            Ajouter_colonne_dranero("POSITION_X", "Position X")
                            Ajouter_colonne_dranero("POSITION_Y", "Position Y")
                            Importer_BLOC_Datagrdiview_Carnet_cable(DataGridView_Carnet_Cables, database, My_dialog_liste_bloc.ComboBox1.Text)
                        End If
                    End If
                End If
                My_dialog_liste_bloc.Dispose()
            Finally
                database.Dispose()
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Walks every entity in model space inside one transaction and keeps block references that lie
    ''' at or right of Form_Schema_Elec.Double_debut_schema and whose resolved name equals
    ''' Str_name_bloc_a_importer. Each match adds a row with colour, layer and insertion point, then
    ''' one cell per attribute. Errors on a single entity are caught and ignored so one bad object
    ''' does not stop the scan. A message appears only when nothing matched.
    ''' </summary>
    Sub Importer_BLOC_Datagrdiview_Carnet_cable(ByRef DataGridView_Blocs As System.Windows.Forms.DataGridView, _
                                    ByVal database As Teigha.DatabaseServices.Database, _
                                    ByRef Str_name_bloc_a_importer As String)

        'Permet l'importation des blocs dans un carnet de cable ou toutes autres declaration du type ci-dessus

        Dim bool_bloc_trouve As Boolean = False
        Using transaction As Teigha.DatabaseServices.Transaction = database.TransactionManager.StartTransaction
            Using blocktable As Teigha.DatabaseServices.BlockTable = _
            database.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)

                'extraire la collection class_info_Ascii_Bloc (avec nom du bloc, coords et attributs de chaque bloc
                Using blockTableRecord As Teigha.DatabaseServices.BlockTableRecord = transaction.GetObject(blocktable(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForRead)
                    For Each objectID As Teigha.DatabaseServices.ObjectId In blockTableRecord
                        Try
                            ' The last two arguments ask GetObject not to open erased objects and
                            ' to open objects on locked layers anyway, so entities on locked
                            ' layers are still read.
                            Using dbobject As Teigha.DatabaseServices.DBObject = transaction.GetObject(objectID, Teigha.DatabaseServices.OpenMode.ForRead, False, True)
                                Dim Str_typedobjet As String = ""
                                Try
                                    Str_typedobjet = dbobject.GetType().Name
                                Catch exception As Exception
                                End Try
                                ' The exact runtime type name is compared, so objects of classes
                                ' derived from BlockReference, whose type names differ, are not
                                ' treated as blocks here.
                                If Str_typedobjet = "BlockReference" Then
                                    Using blockReference As Teigha.DatabaseServices.BlockReference = _
                                    CType(dbobject, Teigha.DatabaseServices.BlockReference)
                                        ' Only references at or right of the schema start are
                                        ' taken. For example, with Double_debut_schema = 1000, a
                                        ' block inserted at X = 999.5 is skipped and one at X =
                                        ' 1000 is kept.
                                        If blockReference.Position.X >= Form_Schema_Elec.Double_debut_schema Then
                                            Dim bool_bloc_dynamique As Boolean = True
                                            Dim Str_Name_bloc_classique As String = ""
                                            Using class_teigha As New Class_DRANERO_Teigha
                                                ' The name compared is the one returned by
                                                ' Str_True_Name_Bloc_Dynamique, not
                                                ' blockReference.Name. Under Option Compare Text the
                                                ' match ignores case.
                                                Str_Name_bloc_classique = class_teigha.Str_True_Name_Bloc_Dynamique(database, transaction, blockReference)
                                            End Using
                                            If Str_name_bloc_a_importer = Str_Name_bloc_classique Then

                                                bool_bloc_trouve = True
                                                Dim int_Ajout_ligne As Integer = DataGridView_Blocs.Rows.Add()
                                                ' The colour index is turned into text and then into
                                                ' a colour word. Index 3 gives "VERT", while index 7
                                                ' has no entry and is stored as "7".
                                                DataGridView_Blocs.Item("COULEUR", int_Ajout_ligne).Value = Couleur_en_texte(blockReference.Color.ColorIndex.ToString)
                                                DataGridView_Blocs.Item("LAYER", int_Ajout_ligne).Value = blockReference.Layer.ToString
                                                DataGridView_Blocs.Item("POSITION_X", int_Ajout_ligne).Value = blockReference.Position.X
                                                DataGridView_Blocs.Item("POSITION_Y", int_Ajout_ligne).Value = blockReference.Position.Y
                                                ' Attribute values go into the row just added, and a
                                                ' column is created for any attribute tag not yet in
                                                ' the grid.
                                                Importer_Attribut_dans_datagridview(blockReference, DataGridView_Blocs, int_Ajout_ligne)
                                            End If

                                        End If
                                    End Using
                                End If

                            End Using

                        Catch

                        End Try
                    Next
                End Using
            End Using
        End Using

        ' bool_bloc_trouve is set only on a name match. If every matching entity fails inside the
        ' Catch, the "not found" message is still shown.
        If bool_bloc_trouve = False Then
            MsgBox("Bloc introuvable sur votre plan", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If
    End Sub

    ''' <summary>
    ''' Maps colour index strings to French colour words: indexes 1 to 6 get names, 256 (colour by
    ''' layer) gives "DUCALQUE" and 0 (colour by block) gives "DUBLOC". Any other index is returned
    ''' unchanged, for example "42" stays "42".
    ''' </summary>
    Private Function Couleur_en_texte(ByVal Color_Index As String) As String
        Dim str_TYPE_CABLE As String = Color_Index
        If Color_Index = "1" Then str_TYPE_CABLE = "ROUGE"
        If Color_Index = "2" Then str_TYPE_CABLE = "JAUNE"
        If Color_Index = "3" Then str_TYPE_CABLE = "VERT"
        If Color_Index = "4" Then str_TYPE_CABLE = "CYAN"
        If Color_Index = "5" Then str_TYPE_CABLE = "BLEU"
        If Color_Index = "6" Then str_TYPE_CABLE = "MAGENTA"
        If Color_Index = "256" Then str_TYPE_CABLE = "DUCALQUE"
        If Color_Index = "0" Then str_TYPE_CABLE = "DUBLOC"
        Return str_TYPE_CABLE
    End Function

    ''' <summary>
    ''' For each attribute of the reference, the grid column whose Name equals the tag is looked up,
    ''' with case ignored. If none exists, a column is created with that tag as Name and header and
    ''' a ControlLight default background. The cell for this row is then painted white and given the
    ''' attribute text. Cells of rows whose block lacks a tag keep the grey default. For example,
    ''' block A with tags NOM and SECTION and block B with only NOM leave B's SECTION cell grey.
    ''' </summary>
    Private Sub Importer_Attribut_dans_datagridview(ByRef BRef_Description As Teigha.DatabaseServices.BlockReference, ByRef DataGridView_Attributs As System.Windows.Forms.DataGridView, ByVal Int_Row As Integer)
        For compt As Integer = 0 To BRef_Description.AttributeCollection.Count - 1
            Using AttRef As Teigha.DatabaseServices.AttributeReference = _
            BRef_Description.AttributeCollection(compt).GetObject(Teigha.DatabaseServices.OpenMode.ForRead, False, True)

                Dim Str_tag As String = AttRef.Tag
                Dim str_Txt_value As String = AttRef.TextString

                Dim Bool_Exist As Boolean = False
                For compt_table As Integer = 0 To DataGridView_Attributs.ColumnCount - 1 Step 1
                    If DataGridView_Attributs.Columns(compt_table).Name = Str_tag Then
                        Bool_Exist = True
                        Exit For
                    End If
                Next
                If Bool_Exist = False Then
                    Dim int_column_Ajout As Integer = DataGridView_Attributs.Columns.Add(Str_tag, Str_tag)
                    ' Auto-sizing is turned off for each new attribute column; widths are fitted
                    ' later by the explicit AutoResizeColumns calls.
                    DataGridView_Attributs.Columns(int_column_Ajout).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    DataGridView_Attributs.Columns(int_column_Ajout).DefaultCellStyle.BackColor = SystemColors.ControlLight
                End If
                ' The white background marks a cell that received a real attribute value, as
                ' opposed to the grey default of its column.
                DataGridView_Attributs.Item(Str_tag, Int_Row).Style.BackColor = Color.White
                DataGridView_Attributs.Item(Str_tag, Int_Row).Value = str_Txt_value
            End Using
        Next
    End Sub


    ''' <summary>
    ''' Asks for a DWG, opens it through Class_DRANERO_Teigha, lets Class_Outils_Carnet_Cables fill
    ''' DataGridView_Prov from it, then closes the database with Arret_Teigha. The grid is filled
    ''' before the close because the fill reads from the open database. The Debug.Print timing
    ''' traces only run in debug builds.
    ''' </summary>
    Public Sub Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec(ByVal My_datagridview_Depart As DataGridView)
        'Cette fonction charge toutes les réferences d'un fichier DWG
        Debug.Print("Carnet de câbles : a) ouverture fichier DWG" & " T:" & DateTime.Now.ToLongTimeString & "." & DateTime.Now.Millisecond)
        ' Cancelling the file dialog leaves DataGridView_Prov untouched. The caller has already
        ' cleared it, so no rows follow.
        If OpenFileDialog_DWG.ShowDialog() = DialogResult.OK Then
            Dim My_Teigha_Database As New Teigha.DatabaseServices.Database()

            Using CTeigha As New Class_DRANERO_Teigha
                CTeigha.Open_Lite_DWG_Database(My_Teigha_Database, Me.OpenFileDialog_DWG.FileName)
            End Using


            Using Carnet_cable As New Class_Outils_Carnet_Cables
                Carnet_cable.Creation_Carnet_cable(My_Teigha_Database, DataGridView_Prov, False, Nothing)
            End Using

            Using CTeigha As New Class_DRANERO_Teigha
                ' Closing happens after the fill and before the resize, so the database is not
                ' kept open while the grid is laid out.
                CTeigha.Arret_Teigha(Nothing, My_Teigha_Database, Nothing)
            End Using

            '----------------------------------------------------------------------------------------------------------
            '9) Affichage des départs
            '----------------------------------------------------------------------------------------------------------

            DataGridView_Prov.AutoResizeColumns()

        End If
        Debug.Print("Carnet de câbles : b) ouverture fichier DWG" & " T:" & DateTime.Now.ToLongTimeString & "." & DateTime.Now.Millisecond)
    End Sub

    ''' <summary>
    ''' Lists every layer of the DWG last chosen in OpenFileDialog_DWG as a checked item of the text
    ''' dialog. The caller must have chosen the file before this runs. The database is opened only
    ''' to read the layer table and is closed with Arret_Teigha before returning, so the later text
    ''' import opens the file again.
    ''' </summary>
    Private Sub Importer_calque_dans_dialog_importer_texte(ByRef My_form_dialog_texte As Dialog_Importer_texte)
        Dim My_Teigha_Database As New Teigha.DatabaseServices.Database()

        Using CTeigha As New Class_DRANERO_Teigha
            CTeigha.Open_Lite_DWG_Database(My_Teigha_Database, Me.OpenFileDialog_DWG.FileName)
        End Using
        'ajouter les différents layers 
        Dim Bool_premier_check As Boolean
        '-----------------------------------------------------------------------------------
        ' Obtain the layer table for the drawing
        '-----------------------------------------------------------------------------------

        Using Transaction_Lite As Teigha.DatabaseServices.Transaction = My_Teigha_Database.TransactionManager.StartTransaction
            Using Table_calque As Teigha.DatabaseServices.LayerTable = _
            Transaction_Lite.GetObject(My_Teigha_Database.LayerTableId, _
            Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                For Each Objet_ID As Teigha.DatabaseServices.ObjectId In Table_calque
                    Using Objet_Temp As Teigha.DatabaseServices.LayerTableRecord = _
                    Transaction_Lite.GetObject(Objet_ID, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' InStr returns 0 when "XREF" is absent. Upper-casing the name first means
                        ' a layer such as "Fond_xref" is left out as well.
                        Dim int_InStr As Integer = InStr(Objet_Temp.Name.ToUpper, "XREF")
                        If int_InStr = 0 Then
                            ' Bool_premier_check is set to True before every Add, so each listed
                            ' layer starts out checked.
                            Bool_premier_check = True
                            My_form_dialog_texte.CheckedListBox_liste_cable.Items.Add(Objet_Temp.Name, Bool_premier_check)
                        End If
                    End Using
                Next

            End Using
        End Using
        '-----------------------------------------------------------------------------------
        ' Fermer la base de données lite
        '-----------------------------------------------------------------------------------
        Using CTeigha As New Class_DRANERO_Teigha
            CTeigha.Arret_Teigha(Nothing, My_Teigha_Database, Nothing)
        End Using

    End Sub

    ''' <summary>
    ''' Runs the text import in order: pick the DWG, fill the layer list, let the user confirm the
    ''' dialog, open the file again, then hand the database and dialog to
    ''' Creation_Carnet_cable_IMPORTER_TEXTE, which writes into the cable grid. The dialog is
    ''' disposed on both OK and cancel. A cancelled dialog opens no database.
    ''' </summary>
    Private Sub Importer_texte()

        If OpenFileDialog_DWG.ShowDialog() = DialogResult.OK Then

            Dim Dialog_texte As New Dialog_Importer_texte

            'ajouter les différents layers dans le dialog texte
            Importer_calque_dans_dialog_importer_texte(Dialog_texte)
            If Dialog_texte.ShowDialog = DialogResult.OK Then
                Dim My_Teigha_Database As New Teigha.DatabaseServices.Database()

                Using CTeigha As New Class_DRANERO_Teigha
                    CTeigha.Open_Lite_DWG_Database(My_Teigha_Database, Me.OpenFileDialog_DWG.FileName)
                End Using


                Using Carnet_cable As New Class_Outils_Carnet_Cables
                    Carnet_cable.Creation_Carnet_cable_IMPORTER_TEXTE(My_Teigha_Database, DataGridView_Carnet_Cables, Dialog_texte)
                End Using

                Using CTeigha As New Class_DRANERO_Teigha
                    CTeigha.Arret_Teigha(Nothing, My_Teigha_Database, Nothing)
                End Using

                DataGridView_Carnet_Cables.AutoResizeColumns()
            End If
            Dialog_texte.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Copies cable rows into the departures grid of My_Form_Conception_AUTO through the column
    ''' mapping of Dialog_correspondance_tableau. With Bool_only_Selectionner False, every visible
    ''' row is sent after a confirmation. With True, only rows that hold a selected cell are sent.
    ''' The mapping starts from the default saved file and is given the cable grid, then edited by
    ''' the user, and nothing is copied unless the dialog returns OK.
    ''' </summary>
    Private Sub Importer_les_departs(ByVal Bool_only_Selectionner As Boolean)
        If Bool_only_Selectionner = False Then
            If MsgBox("Souhaitez vous importer l'ensemble des câbles ?", MsgBoxStyle.OkCancel, "DRANERO-BrasaNix") <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        '----------------------------------------------------------------------------------------------------
        'Utilisation de la correspondance entre colonne pour importer
        '----------------------------------------------------------------------------------------------------

        Dim Dialog_correspondance_tableau As New Dialog_correspondance_tableau
        '----------------------------------------------------------------------------------------------------------------------
        'Creer la table de correspondance importante
        '----------------------------------------------------------------------------------------------------------------------
        Dialog_correspondance_tableau.Importer_fichier_sauvegarder_par_defaut()

        ' The mapping dialog receives the cable grid before it is shown, so its choices can refer
        ' to this grid's columns.
        Dialog_correspondance_tableau.Importer_les_valeurs_des_colonnes(DataGridView_Carnet_Cables)

        '----------------------------------------------------------------------------------------------------------------------
        'Importer via datagridview
        '----------------------------------------------------------------------------------------------------------------------
        If Dialog_correspondance_tableau.ShowDialog = DialogResult.OK Then

            'Trouver le nom des colonnes : 
            For int_ligne_datagridview As Integer = 0 To Dialog_correspondance_tableau.DataGridView_correspondance.Rows.Count - 1
                ' Column_texte_Import holds a header text, but Item() below looks columns up by
                ' Name. For example, header "Repère câble" becomes "Column_Reperer". The loop does
                ' not stop at the first match, so if two columns share a header the last one wins.
                ' A header with no match leaves Column_NAME_Import as it was.
                Dim Str_name_column_Import As String = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Import", int_ligne_datagridview).Value)
                For Int_colonne_datagridview As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1 Step 1
                    If DataGridView_Carnet_Cables.Columns(Int_colonne_datagridview).HeaderText = Str_name_column_Import Then
                        Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value = DataGridView_Carnet_Cables.Columns(Int_colonne_datagridview).Name
                    End If
                Next
            Next

            'Generer le tableau par dataview depart : 
            Dim Name_column_Name As String = ""
            ' An empty name means the target is unmapped. The "<> Nothing" tests below treat "" as
            ' Nothing, so unmapped targets are simply not written.
            Dim Name_column_Description As String = ""
            Dim Name_column_Type As String = ""
            Dim Name_column_Cable As String = ""
            Dim Name_column_Puissance As String = ""
            Dim Name_column_Longueur As String = ""
            Dim Name_column_Commentaire As String = ""
            Dim Name_column_Type_protection As String = ""
            Dim Name_column_Calibre As String = ""
            Dim Name_column_Differentiel As String = ""
            Dim Name_column_Aval_protection As String = ""

            For int_ligne_datagridview As Integer = 0 To Dialog_correspondance_tableau.DataGridView_correspondance.Rows.Count - 1
                ' Each mapping row's Column_texte_Departs label chooses which target column it
                ' feeds. Labels are compared without case, and if the same label appears on two
                ' rows, the later row wins.
                If Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Nom du départ" Then
                    Name_column_Name = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Description" Then
                    Name_column_Description = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Type de câble" Then
                    Name_column_Type = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Câble" Then
                    Name_column_Cable = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Puissance" Then
                    Name_column_Puissance = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Longueur" Then
                    Name_column_Longueur = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Commentaire" Then
                    Name_column_Commentaire = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Types de Protection" Then
                    Name_column_Type_protection = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Calibre" Then
                    Name_column_Calibre = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Différentiel" Then
                    Name_column_Differentiel = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Aval Protection" Then
                    Name_column_Aval_protection = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                End If
            Next

            'remplir les colonnes de la table departs : 
            For int_ligne As Integer = 0 To DataGridView_Carnet_Cables.Rows.Count - 1 Step 1
                Dim Bool_Add_datagridview_Depart As Boolean = False

                ' In full import, rows hidden by the column filter are skipped, so the filter
                ' limits what is sent. The grid's new-row placeholder is no cable.
                If DataGridView_Carnet_Cables.Rows(int_ligne).Visible = True And DataGridView_Carnet_Cables.Rows(int_ligne).IsNewRow = False Then
                    Bool_Add_datagridview_Depart = True
                End If

                ' In selection mode the visibility test above is replaced: a row is sent when any
                ' selected cell lies in it, even if the filter hides it. Several selected cells in
                ' one row still add it only once, because the flag is only ever set to True.
                If Bool_only_Selectionner = True Then
                    Bool_Add_datagridview_Depart = False
                    'vérifie ci la ligne correspond 
                    For int_cellule As Integer = 0 To DataGridView_Carnet_Cables.SelectedCells.Count - 1 Step 1
                        If DataGridView_Carnet_Cables.SelectedCells.Item(int_cellule).RowIndex = int_ligne Then
                            Bool_Add_datagridview_Depart = True
                        End If
                    Next
                End If

                If Bool_Add_datagridview_Depart = True Then
                    ' One departure row is added per chosen cable row, and only mapped targets are
                    ' filled. For example, with only "Nom du départ" and "Puissance" mapped,
                    ' NOM_DEPART and PUISSANCE are set and every other cell stays empty.
                    Dim Int_Add_Row As Integer = Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Rows.Add

                    'remplir tous les départs :
                    If Name_column_Name <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("NOM_DEPART", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Name, int_ligne).Value
                    If Name_column_Description <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("DESCRIPTION", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Description, int_ligne).Value
                    ' The cable type is copied only when non-empty, and it is first registered in
                    ' TYPE_CABLE's Items, so the value written afterwards is already in that
                    ' column's list.
                    If Name_column_Type <> Nothing Then
                        If Not (DataGridView_Carnet_Cables.Item(Name_column_Type, int_ligne).Value = Nothing) Then
                            If Not (DataGridView_Carnet_Cables.Item(Name_column_Type, int_ligne).Value = "") Then
                                Ajoute_type_cable_DEPARTS(DataGridView_Carnet_Cables.Item(Name_column_Type, int_ligne).Value)
                                Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("TYPE_CABLE", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Type, int_ligne).Value
                            End If
                        End If
                    End If
                    If Name_column_Cable <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("CABLE", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Cable, int_ligne).Value
                    If Name_column_Puissance <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("PUISSANCE", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Puissance, int_ligne).Value
                    If Name_column_Longueur <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("LONGUEUR", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Longueur, int_ligne).Value
                    If Name_column_Commentaire <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("COMMENTAIRE", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Commentaire, int_ligne).Value
                    If Name_column_Type_protection <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("TYPE_PROTECTION", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Type_protection, int_ligne).Value
                    If Name_column_Calibre <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("INTENSITE", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Calibre, int_ligne).Value
                    If Name_column_Differentiel <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("DIFFERENTIEL", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Differentiel, int_ligne).Value
                    If Name_column_Aval_protection <> Nothing Then Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.Item("Column_Aval", Int_Add_Row).Value = DataGridView_Carnet_Cables.Item(Name_column_Aval_protection, int_ligne).Value
                End If
            Next
            ' The departure display is refreshed once, after all rows have been added, rather than
            ' once per row.
            Form_Schema_Elec.My_Form_Conception_AUTO.Afficher_all_depart()
            Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs.AutoResizeColumns()
        End If
        Dialog_correspondance_tableau.Dispose()
    End Sub

    ''' <summary>
    ''' Copies selected cable rows into the BAES grid using the fixed columns Column_Reperer,
    ''' Column_Section, Column_Type and Column_Description, so those columns must exist. The array
    ''' holds the row index of each selected cell already processed and is used to skip repeated
    ''' rows. For example, cells in rows 4, 4 and 7: the first 4 is added, the second finds 4
    ''' already stored and is skipped, and 7 is added, giving two BAES rows. With no selection the
    ''' array is empty and nothing happens.
    ''' </summary>
    Private Sub ImporterLesBAESSélectionnéesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim Int_tab_index_ligne_importer(0 To DataGridView_Carnet_Cables.SelectedCells.Count - 1) As Integer
        Dim Int_tab_index_compteur As Integer = 0
        For Int_comptage_cellule_selectionner As Integer = 0 To DataGridView_Carnet_Cables.SelectedCells.Count - 1
            Dim Int_ligne_selectionner As Integer = DataGridView_Carnet_Cables.SelectedCells(Int_comptage_cellule_selectionner).RowIndex
            Dim Bool_Valeur_double As Boolean = False

            'verifie si la ligne n'existe pas deja dans le tableau interm'ediaire
            For Int_comptage_ligne_selectionner As Integer = 0 To UBound(Int_tab_index_ligne_importer)
                If Int_ligne_selectionner = Int_tab_index_ligne_importer(Int_comptage_ligne_selectionner) Then
                    Bool_Valeur_double = True
                    Exit For
                End If
            Next
            ' The row index is stored even for a duplicate, so every slot up to the current cell
            ' holds an index already handled.
            Int_tab_index_ligne_importer(Int_comptage_cellule_selectionner) = Int_ligne_selectionner
            If Bool_Valeur_double = False Then
                Dim Int_Add_Row As Integer = Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_BAES.Rows.Add
                Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_BAES(Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Nom.Index, Int_Add_Row).Value = DataGridView_Carnet_Cables.Item("Column_Reperer", Int_ligne_selectionner).Value
                Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_BAES(Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Cable.Index, Int_Add_Row).Value = DataGridView_Carnet_Cables.Item("Column_Section", Int_ligne_selectionner).Value
                ' As for departures, a non-empty cable type is added to Column_BAES_Type_cable's
                ' Items before being written into the cell.
                If Not (DataGridView_Carnet_Cables.Item("Column_Type", Int_ligne_selectionner).Value = Nothing) Then
                    If Not (DataGridView_Carnet_Cables.Item("Column_Type", Int_ligne_selectionner).Value = "") Then
                        Ajoute_type_cable_BAES(DataGridView_Carnet_Cables.Item("Column_Type", Int_ligne_selectionner).Value)
                        Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_BAES(Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Type_cable.Index, Int_Add_Row).Value = DataGridView_Carnet_Cables.Item("Column_Type", Int_ligne_selectionner).Value
                    End If
                End If
                Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_BAES(Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Description.Index, Int_Add_Row).Value = DataGridView_Carnet_Cables.Item("Column_Description", Int_ligne_selectionner).Value
            End If
        Next
        Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_BAES.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Adds a cable type to the TYPE_CABLE list only if no existing item is equal to it. Under
    ''' Option Compare Text "u1000" and "U1000" count as the same, so the first spelling seen is
    ''' kept. Empty names are ignored.
    ''' </summary>
    Private Sub Ajoute_type_cable_DEPARTS(ByVal Str_nom_cable As String)
        'Cette fonction permet d'ajoute le type de cable dans le combo s'il nexiste pas
        If Not (Str_nom_cable = "") Then
            For Int_compteur_comboxtype_cable As Integer = 0 To Form_Schema_Elec.My_Form_Conception_AUTO.TYPE_CABLE.Items.Count - 1
                If Form_Schema_Elec.My_Form_Conception_AUTO.TYPE_CABLE.Items.Item(Int_compteur_comboxtype_cable) = Str_nom_cable Then
                    'la valeur existe, donc pas besoin de la créer
                    Exit Sub
                End If
            Next
            Form_Schema_Elec.My_Form_Conception_AUTO.TYPE_CABLE.Items.Add(Str_nom_cable)
        End If
    End Sub

    ''' <summary>
    ''' Same linear search and add for the BAES type column. Its only caller here passes non-empty
    ''' types.
    ''' </summary>
    Private Sub Ajoute_type_cable_BAES(ByVal Str_nom_cable As String)
        'Cette fonction permet d'ajoute le type de cable dans le combo s'il nexiste pas

        For Int_compteur_comboxtype_cable As Integer = 0 To Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Type_cable.Items.Count - 1
            If Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Type_cable.Items.Item(Int_compteur_comboxtype_cable) = Str_nom_cable Then
                'la valeur existe, donc pas besoin de la créer
                Exit Sub
            End If
        Next
        Form_Schema_Elec.My_Form_Conception_AUTO.Column_BAES_Type_cable.Items.Add(Str_nom_cable)
    End Sub

    ''' <summary>
    ''' The columns are removed too, including the fixed ones, and later imports recreate what they
    ''' need through Ajouter_colonne_dranero. The filter lists are reset because they were built
    ''' from the old columns and values.
    ''' </summary>
    Private Sub ToolStripButton_effacer_carnet_Click(sender As Object, e As EventArgs) Handles ToolStripButton_effacer_carnet.Click
        If MsgBox("Souhaitez vous effacer le tableau", MsgBoxStyle.OkCancel, "DRANERO-BrasaNix") <> MsgBoxResult.Ok Then
            Exit Sub
        End If
        ' Rows are cleared before columns, and the filter combos are then emptied as the summary
        ' describes.
        DataGridView_Carnet_Cables.Rows.Clear()
        DataGridView_Carnet_Cables.Columns.Clear()
        DataGridView_Carnet_Cables.Refresh()
        ToolStripComboBox_colonne.Items.Clear()
        ToolStripComboBox_colonne.Text = ""
        ToolStripComboBox_tenant.Items.Clear()
        ToolStripComboBox_tenant.Text = ""

    End Sub

    ''' <summary>
    ''' Exports the whole cable grid to the chosen .xlsx file and then opens it. The export runs
    ''' only if FileInUse reports the file free; otherwise a message is shown and nothing is
    ''' written.
    ''' </summary>
    Private Sub ToolStripButton_exporter_excel_Click(sender As Object, e As EventArgs) Handles ToolStripButton_exporter_excel.Click
        If SaveFileDialog_Excel_XLSX.ShowDialog = DialogResult.OK Then
            Dim My_outils_form As New Class_Outils

            If My_outils_form.FileInUse(SaveFileDialog_Excel_XLSX.FileName) = False Then
                Using class_excel As New Class_DRANERO_Excel
                    class_excel.export_tableau_dans_excel(DataGridView_Carnet_Cables, SaveFileDialog_Excel_XLSX.FileName)
                End Using

                ' Process.Start with a document path opens it with the application the system
                ' associates with that file type.
                System.Diagnostics.Process.Start(SaveFileDialog_Excel_XLSX.FileName)
            Else
                MsgBox("Fichier en cours d'utilisation", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            End If
        End If
    End Sub

    Private Sub ToolStripButton_taille_colonne_carnet_Click(sender As Object, e As EventArgs) Handles ToolStripButton_taille_colonne_carnet.Click
        DataGridView_Carnet_Cables.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Highlights cable cells whose name already appears in the given departures grid. It resolves
    ''' the mapping exactly as Importer_les_departs does, clears earlier highlights, then compares
    ''' each departure's NOM_DEPART with every cell of the column mapped to "Nom du départ". A match
    ''' turns that cell light green and sets a tooltip. Comparison ignores case, so departure "D-12"
    ''' marks a cable "d-12".
    ''' </summary>
    Public Sub Verification_départ_importe(ByVal My_datagridview_Depart As DataGridView)

        '----------------------------------------------------------------------------------------------------
        'Utilisation de la correspondance entre colonne pour importer
        '----------------------------------------------------------------------------------------------------

        Dim Dialog_correspondance_tableau As New Dialog_correspondance_tableau
        '----------------------------------------------------------------------------------------------------------------------
        'Creer la table de correspondance importante
        '----------------------------------------------------------------------------------------------------------------------
        Dialog_correspondance_tableau.Importer_fichier_sauvegarder_par_defaut()

        ' As in Importer_les_departs, the default mapping file is loaded first and the cable grid
        ' is passed in before the dialog opens.
        Dialog_correspondance_tableau.Importer_les_valeurs_des_colonnes(DataGridView_Carnet_Cables)

        '----------------------------------------------------------------------------------------------------------------------
        'Traiter les réponses du datagridview
        '----------------------------------------------------------------------------------------------------------------------
        If Dialog_correspondance_tableau.ShowDialog = DialogResult.OK Then

            'Trouver le nom des colonnes : 
            For int_ligne_datagridview As Integer = 0 To Dialog_correspondance_tableau.DataGridView_correspondance.Rows.Count - 1
                Dim Str_name_column_Import As String = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Import", int_ligne_datagridview).Value)
                For Int_colonne_datagridview As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1 Step 1
                    If DataGridView_Carnet_Cables.Columns(Int_colonne_datagridview).HeaderText = Str_name_column_Import Then
                        Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value = DataGridView_Carnet_Cables.Columns(Int_colonne_datagridview).Name
                    End If
                Next
            Next

            'Generer le tableau par dataview depart : 
            Dim Name_column_Name As String = ""
            Dim Name_column_Description As String = ""
            Dim Name_column_Type As String = ""
            Dim Name_column_Cable As String = ""
            Dim Name_column_Puissance As String = ""
            Dim Name_column_Longueur As String = ""
            Dim Name_column_Commentaire As String = ""
            Dim Name_column_Type_protection As String = ""
            Dim Name_column_Calibre As String = ""
            Dim Name_column_Differentiel As String = ""
            Dim Name_column_Aval_protection As String = ""

            For int_ligne_datagridview As Integer = 0 To Dialog_correspondance_tableau.DataGridView_correspondance.Rows.Count - 1
                If Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Nom du départ" Then
                    Name_column_Name = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Description" Then
                    Name_column_Description = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Type de câble" Then
                    Name_column_Type = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Câble" Then
                    Name_column_Cable = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Puissance" Then
                    Name_column_Puissance = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Longueur" Then
                    Name_column_Longueur = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Commentaire" Then
                    Name_column_Commentaire = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Types de Protection" Then
                    Name_column_Type_protection = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Calibre" Then
                    Name_column_Calibre = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Différentiel" Then
                    Name_column_Differentiel = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                ElseIf Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_texte_Departs", int_ligne_datagridview).Value = "Aval Protection" Then
                    Name_column_Aval_protection = CStr(Dialog_correspondance_tableau.DataGridView_correspondance.Item("Column_NAME_Import", int_ligne_datagridview).Value)
                End If
            Next

            'remettre toute les cases en blanc

            For compt_ligne As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 1
                For compt_column As Integer = 0 To DataGridView_Carnet_Cables.ColumnCount - 1
                    If DataGridView_Carnet_Cables.Item(compt_column, compt_ligne).Style.BackColor = Color.LightGreen Then
                        DataGridView_Carnet_Cables.Item(compt_column, compt_ligne).Style.BackColor = Color.White
                        DataGridView_Carnet_Cables.Item(compt_column, compt_ligne).ToolTipText = ""
                    End If
                Next
            Next

            For compt_My_dataview_Depart As Integer = 0 To My_datagridview_Depart.RowCount - 1
                Dim Valeur_Name_Compare As String = CStr(My_datagridview_Depart.Item("NOM_DEPART", compt_My_dataview_Depart).Value)
                ' CStr of an empty cell gives Nothing. It is replaced by "" so the test below can
                ' skip departures without a name.
                If Valeur_Name_Compare = Nothing Then Valeur_Name_Compare = ""
                If Valeur_Name_Compare <> "" AndAlso Name_column_Name <> "" Then
                    For compt_Carnet_Cables As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 1
                        ' Item() is called with Name_column_Name as it stands, so "Nom du départ"
                        ' must name an existing column; while it is unmapped nothing is compared.
                        If DataGridView_Carnet_Cables.Item(Name_column_Name, compt_Carnet_Cables).Value = Valeur_Name_Compare Then
                            'la on met la cellule en vert clair : 
                            DataGridView_Carnet_Cables.Item(Name_column_Name, compt_Carnet_Cables).Style.BackColor = Color.LightGreen
                            ' The tooltip text comes from the project resources, and the next
                            ' verification run clears it together with the green background.
                            DataGridView_Carnet_Cables.Item(Name_column_Name, compt_Carnet_Cables).ToolTipText = My.Resources.Déja_présent_dans_votre_schéma
                        End If
                    Next
                End If
            Next

        End If
        Dialog_correspondance_tableau.Dispose()

    End Sub

    ''' <summary>
    ''' Applies the filter. All rows are made visible first, the header chosen in the column combo
    ''' is turned into a column Name, and then every row whose value in that column differs from the
    ''' tenant text is hidden. The value "L'ensemble des câbles" keeps all rows shown. Any
    ''' exception, for example when no column carries the chosen header, is caught and all rows are
    ''' shown again.
    ''' </summary>
    Private Sub ToolStripComboBox_tenant_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox_tenant.SelectedIndexChanged
        Try
            For compt As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 1
                DataGridView_Carnet_Cables.Rows.Item(compt).Visible = True
            Next
            'trouver le nom de la colonne : 
            Dim Str_name_colonne As String = ""
            For compt As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1
                If DataGridView_Carnet_Cables.Columns(compt).HeaderText = ToolStripComboBox_colonne.Text Then
                    Str_name_colonne = DataGridView_Carnet_Cables.Columns(compt).Name
                    Exit For
                End If
            Next
            Dim Str_tenant As String = ToolStripComboBox_tenant.Text

            If Str_tenant <> "L'ensemble des câbles" Then
                ' Stopping at RowCount - 2 leaves the last grid row out of the hiding, so it is
                ' never hidden.
                For compt As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 2
                    If Not (DataGridView_Carnet_Cables.Item(Str_name_colonne, compt).Value = Str_tenant) Then
                        DataGridView_Carnet_Cables.Rows.Item(compt).Visible = False
                    End If
                Next
            End If

        Catch
            For compt As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 2
                DataGridView_Carnet_Cables.Rows.Item(compt).Visible = True
            Next
        End Try

    End Sub

    ''' <summary>
    ''' The verification is run against the departures grid of My_Form_Conception_AUTO.
    ''' </summary>
    Private Sub ToolStripButton_verifier_depart_importer_Click(sender As Object, e As EventArgs) Handles ToolStripButton_verifier_depart_importer.Click
        Verification_départ_importe(Form_Schema_Elec.My_Form_Conception_AUTO.DataGridView_Départs)

    End Sub

    Private Sub ToolStripButton_parametre_carnet_Click(sender As Object, e As EventArgs) Handles ToolStripButton_parametre_carnet.Click
        ' Opens the cable schedule settings form without blocking this one.
        Form_Parametre_Carnet_cables.Show()
    End Sub

    Private Sub ToolStripButton_creer_colonne_Click(sender As Object, e As EventArgs) Handles ToolStripButton_creer_colonne.Click
        Ajouter_colonne()
    End Sub

    ''' <summary>
    ''' Asks the user for a column header and derives the Name by upper-casing it and replacing
    ''' spaces with underscores. For example, "Longueur réelle" gets the Name "LONGUEUR_RÉELLE" and
    ''' keeps its original header. An empty answer, including Cancel, adds nothing. A Name already
    ''' present, compared without case, is refused with a message.
    ''' </summary>
    Private Sub Ajouter_colonne()
        Dim Nom_Column As String = ""
        Nom_Column = InputBox("Nom de la colonne ", "DRANERO-BRASANIX - Nom de la colonne", "")
        If Not (Nom_Column = "") Then
            Dim Name_column_corrige As String = Replace(Nom_Column.ToUpper, " ", "_")
            For compt_column As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1
                If DataGridView_Carnet_Cables.Columns(compt_column).Name = Name_column_corrige Then
                    MsgBox("Colonne déja présente dans votre tableau", MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    Exit Sub
                End If
            Next
            DataGridView_Carnet_Cables.Columns.Add(Name_column_corrige, Nom_Column)
        End If
    End Sub

    ''' <summary>
    ''' Adds a column only when no column has that Name, so imports can call it on every run. An
    ''' existing column keeps its current header even when a different title is passed.
    ''' </summary>
    Private Sub Ajouter_colonne_dranero(ByVal Str_nom_colonne As String, ByVal Str_titre_colonne As String)
        For compt_column As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1
            If DataGridView_Carnet_Cables.Columns(compt_column).Name = Str_nom_colonne Then
                Exit Sub
            End If
        Next
        DataGridView_Carnet_Cables.Columns.Add(Str_nom_colonne, Str_titre_colonne)
    End Sub


    Private Sub ToolStripButton_importer_excel_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton_importer_excel.Click
        Import_par_excel()
    End Sub

    ''' <summary>
    ''' After the user confirms, rows and columns are cleared before Importer_tableau_depuis_excel
    ''' rebuilds the grid from the chosen workbook, so the grid afterwards holds only the imported
    ''' sheet. The filter combos are emptied because their lists no longer match the columns.
    ''' Cancelling either prompt changes nothing.
    ''' </summary>
    Private Sub Import_par_excel()
        If OpenFileDialog_Excel_XLSX.ShowDialog = DialogResult.OK Then
            If MsgBox("Avant l'importation le tableau sera supprimé, souhaitez vous continuer ?", MsgBoxStyle.OkCancel, "DRANERO-BrasaNix") = MsgBoxResult.Ok Then
                Using class_excel As New Class_DRANERO_Excel
                    DataGridView_Carnet_Cables.Rows.Clear()
                    DataGridView_Carnet_Cables.Columns.Clear()
                    class_excel.Importer_tableau_depuis_excel(DataGridView_Carnet_Cables, OpenFileDialog_Excel_XLSX.FileName, True)
                End Using
                ToolStripComboBox_colonne.Items.Clear()
                ToolStripComboBox_colonne.Text = ""
                ToolStripComboBox_tenant.Items.Clear()
                ToolStripComboBox_tenant.Text = ""
            End If
        End If
    End Sub

    Private Sub ToolStripButton_importer_lensemble_des_departs_Click(sender As Object, e As EventArgs) Handles ToolStripButton_importer_lensemble_des_departs.Click
        ' Full import: every visible row is sent after a confirmation prompt.
        Importer_les_departs(False)
    End Sub

    Private Sub ImporterDépartsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImporterDépartsToolStripMenuItem.Click
        ' Selection import: only rows containing selected cells are sent, with no confirmation.
        Importer_les_departs(True)
    End Sub

    Private Sub DataGridView_Carnet_Cables_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Carnet_Cables.CellContentClick

    End Sub

    Private Sub ToolStripComboBox_tenant_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox_tenant.Click

    End Sub


    ''' <summary>
    ''' Builds the value list only when the combo is empty, so it is built once per chosen column
    ''' and rebuilt after the column combo clears it. The chosen header is turned into a column
    ''' Name, and the distinct non-empty values of that column are added in row order. For example,
    ''' a column holding TGBT, TD1, TGBT and an empty cell gives the items TGBT and TD1. Duplicates
    ''' are detected without case.
    ''' </summary>
    Private Sub ToolStripComboBox_tenant_DropDown(sender As Object, e As EventArgs) Handles ToolStripComboBox_tenant.DropDown
        If ToolStripComboBox_tenant.Items.Count = 0 Then
            'on va recuperer les valeurs de la colonne qui ont été choisi : 
            If Not (ToolStripComboBox_colonne.Text = Nothing) Then
                If Not (ToolStripComboBox_colonne.Text = "") Then
                    'Trouver le nom de la colonne : 
                    Dim Str_nom_colonne As String = ""
                    For compt As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1
                        If DataGridView_Carnet_Cables.Columns(compt).HeaderText = ToolStripComboBox_colonne.Text Then
                            Str_nom_colonne = DataGridView_Carnet_Cables.Columns(compt).Name
                            Exit For
                        End If
                    Next

                    For compt As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 1
                        Dim Str_valeur As String = DataGridView_Carnet_Cables.Item(Str_nom_colonne, compt).Value

                        'verifie si la valeur n'existe pas deja dans le combobox :
                        Dim Bool_Deja_present As Boolean = False
                        For compteur_tenant As Integer = 0 To ToolStripComboBox_tenant.Items.Count - 1
                            If ToolStripComboBox_tenant.Items(compteur_tenant) = Str_valeur Then Bool_Deja_present = True : Exit For
                        Next
                        'ajoute la valeur qui est différente de nothing dans le comboxtenant 
                        If Bool_Deja_present = False Then
                            If Not (Str_valeur = Nothing) Then ToolStripComboBox_tenant.Items.Add(Str_valeur)
                        End If
                    Next

                End If
            End If



        End If
    End Sub

    ''' <summary>
    ''' The list of column headers is built only when empty, at the first drop-down after a reset.
    ''' The tenant combo is cleared with it so its values are taken again from the newly chosen
    ''' column.
    ''' </summary>
    Private Sub ToolStripComboBox_colonne_DropDown(sender As Object, e As EventArgs) Handles ToolStripComboBox_colonne.DropDown
        If ToolStripComboBox_colonne.Items.Count = 0 Then
            For compt As Integer = 0 To DataGridView_Carnet_Cables.Columns.Count - 1
                ToolStripComboBox_colonne.Items.Add(DataGridView_Carnet_Cables.Columns(compt).HeaderText)
            Next
            ToolStripComboBox_tenant.Text = ""
            ToolStripComboBox_tenant.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Changing the column makes the old value list meaningless, so it is cleared and hidden rows
    ''' are shown again. The last grid row is not touched.
    ''' </summary>
    Private Sub ToolStripComboBox_colonne_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox_colonne.SelectedIndexChanged
        ToolStripComboBox_tenant.Text = ""
        ToolStripComboBox_tenant.Items.Clear()
        'remettre tout les éléments en visible :
        For compt As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 2
            DataGridView_Carnet_Cables.Rows.Item(compt).Visible = True
        Next

    End Sub


    ''' <summary>
    ''' Stops filtering: both combos are emptied so they are rebuilt on the next drop-down, and rows
    ''' are shown again, except the last, which this loop does not touch.
    ''' </summary>
    Private Sub ToolStripButton_filtrer_arret_Click(sender As Object, e As EventArgs) Handles ToolStripButton_filtrer_arret.Click
        ToolStripComboBox_tenant.Text = ""
        ToolStripComboBox_tenant.Items.Clear()
        ToolStripComboBox_colonne.Text = ""
        ToolStripComboBox_colonne.Items.Clear()
        'remettre tout les éléments en visible :
        For compt As Integer = 0 To DataGridView_Carnet_Cables.RowCount - 2
            DataGridView_Carnet_Cables.Rows.Item(compt).Visible = True
        Next
    End Sub

    Private Sub Form_Carnet_cables_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ToolStripComboBox_colonne_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox_colonne.Click

    End Sub

End Class
