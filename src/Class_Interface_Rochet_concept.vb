' Builds an electrical schematic drawing from the rows of the import grid on the dialog passed to
' Importer, then saves it as a DWG and exports a PDF next to it. Creation_Schema_EXCEL_JALRINIA
' drives the run: it empties the drawing and creates the fixed front folios. It then walks the
' grid row by row. Analyse_insertion_folio_et_JDB opens a new folio whenever the folio number
' changes, and the row's type decides whether Inserer_JDB, Inserer_JDB_ARRIVEE or
' Inserer_Depart_DATAGRGIVIEW_DEPART writes into the départ grid and into a JDB form. The class
' fields carry state from one row to the next: the gray base row and the offset that locate the
' target départ row, the current folio number and handle, the grid rows of the amont, milieu and
' aval JDB in force, and flags that keep each JDB level from being written twice on one folio.
' With Option Compare Text, = comparisons on strings and cell values ignore case, while String
' methods such as Replace and Contains do not.
Option Compare Text
Imports Teigha.Geometry

''' <summary>
''' The folio number, JDB rows and written flags get their starting values only when the instance is
''' built, and Creation_Schema_EXCEL_JALRINIA does not reset them, so a second run on the same
''' instance starts from the values the first run left.
''' </summary>
Public Class Class_Interface_Rochet_concept
    ''' <summary>
    ''' Must be set through Importer before Creation_Schema_EXCEL_JALRINIA runs; every method reads
    ''' it.
    ''' </summary>
    Dim My_Form_Automatique As Dialog_Interface_jalrinia_concet 'Formulaire de départ

    ''' <summary>
    ''' Index in DataGridView_Départs of the gray-backed HANDLE_DEPART row found after the last
    ''' folio was created; every write to the départ grid targets this index plus
    ''' Int_decallage_ligne_en_cours.
    ''' </summary>
    Dim int_ligne_en_cours_grise As Integer = 0 'ligne du départ ?
    ''' <summary>
    ''' Offset from the gray row, read from Column_JALRINIA_POSITION of the row being processed, and
    ''' set back to 0 whenever a new gray row is found. Example: gray row 20 and position 3 put the
    ''' values in départ row 23.
    ''' </summary>
    Dim Int_decallage_ligne_en_cours As Integer = 0
    ''' <summary>
    ''' Line count of one folio, used by Défini_longueurs_JDB_nombre_de_reduction_du_JBD to work out
    ''' how many lines are left after the counted rows.
    ''' </summary>
    Dim Int_nombre_de_ligne_par_folio As Integer = 9
    ''' <summary>
    ''' Folio number of the last processed row; starting at -1 makes the first grid row open a
    ''' folio, as long as the folio column never holds -1.
    ''' </summary>
    Dim int_folio_en_cours As Integer = -1
    ''' <summary>
    ''' Value of the gray HANDLE_DEPART cell of the current folio; the folio rename, the block
    ''' positioning and the JDB forms all use it to reach that folio.
    ''' </summary>
    Dim Str_HANDLE_folio_en_cours As String
    ''' <summary>
    ''' Indexes in DataGridView_jalrinia of the rows that describe the amont, milieu and aval JDB in
    ''' force, or -1 when that level is absent. Definir_nom_folio and Inserer_JDB read them, new JDB
    ''' rows overwrite them, and the row dispatch clears the lower levels.
    ''' </summary>
    Dim Int_Row_JDB_amont As Integer = -1
    Dim Int_Row_JDB_milieu As Integer = -1
    Dim Int_Row_JDB_aval As Integer = -1
    ''' <summary>
    ''' Whether the amont, milieu and aval levels are already written into the JDB of the current
    ''' folio. Each is set once its level is written, and cleared on every new folio or when a new
    ''' JDB of that level is registered, so each level is filled once per folio and JDB.
    ''' </summary>
    Dim Bool_deja_inserer_Amont_sur_folio As Boolean = False
    Dim Bool_deja_inserer_Milieu_sur_folio As Boolean = False
    Dim Bool_deja_inserer_Aval_sur_folio As Boolean = False

    ''' <summary>
    ''' Runs the whole generation in a fixed order: empty the drawing, create the front folios,
    ''' convert each import row, reload the départ grid from the drawing, copy the project fields,
    ''' number the schema, then save the DWG at the given path and export the PDF beside it. Each
    ''' stage reports its progress on the dialog through Maj_texte_information_logiciel.
    ''' </summary>
    Sub Creation_Schema_EXCEL_JALRINIA(ByVal Str_Path_fichier_dwg_créer As String)
        '____________________________________________________________________________________________________
        'supprimer TOUS les éléments du schémas
        '____________________________________________________________________________________________________
        My_Form_Automatique.Maj_texte_information_logiciel("Suppression élements")
        ' The drawing is emptied first and the folio tree refreshed right after, so the tree
        ' matches the emptied drawing before any folio is added.
        Using OCI As New Class_Insertion_Modification_Schema
            OCI.Effacer_all_espace_object_DB(Form_Schema_Elec.db)
        End Using
        Using OCS As New Class_Outils_Schema
            OCS.Liste_Folios_Dans_TreeView(Form_Schema_Elec.db, Form_Schema_Elec.TreeView_Folio)
        End Using
        '___________________________________________________________________________________________________
        '___________________________________________________________________________________________________
        My_Form_Automatique.Maj_texte_information_logiciel("Création PDG")
        ' The front folios are created in this order, one of each. After the Sommaire and
        ' Information Armoire folios, Indiquer_nom_dernier_folio finds the folio just made through
        ' its gray départ row and renames it; the first one is not renamed.
        Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.PDG, 1)
        Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Sommaire_0, 1)
        Indiquer_nom_dernier_folio("Sommaire")
        Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.info_armoire, 1)
        Indiquer_nom_dernier_folio("Information Armoire")
        ' Company fields are copied before the row loop, apart from the title block fields that
        ' are copied after it.
        Form_Schema_Elec.TextBox_nom_societe.Text = My_Form_Automatique.TextBox_nom_societe.Text
        Form_Schema_Elec.TextBox_Adresse.Text = My_Form_Automatique.TextBox_Adresse.Text
        Form_Schema_Elec.TextBox_Code_postal_et_ville.Text = My_Form_Automatique.TextBox_Code_postal_et_ville.Text
        Form_Schema_Elec.TextBox_Contact.Text = My_Form_Automatique.TextBox_Contact.Text

        Dim Str_nom_arrivée As String = "AMONT GENERAL"
        My_Form_Automatique.Maj_texte_information_logiciel("Début tableau EXCEL")
        '___________________________________________________________________________________________________

        '___________________________________________________________________________________________________
        For i = 0 To My_Form_Automatique.DataGridView_jalrinia.Rows.Count - 1
            '_______________________________________________________________________________________________
            'gere l'insertion folio
            '_______________________________________________________________________________________________
            Analyse_insertion_folio_et_JDB(i)

            '_______________________________________________________________________________________________

            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_AMONT_ARRIVEE = True Then
                ' The eight type tests are separate Ifs, not an ElseIf chain, so each row is
                ' checked against every type marker. An upstream arrival first clears the milieu
                ' and aval JDB rows, so the départ written next gets the amont raccordement rather
                ' than the milieu or aval one.
                Int_Row_JDB_milieu = -1
                Int_Row_JDB_aval = -1
                Inserer_Depart_DATAGRGIVIEW_DEPART(i)
            End If

            ' A milieu JDB row drops the current milieu and aval JDB; Inserer_JDB then records
            ' this row as the new milieu JDB and clears its written flag, so the JDB is rebuilt
            ' from this row.
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_JDB_MILIEU = True Then
                Int_Row_JDB_milieu = -1
                Int_Row_JDB_aval = -1
                Inserer_JDB(i, False)
            End If

            ' An aval or sous-aval JDB row replaces only the aval level; the amont and milieu JDB
            ' stay in force for the rows that follow.
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL = True Then
                Int_Row_JDB_aval = -1
                Inserer_JDB(i, False)
            End If
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL_SOUS_AVAL = True Then
                Int_Row_JDB_aval = -1
                Inserer_JDB(i, False)
            End If
            ' A JDB arrival row drops the milieu and aval levels and becomes the new amont JDB
            ' inside Inserer_JDB_ARRIVEE.
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_JBD_ARRIVEE = True Then
                Int_Row_JDB_milieu = -1
                Int_Row_JDB_aval = -1
                Inserer_JDB_ARRIVEE(i)
            End If
            ' Départ rows keep the JDB state as it stands, and Inserer_Depart_DATAGRGIVIEW_DEPART
            ' picks the raccordement from it. When such a row opened a new folio,
            ' Analyse_insertion_folio_et_JDB has already written its départ row once through
            ' Inserer_JDB, and the call here writes the same row again with the protection
            ' details.
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_DEPART_AMONT = True Then
                Inserer_Depart_DATAGRGIVIEW_DEPART(i)
            End If
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_DEPART_MILIEU = True Then
                Inserer_Depart_DATAGRGIVIEW_DEPART(i)
            End If
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_DEPART_AVAL = True Then
                Inserer_Depart_DATAGRGIVIEW_DEPART(i)
            End If
            ' A non-empty PE cell adds a MALT block at the départ row this import row was written
            ' to: the gray row plus the offset that Analyse_insertion_folio_et_JDB set for this
            ' row.
            If Not My_Form_Automatique.DataGridView_jalrinia.Item("Column_PE", i).Value = "" Then
                Using OCI As New Class_Insertion_Modification_Schema 'insertion PE a l'intérieur du départ
                    Dim Point1 As New Point3d(0, 0, 0)
                    ' Point1 starts at the origin and is handed with the départ handle to
                    ' Position_Schema_Elec_Bloc before it is used as the insertion point.
                    OCI.Position_Schema_Elec_Bloc(Form_Schema_Elec.db, Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value, Point1)
                    OCI.Insertion_Bloc_Model_Space_SANS_VISIBILITE(Form_Schema_Elec.db, "MALT", Point1, "", "")
                End Using
            End If

        Next
        ' Once every row is written, the départ grid is rebuilt from the drawing database;
        ' bool_modif_Datagridview stays False for the whole reload and is set back to True
        ' afterwards.
        Form_Schema_Elec.bool_modif_Datagridview = False
        Using OCRS As New Class_Read_Save_Schema
            OCRS.Read_Schema_pour_remplir_datagridview_départ(Form_Schema_Elec.db, Form_Schema_Elec.DataGridView_Départs)
        End Using
        Form_Schema_Elec.bool_modif_Datagridview = True
        '____________________________________________________________________________________________________
        'mettre a jour cartouche
        '____________________________________________________________________________________________________
        My_Form_Automatique.Maj_texte_information_logiciel("Mise à jour cartouche")
        ' Title block fields are copied from the dialog, and Maj_info_affaire is called only after
        ' all of them are set.
        Form_Schema_Elec.TextBox_numero_affaire.Text = My_Form_Automatique.TextBox_numero_affaire.Text
        Form_Schema_Elec.TextBox_nom_client.Text = My_Form_Automatique.TextBox_nom_client.Text
        Form_Schema_Elec.TextBox_titre_affaire.Text = My_Form_Automatique.TextBox_titre_affaire.Text
        Form_Schema_Elec.TextBox_titre_plan.Text = My_Form_Automatique.TextBox_titre_plan.Text
        Form_Schema_Elec.TextBox_numero_plan.Text = My_Form_Automatique.TextBox_numero_plan.Text
        Form_Schema_Elec.TextBox_service_client.Text = My_Form_Automatique.TextBox_nom_service_client.Text
        Form_Schema_Elec.TextBox_ss_titre_affaire.Text = My_Form_Automatique.TextBox_sous_titre_affaire.Text
        Form_Schema_Elec.TextBox_ss_titre_plan.Text = My_Form_Automatique.TextBox_sous_titre_plan.Text
        Form_Schema_Elec.TextBox_origine.Text = My_Form_Automatique.TextBox_origine.Text
        Form_Schema_Elec.TextBox_Reseau.Text = My_Form_Automatique.TextBox_Reseau.Text
        Form_Schema_Elec.TextBox_nom_coffret.Text = My_Form_Automatique.TextBox_nom_coffret.Text
        Form_Schema_Elec.TextBox_Arrivée_description.Text = My_Form_Automatique.TextBox_Arrivée_description.Text
        Form_Schema_Elec.TextBox_Arrivée_type_cable.Text = My_Form_Automatique.TextBox_Arrivée_type_cable.Text
        Form_Schema_Elec.TextBox_Arrivée_cable.Text = My_Form_Automatique.TextBox_Arrivée_cable.Text
        Form_Schema_Elec.TextBox_Arrivée_longueur.Text = My_Form_Automatique.TextBox_Arrivée_longueur.Text
        Form_Schema_Elec.TextBox_Arrivée_puissance.Text = My_Form_Automatique.TextBox_Arrivée_puissance.Text
        Form_Schema_Elec.TextBox_Arrivée_commentaire.Text = My_Form_Automatique.TextBox_Arrivée_commentaire.Text

        Form_Schema_Elec.Maj_info_affaire()
        'info compléementaire
        My_Form_Automatique.Maj_texte_information_logiciel("Mise à jour informations")
        ' The neutral scheme and both IK text boxes are filled before Mise_a_jour_icc is called.
        Form_Schema_Elec.TextBox_Régime_de_neutre.Text = My_Form_Automatique.TextBox_regime_neutre.Text
        Form_Schema_Elec.TextBox_IK1.Text = My_Form_Automatique.TextBox_IK1.Text
        Form_Schema_Elec.TextBox_IK2.Text = My_Form_Automatique.TextBox_IK2.Text
        Form_Schema_Elec.Mise_a_jour_icc()

        ' Only row 0 of the revision grid is filled, so that row must already exist; the date is
        ' today's date in the current culture's short format.
        Form_Schema_Elec.DataGridView_Indice.Item("Column_Description", 0).Value = "Création"
        Form_Schema_Elec.DataGridView_Indice.Item("Column_Date", 0).Value = Date.Now.Date.ToShortDateString
        Form_Schema_Elec.DataGridView_Indice.Item("Column_Dessiné", 0).Value = My_Form_Automatique.TextBox_Dessine_par.Text
        Form_Schema_Elec.DataGridView_Indice.Item("Column_Verifié", 0).Value = My_Form_Automatique.TextBox_verifier_par.Text
        Form_Schema_Elec.DataGridView_Indice.Item("Column_Approuvé", 0).Value = My_Form_Automatique.TextBox_approuvé_par.Text
        Form_Schema_Elec.Mise_a_jour_indice()
        '____________________________________________________________________________________________________
        Form_Schema_Elec.mise_a_jour_presentation()
        My_Form_Automatique.Maj_texte_information_logiciel("Mise à jour présentation")
        ' These check boxes are set before Reperer is called, so numbering runs with the folio,
        ' folio count, sommaire and last revision options on and the others off.
        Form_Schema_Elec.CheckBox_bornes.Checked = False
        Form_Schema_Elec.CheckBox_Bornes_Type_2.Checked = False
        Form_Schema_Elec.CheckBox_disj.Checked = False
        Form_Schema_Elec.CheckBox_folio.Checked = True
        Form_Schema_Elec.CheckBox_nombre_folio.Checked = True
        Form_Schema_Elec.CheckBox_MAJ_Sommaire.Checked = True
        Form_Schema_Elec.CheckBox_MAJ_Carnet_cables.Checked = False
        Form_Schema_Elec.CheckBox_last_indice_folio.Checked = True
        Form_Schema_Elec.CheckBox_tel.Checked = False
        Form_Schema_Elec.CheckBox_contacteur.Checked = False
        Form_Schema_Elec.CheckBox_reperer_bobine_mx.Checked = False
        Form_Schema_Elec.CheckBox_Nomenclature.Checked = False
        Form_Schema_Elec.CheckBox_MAJ_Carnet_cables.Checked = False
        Form_Schema_Elec.CheckBox_Mise_a_jour_bornier.Checked = False
        My_Form_Automatique.Maj_texte_information_logiciel("Repérages")
        Form_Schema_Elec.Reperer()
        '___________________________________________________________________________________________________
        Dim Class_Input_output As New Class_Outils
        ' When the drawing file is in use, a message is shown and saving is skipped. The PDF step
        ' still runs.
        If Class_Input_output.FileInUse(Str_Path_fichier_dwg_créer) = False Then
            Try
                ' Saving keeps the DWG version the database was originally read in. A failure only
                ' shows its message, and the PDF step runs anyway.
                Form_Schema_Elec.db.SaveAs(Str_Path_fichier_dwg_créer, Form_Schema_Elec.db.OriginalFileVersion)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            MsgBox("Fichier DWG en cours d'utilisation, nous ne pouvons pas écraser le fichier", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If
        Dim Str_Path_Fichier_PDF As String
        ' The PDF path is the DWG path with the extension swapped. String.Replace compares
        ' case-sensitively whatever Option Compare says, hence one call for lower case and one for
        ' upper case. Example: Plan.DWG becomes Plan.pdf.
        Str_Path_Fichier_PDF = Str_Path_fichier_dwg_créer
        Str_Path_Fichier_PDF = Str_Path_Fichier_PDF.Replace(".dwg", ".pdf")
        Str_Path_Fichier_PDF = Str_Path_Fichier_PDF.Replace(".DWG", ".pdf")
        ' When the PDF is open elsewhere, both the export and the display are skipped with a
        ' message.
        If Class_Input_output.FileInUse(Str_Path_Fichier_PDF) = False Then
            My_Form_Automatique.Maj_texte_information_logiciel("Création PDF " & Str_Path_Fichier_PDF)
            Dim bool_resultat_ok As Boolean = False
            Using OCPDF As New Class_PDF
                ' The export receives the database, the PDF path, two sheet dimensions and the
                ' presentation list of the main form.
                bool_resultat_ok = OCPDF.Export_All_Folios_PDF(Form_Schema_Elec.db, Str_Path_Fichier_PDF, 210, 297, Form_Schema_Elec.ToolStripComboBox_Liste_presentation)
            End Using
            ' Without a program registered for PDF files nothing is shown, and the batch goes on.
            Try
                System.Diagnostics.Process.Start(Str_Path_Fichier_PDF)
            Catch ex As System.ComponentModel.Win32Exception
            End Try
        Else
            MsgBox("Fichier PDF en cours d'utilisation, nous ne pouvons pas écraser le fichier", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If
        My_Form_Automatique.Maj_texte_information_logiciel("////////////////////////////////////////////////////////////////////////////")
        My_Form_Automatique.Maj_texte_information_logiciel("                        Traitement terminé")
        My_Form_Automatique.Maj_texte_information_logiciel("////////////////////////////////////////////////////////////////////////////")
    End Sub
    ''' <summary>
    ''' Names a folio after the nearest JDB in force: the description of the milieu JDB row when
    ''' there is one, otherwise that of the amont JDB row, otherwise the current row's own. It is
    ''' called when a folio is opened, before the current row's JDB is recorded, so the state left
    ''' by earlier rows decides. Example: amont row 0, no milieu JDB and current row 5 give the
    ''' description of row 0.
    ''' </summary>
    Private Function Definir_nom_folio(ByVal Int_row_en_cours As Integer) As String
        'cette fonction permet de définir le nom de folio
        Definir_nom_folio = ""
        If Int_Row_JDB_milieu <> -1 Then
            Definir_nom_folio = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", Int_Row_JDB_milieu).Value
        Else
            If Int_Row_JDB_amont <> -1 Then
                Definir_nom_folio = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", Int_Row_JDB_amont).Value
            Else
                Definir_nom_folio = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", Int_row_en_cours).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Opens a new folio each time Column_JALRINIA_FOLIO differs from the folio of the previous
    ''' row, so rows must be grouped by folio. Folio values 1, 1, 2, 1 open three folios. On a new
    ''' folio it clears the written flags and takes the row's position as offset. For an arrival or
    ''' départ row it also redraws the JDB through Inserer_JDB in traversant mode, before the folio
    ''' number is stored.
    ''' </summary>
    Private Sub Analyse_insertion_folio_et_JDB(ByVal Int_row_en_cours As Integer)
        'Cette fonction permte de créer des folios et de positionner correctement chaque JDB
        If Not int_folio_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_FOLIO", Int_row_en_cours).Value Then
            'Insertion Folio
            Dim Nom_folio As String = Definir_nom_folio(Int_row_en_cours)
            ' The name is computed before the folio exists; the folio created here supplies the
            ' gray row that the following writes use.
            INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(Nom_folio, False)
            ' Each JDB level has to be written again on the new folio, so all three flags are
            ' cleared.
            Bool_deja_inserer_Amont_sur_folio = False
            Bool_deja_inserer_Milieu_sur_folio = False
            Bool_deja_inserer_Aval_sur_folio = False
            ' The offset is needed already here because Inserer_JDB writes the départ row at the
            ' gray row plus the offset.
            Int_decallage_ligne_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_POSITION", Int_row_en_cours).Value
            ' Only an upstream arrival and the three départ types start the folio with a
            ' traversant JDB. JDB rows and JDB arrival rows open the folio without one and are
            ' handled by the dispatch in the main loop.
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = My_Form_Automatique.Var_EXCEL_AMONT_ARRIVEE = True Then
                Inserer_JDB(Int_row_en_cours, True)
            Else
                If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = My_Form_Automatique.Var_EXCEL_DEPART_AMONT = True Then
                    Inserer_JDB(Int_row_en_cours, True)
                Else
                    If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = My_Form_Automatique.Var_EXCEL_DEPART_MILIEU = True Then
                        Inserer_JDB(Int_row_en_cours, True)
                    Else
                        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row_en_cours).Value = My_Form_Automatique.Var_EXCEL_DEPART_AVAL = True Then
                            Int_decallage_ligne_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_POSITION", Int_row_en_cours).Value
                            Inserer_JDB(Int_row_en_cours, True)
                        Else
                        End If
                    End If
                End If
            End If

            ' Stored only after the traversant insertion, so during that call int_folio_en_cours
            ' still holds the previous folio. From the dispatch on it holds the new one, which
            ' Défini_longueurs_JDB_nombre_de_reduction_du_JBD compares against.
            int_folio_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_FOLIO", Int_row_en_cours).Value
        End If
        ' Every row, new folio or not, takes its own position as the offset, so rows on one folio
        ' land on different départ rows only through their POSITION values.
        Int_decallage_ligne_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_POSITION", Int_row_en_cours).Value
    End Sub
    ''' <summary>
    ''' Only stores the dialog reference; nothing is read from it here.
    ''' </summary>
    Sub Importer(ByVal My_Form_Automatique_import As Dialog_Interface_jalrinia_concet)
        My_Form_Automatique = My_Form_Automatique_import
    End Sub
    ''' <summary>
    ''' Finds the folio just created by scanning the départ grid for gray HANDLE_DEPART cells. When
    ''' several are gray the last one wins. When none is gray, the handle and base row keep their
    ''' earlier values and the rename goes to the folio they point to. The folio is then renamed and
    ''' the folio tree rebuilt.
    ''' </summary>
    Private Sub Indiquer_nom_dernier_folio(ByVal Str_nom As String)
        'cela gére la grise dans la table
        'Ensuite Gestion des folios lorsque c'est le sommaire
        For i = 0 To Form_Schema_Elec.DataGridView_Départs.Rows.Count - 1
            If Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_DEPART", i).Style.BackColor = Color.Gray Then
                Str_HANDLE_folio_en_cours = Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_DEPART", i).Value
                int_ligne_en_cours_grise = i
                Int_decallage_ligne_en_cours = 0
            End If
        Next
        Using OCS As New Class_Outils_Schema 'Changer nom du folio
            OCS.Mise_a_jour_informations_nom_du_folio(Form_Schema_Elec.db, Str_nom, Str_HANDLE_folio_en_cours)
        End Using
        Using OCS As New Class_Outils_Schema 'Mise à jours du Folio sur le sommaire
            OCS.Liste_Folios_Dans_TreeView(Form_Schema_Elec.db, Form_Schema_Elec.TreeView_Folio)
        End Using
    End Sub
    ''' <summary>
    ''' Writes a JDB arrival row. The départ row gets the row's name, its description split in three
    ''' and its cable data. A JDB form opened on the current folio gets level 0 as the arrival and
    ''' level 1 as a milieu level carrying the row's protection. Unlike Inserer_JDB it ignores the
    ''' written flags. Recording the row as Int_Row_JDB_amont at the end makes it the amont JDB for
    ''' later rows and for folio names.
    ''' </summary>
    Private Sub Inserer_JDB_ARRIVEE(ByVal i As Integer)
        'inserer les informations dans le jdb Arrivée
        My_Form_Automatique.Maj_texte_information_logiciel("Insertion JDB Arrivée " & i)
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        '___________________________________________________________________________________________________
        'inserer depart
        '___________________________________________________________________________________________________
        Form_Schema_Elec.DataGridView_Départs.Item("NOM_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Nom_JALRINIA_depart", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Couper_Texte_en_3_avec_hastag(My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", i).Value)
        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_cable", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Cable", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("PUISSANCE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Puissance", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("LONGUEUR", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Longueur", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("COMMENTAIRE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Commentaire", i).Value
        '___________________________________________________________________________________________________
        'Inserer JDB
        '___________________________________________________________________________________________________
        Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 0).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", i).Value
        ' Level 0 takes its JDB type from the arrival setting of the parameters form and an empty
        ' name.
        Form_JDB.DataGridView_JDB.Item("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Arrivée.Text
        Form_JDB.DataGridView_JDB.Item("Column_Nom_JDB", 0).Value = ""
        Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 0).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", i).Value

        ' Level 1 takes its type and accessory from the aval arrival settings of the parameters
        ' form, and its name, repere, calibre, differential, types and protection from this row.
        Form_JDB.DataGridView_JDB.Item("Column_Niveau", 1).Value = "Niveau Milieu"
        Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", i).Value
        Form_JDB.DataGridView_JDB.Item("Column_Type_JDB", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_arrivée.Text
        Form_JDB.DataGridView_JDB.Item("APRES_PROT", 1).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_arrivée_ACCESSOIRE.Text
        Form_JDB.DataGridView_JDB.Item("Column_Nom_JDB", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", i).Value
        Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", i).Value
        Form_JDB.DataGridView_JDB.Item("REPERE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Repere_protection", i).Value
        Form_JDB.DataGridView_JDB.Item("INTENSITE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Calibre", i).Value
        Form_JDB.DataGridView_JDB.Item("INTENSITE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Calibre", i).Value
        Form_JDB.DataGridView_JDB.Item("DIFFERENTIEL", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Différentiel", i).Value
        Form_JDB.DataGridView_JDB.Item("TYPE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type", i).Value
        Form_JDB.DataGridView_JDB.Item("TYPE_2", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_2", i).Value
        Form_JDB.DataGridView_JDB.Item("TYPE_3", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_3", i).Value
        Form_JDB.DataGridView_JDB.Item("PROTECTION", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Protection", i).Value
        Int_Row_JDB_amont = i
    End Sub
    ''' <summary>
    ''' Creates one folio, of the Folios type unless Bool_sans_depart is True. Then, as
    ''' Indiquer_nom_dernier_folio does, it takes the last gray départ row as the new base row with
    ''' offset 0, renames the folio and refreshes the tree.
    ''' </summary>
    Private Sub INSERER_FOLIO_et_MAJ_Handle_folio_en_cours_et_ligne_en_cours(ByVal Str_nom_folio As String, Optional ByVal Bool_sans_depart As Boolean = False)
        'Insérer un folio
        If Bool_sans_depart = False Then
            Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Folios, 1)
        Else
            Form_Schema_Elec.Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Folio_sans_depart, 1)
        End If

        ' The scan runs after creation, so the handle and base row point to the gray row of the
        ' folio just made.
        For i = 0 To Form_Schema_Elec.DataGridView_Départs.Rows.Count - 1
            If Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_DEPART", i).Style.BackColor = Color.Gray Then
                Str_HANDLE_folio_en_cours = Form_Schema_Elec.DataGridView_Départs.Item("HANDLE_DEPART", i).Value
                int_ligne_en_cours_grise = i
                Int_decallage_ligne_en_cours = 0
            End If
        Next
        Using OCS As New Class_Outils_Schema 'Changer nom du folio
            OCS.Mise_a_jour_informations_nom_du_folio(Form_Schema_Elec.db, Str_nom_folio, Str_HANDLE_folio_en_cours)
        End Using
        Using OCS As New Class_Outils_Schema 'Mise à jours du Folio sur le sommaire
            OCS.Liste_Folios_Dans_TreeView(Form_Schema_Elec.db, Form_Schema_Elec.TreeView_Folio)
        End Using
        ' A folio named RELAYAGE gets a REL_ALIM block at the position of its handle; with Option
        ' Compare Text the name matches in any case.
        If Str_nom_folio = "RELAYAGE" Then
            Dim Point_insert_oeil_relayage As New Point3d(0, 0, 0)
            Using OCI As New Class_Insertion_Modification_Schema
                OCI.Position_Schema_Elec_Bloc(Form_Schema_Elec.db, Str_HANDLE_folio_en_cours, Point_insert_oeil_relayage)
                OCI.Insertion_Bloc_Model_Space_SANS_VISIBILITE(Form_Schema_Elec.db, "REL_ALIM", Point_insert_oeil_relayage, "", "")
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Splits a description longer than 17 characters into three parts joined by #. It splits on
    ''' spaces and uses a step of the word count divided by 3, rounded to an Integer. Each part
    ''' starts with a space because words are appended as a space plus the word. Example: Eclairage
    ''' bureau etage nord has 4 words and a step of 1, giving " Eclairage# bureau# etage nord"; the
    ''' last part takes every extra word because the part index stops at 2.
    ''' </summary>
    Function Couper_Texte_en_3_avec_hastag(ByVal texte As String) As String
        'Fonction définissant les retoir a la ligne
        If texte = Nothing Then texte = ""
        If texte.Length > 17 Then
            Dim Tableau_split As Object
            Dim list_3_element(2) As String
            ' Consecutive spaces produce empty elements, which count as words for the step.
            Tableau_split = Split(texte, " ", , vbTextCompare)
            Dim parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for As Integer
            ' With two words or fewer the step is 1. Two words give " first# second#" with an
            ' empty third part, and one long word gives " word##".
            If UBound(Tableau_split) + 1 > 2 Then 'Controler que l'utilisateur n'est pas tout effacé
                ' The division gives a Double that the Integer assignment rounds to the nearest
                ' whole number. 5 words give 1.67, so a step of 2 and parts of 2, 2 and 1 words; 7
                ' words give 2.33, so a step of 2 and parts of 2, 2 and 3.
                parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for = (UBound(Tableau_split) + 1) / 3
            Else
                parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for = 1		'Variable qui n'est pas changée car le tableau est trop petit retout en 1 pour ne pas faire d'erreur
            End If

            Dim parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for_reference As Integer = parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for
            Dim compteur_case_tableau As Integer = 0
            For i = 0 To UBound(Tableau_split)
                ' When i reaches the next boundary, the boundary moves on by the step and the part
                ' index advances, but never past 2.
                If i = parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for And i <> 0 Then
                    parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for = parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for + parametre_qui_a_ajouter_un_element_à_chaque_fois_dans_la_boucle_for_reference
                    If compteur_case_tableau + 1 < 3 Then compteur_case_tableau = compteur_case_tableau + 1
                End If
                list_3_element(compteur_case_tableau) = list_3_element(compteur_case_tableau) & " " & Tableau_split(i)
            Next
            Couper_Texte_en_3_avec_hastag = list_3_element(0) & "#" & list_3_element(1) & "#" & list_3_element(2)
        Else
            Couper_Texte_en_3_avec_hastag = texte
        End If
    End Function
    ''' <summary>
    ''' Writes the départ row for a JDB or traversant row. In a JDB form opened on the current
    ''' folio, it then fills each JDB level that is in force and not yet written on this folio. It
    ''' first updates the JDB state from the row type, then picks the type names for the milieu and
    ''' aval levels. Finally it writes level 0 from the amont row, level 1 from the milieu row and
    ''' level 2 from the aval row. Bool_traversant is True only when Analyse_insertion_folio_et_JDB
    ''' calls it on a new folio.
    ''' </summary>
    Private Sub Inserer_JDB(ByVal Int_row As Integer, ByVal Bool_traversant As Boolean)
        My_Form_Automatique.Maj_texte_information_logiciel("Insertion JDB " & Int_row)
        'gestion de l'insertion
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_AMONT_ARRIVEE = True Then
            Int_Row_JDB_milieu = -1
            Int_Row_JDB_aval = -1
        End If
        'gestion de l'insertion
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_DEPART_AMONT = True Then
            Int_Row_JDB_milieu = -1
            Int_Row_JDB_aval = -1
        End If
        'gestion de l'insertion
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_DEPART_MILIEU = True Then
            Int_Row_JDB_aval = -1
        End If
        ' Each JDB type then registers this row at its level and clears that level's written flag,
        ' so the new JDB is written even on a folio where that level was already drawn.
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_AMONT_ARRIVEE = True Then
            Int_Row_JDB_amont = Int_row 'Déterminer le numero de l'arrivee
        End If
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JBD_ARRIVEE = True Then
            Int_Row_JDB_amont = Int_row 'Déterminer le numero de l'arrivee
            Bool_deja_inserer_Amont_sur_folio = False
        End If
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JDB_MILIEU = True Then
            Int_Row_JDB_milieu = Int_row
            Bool_deja_inserer_Milieu_sur_folio = False
        End If
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL = True Then
            Int_Row_JDB_aval = Int_row
            Bool_deja_inserer_Aval_sur_folio = False
        End If
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL_SOUS_AVAL = True Then
            Int_Row_JDB_aval = Int_row
            Bool_deja_inserer_Aval_sur_folio = False
        End If
        '___________________________________________________________________________________________________
        'Déterminer nom aval protection pour jdb milieu
        '___________________________________________________________________________________________________
        Dim Str_nom_aval_protection_JDB As String = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text
        ' Level 1 type: the default is the aval protection with renvoi, traversant mode uses the
        ' traversant type without renvoi, and an aval or sous-aval JDB row also uses the
        ' traversant type, whatever the mode.
        If Bool_traversant = True Then
            Str_nom_aval_protection_JDB = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_SANS_renvoi.Text
        End If
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL = True Then
            Str_nom_aval_protection_JDB = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_SANS_renvoi.Text
        End If
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL_SOUS_AVAL = True Then
            Str_nom_aval_protection_JDB = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_SANS_renvoi.Text
        End If
        ' Level 2 type: the default is the aval protection with renvoi, and a sous-aval row gets
        ' Sous JDB Bas. The traversant test comes last, so in traversant mode it overrides both.
        Dim Str_nom_aval_protection_JDB_Aval As String = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Aval_protection_et_renvoi.Text
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL_SOUS_AVAL = True Then
            Str_nom_aval_protection_JDB_Aval = "Sous JDB Bas"
        End If
        If Bool_traversant = True Then Str_nom_aval_protection_JDB_Aval = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_TRAVESANT_SANS_renvoi.Text
        '___________________________________________________________________________________________________
        'Déterminer avec combien de boucle on doit répeter les départs
        '___________________________________________________________________________________________________
        Dim Int_nbr_reduction_JDB_Aval As Integer = -1
        Dim Int_nbr_reduction_JDB_Milieu As Integer = -1

        ' Both counts start at -1, but the procedure sets its two outputs to 0 first, so after the
        ' call each holds 0 unless the row is a JDB milieu or JDB aval row.
        Défini_longueurs_JDB_nombre_de_reduction_du_JBD(Int_row, Int_nbr_reduction_JDB_Aval, Int_nbr_reduction_JDB_Milieu)
        '___________________________________________________________________________________________________
        'Inserer depart
        '___________________________________________________________________________________________________
        Dim Form_JDB As New Form_JDB_Schema_Elec(Str_HANDLE_folio_en_cours)
        ' The départ row at the gray row plus the offset gets the row's name, its description
        ' split in three, cable type, cable, power, length and comment; the protection columns are
        ' left to Inserer_Depart_DATAGRGIVIEW_DEPART.
        Form_Schema_Elec.DataGridView_Départs.Item("NOM_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Nom_JALRINIA_depart", Int_row).Value
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Couper_Texte_en_3_avec_hastag(My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", Int_row).Value)
        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_cable", Int_row).Value
        Form_Schema_Elec.DataGridView_Départs.Item("CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Cable", Int_row).Value
        Form_Schema_Elec.DataGridView_Départs.Item("PUISSANCE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Puissance", Int_row).Value
        Form_Schema_Elec.DataGridView_Départs.Item("LONGUEUR", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Longueur", Int_row).Value
        Form_Schema_Elec.DataGridView_Départs.Item("COMMENTAIRE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Commentaire", Int_row).Value
        ' Level 0 is filled from the amont JDB row with the traversant amont type from the
        ' parameters form, once per folio and amont JDB.
        If Int_Row_JDB_amont <> -1 Then
            If Bool_deja_inserer_Amont_sur_folio = False Then
                Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 0).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", Int_Row_JDB_amont).Value
                Form_JDB.DataGridView_JDB.Item("Column_Type_JDB", 0).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Amont_traversant.Text
                Form_JDB.DataGridView_JDB.Item("Column_Nom_JDB", 0).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", Int_Row_JDB_amont).Value
                Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 0).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", Int_Row_JDB_amont).Value
                Bool_deja_inserer_Amont_sur_folio = True
            End If
        End If
        'Inserer JDB
        If Int_Row_JDB_milieu <> -1 Then
            ' Level 1, Niveau Milieu, comes from the milieu JDB row, with the type chosen above
            ' and an empty APRES_PROT.
            If Bool_deja_inserer_Milieu_sur_folio = False Then
                Form_JDB.DataGridView_JDB.Item("Column_Niveau", 1).Value = "Niveau Milieu"
                Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("Column_Type_JDB", 1).Value = Str_nom_aval_protection_JDB
                Form_JDB.DataGridView_JDB.Item("APRES_PROT", 1).Value = ""
                Form_JDB.DataGridView_JDB.Item("Column_Nom_JDB", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("REPERE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Repere_protection", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("INTENSITE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Calibre", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("DIFFERENTIEL", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Différentiel", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("TYPE", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("TYPE_2", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_2", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("TYPE_3", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_3", Int_Row_JDB_milieu).Value
                Form_JDB.DataGridView_JDB.Item("PROTECTION", 1).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Protection", Int_Row_JDB_milieu).Value
                Bool_deja_inserer_Milieu_sur_folio = True
                'Avant de valider le JDB on créer chaque JDB traversant
                For i = 0 To Int_nbr_reduction_JDB_Aval
                    'creation JDB
                    Using OCRS As New Class_Read_Save_Schema

                    End Using
                Next
            End If
        End If
        ' Level 2, Niveau Bas, comes from the aval JDB row, with the type chosen for the aval
        ' level; unlike level 1 it gets no JDB name.
        If Int_Row_JDB_aval <> -1 Then
            If Bool_deja_inserer_Aval_sur_folio = False Then
                Form_JDB.DataGridView_JDB.Item("Column_Niveau", 2).Value = "Niveau Bas"
                Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("Column_Type_JDB", 2).Value = Str_nom_aval_protection_JDB_Aval
                Form_JDB.DataGridView_JDB.Item("APRES_PROT", 2).Value = ""
                Form_JDB.DataGridView_JDB.Item("REPERE", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Repere_protection", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("INTENSITE", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Calibre", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("DIFFERENTIEL", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Différentiel", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("TYPE", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("TYPE_2", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_2", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("TYPE_3", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_3", Int_Row_JDB_aval).Value
                Form_JDB.DataGridView_JDB.Item("PROTECTION", 2).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Protection", Int_Row_JDB_aval).Value
                Bool_deja_inserer_Aval_sur_folio = True
                'Avant de valider le JDB on créer chaque JDB traversant
                For i = 1 To Int_decallage_ligne_en_cours - 1
                    'creation JDB
                    Using OCRS As New Class_Read_Save_Schema

                    End Using
                Next
                For i = 0 To Int_nbr_reduction_JDB_Milieu
                    'creation JDB
                    Using OCRS As New Class_Read_Save_Schema

                    End Using
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' For a JDB milieu or JDB aval row, counts how many of the following rows belong under it on
    ''' the current folio. It turns that count into the number of remaining lines, 9 minus the count
    ''' minus 2, with -1 meaning none. Rows of other folios are skipped without ending the scan, and
    ''' the first row on the current folio with another type ends it. Int_row is only read.
    ''' </summary>
    Private Sub Défini_longueurs_JDB_nombre_de_reduction_du_JBD(ByRef Int_row As Integer, ByRef Int_nbr_reduction_JDB_Milieu As Integer, ByRef Int_nbr_reduction_JDB_Aval As Integer)
        'Cette procédure permet de définir le nombre de longuer de JDB aval et la longueur des jdb milieu
        Dim Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu As Integer = 0
        Dim Int_nombre_de_ligne_a_attendre_DEPART_aval As Integer = 0
        Int_nbr_reduction_JDB_Aval = 0
        Int_nbr_reduction_JDB_Milieu = 0
        Dim Str_type_ligne As String = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", Int_row).Value

        ' For a milieu JDB, milieu départs, aval JDB rows and aval départs all count, since they
        ' all hang below it.
        If Str_type_ligne = My_Form_Automatique.Var_EXCEL_JDB_MILIEU = True Then
            'On cherche toutes les lignes entre le depart qui va sous le jdb milieu en cours et la ligne de depart sous le jdb aval
            For j = Int_row + 1 To My_Form_Automatique.DataGridView_jalrinia.Rows.Count - 1
                If int_folio_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_FOLIO", j).Value = True Then
                    '______________________________
                    'Départ ROW j
                    '______________________________
                    If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", j).Value = My_Form_Automatique.Var_EXCEL_DEPART_MILIEU = True Then
                        Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu = Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu + 1
                        'Prendre en compte une ligne de JDB aval, donc ajouter un départ a la boucle.
                    Else
                        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", j).Value = My_Form_Automatique.Var_EXCEL_JDB_AVAL = True Then
                            Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu = Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu + 1
                        Else
                            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", j).Value = My_Form_Automatique.Var_EXCEL_DEPART_AVAL = True Then
                                Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu = Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu + 1
                            Else
                                Exit For
                            End If
                        End If
                    End If
                    '______________________________

                End If
            Next
            ' Two lines of the folio are reserved besides the counted rows. Example: 3 rows
            ' gives 9 - (3 + 2) = 4, and a loop "0 To 4" runs 5 times. 7 rows gives 0 (one pass);
            ' 8 rows gives -1 (no pass).
            Int_nbr_reduction_JDB_Milieu = Int_nombre_de_ligne_par_folio - (Int_nombre_de_ligne_a_attendre_DEPART_jdb_milieu + 2)
            If Int_nbr_reduction_JDB_Milieu < 0 Then Int_nbr_reduction_JDB_Milieu = -1
        End If
        ' For an aval JDB only aval départs count. Example: four such rows give 9 - (4 + 2) = 3.
        If Str_type_ligne = My_Form_Automatique.Var_EXCEL_JDB_AVAL = True Then
            'On cherche toutes les lignes entre le depart qui va sous le jdb milieu en cours et la ligne de depart sous le jdb aval
            For j = Int_row + 1 To My_Form_Automatique.DataGridView_jalrinia.Rows.Count - 1
                If int_folio_en_cours = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_FOLIO", j).Value = True Then
                    If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", j).Value = My_Form_Automatique.Var_EXCEL_DEPART_AVAL = True Then
                        Int_nombre_de_ligne_a_attendre_DEPART_aval = Int_nombre_de_ligne_a_attendre_DEPART_aval + 1
                    Else
                        Exit For
                    End If
                End If
            Next
            Int_nbr_reduction_JDB_Aval = Int_nombre_de_ligne_par_folio - (Int_nombre_de_ligne_a_attendre_DEPART_aval + 2)
            If Int_nbr_reduction_JDB_Aval < 0 Then Int_nbr_reduction_JDB_Aval = -1
        End If
    End Sub
    ''' <summary>
    ''' Drops the aval and milieu JDB when the raccordement text of row i does not contain the
    ''' raccordement of that JDB row, and clears the level's written flag so a later JDB is written
    ''' afresh. Contains is case-sensitive despite Option Compare Text, and an empty JDB
    ''' raccordement is contained in every text, so that level is never dropped. Example: JDB
    ''' raccordement TD1 and row raccordement TD1-3 keep the JDB; TD2 drops it.
    ''' </summary>
    Private Sub Vérifier_si_je_change_pas_de_jdb(ByVal i As Integer)
        Dim var_raccordement As String = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Raccordement", i).Value
        If Int_Row_JDB_aval <> -1 Then
            If var_raccordement.Contains(My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Raccordement", Int_Row_JDB_aval).Value) = False Then
                Int_Row_JDB_aval = -1
                Bool_deja_inserer_Aval_sur_folio = False
            End If
        End If
        If Int_Row_JDB_milieu <> -1 Then
            If var_raccordement.Contains(My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Raccordement", Int_Row_JDB_milieu).Value) = False Then
                Int_Row_JDB_milieu = -1
                Bool_deja_inserer_Milieu_sur_folio = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes a départ row at the gray row plus the offset. The raccordement comes first from the
    ''' row type, then from the JDB state: a milieu JDB in force gives the milieu raccordement, and
    ''' an aval JDB, tested last, gives Sur JDB Aval. Example: an aval départ while Int_Row_JDB_aval
    ''' is 12 gets Sur JDB Aval.
    ''' </summary>
    Private Sub Inserer_Depart_DATAGRGIVIEW_DEPART(ByVal i As Integer)
        '_______________________________________________________________________________________________________
        'Inserer Depart dans le dtagridview départ
        '_______________________________________________________________________________________________________
        'Vérifier toujours si le raccordement vaut en cours, si oui ne pas changer
        My_Form_Automatique.Maj_texte_information_logiciel("Insertion Départs " & i)
        ' Only a milieu départ changes the default; amont and aval départs keep the amont
        ' raccordement.
        Dim Str_Racordement As String = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text
        If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_DEPART_AMONT = True Then
            Str_Racordement = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text
        Else
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_DEPART_MILIEU = True Then
                Str_Racordement = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu.Text
            Else
                If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_Ligne", i).Value = My_Form_Automatique.Var_EXCEL_DEPART_AVAL = True Then
                    Str_Racordement = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_amont.Text
                End If
            End If
        End If
        If Int_Row_JDB_milieu <> -1 Then
            Str_Racordement = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_Rac_Milieu.Text
        End If
        If Int_Row_JDB_aval <> -1 Then
            Str_Racordement = "Sur JDB Aval"
        End If
        ' The base columns are always written; the protection, raccordement and accessory columns
        ' only when the row has a protection type.
        Form_Schema_Elec.DataGridView_Départs.Item("NOM_DEPART", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Nom_JALRINIA_depart", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("DESCRIPTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Couper_Texte_en_3_avec_hastag(My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Description", i).Value)
        Form_Schema_Elec.DataGridView_Départs.Item("TYPE_CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_cable", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("CABLE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Cable", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("PUISSANCE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Puissance", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("LONGUEUR", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Longueur", i).Value
        Form_Schema_Elec.DataGridView_Départs.Item("COMMENTAIRE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Commentaire", i).Value
        If Not My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", i).Value = "" Then
            ' Type, calibre, repere, differential, the three types and the protection come from
            ' the import row, and AMONT_RAC gets the raccordement chosen above.
            Form_Schema_Elec.DataGridView_Départs.Item("TYPE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_de_protection", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("INTENSITE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Calibre", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("REPERE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Repere_protection", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("DIFFERENTIEL", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Différentiel", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("TYPE", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("TYPE_2", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_2", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("TYPE_3", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Type_3", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Protection", i).Value
            Form_Schema_Elec.DataGridView_Départs.Item("AMONT_RAC", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Str_Racordement
            ' An empty aval protection falls back to the Aucun entry of the parameters form.
            If My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Aval_protection", i).Value = "" Then
                Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = Form_Schema_Elec.My_Form_Parametre.TextBox_Conception_Auto_aval_protection_Aucun.Text
            Else
                Form_Schema_Elec.DataGridView_Départs.Item("APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Aval_protection", i).Value
            End If
            ' This repere comes from Column_Texte_aval_protection, the same column used below for
            ' the accessory repere.
            Form_Schema_Elec.DataGridView_Départs.Item("REPERE_APRES_PROT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Texte_aval_protection", i).Value
            ' Accessory columns are set only when an accessory is given; otherwise the départ row
            ' keeps whatever those cells held.
            If Not My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Accessoire_Protection", i).Value = "" Then
                Form_Schema_Elec.DataGridView_Départs.Item("ACCESSOIRE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_JALRINIA_Accessoire_Protection", i).Value
                Form_Schema_Elec.DataGridView_Départs.Item("REPERE_ACCESSOIRE_PROTECTION", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Texte_aval_protection", i).Value
            End If
            Using OCRS As New Class_Read_Save_Schema
                ' An empty raccordement becomes Renvois.
                If My_Form_Automatique.DataGridView_jalrinia.Item("Column_Raccordement", i).Value = "" Then
                    Form_Schema_Elec.DataGridView_Départs.Item("RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = "Renvois"
                Else
                    Form_Schema_Elec.DataGridView_Départs.Item("RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_Raccordement", i).Value
                End If
                ' The raccordement repere is copied even when it is empty.
                Form_Schema_Elec.DataGridView_Départs.Item("REPERE_RACCORDEMENT", int_ligne_en_cours_grise + Int_decallage_ligne_en_cours).Value = My_Form_Automatique.DataGridView_jalrinia.Item("Column_texte_Raccordement", i).Value
            End Using
        End If

        '_______________________________________________________________________________________________________
    End Sub
End Class
