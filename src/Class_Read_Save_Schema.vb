' Reads a Teigha drawing database to fill Windows Forms grids: the DataGridView_JDB of one folio,
' the combo box lists of DataGridView_Departs and DataGridView_JDB, and DataGridView_JDB_PTS of
' the parameters form. The folio reader walks an element list grid in its row order. It starts at
' the chosen folio block and stops at the next folio block. Each element above a height threshold
' goes to a row chosen by Définir_row_datagridview_JDB. The combo fillers and the JDB import both
' branch on CheckBox_BD_Unifiliare, using the "_0" blocks when it is checked and the "_1" to "_4"
' blocks otherwise. Option Compare Text makes the = comparisons of strings in this file ignore
' case.
Option Compare Text

Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Net.NetworkInformation
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Microsoft.Office.Interop
Imports Teigha.Geometry
Imports Teigha.Colors
Imports System.Runtime.InteropServices

Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

    ''' <summary>
    ''' Set on the first Dispose(Boolean) call; later calls see it and return at once, so a second
    ''' Dispose does nothing.
    ''' </summary>
    Private disposed As Boolean = False
    ''' <summary>
    ''' Wraps IntPtr.Zero, which SafeFileHandle counts as an invalid handle, so disposing it closes
    ''' no operating-system handle; it is the only resource Dispose(True) releases.
    ''' </summary>
    Private handle As SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)

    ''' <summary>
    ''' Runs the managed cleanup, then tells the garbage collector not to run a finalizer for this
    ''' instance; the Using blocks in Importer_les_informations_JDB end here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Derived classes may override this to add cleanup; disposing is True only when called from
    ''' Dispose(), and only then is the handle field disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Me.disposed Then
            Return
        End If

        If disposing Then
            handle.Dispose()
        End If

        disposed = True
    End Sub

    ''' <summary>
    ''' Fills the form's DataGridView_JDB with the blocks that follow the folio whose handle is
    ''' given, in the row order of the element list grid. When no list is passed, one is built from
    ''' the database by Création_datagridview_liste_bloc, sorted ascending. The form's
    ''' bool_read_en_cours stays True while this runs and is reset both at the normal end and at the
    ''' early exit on the next folio.
    ''' </summary>
    Public Sub Read_Schema_pour_remplir_datagridview_JDB(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_HANDLE_Folio_a_modifier As String, ByRef My_Form_JDB_Schema_Elec As Form_JDB_Schema_Elec, Optional ByVal My_DataGridView_Liste_Element As DataGridView = Nothing)

        My_Form_JDB_Schema_Elec.bool_read_en_cours = True


        ' X of the chosen folio block; element X values are passed relative to it, e.g. an element
        ' at 1250 on a folio at 1000 gives 250.
        Dim Double_POS_X_Folio As Double = 0

        Using My_class_BD_Schema As New Class_BD_Schema

            ' A caller that already has the list can pass it in and skip rebuilding it from the
            ' database.
            If My_DataGridView_Liste_Element Is Nothing Then My_DataGridView_Liste_Element = Création_datagridview_liste_bloc(db, ComponentModel.ListSortDirection.Ascending)

            ' False until the chosen folio row is reached; rows before it are ignored, so the grid
            ' order must put each folio before its elements.
            Dim bool_depart_apres_folio As Boolean = False

            For I = 0 To My_DataGridView_Liste_Element.RowCount - 1
                Dim Str_Nom_block_Element As String = My_DataGridView_Liste_Element.Item("Column_Nom", I).Value
                Dim Str_Handle_Element As String = My_DataGridView_Liste_Element.Item("Column_HANDEL", I).Value
                ' Cell values are converted to String and Double by late binding; a non-numeric X
                ' or Y cell throws.
                Dim Double_POS_Y_Element As Double = My_DataGridView_Liste_Element.Item("Column_Y", I).Value
                Dim Double_POS_X_Element As Double = My_DataGridView_Liste_Element.Item("Column_X", I).Value

                ' Folio rows both open and close the range: the matching handle opens it, and any
                ' other folio after that ends the method, so only elements between the chosen
                ' folio and the next one are read.
                If Str_Nom_block_Element = My_class_BD_Schema.Str_Bloc_Folios() Then
                    If Str_Handle_Element = Str_HANDLE_Folio_a_modifier Then ' trouvé le bon folio
                        bool_depart_apres_folio = True
                        Double_POS_X_Folio = Double_POS_X_Element
                    ElseIf bool_depart_apres_folio Then
                        ' The flag must be reset here too, since Exit Sub skips the reset at the
                        ' end; leaving the Using still disposes the schema object.
                        My_Form_JDB_Schema_Elec.bool_read_en_cours = False
                        Exit Sub
                    End If
                End If

                If bool_depart_apres_folio Then
                    ' Only elements above the height threshold of the parameters form are read.
                    ' The TextBox text is converted to Double for this comparison, so empty or
                    ' non-numeric text throws. Example: with a threshold of 300, an element at Y
                    ' 420 is read and one at Y 280 is skipped.
                    If Double_POS_Y_Element > Form_Schema_Elec.My_Form_Parametre.TextBox_Y_hauteur_max_departs.Text Then


                        ' "DRANERO_JDB_" would also match the DRANERO_JDB_ACC... names, so those
                        ' are excluded here and handled further down. String.Contains is ordinal,
                        ' so Option Compare Text does not apply and block names must match case.
                        If (Str_Nom_block_Element.Contains("DRANERO_JDB_") And Not Str_Nom_block_Element.Contains("DRANERO_JDB_ACC")) Then
                            ' Only JDB blocks pass True, which lets Définir_row_datagridview_JDB
                            ' claim a free row for a new JDB; the other block kinds look up an
                            ' existing row by level.
                            Dim Int_row_JDB As Integer = Définir_row_datagridview_JDB(My_Form_JDB_Schema_Elec.DataGridView_JDB, Double_POS_Y_Element, (Double_POS_X_Element - Double_POS_X_Folio), True)
                            Insere_dans_datagridview_departs_BLOC_JDB(db, My_Form_JDB_Schema_Elec.DataGridView_JDB, My_DataGridView_Liste_Element, I, Int_row_JDB)
                        End If


                        ' These checks are separate Ifs, not ElseIf, so a name that contains
                        ' several of the tested substrings is inserted once by each matching
                        ' branch.
                        If Str_Nom_block_Element.Contains("DRANERO_PROTECTION") Then
                            Dim Int_row_JDB As Integer = Définir_row_datagridview_JDB(My_Form_JDB_Schema_Elec.DataGridView_JDB, Double_POS_Y_Element, (Double_POS_X_Element - Double_POS_X_Folio), False)
                            Insere_dans_datagridview_departs_BLOC_PROTECTION(db, My_Form_JDB_Schema_Elec.DataGridView_JDB, My_DataGridView_Liste_Element, I, Int_row_JDB)
                        End If

                        If Str_Nom_block_Element.Contains("DRANERO_ACCESSOIRE") Then
                            Dim Int_row_JDB As Integer = Définir_row_datagridview_JDB(My_Form_JDB_Schema_Elec.DataGridView_JDB, Double_POS_Y_Element, (Double_POS_X_Element - Double_POS_X_Folio), False)
                            Insere_dans_datagridview_departs_BLOC_ACCESSOIRE_PROTECTION(db, My_Form_JDB_Schema_Elec.DataGridView_JDB, My_DataGridView_Liste_Element, I, Int_row_JDB)
                        End If

                        ' A DRANERO_JDB_ACCESSOIRE name was kept out of the first branch and is
                        ' handled here; it does not contain DRANERO_ACCESSOIRE, so the accessory
                        ' branch above does not also take it.
                        If Str_Nom_block_Element.Contains("DRANERO_JDB_ACCESSOIRE") Then
                            Dim Int_row_JDB As Integer = Définir_row_datagridview_JDB(My_Form_JDB_Schema_Elec.DataGridView_JDB, Double_POS_Y_Element, (Double_POS_X_Element - Double_POS_X_Folio), False)
                            Insere_dans_datagridview_departs_BLOC_JDB_ACCESSOIRE(db, My_Form_JDB_Schema_Elec.DataGridView_JDB, My_DataGridView_Liste_Element, I, Int_row_JDB)
                        End If

                        If Str_Nom_block_Element.Contains("DRANERO_CONDUCTEURS") Then
                            Dim Int_row_JDB As Integer = Définir_row_datagridview_JDB(My_Form_JDB_Schema_Elec.DataGridView_JDB, Double_POS_Y_Element, (Double_POS_X_Element - Double_POS_X_Folio), False)
                            Insere_dans_datagridview_departs_BLOC_JDB_CONDUCTEURS(db, My_Form_JDB_Schema_Elec.DataGridView_JDB, My_DataGridView_Liste_Element, I, Int_row_JDB)
                        End If
                    End If
                End If

            Next

        End Using

        ' Reset on the normal path, after the whole list has been read without meeting a second
        ' folio.
        My_Form_JDB_Schema_Elec.bool_read_en_cours = False


    End Sub

    ''' <summary>
    ''' Picks the DataGridView_JDB row for a block from its Y and two limits of the parameters form,
    ''' and may write the Column_Niveau label of that row. Above the high limit the answer is row 0,
    ''' relabelled "Niveau Haut". Otherwise the block's level is "Niveau Milieu" if Y is above the
    ''' low limit, else "Niveau Bas". A new JDB takes the first row with an empty level and stamps
    ''' it; any other block takes the last row that already carries its level. If no row matches, 1
    ''' is returned. The result is a Double; callers store it in an Integer.
    ''' </summary>
    Function Définir_row_datagridview_JDB(ByRef DataGridView_Departs As DataGridView, ByVal Double_Position_Bloc_Y As Double, ByVal Double_decallage_X_JDB_DROIT_OU_GAUCHE As Double, ByVal Bool_nouveau_JDB As Boolean) As Double

        Dim Double_return As Double = 0
        ' Both limits are read from TextBox text and converted to Double; non-numeric text throws
        ' before any row is touched.
        Dim Double_Y_Limite_Haute_JDB_Milieu As Double = Form_Schema_Elec.My_Form_Parametre.TextBox_Y_Limite_Haute_JDB_Milieu.Text
        Dim Double_Y_Limite_Basse_JDB_Milieu As Double = Form_Schema_Elec.My_Form_Parametre.TextBox_Y_Limite_Basse_JDB_Milieu.Text

        ' Default answer when no row matches, which includes a grid with no rows in the lower
        ' branch.
        Dim position_return As Integer = 1


        ' Strictly above the high limit. Example: with a high limit of 500 and a low limit of 200,
        ' Y 600 gives row 0, while Y 500 falls through to the loop.
        If Double_Y_Limite_Haute_JDB_Milieu < Double_Position_Bloc_Y Then
            position_return = 0

            ' Row 0 must exist; on an empty grid this write throws.
            DataGridView_Departs("Column_Niveau", 0).Value = "Niveau Haut"
        Else

            For I_ligne = 0 To DataGridView_Departs.Rows.Count - 1

                If Bool_nouveau_JDB Then
                    ' The first empty level cell is taken and the loop stops, so successive new
                    ' JDBs fill rows 0, 1, 2 in order. Example: with levels Haut, Milieu, empty, Y
                    ' 150 and a low limit of 200, row 2 is stamped Niveau Bas and 2 is returned.
                    If DataGridView_Departs("Column_Niveau", I_ligne).Value = Nothing Then
                        position_return = I_ligne
                        If Double_Y_Limite_Basse_JDB_Milieu < Double_Position_Bloc_Y Then
                            Double_return = position_return
                            DataGridView_Departs("Column_Niveau", position_return).Value = "Niveau Milieu"

                        Else
                            Double_return = position_return
                            DataGridView_Departs("Column_Niveau", position_return).Value = "Niveau Bas"

                        End If
                        Exit For
                    End If
                Else
                    ' The block's level is rebuilt on every pass; with a low limit of 200, Y 350
                    ' gives Niveau Milieu.
                    Dim Str_Niveau_temp As String = ""
                    If Double_Y_Limite_Basse_JDB_Milieu < Double_Position_Bloc_Y Then
                        Str_Niveau_temp = "Niveau Milieu"
                    Else
                        Str_Niveau_temp = "Niveau Bas"
                    End If

                    ' There is no Exit For, so the last matching row wins: levels Haut, Milieu,
                    ' Bas, Milieu give 3 for a Milieu block. The comparison is late bound, and
                    ' Option Compare Text makes it ignore case.
                    If DataGridView_Departs("Column_Niveau", I_ligne).Value = Str_Niveau_temp Then
                        position_return = I_ligne
                    End If

                End If
            Next

        End If

        ' Overwrites the value set inside the loop; position_return decides the result on every
        ' path.
        Double_return = position_return

        Définir_row_datagridview_JDB = Double_return

    End Function

    ''' <summary>
    ''' Returns the X of the first non-dynamic DRANERO_LIMITE block reference in model space.
    ''' </summary>
    Public Function Trouver_Limite_dessin_DRANERO(ByRef db As Database) As Double
        ' -1E13 is returned when no non-dynamic DRANERO_LIMITE reference is found, or when every
        ' entity read fails.
        Trouver_Limite_dessin_DRANERO = -10 ^ 13

        Using trans As Transaction = db.TransactionManager.StartTransaction
            Using acBlkTbl As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForWrite)
                Using acBlkTblRec As BlockTableRecord =
                    trans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    'Autre possibilité de boucler sur le contenu de l'espace objet
                    For Each acObjId As ObjectId In acBlkTblRec
                        Try
                            ' Erased objects are not opened, but objects on locked layers are. A
                            ' failure on one entity is swallowed by the outer Catch, so that
                            ' entity is skipped and the loop goes on.
                            Using acEnt1 As DBObject = trans.GetObject(acObjId, OpenMode.ForWrite, False, True)
                                ' Vérification si c'est une entité quelconque ou non
                                Dim strTypeEntite As String = ""
                                ' The match is on the exact runtime type name, so objects of
                                ' classes derived from BlockReference, whose type name differs,
                                ' are not tested.
                                Try
                                    strTypeEntite = acEnt1.GetType().Name
                                Catch
                                End Try

                                ' Si c'est un bloc alors nous traitons
                                If strTypeEntite = "BlockReference" Then
                                    Using acBlkRef As BlockReference = acEnt1
                                        Dim str_BlockName As String = ""

                                        ' Dynamic block references are skipped outright, so a
                                        ' dynamic DRANERO_LIMITE is never found.
                                        If acBlkRef.IsDynamicBlock = False Then
                                            str_BlockName = acBlkRef.Name
                                            ' Under Option Compare Text the name match ignores
                                            ' case, and the first match in model space order wins.
                                            ' Coordinate(0) is the X of the insertion point.
                                            If str_BlockName = "DRANERO_LIMITE" Then
                                                Trouver_Limite_dessin_DRANERO = acBlkRef.Position.Coordinate(0)
                                                ' Leaving here skips Commit; nothing in this method
                                                ' modifies an object, so the drawing is unchanged
                                                ' either way.
                                                Exit Function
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
            trans.Commit()
        End Using
    End Function

    ''' <summary>
    ''' Clears the five combo columns of DataGridView_Departs, then refills them from named blocks
    ''' through Insertion_attributs_dans_combobox. It uses the _0 blocks or the _1 to _4 blocks
    ''' depending on CheckBox_BD_Unifiliare.
    ''' </summary>
    Public Sub Read_BD_Schema_pour_remplir_les_combobox_DEPARTS(ByVal db As Database, ByRef DataGridView_Departs As DataGridView)
        ' Nettoyer complètement le combo
        On Error Resume Next
        ' On Error Resume Next covers every line. A missing column, or one that is not a
        ' DataGridViewComboBoxColumn and so fails the conversion to the ByRef parameter, makes
        ' that one call fail, and the next line runs.
        erase_all_valeur_comobobox(DataGridView_Departs.Columns("AMONT_RAC"))
        erase_all_valeur_comobobox(DataGridView_Departs.Columns("RACCORDEMENT"))
        erase_all_valeur_comobobox(DataGridView_Departs.Columns("PROTECTION"))
        erase_all_valeur_comobobox(DataGridView_Departs.Columns("APRES_PROT"))
        erase_all_valeur_comobobox(DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"))


        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then


            ' Lire la BD et remplir les combos
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AMONT_0", DataGridView_Departs.Columns("AMONT_RAC"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AVAL_0", DataGridView_Departs.Columns("RACCORDEMENT"), False)

            'la colonne sur l'interface est la même mais les données de la BD changent. 
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_0", DataGridView_Departs.Columns("PROTECTION"), False)

            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_0", DataGridView_Departs.Columns("APRES_PROT"), False)

            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_0", DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"), False)

            ' TYPE_PROTECTION is filled only in this branch and is not among the columns cleared
            ' above.
            Insertion_attributs_dans_combobox(db, "DRANERO_CONDUCTEURS", DataGridView_Departs.Columns("TYPE_PROTECTION"), False)

        Else


            ' Lire la BD et remplir les combos
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AMONT_1", DataGridView_Departs.Columns("AMONT_RAC"), False)
            ' Each of the four variant blocks is passed with the same column, in order 1 to 4.
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AMONT_2", DataGridView_Departs.Columns("AMONT_RAC"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AMONT_3", DataGridView_Departs.Columns("AMONT_RAC"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AMONT_4", DataGridView_Departs.Columns("AMONT_RAC"), False)


            ' Only the RACCORDEMENT_AVAL blocks pass True as the last argument, unlike every other
            ' call in this file.
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AVAL_1", DataGridView_Departs.Columns("RACCORDEMENT"), True)
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AVAL_2", DataGridView_Departs.Columns("RACCORDEMENT"), True)
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AVAL_3", DataGridView_Departs.Columns("RACCORDEMENT"), True)
            Insertion_attributs_dans_combobox(db, "DRANERO_RACCORDEMENT_AVAL_4", DataGridView_Departs.Columns("RACCORDEMENT"), True)

            'la colonne sur l'interface est la même mais les données de la BD changent. 
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_1", DataGridView_Departs.Columns("PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_2", DataGridView_Departs.Columns("PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_3", DataGridView_Departs.Columns("PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_4", DataGridView_Departs.Columns("PROTECTION"), False)

            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_1", DataGridView_Departs.Columns("APRES_PROT"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_2", DataGridView_Departs.Columns("APRES_PROT"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_3", DataGridView_Departs.Columns("APRES_PROT"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_4", DataGridView_Departs.Columns("APRES_PROT"), False)


            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_1", DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_2", DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_3", DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_4", DataGridView_Departs.Columns("ACCESSOIRE_PROTECTION"), False)

        End If
    End Sub

    ''' <summary>
    ''' Both turns off and freezes the first layer named "DRANERO-Trais Dessin". Under Option
    ''' Compare Text, the name match ignores case.
    ''' </summary>
    Public Sub Masquer_calque_DRANERO_TRAIS(ByRef db As Teigha.DatabaseServices.Database)
        'Dans cette sub on Mask le calque DRANERO_TRAIS DESSIN 
        On Error Resume Next
        ' Errors inside are skipped by On Error Resume Next. If setting IsFrozen fails after IsOff
        ' succeeded, Commit still runs and keeps the layer off but not frozen.
        Using Transact As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
            Using LayerTable As Teigha.DatabaseServices.LayerTable =
                Transact.GetObject(db.LayerTableId, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                For Each Id_calque As Teigha.DatabaseServices.ObjectId In LayerTable
                    Using Layer As Teigha.DatabaseServices.LayerTableRecord =
                        Transact.GetObject(Id_calque, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' Layers are tested in table order; Exit For stops at the first match, and
                        ' the Using still disposes that record.
                        If Layer.Name = "DRANERO-Trais Dessin" Then
                            Layer.IsOff = True ' Ceci éteint le calque
                            Layer.IsFrozen = True 'Ceci gèle le calque
                            Exit For
                        End If
                    End Using
                Next
            End Using
            Transact.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the DWG at the given path in a separate database, updates DataGridView_JDB_PTS of the
    ''' parameters form from its JDB blocks through Mise_a_jour_Pts_blocs_JDB, then disposes the
    ''' database. With CheckBox_BD_Unifiliare checked it uses AVAL_0 and HAUT_0. Otherwise it uses
    ''' AVAL_1 to AVAL_4, then HAUT_1 to HAUT_4.
    ''' </summary>
    Public Sub Importer_les_informations_JDB(Str_adresse_DWG As String)
        On Error Resume Next
        ' Built without a default drawing, so that ReadDwgFile can load the file's own content
        ' into it.
        Dim ObjDB_destination As New Teigha.DatabaseServices.Database(False, False)
        ' The file is opened with sharing allowed, so a drawing already open elsewhere can still
        ' be read. A failed read is reported and stops the import.
        ObjDB_destination.ReadDwgFile(Str_adresse_DWG, Teigha.DatabaseServices.FileOpenMode.OpenForReadAndAllShare, False, "", False)
        If Err.Number <> 0 Then
            MsgBox(Err.Description)
            ' The database is disposed on this path too, since Exit Sub skips the Dispose at the
            ' end.
            ObjDB_destination.Dispose()
            Exit Sub
        End If

        ' On Error Resume Next is still active, so a failing update is skipped and the database is
        ' still disposed at the end.
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
            ' A fresh instance of this class serves each group of calls; the local variable shares
            ' the class name.
            Using Class_Read_Save_Schema As New Class_Read_Save_Schema
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_AVAL_0", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
            End Using

            Using Class_Read_Save_Schema As New Class_Read_Save_Schema
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_HAUT_0", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
            End Using
        Else
            Using Class_Read_Save_Schema As New Class_Read_Save_Schema
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_AVAL_1", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_AVAL_2", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_AVAL_3", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_AVAL_4", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)

                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_HAUT_1", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_HAUT_2", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_HAUT_3", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
                Class_Read_Save_Schema.Mise_a_jour_Pts_blocs_JDB(ObjDB_destination, "DRANERO_JDB_HAUT_4", Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS)
            End Using
        End If

        ObjDB_destination.Dispose()

    End Sub

    ''' <summary>
    ''' Fills combo columns like the DEPARTS filler, but for Column_Aval,
    ''' Column_ACCESSOIRE_PROTECTION and Protection of DataGridView_Departs and for
    ''' Column_JDB_protection of DataGridView_JDB. Only the first two are cleared beforehand. There
    ''' is no On Error here, so a missing or non-combo column throws to the caller.
    ''' </summary>
    Public Sub Read_BD_Schema_pour_remplir_les_combobox_AUTO(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByRef DataGridView_JDB As DataGridView)
        ' Nettoyer complètement le combo

        erase_all_valeur_comobobox(DataGridView_Departs.Columns("Column_Aval"))
        erase_all_valeur_comobobox(DataGridView_Departs.Columns("Column_ACCESSOIRE_PROTECTION"))


        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then

            ' Lire la BD et remplir les combos
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_0", DataGridView_Departs.Columns("Column_Aval"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_0", DataGridView_Departs.Columns("Column_ACCESSOIRE_PROTECTION"), False)
            ' The same PROTECTION blocks feed both this Protection column and
            ' Column_JDB_protection of the other grid.
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_0", DataGridView_Departs.Columns("Protection"), False)

            'la colonne sur l'interface est la même mais les données de la BD changent. 
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_0", DataGridView_JDB.Columns("Column_JDB_protection"), False)
        Else
            ' Lire la BD et remplir les combos

            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_1", DataGridView_Departs.Columns("Column_Aval"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_2", DataGridView_Departs.Columns("Column_Aval"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_3", DataGridView_Departs.Columns("Column_Aval"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_APRES_LA_PROTECTION_4", DataGridView_Departs.Columns("Column_Aval"), False)

            'la colonne sur l'interface est la même mais les données de la BD changent. 
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_1", DataGridView_Departs.Columns("Protection"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_2", DataGridView_Departs.Columns("Protection"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_3", DataGridView_Departs.Columns("Protection"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_4", DataGridView_Departs.Columns("Protection"), False)

            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_1", DataGridView_JDB.Columns("Column_JDB_protection"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_2", DataGridView_JDB.Columns("Column_JDB_protection"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_3", DataGridView_JDB.Columns("Column_JDB_protection"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_PROTECTION_4", DataGridView_JDB.Columns("Column_JDB_protection"), False)

            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_1", DataGridView_Departs.Columns("Column_ACCESSOIRE_PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_2", DataGridView_Departs.Columns("Column_ACCESSOIRE_PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_3", DataGridView_Departs.Columns("Column_ACCESSOIRE_PROTECTION"), False)
            Insertion_attributs_dans_combobox(db, "DRANERO_ACCESSOIRE_4", DataGridView_Departs.Columns("Column_ACCESSOIRE_PROTECTION"), False)

        End If
    End Sub

    ''' <summary>
    ''' Clears the item list shared by every cell of the column. A cell whose value is then missing
    ''' from the list raises the grid's DataError event when shown, so both callers refill the list
    ''' right after.
    ''' </summary>
    Private Sub erase_all_valeur_comobobox(ByRef My_ComboBoxColumn As DataGridViewComboBoxColumn)
        ' Nettoyer complètement le combo
        My_ComboBoxColumn.Items.Clear()
    End Sub
End Class
