' Writes text into the attributes of one block reference in a drawing's model space, chosen by its
' handle string, with one Sub per kind of block and two overloads of Bloc_JDB_Save_Attribut. Each
' Sub starts a transaction and opens the block table and model space. It walks the model-space
' entities until it finds an exact BlockReference whose handle text equals Str_Handle, then opens
' each of its attributes and writes a value chosen by comparing the tag with a name from
' Class_BD_Schema. Values come from string arguments or from named columns of one DataGridView
' row. Errors on a single entity are swallowed, and the transaction is committed even when no
' block matched.
Option Compare Text

Imports System.Windows.Forms

Imports Teigha.DatabaseServices

Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

#Region "SAVE Attribut"

    ''' <summary>
    ''' This overload takes the three text values directly and fills the left-name, right-name and
    ''' name attributes of the block whose handle text equals Str_Handle. The other
    ''' Bloc_JDB_Save_Attribut overload is chosen by its DataGridView parameter and writes a
    ''' different tag from a grid cell. If no model-space block reference has that handle, no
    ''' attribute changes, but the transaction is still committed.
    ''' </summary>
    Public Sub Bloc_JDB_Save_Attribut(ByVal db As Database, ByVal Str_Repere_Droit As String, ByVal Str_Nom_JDB As String, ByVal Str_Repere_Gauche As String, ByVal Str_Handle As String)
        ' Every open below goes through this transaction, so the writes persist only once Commit
        ' runs at the end of the block. If an exception escapes before Commit, disposing the
        ' transaction discards the changes.
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            ' ObjectId.GetObject opens through the top transaction, which is Tr just started. The
            ' block table is used here only to look up the model space record id.
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                ' Model space is the only container scanned, so a block reference in paper space
                ' or inside another block definition is never found, even when its handle matches.
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        ' This is a linear scan over every model-space entity id. It ends either
                        ' when the enumerator is exhausted or at the Exit Do once the target block
                        ' has been written.
                        Do While BTrecord.MoveNext
                            ' The empty Catch below swallows any exception raised while handling
                            ' one entity, including failures while writing the matched block's
                            ' attributes, and the scan moves to the next id. Attributes written
                            ' before such a failure stay modified and are committed.
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                ' openErased True lets erased entities be opened and matched as
                                ' well. forceOpenOnLockedLayer True allows write access to
                                ' entities on locked layers, so a target on a locked layer can
                                ' still be updated.
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    ' If reading the type name fails, T stays empty and the entity
                                    ' is treated as not being a block reference.
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    ' Comparing the runtime type name, rather than using TypeOf,
                                    ' accepts only objects whose exact class is BlockReference; a
                                    ' class derived from it reports its own name and is skipped.
                                    ' Under Option Compare Text this = test ignores case.
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            ' Handle.ToString gives the handle as hexadecimal
                                            ' text, and Option Compare Text makes this comparison
                                            ' case-insensitive. For example, a Str_Handle of "2a3"
                                            ' matches a handle printed as "2A3".
                                            If Ref.Handle.ToString = Str_Handle Then
                                                ' This reopens the same object id through the top
                                                ' transaction to work on its attributes; it is the
                                                ' entity already matched above.
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    ' An AttributeCollection.Count of zero gives an
                                                    ' upper bound of -1, so a block without attributes
                                                    ' runs no iteration and is left unchanged. Each
                                                    ' index yields an ObjectId that is opened for write
                                                    ' on the next line.
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            ' A new Class_BD_Schema is created and disposed for
                                                            ' each attribute, here only to read the tag names it
                                                            ' exposes.
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                ' Contains is String.Contains, an ordinal,
                                                                ' case-sensitive substring test that Option Compare
                                                                ' Text does not affect, so a tag matches when it
                                                                ' includes the schema name anywhere. Branches are
                                                                ' tried in order and the first hit wins: a tag
                                                                ' containing both the left name and the plain name
                                                                ' gets Str_Repere_Gauche. Reordering these tests
                                                                ' would change which value such a tag receives.
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_JDB_Nom_Gauche) Then
                                                                    AttRef.TextString = Str_Repere_Gauche

                                                                ElseIf AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_JDB_Nom_Droit) Then
                                                                    AttRef.TextString = Str_Repere_Droit

                                                                ElseIf AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_JDB_Nom) Then
                                                                    ' This is reached only when the tag contains neither
                                                                    ' the left nor the right name. Tags matching none of
                                                                    ' the three keep their current text.
                                                                    AttRef.TextString = Str_Nom_JDB
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                ' Handles are unique within a drawing, so once the
                                                ' matched block is written no other entity can match
                                                ' and the scan stops. Leaving the Using blocks here
                                                ' disposes the enumerator and the opened objects.
                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                ' This runs whether the scan finished, exited early or threw, before control
                ' reaches Commit or leaves the transaction's Using block.
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Writes Str_Repere into the attributes whose tag equals Str_Attributs_BLOC_PROTECTION_REPERE
    ''' on the block identified by Str_Handle; all other attributes are untouched. It uses the same
    ''' model-space scan, per-entity error swallowing and unconditional commit as the other Subs.
    ''' </summary>
    Public Sub Bloc_JDB_Element_Apres_Protection_JDB_Save_Attribut(ByVal db As Database, ByVal Str_Repere As String, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                ' Unlike the Contains tests used elsewhere for
                                                                ' Str_Attributs_BLOC_PROTECTION_REPERE, this is
                                                                ' whole-tag equality, case-insensitive under Option
                                                                ' Compare Text. A tag that merely includes that name
                                                                ' with a prefix or suffix is therefore not written
                                                                ' here.
                                                                If AttRef.Tag = Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE Then
                                                                    AttRef.TextString = Str_Repere
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                ' The scan stops at the first handle match. With no
                                                ' match, the whole model space is scanned and the
                                                ' unchanged transaction is still committed.
                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Copies one grid row into the block found by Str_Handle, mapping six tags to the REPERE,
    ''' INTENSITE, DIFFERENTIEL, TYPE, TYPE_2 and TYPE_3 columns of row Int_Row. The grid is passed
    ''' ByRef but only read. Int_Row must be a valid row index and every named column must exist;
    ''' otherwise the lookup throws, and the per-entity Catch skips the remaining attributes of that
    ''' block.
    ''' </summary>
    Public Sub Bloc_PROTECTION_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                ' The first three tags are matched by substring and
                                                                ' in order, so a tag containing more than one of
                                                                ' these names gets the value of the earliest branch.
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE) Then
                                                                    ' Cell values are Object and are converted to String
                                                                    ' on assignment. A value that cannot be converted
                                                                    ' raises an exception caught by the per-entity
                                                                    ' Catch, leaving this attribute and the block's
                                                                    ' later attributes unchanged.
                                                                    AttRef.TextString = DataGridView_Departs.Item("REPERE", Int_Row).Value
                                                                ElseIf AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_INTENSITE) Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("INTENSITE", Int_Row).Value
                                                                ElseIf AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_DIFFERENTIEL) Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("DIFFERENTIEL", Int_Row).Value
                                                                ElseIf AttRef.Tag = Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_TYPE Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("TYPE", Int_Row).Value
                                                                ElseIf AttRef.Tag = Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_TYPE_2 Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("TYPE_2", Int_Row).Value
                                                                ElseIf AttRef.Tag = Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_TYPE_3 Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("TYPE_3", Int_Row).Value
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                ' Every earlier attribute assignment is already
                                                ' applied to the open reference and is saved by the
                                                ' Commit below.
                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Fills two attributes of the block identified by Str_Handle from row Int_Row. Tags containing
    ''' Str_Attributs_BLOC_RACCORDEMENT take the REPERE_RACCORDEMENT column, and tags containing
    ''' Str_Attributs_BLOC_NOM_BORNIER take the Column_Nom_bornier column. The scan, error handling
    ''' and commit are the same as in the other Subs.
    ''' </summary>
    Public Sub Bloc_RACCORDEMENT_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                ' This test comes first, so a tag containing both
                                                                ' schema names receives the REPERE_RACCORDEMENT
                                                                ' value.
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_RACCORDEMENT) Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("REPERE_RACCORDEMENT", Int_Row).Value
                                                                ElseIf AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_NOM_BORNIER) Then
                                                                    ' DataGridView.Item looks columns up by their Name,
                                                                    ' so Column_Nom_bornier must match a column name in
                                                                    ' the grid exactly. An unknown name throws, and the
                                                                    ' per-entity Catch absorbs the exception.
                                                                    AttRef.TextString = DataGridView_Departs.Item("Column_Nom_bornier", Int_Row).Value
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Writes the REPERE_APRES_PROT cell of row Int_Row into the attributes of the target block
    ''' whose tag contains Str_Attributs_BLOC_PROTECTION_REPERE.
    ''' Bloc_ACCESSOIRE_PROTECTION_Save_Attribut and Bloc_ACCESSOIRE_JDB_Save_Attribut share this
    ''' tag test and differ only in the grid column they read, so the handle passed decides which
    ''' block gets which value.
    ''' </summary>
    Public Sub Bloc_APRES_PROT_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                ' No Exit For follows a match, so if several
                                                                ' attributes of the block have tags containing this
                                                                ' name, each of them receives the same cell value.
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE) Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("REPERE_APRES_PROT", Int_Row).Value
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Works like Bloc_APRES_PROT_Save_Attribut, except that the value comes from the
    ''' REPERE_ACCESSOIRE_PROTECTION column. The block's definition name is never checked, so only
    ''' Str_Handle decides which block is written.
    ''' </summary>
    Public Sub Bloc_ACCESSOIRE_PROTECTION_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE) Then
                                                                    ' Int_Row indexes the grid's rows directly, so it
                                                                    ' must lie between 0 and the row count minus one.
                                                                    ' For example, with 5 rows, 0 to 4 are valid and 5
                                                                    ' throws inside the per-entity Try, leaving the
                                                                    ' block unchanged.
                                                                    AttRef.TextString = DataGridView_Departs.Item("REPERE_ACCESSOIRE_PROTECTION", Int_Row).Value
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Writes the REPERE_ACC_JDB cell of row Int_Row into tags containing
    ''' Str_Attributs_BLOC_PROTECTION_REPERE, the same tag test used for the protection and
    ''' accessory blocks, on the block whose handle matches. The search, error handling and
    ''' unconditional commit match the other Subs.
    ''' </summary>
    Public Sub Bloc_ACCESSOIRE_JDB_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                ' Every model-space entity is opened for write during the search,
                                ' not only the matching one, because the open mode is fixed before
                                ' the type and handle are checked.
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_BLOC_PROTECTION_REPERE) Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("REPERE_ACC_JDB", Int_Row).Value
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' This grid overload of Bloc_JDB_Save_Attribut writes the Column_Nom_JDB cell of row Int_Row
    ''' into tags containing Str_Attributs_JDB_REPERE on the block identified by Str_Handle.
    ''' Overload resolution picks it when the second argument is a DataGridView and the third an
    ''' Integer, instead of the three-string version.
    ''' </summary>
    Public Sub Bloc_JDB_Save_Attribut(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)
        Using Tr As Transaction = db.TransactionManager.StartTransaction
            Dim BT As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Try
                Using MS As BlockTableRecord = CType(Tr.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Using BTrecord As BlockTableRecordEnumerator = MS.GetEnumerator
                        Do While BTrecord.MoveNext
                            Try
                                Dim ObjIdArr As ObjectId = BTrecord.Current
                                Using Ent As DBObject = Tr.GetObject(ObjIdArr, OpenMode.ForWrite, False, True)
                                    Dim T As String = ""
                                    Try
                                        T = Ent.GetType.Name
                                    Catch
                                    End Try
                                    If T = "BlockReference" Then
                                        Using Ref As BlockReference = CType(Ent, BlockReference)
                                            If Ref.Handle.ToString = Str_Handle Then
                                                Using Ref_ As BlockReference = CType(ObjIdArr.GetObject(OpenMode.ForWrite, False, True), BlockReference)
                                                    Dim Fichier_INI_User As New Class_Fichier_Ini

                                                    Dim att_coll As AttributeCollection = Ref_.AttributeCollection
                                                    For l As Integer = 0 To Ref_.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = att_coll(l).GetObject(OpenMode.ForWrite, False, True)
                                                            Using Sub_Class_BD_Schema As New Class_BD_Schema
                                                                ' The tag test reads a different schema member from
                                                                ' the three names used by the string overload, so
                                                                ' each overload updates its own set of attributes.
                                                                If AttRef.Tag.Contains(Sub_Class_BD_Schema.Str_Attributs_JDB_REPERE) Then
                                                                    AttRef.TextString = DataGridView_Departs.Item("Column_Nom_JDB", Int_Row).Value
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                End Using

                                                ' After this exit, the Finally disposes the block
                                                ' table and Commit saves the written value.
                                                Exit Do
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Loop
                    End Using
                End Using
            Finally
                If BT IsNot Nothing Then
                    BT.Dispose()
                End If
            End Try

            ' Commit the changes and dispose of the transaction
            Tr.Commit()
        End Using
    End Sub

#End Region

End Class
