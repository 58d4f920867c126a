' Edits the model space of a Teigha drawing database. It imports block definitions from a model
' drawing, inserts block references with optional color, rotation and visibility, and finds,
' edits, explodes or erases references by handle or by X range. The insertion methods return the
' new reference's handle as Handle.ToString text. The lookup methods compare that same text
' against each model space entity, so a handle string from one call identifies the reference in
' later calls. Each method opens its own transaction and walks model space, and a definition must
' exist before a reference to it can be inserted.
Option Compare Text

Imports System.Security
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports Microsoft.VisualBasic.ApplicationServices
Imports Teigha.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.Colors
Imports System.Data.SqlClient

''' <summary>
''' Dispose releases only the SafeHandle field, and no drawing method keeps state between calls, so
''' an instance can be created, used for one call and disposed.
''' </summary>
Public Class Class_Insertion_Modification_Schema : Implements IDisposable

    Private disposed As Boolean = False
    ''' <summary>
    ''' IntPtr.Zero counts as an invalid value for SafeFileHandle, so disposing this handle closes
    ''' no OS handle.
    ''' </summary>
    Private handle As SafeHandle = New SafeFileHandle(IntPtr.Zero, True)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposed flag makes a second Dispose call return at once.
        If disposed Then Return
        ' The handle is released only on the explicit Dispose path, where disposing is True; with
        ' False, only the flag is set.
        If disposing Then handle.Dispose()
        disposed = True
    End Sub


    '------------------------------------------------------------------------------------------------------
    'TEIGHA CREATION INSERTIONS MODIFICATIONS
    '------------------------------------------------------------------------------------------------------
    Public Sub Importations_Bloc_depuis_plan_en_cours(ByRef DB As Database, ByVal Str_nom_bloc As String, ByVal Str_adresse_DWG_en_cours_MODEL As String)
        'vérification si le bloc existe ou non déja

        Using AC7_trans = DB.TransactionManager.StartTransaction

            'Ouverture table bloc entièr READ
            Using AC7_Table_bloc As BlockTable = AC7_trans.GetObject(DB.BlockTableId, OpenMode.ForRead)

                ' Each block table record is checked by name, and Option Compare Text makes the
                ' match ignore case, so an existing "abc" also stops an import of "ABC". Exit Sub
                ' leaves through the Using blocks, which dispose this read-only transaction
                ' without a commit.
                For Each idBTRnom As ObjectId In AC7_Table_bloc

                    Using AC8_BTR As BlockTableRecord = AC7_trans.GetObject(idBTRnom, OpenMode.ForRead)
                        Dim editingBlockName As String = AC8_BTR.Name
                        If editingBlockName = Str_nom_bloc Then Exit Sub
                    End Using

                Next
            End Using
        End Using

        ' Any Teigha exception from reading the model drawing or copying the definition is
        ' swallowed, so the method then returns with no message to the caller.
        Try
            Dim Class_Logiciel_DRANERO_Brasanix As New Class_Logiciel_DRANERO_Brasanix

            ' The definition Str_nom_bloc is copied from the model drawing under the same name.
            ' With True, db2 keeps its content, and it is then disposed by the Using.
            Using db2 As New Database(False, False)
                ' The model drawing is opened for reading while other processes may still open the
                ' same file, and no password is supplied.
                db2.ReadDwgFile(Str_adresse_DWG_en_cours_MODEL, FileOpenMode.OpenForReadAndAllShare, False, Nothing)
                DB.Insert(Str_nom_bloc, Str_nom_bloc, db2, True)
            End Using

        Catch AC2_eX As Teigha.Runtime.Exception
        End Try


    End Sub


    ''' <summary>
    ''' Sets the REPERE attribute text of the block reference whose handle text equals Str_Handle,
    ''' the string the insertion methods return. Model space is walked in order until that reference
    ''' is found. Entities that fail to open or cast are skipped by the empty Catch, and the
    ''' transaction is committed even when nothing matched.
    ''' </summary>
    Public Sub Bloc_modifier_attribut_REPERE(ByVal db As Database, ByVal Str_Handle As String, ByVal Str_Valeur_REPRE As String)
        'Ouverture transaction 
        Using AC5_trans = db.TransactionManager.StartTransaction

            'Ouverture table bloc (INFOS attributs)
            Using AC10_Table_bloc_Infos As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite) 'open for write (ecriture) important

                'Ouverture Block Modèle..
                Using AC9_BTR_InfosModelSpace As BlockTableRecord = AC5_trans.GetObject(AC10_Table_bloc_Infos(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    For Each objID As ObjectId In AC9_BTR_InfosModelSpace

                        Try
                            ' The last two arguments skip erased objects and force the open on a
                            ' locked layer, so a reference on a locked layer can still be written.
                            Using AC1_ent As DBObject = AC5_trans.GetObject(objID, OpenMode.ForWrite, False, True)
                                Dim Type_bloc As String = ""
                                Try
                                    Type_bloc = AC1_ent.GetType.Name
                                Catch

                                End Try
                                ' Only objects whose runtime type name is exactly BlockReference
                                ' are handled; subclasses of BlockReference report their own type
                                ' names and are skipped.
                                If Type_bloc = "BlockReference" Then
                                    'Modif blox...
                                    Using AC2_br As BlockReference = AC1_ent
                                        ' Handle.ToString gives the hexadecimal handle text, such
                                        ' as "2A5", so Str_Handle must be in that same form.
                                        If AC2_br.Handle.ToString = Str_Handle Then
                                            'Ouverture Modifications transaction uniquement sur le bloc (attributs)
                                            Using AC3_br As BlockReference = objID.GetObject(OpenMode.ForWrite, False, True)
                                                Dim Class_Fichier_Ini = New Class_Fichier_Ini
                                                'modif attributs bloc
                                                For INT_i As Int32 = 0 To AC3_br.AttributeCollection.Count - 1
                                                    Using AC4_new_br As AttributeReference = AC3_br.AttributeCollection.Item(INT_i).GetObject(OpenMode.ForWrite, False, True)
                                                        Using Class_BD_Schema As New Class_BD_Schema
                                                            If AC4_new_br.Tag = "REPERE" Then AC4_new_br.TextString = Str_Valeur_REPRE
                                                        End Using

                                                    End Using

                                                Next
                                            End Using 'AC3_br
                                            ' Handles are unique within one database, so the model
                                            ' space scan stops after the first match.
                                            Exit For
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch

                        End Try

                    Next
                End Using
            End Using

            'Validation modif transaction
            AC5_trans.Commit()

        End Using

    End Sub


    ''' <summary>
    ''' Replaces the block reference whose handle text equals Str_Handle with its exploded geometry
    ''' in model space, then erases the reference. Unlike the REPERE update, the scan goes on after
    ''' a match. Failures on single entities are ignored, and the transaction is committed.
    ''' </summary>
    Public Sub Explose_bloc_and_sup(ByVal db As Database, ByVal Str_Handle As String)
        Using AC5_trans = db.TransactionManager.StartTransaction

            'Ouverture table bloc (INFOS attributs)
            Using AC6_Table_bloc_Infos As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                'Ouverture Block Modèle..
                Using AC7_BTR_InfosModelSpace As BlockTableRecord = AC5_trans.GetObject(AC6_Table_bloc_Infos(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    For Each objID As ObjectId In AC7_BTR_InfosModelSpace
                        Try
                            Using AC8_ent As DBObject = AC5_trans.GetObject(objID, OpenMode.ForWrite, False, True) 'open for write
                                Dim Type_bloc As String = ""
                                Try
                                    Type_bloc = AC8_ent.GetType.Name
                                Catch

                                End Try
                                If Type_bloc = "BlockReference" Then
                                    'Modif blox...
                                    Using AC9_bloc As BlockReference = CType(AC8_ent, BlockReference)
                                        If AC9_bloc.Handle.ToString = Str_Handle Then
                                            'Explose bloc en decomposant l'objet insere dans le bloc
                                            AC9_bloc.ExplodeGeometryToOwnerSpace()

                                            ' Erasing after the explode keeps the exploded pieces
                                            ' in model space while removing the reference, so the
                                            ' geometry is not drawn twice.
                                            AC9_bloc.Erase()
                                        End If

                                    End Using

                                End If
                            End Using
                        Catch
                        End Try
                    Next

                End Using

            End Using


            'Validation modif transaction
            AC5_trans.Commit()

        End Using

    End Sub
    ''' <summary>
    ''' Inserts a reference to the block definition Str_nom_bloc at ptIns in model space, optionally
    ''' colored, and returns its handle text through Str_Handle. The definition must already be in
    ''' DB's block table, and Importations_Bloc_depuis_plan_en_cours can copy it from the model
    ''' drawing. Any exception clears Str_Handle, and the transaction is then disposed without
    ''' Commit, so its changes are rolled back.
    ''' </summary>
    Public Sub Insertion_Bloc_Model_Space_SANS_VISIBILITE(ByRef DB As Database, ByVal Str_nom_bloc As String, ByVal ptIns As Point3d, ByRef Str_Handle As String, ByVal Str_couleur As String)
        Try

            Using AC5_trans = DB.TransactionManager.StartTransaction
                Using New_bloc As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)
                    ' Return the object ID of the specificed block table record.
                    Using AC12_bloc As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)
                        ' When Str_nom_bloc is not in the block table this lookup fails, and the
                        ' Catch below returns an empty handle.
                        Dim AC11_Id_table As ObjectId = AC12_bloc.Item(Str_nom_bloc)
                        Using AC6_Table_bloc_Infos As Database = AC12_bloc.Database
                            Using AC7_BTR As BlockTableRecord = DirectCast(AC5_trans.GetObject(New_bloc(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)

                                Using Block_Ref As New BlockReference(ptIns, AC11_Id_table)
                                    ' AppendEntity places the new reference in model space and
                                    ' yields the ObjectId used for the color change, the handle
                                    ' and the attribute refresh below.
                                    Dim AC8_Id As ObjectId = AC7_BTR.AppendEntity(Block_Ref)

                                    If Str_couleur <> "" Then
                                        Using ent As DBObject = AC5_trans.GetObject(AC8_Id, OpenMode.ForWrite, False, True)
                                            Using AC4_br As BlockReference = CType(ent, BlockReference)

                                                ' Str_couleur is converted from text to an ACI
                                                ' index, so "1" gives color index 1; text that is
                                                ' not a number raises an exception and ends in the
                                                ' Catch with an empty handle.
                                                AC4_br.Color = Color.FromColorIndex(ColorMethod.ByAci, Str_couleur)
                                            End Using

                                        End Using
                                    End If

                                    ' The handle is read before Commit, and its text is what the
                                    ' other methods of this class compare with Handle.ToString to
                                    ' find the reference again.
                                    Str_Handle = AC8_Id.Handle.ToString
                                    'Actualisation des attributs
                                    Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                        ' This runs before Commit, while the new reference is
                                        ' still part of this open transaction.
                                        Class_DRANERO_Teigha.Actualisation_attribut(AC8_Id)
                                    End Using

                                End Using

                            End Using
                        End Using
                    End Using
                End Using
                ' Commit is reached only when every step above succeeded.
                AC5_trans.Commit()
            End Using
        Catch
            Str_Handle = ""

        End Try

    End Sub


    ''' <summary>
    ''' Performs the same insertion as Insertion_Bloc_Model_Space_SANS_VISIBILITE, with two
    ''' additions. Int_rotation gives an optional rotation in whole degrees. A value is written to
    ''' the first dynamic property with type code 1, which sets the visibility state. With
    ''' Bool_VISIBILITE_AVEC_hastag, the requested name is first replaced by a matching allowed
    ''' value that contains "#".
    ''' </summary>
    Public Sub Insertion_Bloc_Model_Space_AVEC_VISIBILITE(ByRef DB As Database, ByVal Str_nom_bloc As String, ByVal ptIns As Point3d, ByRef Str_Handle As String, ByVal Str_couleur As String, ByVal Str_visivilite As String, Optional ByVal Bool_VISIBILITE_AVEC_hastag As Boolean = False, Optional ByVal Int_rotation As Integer = 0)
        ' A missing or empty visibility returns before any insertion and leaves Str_Handle with
        ' whatever value the caller passed in.
        If Str_visivilite Is Nothing Then Exit Sub
        If Str_visivilite = "" Then Exit Sub
        Try


            Using AC5_trans = DB.TransactionManager.StartTransaction
                Using New_bloc As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)
                    ' Return the object ID of the specificed block table record.
                    Using AC12_bloc As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)
                        Dim AC11_Id_table As ObjectId = AC12_bloc.Item(Str_nom_bloc) 'ObjectId
                        Using AC6_Table_bloc_Infos As Database = AC12_bloc.Database
                            Using AC7_BTR As BlockTableRecord = DirectCast(AC5_trans.GetObject(New_bloc(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)

                                Using Block_Ref As New BlockReference(ptIns, AC11_Id_table)
                                    Dim AC8_Id As ObjectId = AC7_BTR.AppendEntity(Block_Ref)

                                    If Str_couleur <> "" Then
                                        Using ent As DBObject = AC5_trans.GetObject(AC8_Id, OpenMode.ForWrite, False, True)
                                            Using AC4_br As BlockReference = CType(ent, BlockReference)
                                                AC4_br.Color = Color.FromColorIndex(ColorMethod.ByAci, Str_couleur)
                                            End Using
                                        End Using
                                    End If

                                    If Int_rotation <> 0 Then 'traiter sur avec visibilites car ok pour les bornes...
                                        Using ent As DBObject = AC5_trans.GetObject(AC8_Id, OpenMode.ForWrite, False, True)
                                            Using AC4_br As BlockReference = CType(ent, BlockReference)
                                                ' Converts degrees to radians: Int_rotation = 90
                                                ' gives 90 × π / 180 ≈ 1.5708.
                                                AC4_br.Rotation = Int_rotation * (Math.PI / 180)

                                            End Using
                                        End Using
                                    End If

                                    Str_Handle = AC8_Id.Handle.ToString
                                    'AJOUT visibilité
                                    If Str_visivilite <> "" Then 'si visivilité en Param on la prend...
                                        Using AC1_attRefCollect As DynamicBlockReferencePropertyCollection = Block_Ref.DynamicBlockReferencePropertyCollection
                                            If Bool_VISIBILITE_AVEC_hastag Then
                                                ' Only the first property with type code 1 is
                                                ' searched, because of the Exit For below, and its
                                                ' allowed values are scanned in order.
                                                For INT_indexlist As Int32 = 0 To AC1_attRefCollect.Count - 1
                                                    If AC1_attRefCollect.Item(INT_indexlist).PropertyTypeCode.ToString = "1" Then 'type de parametre 1=chaine de char (liste de type "1" conforme VISIBILITE)
                                                        Dim ListParam As Object = AC1_attRefCollect.Item(INT_indexlist).GetAllowedValues()
                                                        ' UBound of an empty allowed-values array is -1, so
                                                        ' in that case the inner loop does not run and
                                                        ' Str_visivilite stays as passed.
                                                        For INT_Boucle_Int As Int32 = 0 To UBound(ListParam) 'verifier si # avec la valeur voulu visibilité
                                                            Dim STR_ValeurLISTEN As String = ListParam(INT_Boucle_Int)
                                                            ' String.Contains compares ordinally and ignores
                                                            ' Option Compare Text, so both sides are upper-cased
                                                            ' to match without case. For "abc" against the
                                                            ' allowed values "ABC" and "ABC#2", "ABC" contains
                                                            ' it but has no "#", so "ABC#2" is chosen.
                                                            If STR_ValeurLISTEN.ToUpper.Contains(Str_visivilite.ToUpper) Then
                                                                If STR_ValeurLISTEN.Contains("#") Then
                                                                    Str_visivilite = STR_ValeurLISTEN
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                        Exit For
                                                    End If
                                                Next
                                            End If

                                            ' The value goes to the first type-1 property, the
                                            ' same one the hashtag search used. If that assignment
                                            ' fails, the outer Catch clears Str_Handle and the
                                            ' insertion is not committed.
                                            For INT_varied As Int32 = 0 To AC1_attRefCollect.Count - 1
                                                If AC1_attRefCollect.Item(INT_varied).PropertyTypeCode.ToString = "1" Then 'type de parametre 1=chaine de char (liste de type "1" conforme VISIBILITE)
                                                    AC1_attRefCollect.Item(INT_varied).Value = Str_visivilite
                                                    Exit For
                                                End If
                                            Next

                                        End Using
                                    End If

                                    'Actualisation des attributs
                                    Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                        Class_DRANERO_Teigha.Actualisation_attribut(AC8_Id)
                                    End Using

                                End Using

                            End Using
                        End Using
                    End Using
                End Using
                AC5_trans.Commit()
            End Using
        Catch
            Str_Handle = ""

        End Try

    End Sub

    ''' <summary>
    ''' Erases each model space entity whose position X lies in the band from the folio's X to X
    ''' plus the folio width. X comes from the folio block with handle Str_Handle_folio, and the
    ''' width comes from the parameter form's folio width field. For a folio at X = 420 with width
    ''' 420, entities positioned from 420 to 840 inclusive are erased.
    ''' </summary>
    Public Sub Suppression_folio(ByRef DB As Database, ByVal Str_Handle_folio As String)
        'Récupération du X du folio avec le handle "Str_Handle_folio"

        Dim double_position_folio_X As Double
        Using Class_Outils_Schema As New Class_Outils_Schema
            double_position_folio_X = Class_Outils_Schema.Position_X_Bloc_Handle(DB, Str_Handle_folio)
        End Using
        'Valeur longeur folio
        Dim double_longeur_folio As Double
        Using Class_BD_Schema As New Class_BD_Schema
            ' The text box string is converted to a number for the addition, so "420" added to 420
            ' gives 840. Text that is not numeric raises out of this method before any transaction
            ' starts.
            double_longeur_folio = double_position_folio_X + My.Forms.Form_Schema_Elec.My_Form_Parametre.TextBox_larg_Folio.Text()

        End Using
        'Suppression des objets du folio
        Using AC5_trans = DB.TransactionManager.StartTransaction

            'Ouverture table bloc (INFOS attributs)
            Using AC11_Table_bloc_Infos As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForWrite)
                'Ouverture Block Modèle..
                Using AC7_BTR_InfosModelSpace As BlockTableRecord = AC5_trans.GetObject(AC11_Table_bloc_Infos(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True)

                    For Each objID As ObjectId In AC7_BTR_InfosModelSpace
                        Try
                            ' The entity is declared as Object, so the Position access below is
                            ' resolved at run time, and entities without a Position member make it
                            ' throw.
                            Using AC8_ent As Object = AC5_trans.GetObject(objID, OpenMode.ForWrite, False, True)
                                Dim double_Bloc_position_x As Double = 0

                                Try
                                    ' Index 0 of a Point3d is its X coordinate; the Catch leaves 0
                                    ' for entities without a Position member.
                                    double_Bloc_position_x = AC8_ent.Position(0)

                                Catch

                                End Try
                                ' A zero X is treated as no position, so entities exactly at X = 0
                                ' are never erased, even when the folio starts at 0.
                                If double_Bloc_position_x <> 0 Then
                                    If double_position_folio_X <= double_Bloc_position_x Then
                                        If double_Bloc_position_x <= double_longeur_folio Then
                                            AC8_ent.Erase()
                                        End If
                                    End If
                                End If

                            End Using
                        Catch

                        End Try

                    Next
                End Using

            End Using
            'Validation modif transaction
            AC5_trans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Erases each entity in model space one by one. An entity that cannot be opened or erased is
    ''' skipped, and the rest are still committed. Block definitions outside model space are left as
    ''' they are.
    ''' </summary>
    Public Sub Effacer_all_espace_object_DB(ByRef db As Database)
        'Ouverture transaction 
        Using AC5_trans = db.TransactionManager.StartTransaction

            'Ouverture table bloc (INFOS attributs)
            Using AC9_Table_bloc_Infos As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite, False, True)

                'Ouverture Block Modèle..
                Using AC10_BTR_InfosModelSpace As BlockTableRecord = AC5_trans.GetObject(AC9_Table_bloc_Infos(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True)

                    For Each objID As ObjectId In AC10_BTR_InfosModelSpace
                        Try
                            Using AC11_ent As DBObject = AC5_trans.GetObject(objID, OpenMode.ForWrite, False, True)

                                AC11_ent.Erase()


                            End Using
                        Catch
                        End Try
                    Next

                End Using

            End Using

            'Validation modif transaction
            AC5_trans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Erases the block reference whose handle text equals str_Handle and returns its insertion
    ''' point through Position_Bloc; with no match, Position_Bloc keeps the caller's value. A Teigha
    ''' exception on one entity is shown in a message box and the scan goes on. Other exception
    ''' types leave the method, and the uncommitted transaction is rolled back.
    ''' </summary>
    Public Sub Suppresion_Schema_Elec_Bloc(ByRef db As Teigha.DatabaseServices.Database, ByVal str_Handle As String, ByRef Position_Bloc As Teigha.Geometry.Point3d)
        If str_Handle = "" Then Exit Sub
        If str_Handle = Nothing Then Exit Sub
        Using AC5_trans = db.TransactionManager.StartTransaction

            'Ouverture table bloc (INFOS attributs)
            Using AC6_Table_bloc_Infos As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                'Ouverture Block Modèle..
                Using AC7_BTR_InfosModelSpace As BlockTableRecord = AC5_trans.GetObject(AC6_Table_bloc_Infos(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    For Each objID As ObjectId In AC7_BTR_InfosModelSpace
                        Try
                            Using AC8_ent As DBObject = AC5_trans.GetObject(objID, OpenMode.ForWrite, False, True)
                                Dim Type_bloc As String = ""
                                Try
                                    Type_bloc = AC8_ent.GetType.Name
                                Catch

                                End Try
                                If Type_bloc = "BlockReference" Then
                                    'Modif blox...
                                    Using AC9_bloc As BlockReference = CType(AC8_ent, BlockReference)
                                        If AC9_bloc.Handle.ToString = str_Handle Then
                                            ' The position is copied before Erase, so the caller
                                            ' still gets it after the reference is gone.
                                            Position_Bloc = AC9_bloc.Position
                                            AC8_ent.Erase()

                                        End If
                                    End Using
                                End If
                            End Using
                        Catch ex As Teigha.Runtime.Exception
                            MsgBox(ex.Message)
                        End Try
                    Next
                End Using
            End Using
            AC5_trans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Returns through Position_Bloc the insertion point of the block reference whose handle text
    ''' equals str_Handle, and leaves it unchanged when no reference matches. Nothing is modified.
    ''' The scan follows Suppresion_Schema_Elec_Bloc: open model space, compare each BlockReference
    ''' handle, report Teigha errors in a message box, then commit.
    ''' </summary>
    Public Sub Position_Schema_Elec_Bloc(ByRef db As Database, ByVal str_Handle As String, ByRef Position_Bloc As Point3d)
        If str_Handle = "" Then Exit Sub
        If str_Handle = Nothing Then Exit Sub
        Using AC5_trans = db.TransactionManager.StartTransaction

            'Ouverture table bloc (INFOS attributs)
            Using AC6_Table_bloc_Infos As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                'Ouverture Block Modèle..
                Using AC7_BTR_InfosModelSpace As BlockTableRecord = AC5_trans.GetObject(AC6_Table_bloc_Infos(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    For Each objID As ObjectId In AC7_BTR_InfosModelSpace
                        Try
                            Using AC8_ent As DBObject = AC5_trans.GetObject(objID, OpenMode.ForWrite, False, True)
                                Dim Type_bloc As String = ""
                                Try
                                    Type_bloc = AC8_ent.GetType.Name
                                Catch

                                End Try
                                If Type_bloc = "BlockReference" Then
                                    'Modif blox...
                                    Using AC9_bloc As BlockReference = CType(AC8_ent, BlockReference)
                                        ' No Exit For follows a match, so the whole model space is
                                        ' still walked; with unique handles the result is the
                                        ' same.
                                        If AC9_bloc.Handle.ToString = str_Handle Then
                                            Position_Bloc = AC9_bloc.Position
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch ex As Teigha.Runtime.Exception
                            MsgBox(ex.Message)
                        End Try
                    Next
                End Using
            End Using
            AC5_trans.Commit()
        End Using

    End Sub

End Class
