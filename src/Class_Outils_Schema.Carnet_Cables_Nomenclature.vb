' Fills two table blocks in a Teigha drawing: a cable book from a grid of outgoing lines, and a
' bill of materials counted from protection blocks found in the drawing. Both methods sort their
' rows and list every row to be written in a message. They clear the existing values, then give
' each row a block index and a three-digit slot, scan model space for the matching block and write
' that slot's attributes in one transaction per row. Each attribute write passes the message and
' row index to a Modifier_ helper, and any text left at the end is shown in a message box. Option
' Compare Text makes every string comparison here case-insensitive, including Select Case labels,
' block names and attribute tags.
Option Compare Text

Imports System.ComponentModel

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Teigha.GraphicsSystem

Partial Public Class Class_Outils_Schema : Implements IDisposable


    '##########################################################################################################################################################################
    '####################################################################    CARNET DE CABLE    ###############################################################################
    '##########################################################################################################################################################################
    Public Sub Mise_a_jour_carnet_cables(ByRef db As Database, ByRef Treeview_folios As TreeView, ByVal MyDatagridview As DataGridView)
        ' The sort column defaults to NOM_DEPART. It stays there when the parameter combo box text
        ' matches none of the four labels below, for example when the box is empty.
        Dim str_tag_trie As String = "NOM_DEPART"
        Select Case Form_Schema_Elec.My_Form_Parametre.ComboBox_Trie_pour_carnet_cable.Text
            Case "Nom du départ"
                str_tag_trie = "NOM_DEPART"
            Case "Commentaire"
                str_tag_trie = "COMMENTAIRE"
            Case "Repère"
                str_tag_trie = "REPERE"
            Case "Description"
                str_tag_trie = "DESCRIPTION"
        End Select

        'Trie le datagridview
        Try
            ' The sort order sets which slot each row gets, because slots are handed out in grid
            ' order. If the column is missing or cannot be sorted, the exception is swallowed and
            ' the rows keep their current order.
            MyDatagridview.Sort(MyDatagridview.Columns(str_tag_trie), System.ComponentModel.ListSortDirection.Ascending)
        Catch
        End Try
        ' Starts with one entry per row that will be written. Each attribute write then passes
        ' this text and the row index to Modifier_str_message_fin_traitement, and whatever text
        ' remains is reported after all rows.
        Dim str_message_fin_traitement_carnet_cable As String = ""

        ' Index of the DRANERO_CARNET_CABLES block, counted in model-space order, that receives
        ' the current row.
        Dim int_NUM_BLOC As Integer
        ' 0-based counter of written rows. It is reset to -1 below, so the first written row gets
        ' index 0.
        Dim int_nb_bloc_max As Integer

        ' Grey rows in NOM_DEPART and rows with an empty CABLE cell are skipped here. The write
        ' loop below uses the same test, so the message lists exactly the rows that will be
        ' written.
        For IC As Integer = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("NOM_DEPART", IC).Style.BackColor = Color.Gray Then
            Else
                If Not MyDatagridview.Item("CABLE", IC).Value = "" _
                    Or Not MyDatagridview.Item("CABLE", IC).Value = Nothing Then
                    Dim Row As DataGridViewRow = MyDatagridview.Rows(IC)
                    str_message_fin_traitement_carnet_cable += vbNewLine & "Ligne " & IC & " - " & Row.Cells("NOM_DEPART").Value _
                                                               & " - " & Row.Cells("DESCRIPTION").Value _
                                                               & " - " & Row.Cells("REPERE").Value
                End If
            End If
        Next

        'Lance Effacement de toutes les valeurs 
        efface_all_valeur_carnet_cables(db)
        ' The counters restart after the existing values have been cleared. Only rows that pass
        ' the filter advance them, so skipped rows leave no gap in the slot numbering.
        int_NUM_BLOC = 0
        int_nb_bloc_max = -1

        For IC As Integer = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("NOM_DEPART", IC).Style.BackColor = Color.Gray Then
            Else
                If Not MyDatagridview.Item("CABLE", IC).Value = "" _
                Or Not MyDatagridview.Item("CABLE", IC).Value = Nothing Then
                    ' The counter is advanced before it is used. For the first 30 written rows
                    ' (indices 0 to 29) the block index stays 0.
                    int_nb_bloc_max += 1
                    If int_nb_bloc_max > 29 Then
                        ' Rows are spread 30 per block. The counter is the 0-based index among
                        ' the rows that get written, so block = index \ 30 and the slot is the
                        ' remainder. Example: the 65th written row has index 64, goes to block
                        ' 2 (the third DRANERO_CARNET_CABLES block found) and to slot 4, so
                        ' its tags end in "004".
                        int_NUM_BLOC = Math.Floor(int_nb_bloc_max / 30)
                    End If

                    ' The slot is the index minus the block's first index, always 0 to 29, and it
                    ' is padded to three digits. For example, index 37 gives block 1 and slot 7,
                    ' so "007"; index 25 gives "025". The branch for values under 1000 leaves the
                    ' text unchanged.
                    Dim String_NUM_BLOC As String = int_nb_bloc_max - int_NUM_BLOC * 30
                    If CDbl(String_NUM_BLOC) < 10 Then
                        String_NUM_BLOC = "00" & String_NUM_BLOC
                    Else
                        If CDbl(String_NUM_BLOC) < 100 Then
                            String_NUM_BLOC = "0" & String_NUM_BLOC
                        Else
                            If CDbl(String_NUM_BLOC) < 1000 Then
                                String_NUM_BLOC = String_NUM_BLOC
                            End If
                        End If
                    End If
                    ' Attribute tags are the column prefix followed by the padded slot, so slot 7
                    ' of a block uses REP_007, DESIGNATION_007 and so on. The block's attribute
                    ' tags must follow this pattern for any value to be written.
                    Dim Txt_tag_repere As String = "REP_" & String_NUM_BLOC
                    Dim Txt_tag_designation As String = "DESIGNATION_" & String_NUM_BLOC
                    Dim Txt_tag_type As String = "TYPE_" & String_NUM_BLOC

                    Dim Txt_tag_CABLE As String = "CABLE_" & String_NUM_BLOC
                    Dim Txt_tag_LONGUEUR As String = "LONG_" & String_NUM_BLOC
                    ' The PROT_ tag is filled from the REPERE column (Str_REPERE below), not from
                    ' a protection column.
                    Dim Txt_tag_PROTECTION As String = "PROT_" & String_NUM_BLOC
                    Dim Txt_tag_REPERE_RACCORDEMENT As String = "BORNES_" & String_NUM_BLOC

                    ' Cell values are read into String variables, so non-string cell contents are
                    ' converted to text when assigned.
                    Dim nom_depart As String = MyDatagridview.Item("NOM_DEPART", IC).Value
                    Dim Str_Description As String = MyDatagridview.Item("DESCRIPTION", IC).Value
                    Dim Cable_type As String = MyDatagridview.Item("TYPE_CABLE", IC).Value
                    Dim Cable_num As String = MyDatagridview.Item("CABLE", IC).Value
                    Dim Cable_Longueur As String = MyDatagridview.Item("LONGUEUR", IC).Value
                    Dim Str_REPERE As String = MyDatagridview.Item("REPERE", IC).Value
                    Dim Str_REPERE_RACCORDEMENT As String = MyDatagridview.Item("REPERE_RACCORDEMENT", IC).Value
                    ' '#' characters are removed from the description before it is written to the
                    ' block.
                    If Not Str_Description = Nothing Then
                        Str_Description = Str_Description.ToString.Replace("#", "")
                    End If

                    'Test contenu valeur
                    If nom_depart = Nothing Then
                        nom_depart = ""
                    End If
                    If Str_Description = Nothing Then
                        Str_Description = ""
                    End If
                    If Cable_type = Nothing Then
                        Cable_type = ""
                    End If
                    If Cable_num = Nothing Then
                        Cable_num = ""
                    End If
                    If Cable_Longueur = Nothing Then
                        Cable_Longueur = ""
                    End If
                    If Str_REPERE = Nothing Then
                        Str_REPERE = ""
                    End If


                    'Verifie nombre de caractère
                    If nom_depart.Length > 19 Then
                        nom_depart = nom_depart.Substring(0, 17) & ".."
                    End If
                    If Str_Description.Length > 105 Then
                        Str_Description = Str_Description.Substring(0, 103) & ".."
                    End If
                    If Cable_type.Length > 19 Then
                        Cable_type = Cable_type.Substring(0, 17) & ".."
                    End If
                    If Cable_num.Length > 19 Then
                        Cable_num = Cable_num.Substring(0, 17) & ".."
                    End If
                    If Cable_Longueur.Length > 19 Then
                        Cable_Longueur = Cable_Longueur.Substring(0, 17) & ".."
                    End If
                    If Str_REPERE.Length > 19 Then
                        Str_REPERE = Str_REPERE.Substring(0, 17) & ".."
                    End If


                    ' Reset for every row because model space is scanned again for each row. Each
                    ' DRANERO_CARNET_CABLES block found raises this ordinal, and only the block
                    ' whose ordinal equals int_NUM_BLOC is written. If the drawing has fewer
                    ' blocks than the rows need, the extra rows are not written.
                    Dim int_Num_Bloc_in_dessin As Integer = -1
                    ' Each row opens, changes and commits its own transaction.
                    Using Trans As Transaction = db.TransactionManager.StartTransaction
                        Using Bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                            Using btr As BlockTableRecord = Trans.GetObject(Bt(BlockTableRecord.ModelSpace),
                                                                OpenMode.ForRead)
                                For Each objID As ObjectId In btr

                                    ' An exception on any object is swallowed, so that object is
                                    ' skipped and the scan moves on to the next one.
                                    Try
                                        ' Opens each object for write, excluding erased objects
                                        ' and forcing the open on locked layers, so that
                                        ' attributes on locked layers can still be changed.
                                        Using Obj As DBObject = objID.GetObject(OpenMode.ForWrite, False, True)
                                            Dim String_Type_entite As String = ""
                                            Try
                                                String_Type_entite = Obj.GetType.Name
                                            Catch : End Try
                                            ' Compares the exact runtime type name, so only
                                            ' objects whose type is BlockReference itself are
                                            ' handled. Derived types report a different name and
                                            ' are ignored.
                                            Select Case String_Type_entite
                                                Case "BlockReference" 'une entité bloc
                                                    Using Br_Bloc_entite_en_cours As BlockReference = Obj
                                                        ' Blocks whose insertion X is to the left of
                                                        ' Form_Schema_Elec.Double_debut_schema are ignored.
                                                        ' They are neither counted nor written.
                                                        If Br_Bloc_entite_en_cours.Position.Coordinate(0) < Form_Schema_Elec.Double_debut_schema Then
                                                        Else
                                                            'Recupere str True_Name
                                                            Dim Bloc_True_Name As String = ""
                                                            Using Tool_plan As New Class_DRANERO_Teigha
                                                                ' The name returned by Str_True_Name_Bloc_Dynamique
                                                                ' is used instead of the reference's own name when
                                                                ' the block type is checked.
                                                                Bloc_True_Name = Tool_plan.Str_True_Name_Bloc_Dynamique(db, Trans, Br_Bloc_entite_en_cours)
                                                            End Using

                                                            If Bloc_True_Name = "DRANERO_CARNET_CABLES" Then
                                                                int_Num_Bloc_in_dessin = int_Num_Bloc_in_dessin + 1
                                                                ' Only the nth DRANERO_CARNET_CABLES block in
                                                                ' model-space order is written, where n is the block
                                                                ' index computed for this row.
                                                                If int_Num_Bloc_in_dessin = int_NUM_BLOC Then
                                                                    'Modifie attributs
                                                                    For I_attr = 0 To Br_Bloc_entite_en_cours.AttributeCollection.Count - 1
                                                                        ' Every attribute of the target block is opened for
                                                                        ' write. Only the tags for this row's slot are
                                                                        ' changed; attributes for other slots keep what
                                                                        ' earlier rows wrote.
                                                                        Using MyAttRef As AttributeReference = Br_Bloc_entite_en_cours.AttributeCollection(I_attr).GetObject(OpenMode.ForWrite, False, True)
                                                                            If MyAttRef.Tag = Txt_tag_repere Then
                                                                                ' An empty value is not written, because an empty
                                                                                ' string equals Nothing here. That attribute keeps
                                                                                ' whatever it held after the clearing step.
                                                                                If Not nom_depart = Nothing Then
                                                                                    ' AttributeReference derives from DBText, so its
                                                                                    ' text can be set through this cast.
                                                                                    CType(MyAttRef, DBText).TextString = nom_depart
                                                                                    Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                End If
                                                                            Else
                                                                                If MyAttRef.Tag = Txt_tag_designation Then
                                                                                    If Not Str_Description = Nothing Then
                                                                                        CType(MyAttRef, DBText).TextString = Str_Description
                                                                                        Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                    End If
                                                                                Else
                                                                                    If MyAttRef.Tag = Txt_tag_type Then
                                                                                        If Not Cable_type = Nothing Then
                                                                                            CType(MyAttRef, DBText).TextString = Cable_type
                                                                                            Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                        End If
                                                                                    Else
                                                                                        If MyAttRef.Tag = Txt_tag_CABLE Then
                                                                                            If Not Cable_num = Nothing Then
                                                                                                CType(MyAttRef, DBText).TextString = Cable_num
                                                                                                Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                            End If
                                                                                        Else
                                                                                            If MyAttRef.Tag = Txt_tag_LONGUEUR Then
                                                                                                If Not Cable_Longueur = Nothing Then
                                                                                                    CType(MyAttRef, DBText).TextString = Cable_Longueur
                                                                                                    Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                                End If
                                                                                            Else
                                                                                                If MyAttRef.Tag = Txt_tag_PROTECTION Then
                                                                                                    If Not Str_REPERE = Nothing Then
                                                                                                        CType(MyAttRef, DBText).TextString = Str_REPERE
                                                                                                        Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                                    End If
                                                                                                Else
                                                                                                    If MyAttRef.Tag = Txt_tag_REPERE_RACCORDEMENT Then
                                                                                                        If Not Str_REPERE_RACCORDEMENT = Nothing Then
                                                                                                            CType(MyAttRef, DBText).TextString = Str_REPERE_RACCORDEMENT
                                                                                                            Modifier_str_message_fin_traitement(MyDatagridview, str_message_fin_traitement_carnet_cable, IC)
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End Using
                                                                    Next
                                                                End If
                                                            End If
                                                        End If
                                                    End Using
                                            End Select
                                        End Using
                                    Catch
                                    End Try
                                Next
                            End Using
                        End Using
                        ' Commits this row's changes before the next row starts a new full scan.
                        Trans.Commit()
                    End Using
                End If
            End If
        Next



        ' The remaining text is shown only when it is not empty and
        ' Form_Schema_Elec.Bool_ne_plus_afficher_image is False.
        If Not str_message_fin_traitement_carnet_cable = "" Then
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                MsgBox("Pour information impossible de mettre à jour le carnet de câbles pour les lignes suivantes : " & vbNewLine &
                   str_message_fin_traitement_carnet_cable, vbInformation, "DRANERO-BrasaNix")
            End If
        End If
    End Sub


    '##########################################################################################################################################################################
    '####################################################################    NOMENCLATURE    ##################################################################################
    '##########################################################################################################################################################################
    Public Sub Mise_a_jour_Nomenclature(ByRef db As Database)

        'Liste des variables bloc
        Dim Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS As New DataGridView
        ' Builds the bill of materials from the protection blocks in the drawing. Identical
        ' items are counted, then written 30 per DRANERO_NOMENCLATURE block as quantity,
        ' description and type. The variable list is loaded from the
        ' SHEMA-ELEC-REPERE-ELEMENTS section, then the protection variables are appended.
        Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS.AllowUserToAddRows = False
        ' Column names are used as keys by the INI loader and by the block-list builder that fills
        ' this grid.
        Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Name", "Column_Name")
        Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Attribut", "Column_Attribut")
        Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Description", "Column_Description")
        Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Liste", "Column_Liste")
        Dim Ini_rep_param As New Class_Fichier_Ini
        Ini_rep_param.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS)
        Ajouter_datagridview_varible_bloc_DRANERO_Elements(Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS, Type_element_a_reperer.Protections)

        'Création des liste de blocs dans fichier dessin
        Dim Datagridview_SHEMA_ELEC_REPERE_ELEMENTS As New DataGridView
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.AllowUserToAddRows = False
        ' The column name is Column_HANDEL and its header text is Column_HANDLE. The handle is
        ' read later by the name Column_HANDEL, so both places must change together.
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_HANDEL", "Column_HANDLE")
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_X", "Column_X")
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Y", "Column_Y")
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Repere", "Column_Repere")
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Nom", "Column_Nom")
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Equivalence", "Column_Equivalence")
        Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Columns.Add("Column_Visibilite", "Column_Visibilite")
        ' Fills the list grid with one row per protection block found in the drawing. The row
        ' holds its handle, visibility and equivalence, which are used below.
        Teigha_Creation_datagriview_liste_bloc(db, Datagridview_variable_SHEMA_ELEC_REPERE_ELEMENTS, Datagridview_SHEMA_ELEC_REPERE_ELEMENTS, Type_element_a_reperer.Protections)

        '######################################################################################################################################
        'Création de la liste nomenclature
        Dim MyDatagridview As New DataGridView
        MyDatagridview.AllowUserToAddRows = False
        MyDatagridview.Columns.Add("Column_QUANTITE", "Column_QUANTITE")
        MyDatagridview.Columns.Add("Column_DESCRIPTION", "Column_DESCRIPTION")
        MyDatagridview.Columns.Add("Column_TYPE", "Column_TYPE")

        For IC As Integer = 0 To Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Rows.Count - 1
            ' A new Class_Outils_Schema is created and disposed for each listed block.
            Using MyClass_Ini As New Class_Outils_Schema

                '############################################################
                'detrermine le type
                Dim Str_handle As String = Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Item("Column_HANDEL", IC).Value
                Dim Str_Visibilite As String = Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Item("Column_Visibilite", IC).Value
                Dim Str_Equivalence As String = Datagridview_SHEMA_ELEC_REPERE_ELEMENTS.Item("Column_Equivalence", IC).Value
                Dim String_resultat_type As String = ""
                ' The returned text is the item description, and String_resultat_type is read
                ' afterwards as its type. Together they form the key used for counting.
                Dim Str_type As String = MyClass_Ini.Nomenclature_description_bloc_attributs_carnet_cable(db, Str_handle, Str_Visibilite, String_resultat_type)

                'Si elements OK 
                If Not Str_type = "" Then

                    '#################################################################################################################################
                    'Comptage des d'element
                    '------------    COMPTE LES ELEMENTS IDENTIQUE    --------------------------------------------------
                    Dim Presence_ligne_identique As Boolean = False
                    ' Linear search over the rows built so far. Texts are compared after
                    ' converting to upper case and removing spaces. For example, "Disjoncteur 16A"
                    ' with type "C" matches "DISJONCTEUR16A" with type "c", and that row's
                    ' quantity goes from 1 to 2.
                    For I_2 = 0 To MyDatagridview.Rows.Count - 1
                        'Initialise une nouvelle ligne
                        Dim Texte_comparaison As String
                        Dim Texte_comparaison_MyDatagridview As String

                        Texte_comparaison = Str_type & String_resultat_type
                        Texte_comparaison_MyDatagridview = MyDatagridview.Item("Column_DESCRIPTION", I_2).Value &
                            MyDatagridview.Item("Column_TYPE", I_2).Value

                        Texte_comparaison = Texte_comparaison.ToUpper
                        Texte_comparaison_MyDatagridview = Texte_comparaison_MyDatagridview.ToUpper

                        Texte_comparaison = Texte_comparaison.Replace(" ", "")
                        Texte_comparaison_MyDatagridview = Texte_comparaison_MyDatagridview.Replace(" ", "")

                        If Texte_comparaison = Texte_comparaison_MyDatagridview Then
                            ' The quantity cell holds the number stored when the row was created,
                            ' and it is incremented in place through late binding.
                            MyDatagridview.Item("Column_QUANTITE", I_2).Value += 1
                            Presence_ligne_identique = True
                            Exit For
                        End If
                    Next
                    ' The first occurrence of an item adds a row with quantity 1.
                    If Presence_ligne_identique = False Then
                        'Initialise une nouvelle ligne
                        Dim nr As Integer = MyDatagridview.Rows.Add()
                        MyDatagridview.Item("Column_QUANTITE", nr).Value = 1
                        MyDatagridview.Item("Column_DESCRIPTION", nr).Value = Str_type
                        MyDatagridview.Item("Column_TYPE", nr).Value = String_resultat_type
                    End If
                End If
            End Using
        Next

        ' Rows are written in descending description order, so this sort decides which slot and
        ' block each item lands in.
        MyDatagridview.Sort(MyDatagridview.Columns("Column_DESCRIPTION"), System.ComponentModel.ListSortDirection.Descending)
        Dim str_message_fin_traitement As String = ""
        For IC As Integer = 0 To MyDatagridview.RowCount - 1
            ' On this newly built grid no row is grey, so every row is listed at first and is then
            ' handed to Modifier_str_message_fin_traitement_NOMENCLATURE on each attribute write.
            If MyDatagridview.Item("Column_DESCRIPTION", IC).Style.BackColor = Color.Gray Then
            Else
                str_message_fin_traitement += vbNewLine & "Ligne " & IC & " - " & MyDatagridview.Item("Column_DESCRIPTION", IC).Value
            End If
        Next

        'Lance Effacement de toutes les valeurs 
        efface_all_valeur_NOMENCLATURE(db)

        ' Same block and slot scheme as the cable book: 30 rows per DRANERO_NOMENCLATURE block.
        ' Here every row is written, with no filter.
        Dim int_NUM_BLOC As Integer = 0
        Dim int_nb_bloc_max As Integer = -1
        For I = 0 To MyDatagridview.RowCount - 1
            int_nb_bloc_max += 1
            If int_nb_bloc_max > 29 Then
                int_NUM_BLOC = Math.Floor(int_nb_bloc_max / 30)
            End If

            ' Slot = index minus block index × 30, padded to three digits. For example, row 31
            ' gives block 1 and slot "001".
            Dim String_NUM_BLOC As String = int_nb_bloc_max - int_NUM_BLOC * 30
            If CDbl(String_NUM_BLOC) < 10 Then
                String_NUM_BLOC = "00" & String_NUM_BLOC
            Else
                If CDbl(String_NUM_BLOC) < 100 Then
                    String_NUM_BLOC = "0" & String_NUM_BLOC
                Else
                    If CDbl(String_NUM_BLOC) < 1000 Then
                        String_NUM_BLOC = String_NUM_BLOC
                    End If
                End If
            End If
            Dim Txt_tag_repere As String = "REP_" & String_NUM_BLOC
            Dim Txt_tag_designation As String = "DESIGNATION_" & String_NUM_BLOC
            Dim Txt_tag_type As String = "TYPE_" & String_NUM_BLOC

            ' The quantity is converted from a number to text here, so it can be length-checked
            ' and written as attribute text.
            Dim Str_QUANTITE As String = MyDatagridview.Item("Column_QUANTITE", I).Value
            Dim Str_DESCRIPTION As String = MyDatagridview.Item("Column_DESCRIPTION", I).Value
            Dim Str_TYPE As String = MyDatagridview.Item("Column_TYPE", I).Value

            'Verifie nombre de caractère
            If Str_QUANTITE.Length > 19 Then
                Str_QUANTITE = Str_QUANTITE.Substring(0, 17) & ".."
            End If
            If Str_DESCRIPTION.Length > 105 Then
                Str_DESCRIPTION = Str_DESCRIPTION.Substring(0, 103) & ".."
            End If
            If Str_TYPE.Length > 19 Then
                Str_TYPE = Str_TYPE.Substring(0, 17) & ".."
            End If

            ' Reset per row, since model space is scanned again for each item to find the nth
            ' DRANERO_NOMENCLATURE block.
            Dim int_Num_Bloc_in_dessin As Integer = -1
            Using Trans As Transaction = db.TransactionManager.StartTransaction
                Using Bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                    Using btr As BlockTableRecord = Trans.GetObject(Bt(BlockTableRecord.ModelSpace),
                                                        OpenMode.ForRead)
                        For Each objID As ObjectId In btr

                            Try
                                ' Opens each object through the row's transaction for write,
                                ' excluding erased objects and forcing the open on locked layers.
                                ' Failures are swallowed by the surrounding Try.
                                Using Obj As DBObject = Trans.GetObject(objID, OpenMode.ForWrite, False, True)
                                    Dim String_Type_entite As String = ""
                                    Try
                                        String_Type_entite = Obj.GetType.Name
                                    Catch : End Try
                                    Select Case String_Type_entite
                                        Case "BlockReference" 'une entité bloc
                                            Using Br_Bloc_entite_en_cours As BlockReference = Obj
                                                If Br_Bloc_entite_en_cours.Position.Coordinate(0) < Form_Schema_Elec.Double_debut_schema Then
                                                Else
                                                    'Recupere str True_Name
                                                    Dim Bloc_True_Name As String = ""
                                                    Using Tool_plan As New Class_DRANERO_Teigha
                                                        Bloc_True_Name = Tool_plan.Str_True_Name_Bloc_Dynamique(db, Trans, Br_Bloc_entite_en_cours)
                                                    End Using
                                                    If Bloc_True_Name = "DRANERO_NOMENCLATURE" Then
                                                        int_Num_Bloc_in_dessin = int_Num_Bloc_in_dessin + 1
                                                        If int_Num_Bloc_in_dessin = int_NUM_BLOC Then
                                                            'Modifie attributs
                                                            Using MyBlockReference As BlockReference = objID.GetObject(OpenMode.ForWrite, False, True)
                                                                For I_attr = 0 To MyBlockReference.AttributeCollection.Count - 1

                                                                    Using MyAttRef As AttributeReference = MyBlockReference.AttributeCollection(I_attr).GetObject(OpenMode.ForWrite, False, True)
                                                                        ' The REP_ tag of each slot receives the quantity,
                                                                        ' DESIGNATION_ the description and TYPE_ the type.
                                                                        If MyAttRef.Tag = Txt_tag_repere Then
                                                                            If Not Str_QUANTITE = Nothing Then
                                                                                CType(MyAttRef, DBText).TextString = Str_QUANTITE
                                                                                Modifier_str_message_fin_traitement_NOMENCLATURE(MyDatagridview, str_message_fin_traitement, I)
                                                                            End If
                                                                        Else
                                                                            If MyAttRef.Tag = Txt_tag_designation Then
                                                                                If Not Str_DESCRIPTION = Nothing Then
                                                                                    CType(MyAttRef, DBText).TextString = Str_DESCRIPTION
                                                                                    Modifier_str_message_fin_traitement_NOMENCLATURE(MyDatagridview, str_message_fin_traitement, I)
                                                                                End If
                                                                            Else
                                                                                If MyAttRef.Tag = Txt_tag_type Then
                                                                                    If Not Str_TYPE = Nothing Then
                                                                                        CType(MyAttRef, DBText).TextString = Str_TYPE
                                                                                        Modifier_str_message_fin_traitement_NOMENCLATURE(MyDatagridview, str_message_fin_traitement, I)
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End Using
                                                                Next
                                                            End Using
                                                        End If
                                                    End If
                                                End If
                                            End Using
                                    End Select
                                End Using
                            Catch
                            End Try
                        Next
                    End Using
                End Using
                ' Each item's writes are committed before the next item triggers another scan.
                Trans.Commit()
            End Using
        Next

        ' Shown only when text remains and Form_Schema_Elec.Bool_ne_plus_afficher_image is False,
        ' as in the cable book.
        If Not str_message_fin_traitement = "" Then
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                MsgBox("Pour information impossible de mettre à jour la NOMENCLATURE pour les lignes suivantes : " & vbNewLine &
                   str_message_fin_traitement, vbInformation, "DRANERO-BrasaNix")
            End If
        End If

    End Sub


End Class
