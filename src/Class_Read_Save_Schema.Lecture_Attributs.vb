' Reads values back from block references in a drawing's model space for the schema screens. Seven
' private readers each take a handle string and scan model space in their own transaction for the
' block reference whose handle text matches. Six copy matching attribute texts into a cell of a
' given DataGridView row or into ByRef strings, and one returns the block colour as text; an error
' on a single entity is swallowed so the scan goes on. Création_datagridview_liste_bloc builds the
' block list grid, whose Column_HANDEL values Insere_dans_datagridview_departs_BLOC_FOLIO copies
' into a grey folio header row. Option Compare Text makes = string tests, such as the type-name
' and handle checks, case-insensitive, while the Tag.Contains tests stay case-sensitive.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports System.ComponentModel
Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

#Region "jeux de barres"
    ''' <summary>
    ''' Finds the model-space block reference whose handle text equals Str_Handle and writes the
    ''' text of its first attribute whose tag contains the protection-mark name into column
    ''' REPERE_APRES_PROT of row Int_Row; if no block or tag matches, the cell keeps whatever value
    ''' it had.
    ''' </summary>
    Private Sub Bloc_APRES_PROTECTION_Read_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        ' Both the normal end of the scan and the jump to sortie reach tr.Commit; nothing in the
        ' transaction is opened for write.
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        ' Model space is scanned linearly, entity by entity, so the cost of one
                        ' lookup grows with the size of the drawing.
                        While btrEnumerator.MoveNext
                            ' Any exception raised while handling one entity is swallowed here, so
                            ' that entity is skipped and the scan moves on to the next one.
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                ' The arguments False, True mean erased entities are not opened,
                                ' while entities on locked layers are still opened.
                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try
                                    ' GetType().Name is the exact runtime class name, so only
                                    ' plain BlockReference objects pass, not objects of classes
                                    ' derived from it.
                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            ' Handle.ToString gives the hexadecimal text form of
                                            ' the handle; Str_Handle must use the same form, as
                                            ' the values stored in Column_HANDEL by
                                            ' Création_datagridview_liste_bloc do.
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                ' The same entity is opened a second time through
                                                ' its ObjectId to read its attribute collection.
                                                Using Lst_BlockRef As BlockReference = objectID.GetObject(OpenMode.ForRead, False, True)
                                                    '---lecture des attributes---------------------------------------------------------------------------
                                                    Dim MyclassIni As New Class_Fichier_Ini
                                                    ' With no attributes the upper bound is -1 and the
                                                    ' loop body never runs.
                                                    For g As Integer = 0 To Lst_BlockRef.AttributeCollection.Count - 1

                                                        ' Each AttributeCollection entry is only an ObjectId
                                                        ' and must be opened to read its tag and text.
                                                        Using AttRef As AttributeReference = Lst_BlockRef.AttributeCollection(g).GetObject(OpenMode.ForRead, False, True) 'open the reference attribute
                                                            Using My_Class_BD_Schema As New Class_BD_Schema
                                                                ' Contains is a .NET substring test and is not
                                                                ' affected by Option Compare Text, so any tag that
                                                                ' merely contains the stored name matches, with the
                                                                ' exact letter case.
                                                                If AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE()) Then
                                                                    ' AttributeReference derives from DBText, so the
                                                                    ' cast exposes TextString, the displayed attribute
                                                                    ' value.
                                                                    DataGridView_Departs.Item("REPERE_APRES_PROT", Int_Row).Value = CType(AttRef, DBText).TextString()
                                                                    ' Leaves the attribute loop, the entity loop and the
                                                                    ' inner Using blocks in one jump, disposing each of
                                                                    ' them, then continues to tr.Commit.
                                                                    GoTo sortie
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    '-----------------------------------------------------------------------------------------------------
                                                End Using
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While
sortie:
                    End Using
                End Using
            End Using
            tr.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Same handle lookup as Bloc_APRES_PROTECTION_Read_Attribut, but fills two cells of row
    ''' Int_Row: REPERE_RACCORDEMENT and Column_Nom_bornier, each from the tag that contains the
    ''' matching name from Class_BD_Schema.
    ''' </summary>
    Private Sub Bloc_RACCORDEMENT_Read_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        ' There is no early exit: the scan continues over all of model space after
                        ' the match, and inside the block a later attribute with a matching tag
                        ' overwrites an earlier one.
                        While btrEnumerator.MoveNext
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try
                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Lst_BlockRef As BlockReference = objectID.GetObject(OpenMode.ForRead, False, True)
                                                    '---lecture des attributes---------------------------------------------------------------------------
                                                    Dim MyclassIni As New Class_Fichier_Ini
                                                    For g As Integer = 0 To Lst_BlockRef.AttributeCollection.Count - 1

                                                        Using AttRef As AttributeReference = Lst_BlockRef.AttributeCollection(g).GetObject(OpenMode.ForRead, False, True) 'open the reference attribute
                                                            Using My_Class_BD_Schema As New Class_BD_Schema
                                                                ' A tag that contains both names fills only
                                                                ' REPERE_RACCORDEMENT, because the first branch
                                                                ' wins.
                                                                If AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_RACCORDEMENT()) Then
                                                                    DataGridView_Departs.Item("REPERE_RACCORDEMENT", Int_Row).Value = CType(AttRef, DBText).TextString()
                                                                ElseIf AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_NOM_BORNIER()) Then
                                                                    DataGridView_Departs.Item("Column_Nom_bornier", Int_Row).Value = CType(AttRef, DBText).TextString()
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    '-----------------------------------------------------------------------------------------------------
                                                End Using
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While

                    End Using
                End Using
            End Using
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Returns through ByRef Str_Repere the text of the protection-mark attribute of the block with
    ''' handle Str_Handle; Str_Repere is left unchanged when nothing matches, and when several
    ''' attributes match, the last one read wins.
    ''' </summary>
    Private Sub Bloc_ELEMENT_SUR_JDB_Read_Attribut(ByVal db As Database, ByRef Str_Repere As String, ByVal Str_Handle As String)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        While btrEnumerator.MoveNext
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try
                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Lst_BlockRef As BlockReference = objectID.GetObject(OpenMode.ForRead, False, True)
                                                    '---lecture des attributes---------------------------------------------------------------------------
                                                    Dim MyclassIni As New Class_Fichier_Ini
                                                    For g As Integer = 0 To Lst_BlockRef.AttributeCollection.Count - 1

                                                        Using AttRef As AttributeReference = Lst_BlockRef.AttributeCollection(g).GetObject(OpenMode.ForRead, False, True) 'open the reference attribute
                                                            Using My_Class_BD_Schema As New Class_BD_Schema
                                                                If AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE()) Then
                                                                    Str_Repere = CType(AttRef, DBText).TextString()
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    '-----------------------------------------------------------------------------------------------------
                                                End Using
                                                ' Stops at the first block whose handle matches;
                                                ' Return leaves through the Using blocks, so tr is
                                                ' disposed without reaching tr.Commit, which loses
                                                ' nothing since every object was opened for read.
                                                Return
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While

                    End Using
                End Using
            End Using
            tr.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Returns the colour of the block with handle Str_Handle as the text produced by
    ''' Color_Index_EN_TEXTE from its ColorIndex, or an empty string when no block reference has
    ''' that handle.
    ''' </summary>
    Private Function Bloc_JDB_Read_couleur(ByVal db As Database, ByVal Str_Handle As String) As String
        Dim Str_Color As String = ""
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        While btrEnumerator.MoveNext
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try
                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                ' ColorIndex is passed as its decimal string, so an
                                                ' index of 7 is sent as "7"; the scan does not stop
                                                ' after this match.
                                                Str_Color = Color_Index_EN_TEXTE(Bloc_Ref.ColorIndex.ToString)
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While

                    End Using
                End Using
            End Using
            tr.Commit()
        End Using

        Return Str_Color

    End Function


    ''' <summary>
    ''' Fills three ByRef strings from the attributes of the block with handle Str_Handle: the
    ''' right-hand name, the left-hand name and the bar-set name; a string whose tag is absent keeps
    ''' the value it had on entry.
    ''' </summary>
    Private Sub Bloc_JDB_Read_Attribut(ByVal db As Database, ByRef Str_Repere_Gauche As String, ByRef Str_Repere_Droit As String, ByRef Str_Nom_JDB As String, ByVal Str_Handle As String)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        While btrEnumerator.MoveNext
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try

                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Lst_BlockRef As BlockReference = objectID.GetObject(OpenMode.ForRead, False, True)
                                                    '---lecture des attributes---------------------------------------------------------------------------
                                                    Dim MyclassIni As New Class_Fichier_Ini
                                                    For g As Integer = 0 To Lst_BlockRef.AttributeCollection.Count - 1

                                                        Using AttRef As AttributeReference = Lst_BlockRef.AttributeCollection(g).GetObject(OpenMode.ForRead, False, True) 'open the reference attribute
                                                            Using My_Class_BD_Schema As New Class_BD_Schema
                                                                ' Order matters with substring matching: a tag is
                                                                ' tested against the right-hand name, then the
                                                                ' left-hand name, then the plain name, and only the
                                                                ' first hit is used, so a tag containing several of
                                                                ' these names goes to the earliest branch.
                                                                If AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_JDB_Nom_Droit()) Then
                                                                    Str_Repere_Droit = CType(AttRef, DBText).TextString()
                                                                ElseIf AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_JDB_Nom_Gauche()) Then
                                                                    Str_Repere_Gauche = CType(AttRef, DBText).TextString()
                                                                ElseIf AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_JDB_Nom()) Then
                                                                    Str_Nom_JDB = CType(AttRef, DBText).TextString()
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    '-----------------------------------------------------------------------------------------------------
                                                End Using
                                                ' The first handle match ends the method; as in
                                                ' Bloc_ELEMENT_SUR_JDB_Read_Attribut, tr is disposed
                                                ' without a commit.
                                                Return
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While

                    End Using
                End Using
            End Using
            tr.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Copies the protection-mark attribute of the block with handle Str_Handle into column
    ''' REPERE_ACCESSOIRE_PROTECTION of row Int_Row, using the same tag name as the other protection
    ''' readers; if several attributes match, the last one written stays.
    ''' </summary>
    Private Sub Bloc_ACCESSOIRE_PROTECTION_Read_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        While btrEnumerator.MoveNext
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try
                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Lst_BlockRef As BlockReference = objectID.GetObject(OpenMode.ForRead, False, True)
                                                    '---lecture des attributes---------------------------------------------------------------------------
                                                    Dim MyclassIni As New Class_Fichier_Ini
                                                    For g As Integer = 0 To Lst_BlockRef.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = Lst_BlockRef.AttributeCollection(g).GetObject(OpenMode.ForRead, False, True) 'open the reference attribute
                                                            Using My_Class_BD_Schema As New Class_BD_Schema
                                                                If AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE()) Then
                                                                    DataGridView_Departs.Item("REPERE_ACCESSOIRE_PROTECTION", Int_Row).Value = CType(AttRef, DBText).TextString()
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    '-----------------------------------------------------------------------------------------------------
                                                End Using
                                                ' Ends at the first handle match; the cell is left
                                                ' untouched if that block lacks the tag.
                                                Return
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While

                    End Using
                End Using
            End Using
            tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Same lookup as Bloc_ACCESSOIRE_PROTECTION_Read_Attribut, but writes the protection-mark text
    ''' into column REPERE_ACC_JDB.
    ''' </summary>
    Private Sub Bloc_JDB_ACCESSOIRE_Read_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()

                        While btrEnumerator.MoveNext
                            Try
                                Dim objectID As ObjectId = btrEnumerator.Current 'get the current objectid

                                Using obj As DBObject = tr.GetObject(objectID, OpenMode.ForRead, False, True)
                                    Dim Str_Value_type As String = ""
                                    Try
                                        Str_Value_type = obj.GetType().Name
                                    Catch ex As Exception

                                    End Try
                                    If Str_Value_type = "BlockReference" Then
                                        Using Bloc_Ref As BlockReference = obj 'on recupere l'objet bloc concerne
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Lst_BlockRef As BlockReference = objectID.GetObject(OpenMode.ForRead, False, True)
                                                    '---lecture des attributes---------------------------------------------------------------------------
                                                    Dim MyclassIni As New Class_Fichier_Ini
                                                    For g As Integer = 0 To Lst_BlockRef.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = Lst_BlockRef.AttributeCollection(g).GetObject(OpenMode.ForRead, False, True) 'open the reference attribute
                                                            Using My_Class_BD_Schema As New Class_BD_Schema
                                                                If AttRef.Tag.Contains(My_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE()) Then
                                                                    DataGridView_Departs.Item("REPERE_ACC_JDB", Int_Row).Value = CType(AttRef, DBText).TextString()
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    '-----------------------------------------------------------------------------------------------------
                                                End Using
                                                Return
                                            End If
                                        End Using
                                    End If

                                End Using

                            Catch ex As Exception

                            End Try

                        End While

                    End Using
                End Using
            End Using
            tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Appends one header row for a folio of bar sets to the departures grid, taking its handle
    ''' from row i of the block list grid and numbering it from the ByRef counter.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_FOLIO(ByRef DataGridView_Departs As DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, ByRef Int_Numero_Folio As Integer) 'on affiche le contenu de DWG_SCHEMA du schema dans le datagridview
        'creation d'un avant-projet
        Dim Int_Rows As Integer = DataGridView_Departs.Rows.Add()
        ' The column name Column_HANDEL must match the name given when the list grid is built in
        ' Création_datagridview_liste_bloc.
        DataGridView_Departs.Item("HANDLE_DEPART", Int_Rows).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value 'Str_Handle 
        ' Example: with Int_Numero_Folio = 2 the row reads "Jeux de barres : Folio 2" and the
        ' counter becomes 3, so successive calls number the folios in sequence.
        DataGridView_Departs.Item("NOM_DEPART", Int_Rows).Value = "Jeux de barres : Folio " & Int_Numero_Folio
        Int_Numero_Folio += 1
        ' The DESCRIPTION cell is replaced by a button cell so the row offers an action instead of
        ' plain text; its caption comes from the resources.
        Dim Btn_Action As New DataGridViewButtonCell
        Btn_Action.FlatStyle = FlatStyle.Flat
        DataGridView_Departs.Item("DESCRIPTION", Int_Rows) = Btn_Action
        DataGridView_Departs.Item("DESCRIPTION", Int_Rows).Value = My.Resources.Modifier_les_jeux_de_barres

        ' A grey background with white text on every cell marks the row as a folio header.
        For j As Integer = 0 To DataGridView_Departs.ColumnCount - 1
            '-----------------------------------------------------------------------------------
            DataGridView_Departs.Item(j, Int_Rows).Style.BackColor = Drawing.Color.Gray
            DataGridView_Departs.Item(j, Int_Rows).Style.ForeColor = Drawing.Color.White
            ' Every cell except DESCRIPTION is made read-only, which keeps the button usable while
            ' the rest of the row cannot be edited.
            If DataGridView_Departs.Columns("DESCRIPTION").Index <> j Then
                DataGridView_Departs.Item(j, Int_Rows).ReadOnly = True
            End If

        Next
    End Sub
#End Region

    ''' <summary>
    ''' Builds a new unbound DataGridView listing the model-space block references whose X is
    ''' non-zero and at least Form_Schema_Elec.Double_debut_schema, with handle, position rounded to
    ''' 4 decimals, resolved block name and visibility value, and then orders it by position.
    ''' </summary>
    Public Function Création_datagridview_liste_bloc(ByVal database As Database, Optional ByVal My_ListSortDirection As ListSortDirection = ListSortDirection.Ascending) As DataGridView
        Création_datagridview_liste_bloc = New DataGridView
        ' Without this setting the grid would carry an empty new-row line that row loops and
        ' sorting would also see.
        Création_datagridview_liste_bloc.AllowUserToAddRows = False
        ' Lookups use the column name Column_HANDEL, not the header text Column_HANDLE.
        Création_datagridview_liste_bloc.Columns.Add("Column_HANDEL", "Column_HANDLE")
        Création_datagridview_liste_bloc.Columns.Add("Column_X", "Column_X")
        Création_datagridview_liste_bloc.Columns.Add("Column_Y", "Column_Y")
        ' Column_Repere and Column_Equivalence are created here but not filled by this function.
        Création_datagridview_liste_bloc.Columns.Add("Column_Repere", "Column_Repere")
        Création_datagridview_liste_bloc.Columns.Add("Column_Nom", "Column_Nom")
        Création_datagridview_liste_bloc.Columns.Add("Column_Equivalence", "Column_Equivalence")
        Création_datagridview_liste_bloc.Columns.Add("Column_VISIBLITE", "Column_VISIBLITE")
        Using my_tr As Teigha.DatabaseServices.Transaction = database.TransactionManager.StartTransaction() ' on lance une nouvelle transaction
            Using myBT As BlockTable = DirectCast(database.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)

                Using btr As BlockTableRecord = DirectCast(my_tr.GetObject(myBT(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    ' Unlike the handle readers, this loop has no per-entity Try, so an entity
                    ' that throws ends the whole build with an exception.
                    For Each ObjId As ObjectId In btr
                        Using Obj As DBObject = my_tr.GetObject(ObjId, OpenMode.ForRead, False, True)

                            Dim Str_Value_type As String = ""
                            Try
                                Str_Value_type = Obj.GetType().Name
                            Catch ex As Exception

                            End Try
                            If Str_Value_type = "BlockReference" Then
                                Using Bloc_Ref As BlockReference = Obj 'on recupere l'objet bloc concerne
                                    Dim TrueName As String = ""
                                    Using My_Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                        ' The name is resolved for every block reference in the
                                        ' same transaction my_tr, before the position filter below
                                        ' is applied.
                                        TrueName = My_Class_DRANERO_Teigha.Str_True_Name_Bloc_Dynamique(database, my_tr, Bloc_Ref)
                                    End Using
                                    Using Lst_BlockRef As BlockReference = ObjId.GetObject(OpenMode.ForRead, False, True)
                                        ' A block at exactly X = 0 is left out whatever the
                                        ' threshold is; with a threshold of -10, a block at X = 0
                                        ' is skipped while one at X = -5 is listed.
                                        If Lst_BlockRef.Position.Coordinate(0) <> 0 Then
                                            If Lst_BlockRef.Position.Coordinate(0) >= Form_Schema_Elec.Double_debut_schema Then
                                                Dim Int_Rows As Integer = Création_datagridview_liste_bloc.Rows.Add()
                                                Création_datagridview_liste_bloc.Item("Column_HANDEL", Int_Rows).Value = ObjId.Handle.ToString
                                                ' Example: X = 152.123456 is stored as 152.1235;
                                                ' Math.Round with a digit count rounds exact
                                                ' midpoints to even.
                                                Création_datagridview_liste_bloc.Item("Column_X", Int_Rows).Value = System.Math.Round(Lst_BlockRef.Position.Coordinate(0), 4)
                                                Création_datagridview_liste_bloc.Item("Column_Y", Int_Rows).Value = System.Math.Round(Lst_BlockRef.Position.Coordinate(1), 4)
                                                Création_datagridview_liste_bloc.Item("Column_Nom", Int_Rows).Value = TrueName
                                                ' The visibility value comes from the dynamic block
                                                ' properties of the same entity and is empty when no
                                                ' property qualifies.
                                                Création_datagridview_liste_bloc.Item("Column_VISIBLITE", Int_Rows).Value = Valeur_Visiblite_bloc(ObjId)
                                            End If
                                        End If


                                    End Using

                                End Using
                            End If
                        End Using
                    Next
                End Using
            End Using


            my_tr.Commit()
        End Using
        Dim MyClass_Outils As New Class_Outils
        ' The ordering works on the stored, rounded values of Column_X and Column_Y, with Column_X
        ' given first, not on the raw coordinates.
        MyClass_Outils.Trier_Datagridview_Deux_Colonnes(Création_datagridview_liste_bloc, "Column_X", "Column_Y")

    End Function
    ''' <summary>
    ''' Returns the value of the first dynamic block property of entity id whose type code renders
    ''' as "1", whose value is non-empty and which offers at least two allowed values; otherwise it
    ''' returns an empty string, as for a block with no dynamic properties.
    ''' </summary>
    Private Function Valeur_Visiblite_bloc(ByRef id As ObjectId) As String
        Valeur_Visiblite_bloc = ""

        Using Lst_BlockRef As BlockReference = id.GetObject(OpenMode.ForRead, False, True)
            Dim My_ClassIni As New Class_Fichier_Ini
            Dim dywCol = Lst_BlockRef.DynamicBlockReferencePropertyCollection
            Dim proc As IEnumerator = dywCol.GetEnumerator()

            While proc.MoveNext()

                Dim pro As DynamicBlockReferenceProperty = proc.Current
                '====a utiliser pour verifier que la propriete est un double
                If pro.PropertyTypeCode.ToString = "1" Then
                    Dim values
                    values = pro.GetAllowedValues
                    ' UBound gives the last index, so UBound > 0 needs two or more allowed values:
                    ' a list of three gives 2 and passes, a single value gives 0 and fails.
                    If Not CStr(pro.Value) = "" And UBound(values) > 0 Then
                        Valeur_Visiblite_bloc = pro.Value
                        ' Jumps past End Using to the end of the function, disposing the block
                        ' reference; the value assigned just before is the one returned.
                        GoTo sortie
                    End If
                End If


            End While

        End Using
sortie:
    End Function

End Class
