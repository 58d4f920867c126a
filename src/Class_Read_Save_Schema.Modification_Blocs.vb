' Edits electrical-schema blocks in the model space of a Teigha drawing database, driven by one
' row of a departures grid. Two routines find a block by handle and either shift it along X or
' change a length-type dynamic property by the label width typed in the settings form; another
' recolours a block by handle. The replacement routines delete an existing block, take its
' position (or compute one from the row's departure block when X comes back as 0), insert the
' block named for the row's protection type, write the new handle back into the grid and then save
' its attributes. Each handle search opens its own transaction, walks every model-space entity,
' stops at the first handle match and swallows per-entity errors before committing. Option Compare
' Text makes every string equality here case-insensitive, including type names, handles, column
' names and attribute tags.
Option Compare Text

Imports System.Data.OleDb
Imports Microsoft.Win32

Imports DordeZa.Class_Declaration_Schema

Imports Teigha.Geometry
Imports Teigha.BoundaryRepresentation
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Runtime

Imports Teigha

Partial Public Class Class_Read_Save_Schema
    Implements IDisposable

    ''' <summary>
    ''' Moves the block whose handle is Str_Handle one label width left for "Column_Position_Moins"
    ''' or right for "Column_Position_Plus"; any other column name leaves it in place but still
    ''' commits.
    ''' </summary>
    Public Sub Bloc_JDB_Décaller(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Str_nom_colonne As String)
        ' An empty handle returns before any module load or transaction.
        If Str_Handle = "" Then Exit Sub
        ' The module is loaded on every call with a non-empty handle, before the transaction
        ' starts and whether or not a block matches.
        Teigha.Runtime.SystemObjects.DynamicLinker.LoadApp("GripPoints", False, False)
        Using tm As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using btr As BlockTableRecord = tm.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    Using btrenum As BlockTableRecordEnumerator = btr.GetEnumerator
                        While btrenum.MoveNext
                            Try
                                Dim ObpId = btrenum.Current
                                ' The fourth argument opens entities even on locked layers, so
                                ' blocks there can still be moved.
                                Using DBObj As Teigha.DatabaseServices.DBObject = tm.GetObject(ObpId, OpenMode.ForWrite, False, True)
                                    Dim Str_Type As String = ""
                                    Try
                                        Str_Type = DBObj.GetType.Name
                                    Catch
                                    End Try
                                    ' Matching the runtime type name exactly means only plain
                                    ' BlockReference objects are considered; derived entity types
                                    ' are skipped.
                                    If Str_Type = "BlockReference" Then

                                        Using Bloc_Ref As BlockReference = DBObj
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Bloc_Ref_En_cours As BlockReference = ObpId.GetObject(OpenMode.ForWrite, False, True)

                                                    Dim ValeurX As Double = 0
                                                    Using Class_Outils_Schema As New Class_Outils_Schema
                                                        ValeurX = Class_Outils_Schema.Position_X_Bloc_Handle(db, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value)
                                                    End Using
                                                    ' The names are crossed: Valeur_Posi_X holds Y and
                                                    ' Valeur_Posi_Y holds X, and PT1 below is built as
                                                    ' (Valeur_Posi_Y, Valeur_Posi_X), which restores (X,
                                                    ' Y) order.
                                                    Dim Valeur_Posi_X = Bloc_Ref_En_cours.Position.Y
                                                    Dim Valeur_Posi_Y = Bloc_Ref_En_cours.Position.X
                                                    If Str_nom_colonne = "Column_Position_Moins" Then

                                                        ' The text box is converted implicitly; non-numeric
                                                        ' text throws, the outer Catch skips this entity,
                                                        ' the loop keeps scanning, and the transaction still
                                                        ' commits with nothing moved.
                                                        Valeur_Posi_Y = Bloc_Ref_En_cours.Position.X - My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text
                                                        Dim PT1 As New Point3d(Valeur_Posi_Y, Valeur_Posi_X, 0)
                                                        ' PT1 was computed from the position read before
                                                        ' this transform, so setting Position afterwards
                                                        ' yields X minus the width rather than a double
                                                        ' shift. Example: X=100, width 20 gives (80, Y, 0).
                                                        ' Z is always reset to 0.
                                                        Bloc_Ref_En_cours.TransformBy(Matrix3d.Displacement(New Vector3d(-(My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text), 0, 0)))
                                                        Bloc_Ref_En_cours.Position = PT1
                                                    End If
                                                    If Str_nom_colonne = "Column_Position_Plus" Then
                                                        ' Same as the left shift with the sign reversed.
                                                        ' Example: X=100, width 20 gives (120, Y, 0).
                                                        Valeur_Posi_Y = Bloc_Ref_En_cours.Position.X + My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text
                                                        Dim PT1 As New Point3d(Valeur_Posi_Y, Valeur_Posi_X, 0)
                                                        Bloc_Ref_En_cours.TransformBy(Matrix3d.Displacement(New Vector3d((My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text), 0, 0)))
                                                        Bloc_Ref_En_cours.Position = PT1

                                                    End If

                                                End Using
                                                ' Handles are unique within a database, so scanning
                                                ' stops at the first match.
                                                Exit While
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End Using
            ' Commits even when no entity matched or when an entity was skipped because of an
            ' error.
            tm.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Lengthens or shortens the block with handle Str_Handle by changing its first dynamic
    ''' property whose type code reads "40" by one label width, then realigns its attributes.
    ''' </summary>
    Public Sub Bloc_JDB_Longueur(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Str_nom_colonne As String)
        If Str_Handle = "" Then Exit Sub
        Teigha.Runtime.SystemObjects.DynamicLinker.LoadApp("GripPoints", False, False)
        Using tm As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using btr As BlockTableRecord = tm.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    Using btrenum As BlockTableRecordEnumerator = btr.GetEnumerator
                        While btrenum.MoveNext
                            Try
                                Dim ObpId = btrenum.Current
                                Using DBObj As Teigha.DatabaseServices.DBObject = tm.GetObject(ObpId, OpenMode.ForWrite, False, True)
                                    Dim Str_Type As String = ""
                                    Try
                                        Str_Type = DBObj.GetType.Name
                                    Catch
                                    End Try
                                    If Str_Type = "BlockReference" Then

                                        Using Bloc_Ref As BlockReference = DBObj
                                            If Bloc_Ref.Handle.ToString = Str_Handle Then
                                                Using Bloc_Ref_En_cours As BlockReference = ObpId.GetObject(OpenMode.ForWrite, False, True)

                                                    ' Only the first property with code 40 is edited;
                                                    ' any later ones are left unchanged.
                                                    Using pc As Teigha.DatabaseServices.DynamicBlockReferencePropertyCollection = Bloc_Ref.DynamicBlockReferencePropertyCollection
                                                        Dim nProp As Integer = pc.Count
                                                        For i As Integer = 0 To nProp - 1
                                                            If pc.Item(i).PropertyTypeCode.ToString = "40" Then
                                                                ' The value is stored in an Integer, so a fractional
                                                                ' length is rounded before the width is added or
                                                                ' subtracted.
                                                                Dim int_valeur As Integer = pc.Item(i).Value

                                                                'plus moins : 40

                                                                If Str_nom_colonne = "Column_Long_Moins" Then int_valeur = int_valeur - My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text
                                                                ' Because comparison is case-insensitive,
                                                                ' "Column_Long_Plus" also matches this test.
                                                                If Str_nom_colonne = "Column_Long_plus" Then int_valeur = int_valeur + My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_Larg_etiquette.Text
                                                                ' Results below zero are not written. Example: value
                                                                ' 10 with width 20 gives -10, so the property keeps
                                                                ' 10, yet the attribute realignment below still
                                                                ' runs.
                                                                If int_valeur >= 0 Then pc.Item(i).Value = int_valeur
                                                                ' Attributes are reset from their definitions after
                                                                ' the dynamic change so that they follow the block's
                                                                ' new geometry.
                                                                Maj_Positions_Attribut_Deplacement(Bloc_Ref, tm)
                                                                Bloc_Ref.DynamicBlockReferencePropertyCollection.Dispose()
                                                                ' Leaving after the first code-40 property means the
                                                                ' realignment runs at most once per call.
                                                                Exit For
                                                            End If
                                                        Next
                                                    End Using

                                                End Using
                                                Exit While
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End Using
            tm.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' For each attribute of bRef, scans every entity of the block definition for an attribute
    ''' definition with the same tag and re-applies it through the block transform, keeping the
    ''' current text. On Error Resume Next makes any failing statement fall through to the next one,
    ''' so errors never propagate to the caller. The work is the number of attributes times the
    ''' number of entities in the definition.
    ''' </summary>
    Private Sub Maj_Positions_Attribut_Deplacement(ByRef bRef As BlockReference, ByRef tm As Teigha.DatabaseServices.Transaction)
        On Error Resume Next
        Dim acAttCol As AttributeCollection = bRef.AttributeCollection
        ' A block without attributes returns without opening its definition.
        If acAttCol.Count > 0 Then

            Using blockRecord As BlockTableRecord = CType(tm.GetObject(bRef.BlockTableRecord, OpenMode.ForWrite), BlockTableRecord)

                Dim acAttId As ObjectId
                For Each acAttId In acAttCol
                    Using acAtt As AttributeReference = tm.GetObject(acAttId, OpenMode.ForWrite)

                        For Each objId As ObjectId In blockRecord
                            Using obj As DBObject = tm.GetObject(objId, OpenMode.ForRead)

                                If TypeOf obj Is AttributeDefinition Then

                                    Dim acAttDef As AttributeDefinition = obj
                                    ' Tags compare case-insensitively, so "ref" and "REF" are
                                    ' treated as the same tag.
                                    If acAtt.Tag = acAttDef.Tag Then
                                        ' Reset attribute from the attribute definition to pick up any property
                                        ' changes from its justification point
                                        Dim Str_texte_sauve As String = acAtt.TextString
                                        acAtt.SetAttributeFromBlock(acAttDef, bRef.BlockTransform)
                                        acAtt.TextString = Str_texte_sauve
                                    End If

                                End If
                            End Using
                        Next
                    End Using
                Next
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Recolours the block with handle Str_handle using the colour index that Color_Index returns
    ''' for the combo box text; a null or empty selection returns before any transaction is opened.
    ''' </summary>
    Public Sub Bloc_Modifie_couleur(ByVal db As Database, ByVal Str_handle As String, ByVal Str_Couleur_bloc_combobox As String)
        Dim Couleur_bloc As String = ""
        If Str_Couleur_bloc_combobox <> Nothing Then
            If Str_Couleur_bloc_combobox <> "" Then
                Couleur_bloc = Color_Index(Str_Couleur_bloc_combobox)
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Using tm As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using btr As BlockTableRecord = tm.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    Using btrenum As BlockTableRecordEnumerator = btr.GetEnumerator
                        While btrenum.MoveNext
                            Try
                                Dim ObpId = btrenum.Current
                                Using DBObj As Teigha.DatabaseServices.DBObject = tm.GetObject(ObpId, OpenMode.ForWrite, False, True)
                                    Dim Str_Type As String = ""
                                    Try
                                        Str_Type = DBObj.GetType.Name
                                    Catch
                                    End Try
                                    If Str_Type = "BlockReference" Then

                                        Using Bloc_Ref As BlockReference = DBObj
                                            If Bloc_Ref.Handle.ToString = Str_handle Then
                                                ' Couleur_bloc is converted implicitly to a colour
                                                ' index; text that does not convert throws, the
                                                ' Catch skips this entity, and the scan continues
                                                ' with nothing recoloured.
                                                Bloc_Ref.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, Couleur_bloc)
                                                Exit While
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End Using
            tm.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Replaces the connection block of row Int_Row. The old block is deleted first, its position
    ''' is used if one comes back, the block named for the row's protection type is inserted with
    ''' the RACCORDEMENT value, and the new handle is saved to the row.
    ''' </summary>
    Public Sub Bloc_Raccordement_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)


        Dim Point1_Schema As New Point3d(0, 0, 0)
        Using class_write_Schema As New Class_Insertion_Modification_Schema
            ' Point1_Schema starts at the origin, so an X of 0 after this call is read as meaning
            ' no position was obtained from the deleted block.
            class_write_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Point1_Schema)
        End Using
        ' Probleme je ne peu pas l'insrer sur le bon bloc car le bloc se decalle just apres sa creation (voir vertion precedente) 
        'erreur ac 5 teigha :comment je peux faire pour bien inserer a la bonne place ???????

        If Point1_Schema.Coordinate(0) = 0 Then
            ' Reached when X is still 0: the insertion point is derived from the row's departure
            ' block instead.
            Using Class_BD_Schema As New Class_BD_Schema

                Point1_Schema = Class_BD_Schema.Point_3D_Insertion_RACCORDEMENT(db, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value)


            End Using
        End If
        Using Class_BD_Schema As New Class_BD_Schema

            Dim Str_Valeur As String = DataGridView_Departs.Item("RACCORDEMENT", Int_Row).Value
            Dim Str_type_protection As String = DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value
            Dim Str_Nom_Bloc_Schema As String = Class_BD_Schema.Str_Nom_bloc_RACCORDEMENT(Str_type_protection)
            ' With no block name for this protection type, nothing is inserted. The old block
            ' stays deleted and HANDLE_RACCORDEMENT keeps the old handle.
            If Str_Nom_Bloc_Schema <> "" Then
                Using Class_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                    Dim NewHandle = ""
                    Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_Nom_Bloc_Schema, Point1_Schema, NewHandle, "", Str_Valeur, True, 0)
                    ' The new handle is written back so that later edits and the attribute save
                    ' below can find the inserted block.
                    DataGridView_Departs.Item("HANDLE_RACCORDEMENT", Int_Row).Value = NewHandle

                End Using
                ' The handle is read back from the grid cell that was just set.
                Bloc_RACCORDEMENT_Save_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_RACCORDEMENT", Int_Row).Value)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Replaces the after-protection block of row Int_Row using the same delete, locate, insert and
    ''' save sequence, with the APRES_PROT columns and the after-protection insertion point as
    ''' fallback.
    ''' </summary>
    Public Sub Bloc_APRES_PROTECTION_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String)

        Dim Point1_Schema As New Point3d(0, 0, 0)

        Using class_write_Schema As New Class_Insertion_Modification_Schema
            class_write_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Point1_Schema)
        End Using
        ' Probleme je ne peu pas l'insrer sur le bon bloc car le bloc se decalle just apres sa creation (voir vertion precedente) 
        'erreur ac 5 teigha :comment je peux faire pour bien inserer a la bonne place ???????

        If Point1_Schema.Coordinate(0) = 0 Then
            Using Class_BD_Schema As New Class_BD_Schema

                Point1_Schema = Class_BD_Schema.Point_3D_Insertion_APRES_PROTECTION(db, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value)

            End Using
        End If
        Using Class_BD_Schema As New Class_BD_Schema

            Dim Str_Valeur As String = DataGridView_Departs.Item("APRES_PROT", Int_Row).Value
            Dim Str_type_protection As String = DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value
            Dim Str_Nom_Bloc_Schema As String = Class_BD_Schema.Str_Nom_bloc_APRES_PROT(Str_type_protection)
            ' An empty block name skips insertion, leaving the old block deleted and
            ' HANDLE_APRES_PROT unchanged.
            If Str_Nom_Bloc_Schema <> "" Then
                Using Class_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                    Dim NewHandle = ""
                    Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_Nom_Bloc_Schema, Point1_Schema, NewHandle, "", Str_Valeur, False, 0)
                    DataGridView_Departs.Item("HANDLE_APRES_PROT", Int_Row).Value = NewHandle

                End Using
                ' Attributes are saved against the handle just written to HANDLE_APRES_PROT.
                Bloc_APRES_PROT_Save_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_APRES_PROT", Int_Row).Value)

            End If
        End Using
    End Sub
    ''' <summary>
    ''' Replaces the protection accessory block of row Int_Row. The fallback position depends on
    ''' Type_de_modif: the departure position for Depart, or a level-dependent JDB position for the
    ''' bottom, top and middle modes. The X is then aligned with the row's protection block.
    ''' </summary>
    Public Sub Bloc_ACCESSOIRE_PROTECTION_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Type_de_modif As Type_modif_Protection)

        Dim Point1_Schema As New Point3d(0, 0, 0)
        ' The cell value is read before the deletion and used as the inserted block's value.
        Dim Str_Valeur As String = DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_Row).Value
        Using class_write_Schema As New Class_Insertion_Modification_Schema
            class_write_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Point1_Schema)
        End Using
        ' Probleme je ne peu pas l'insrer sur le bon bloc car le bloc se decalle just apres sa creation (voir vertion precedente) 
        'erreur ac 5 teigha :comment je peux faire pour bien inserer a la bonne place ???????

        If Point1_Schema.Coordinate(0) = 0 Then
            ' This test is separate from the JDB chain below, and a mode outside these four leaves
            ' the point at the origin.
            If Type_de_modif = Type_modif_Protection.Depart Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_Protection_Depart(db, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value)
                End Using
            End If
            If Type_de_modif = Type_modif_Protection.JDB_Bas Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_Protection_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs.Item("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Haut Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_Protection_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs.Item("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Milieu Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_Protection_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs.Item("Column_Niveau", Int_Row).Value, Type_de_modif)
                End Using
            End If
        End If
        ' And evaluates both sides, and both coordinates must be non-zero. A point with X or Y
        ' equal to 0 clears the accessory cell and its handle instead of inserting.
        If Point1_Schema.X <> 0 And Point1_Schema.Y <> 0 Then
            ' Moves the point to the current X of the block in HANDLE_PROTECTION so the accessory
            ' follows a protection that has been shifted.
            Point1_Schema = Accessoire_JDB_Verification_si_decaller_en_X_et_mise_jour_position(db, Point1_Schema, DataGridView_Departs.Item("HANDLE_PROTECTION", Int_Row).Value)

            Using Class_BD_Schema As New Class_BD_Schema

                Dim Str_type_protection As String = DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value
                Dim Str_Nom_Bloc_Schema As String = Class_BD_Schema.Str_Nom_bloc_ACCESSOIRE_PROTECTION(Str_type_protection)
                ' With no block name for the protection type, nothing is inserted and the old
                ' accessory stays deleted.
                If Str_Nom_Bloc_Schema <> "" Then
                    Using Class_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                        Dim NewHandle = ""
                        Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_Nom_Bloc_Schema, Point1_Schema, NewHandle, "", Str_Valeur, False, 0)
                        DataGridView_Departs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_Row).Value = NewHandle

                    End Using
                    ' Attributes are saved against the handle that was just written to
                    ' HANDLE_ACCESSOIRE_PROTECTION.
                    Bloc_ACCESSOIRE_PROTECTION_Save_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_Row).Value)
                End If
            End Using
        Else
            DataGridView_Departs.Item("ACCESSOIRE_PROTECTION", Int_Row).Value = ""
            DataGridView_Departs.Item("HANDLE_ACCESSOIRE_PROTECTION", Int_Row).Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns a point with the X of the block whose handle is Str_handle_bloc_modele and the Y of
    ''' the given point, with Z set to 0. When the lookup returns 0, the given X is kept. Example:
    ''' lookup 250 with input (180, 40, 5) gives (250, 40, 0); lookup 0 gives (180, 40, 0).
    ''' </summary>
    Private Function Accessoire_JDB_Verification_si_decaller_en_X_et_mise_jour_position(ByVal Db As Database, ByVal Position_Bloc_en_cours_X As Point3d, ByVal Str_handle_bloc_modele As String) As Point3d
        Dim Position_x As Double
        Dim New_Point_Accessoire_JDB As Point3d
        ' Sub decaller les accessoire si la protection à été decalle
        Using Class_Outils_Schema As New Class_Outils_Schema
            Position_x = Class_Outils_Schema.Position_X_Bloc_Handle(Db, Str_handle_bloc_modele)
        End Using
        If Position_x = 0 Then Position_x = Position_Bloc_en_cours_X.X

        If Position_x = 0 Then Position_x = Position_Bloc_en_cours_X.X

        ' Y is kept so that the result stays on the row where the point was found.
        New_Point_Accessoire_JDB = New Point3d(Position_x, Position_Bloc_en_cours_X.Y, 0) 'ici je garde la Y pour savoir si sur ancienne ligne ou nouvelle ligne

        Return New_Point_Accessoire_JDB
    End Function
    ''' <summary>
    ''' Replaces the JDB accessory block of row Int_Row with the same delete, locate, insert and
    ''' save sequence. The fallback position comes only from the JDB bottom, top or middle mode, and
    ''' the row's colour is applied to the inserted block.
    ''' </summary>
    Public Sub Bloc_ACCESSOIRE_JDB_Modification(ByVal db As Database, ByRef DataGridView_Departs As DataGridView, ByVal Int_Row As Integer, ByVal Str_Handle As String, ByVal Type_de_modif As Type_modif_Protection)

        Dim Point1_Schema As New Point3d(0, 0, 0)
        Dim Str_Valeur As String = DataGridView_Departs.Item("Column_Acc_JDB", Int_Row).Value
        Using class_write_Schema As New Class_Insertion_Modification_Schema
            class_write_Schema.Suppresion_Schema_Elec_Bloc(db, Str_Handle, Point1_Schema)
        End Using
        ' X still 0 after deletion selects the level-dependent JDB position for the given mode;
        ' other modes leave the point at the origin.
        If Point1_Schema.Coordinate(0) = 0 Then
            If Type_de_modif = Type_modif_Protection.JDB_Bas Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_ACCESSOIRE_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs.Item("Column_Niveau", Int_Row).Value, Type_de_modif)


                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Haut Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_ACCESSOIRE_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs.Item("Column_Niveau", Int_Row).Value, Type_de_modif)

                End Using
            ElseIf Type_de_modif = Type_modif_Protection.JDB_Milieu Then
                Using Class_BD_Schema As New Class_BD_Schema
                    Point1_Schema = Class_BD_Schema.Point_3D_Insertion_ACCESSOIRE_JDB_POSITION(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_DEPART", Int_Row).Value, DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value, DataGridView_Departs.Item("Column_Niveau", Int_Row).Value, Type_de_modif)


                End Using
            End If
        End If
        ' Both X and Y must be non-zero; otherwise Column_Acc_JDB and HANDLE_APRES_JDB are cleared
        ' and nothing is inserted.
        If Point1_Schema.X <> 0 And Point1_Schema.Y <> 0 Then
            Dim Str_Couleur As String = DataGridView_Departs.Item("Column_Couleur", Int_Row).Value
            Dim Str_Couleur__index As String = ""
            ' A null or empty colour leaves the index empty, and that empty index is passed to the
            ' insertion.
            If Str_Couleur = Nothing Then
            ElseIf Str_Couleur <> "" Then
                Str_Couleur__index = Color_Index(Str_Couleur)
            End If
            Using Class_BD_Schema As New Class_BD_Schema

                Dim Str_type_protection As String = DataGridView_Departs.Item("TYPE_PROTECTION", Int_Row).Value
                Dim Str_Nom_Bloc_Schema As String = Class_BD_Schema.Str_Nom_bloc_ACCESSOIRE_JDB_PROTECTION(Str_type_protection)
                If Str_Nom_Bloc_Schema <> "" Then
                    Using Class_Insertion_Modification_Schema As New Class_Insertion_Modification_Schema
                        Dim NewHandle = ""
                        Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(db, Str_Nom_Bloc_Schema, Point1_Schema, NewHandle, Str_Couleur__index, Str_Valeur, False, 0)
                        ' The new handle goes to HANDLE_APRES_JDB, which the attribute save below
                        ' reads back.
                        DataGridView_Departs.Item("HANDLE_APRES_JDB", Int_Row).Value = NewHandle

                    End Using
                    ' Attributes are saved against the handle just written to HANDLE_APRES_JDB.
                    Bloc_ACCESSOIRE_JDB_Save_Attribut(db, DataGridView_Departs, Int_Row, DataGridView_Departs.Item("HANDLE_APRES_JDB", Int_Row).Value)
                End If
            End Using
        Else
            DataGridView_Departs.Item("Column_Acc_JDB", Int_Row).Value = ""
            DataGridView_Departs.Item("HANDLE_APRES_JDB", Int_Row).Value = ""
        End If
    End Sub

End Class
