' Reads and edits block references in the model space of a Teigha drawing database, and mirrors
' their data in WinForms DataGridView controls. The import and listing routines scan model space
' and pick out references by exact type name. They then add grid rows built from each reference
' and its attributes. The edit routines find one reference by its handle string, change it in
' place and commit their own transaction. The handle strings written into the import grid are the
' same strings the edit routines compare, so a grid row can be traced back to its block. Option
' Compare Text makes every string = comparison in this file ignore case, including the tag,
' block-name and handle matches.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.Runtime
Imports EX = Teigha.Runtime

Imports Microsoft.VisualBasic.FileIO

Public Class Class_Attributs
    Implements IDisposable

    ''' <summary>
    ''' Guards Dispose(Boolean), so repeated Dispose calls release the handle only once.
    ''' </summary>
    Private disposed As Boolean = False
    ''' <summary>
    ''' The only resource this class disposes; it wraps IntPtr.Zero with ownsHandle set to True.
    ''' </summary>
    Private handle As System.Runtime.InteropServices.SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)


    Public Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)


        ' Cleanup is already done at this point, so the garbage collector is told not to run a
        ' finalizer for this instance.
        GC.SuppressFinalize(Me)

    End Sub

    ''' <summary>
    ''' The handle is released only when disposing is True, which is the path taken through
    ''' Dispose(); the flag is set either way, so later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        If Not Me.disposed Then

            If disposing Then


                handle.Dispose()

            End If

            disposed = True

        End If

    End Sub

    Public Sub Mise_a_jour_tableau_attributs_JDB_DATAGRIDVIEW()


    End Sub


    'Importer uniquement les composants pour le carnet de cable
    Public Sub Importer_Datagrdiview_Carnet_cable(ByRef DataGridView_Blocs As DataGridView, database As Database, ByRef CheckedListBox_BLOC As CheckedListBox)

        ' The transaction is only read through and is not committed, so disposing it at End Using
        ' keeps nothing.
        Using tr As Transaction = database.TransactionManager.StartTransaction()

            Dim bt As BlockTable = tr.GetObject(database.BlockTableId, OpenMode.ForRead)
            Try
                'On se positionne sur le model space 
                Using btr As BlockTableRecord = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    Dim Bool_bloc_coche As Boolean

                    For Each btrId As ObjectId In btr

                        Try

                            ' With False and True, erased entities are not opened but entities on
                            ' locked layers are. Any exception while handling one entity is
                            ' swallowed by the Catch below, and the scan goes on with the next id.
                            Using obj As DBObject = tr.GetObject(btrId, OpenMode.ForRead, False, True)

                                Dim dtTemp As String = ""
                                Try
                                    ' This is the exact runtime type name, so classes derived from
                                    ' BlockReference report their own name and are skipped. If
                                    ' reading the name fails, dtTemp stays empty and the entity is
                                    ' ignored.
                                    dtTemp = obj.GetType().Name
                                Catch

                                End Try

                                If dtTemp = "BlockReference" Then

                                    Using bref As BlockReference = obj 'normal

                                        ' Only references whose insertion X is at or to the right
                                        ' of Form_Schema_Elec.Double_debut_schema are imported.
                                        ' For example, with a start of 500 a block at X 499.9 is
                                        ' skipped and one at X 500 is kept.
                                        If bref.Position.Coordinate(0) >= Form_Schema_Elec.Double_debut_schema Then

                                            Dim Str_nom_du_bloc As String = ""

                                            'Récupérer le nom réel du bloc imbriqué TAG_X
                                            Using class_teigha As New Class_DRANERO_Teigha
                                                ' The resolved name, not bref.Name, is what is
                                                ' matched against the checked items and stored in
                                                ' NOM_BLOC.
                                                Str_nom_du_bloc = class_teigha.Str_True_Name_Bloc_Dynamique(database, tr, bref)
                                            End Using

                                            'Regarder si il est dans la checklistview
                                            Bool_bloc_coche = False
                                            ' Only checked items are searched, so unchecked
                                            ' entries never match. Because of Option Compare Text,
                                            ' the comparison ignores case.
                                            For boucle_checklistview = 0 To CheckedListBox_BLOC.CheckedItems.Count - 1
                                                If Str_nom_du_bloc = CheckedListBox_BLOC.CheckedItems(boucle_checklistview).ToString Then
                                                    Bool_bloc_coche = True
                                                    Exit For
                                                End If
                                            Next

                                            ' Rows.Add returns the index of the new row, which
                                            ' every cell write and the attribute import below use.
                                            If Bool_bloc_coche Then

                                                'Déterminer la nouvelle ligne dans le datatable
                                                Dim Int_NewRow As Integer = DataGridView_Blocs.Rows.Add
                                                'Récuprération des éléments dans le schéma elec 
                                                DataGridView_Blocs.Item("NOM_BLOC", Int_NewRow).Value = Str_nom_du_bloc
                                                ' The numeric colour index is passed as text, so
                                                ' index 1 becomes "Rouge" and index 7 stays "7".
                                                DataGridView_Blocs.Item("COULEUR", Int_NewRow).Value = Couleur_en_texte(bref.Color.ColorIndex.ToString)
                                                DataGridView_Blocs.Item("LAYER", Int_NewRow).Value = bref.Layer.ToString
                                                ' Bloc_Modification_Informations and
                                                ' Bloc_Modification_ATTRIBUTS compare this handle
                                                ' string with bref.Handle.ToString() to find the
                                                ' same block again.
                                                DataGridView_Blocs.Item("HANDLE", Int_NewRow).Value = btrId.Handle.ToString()
                                                DataGridView_Blocs.Item("POSITION_X", Int_NewRow).Value = bref.Position.Coordinate(0)
                                                DataGridView_Blocs.Item("POSITION_Y", Int_NewRow).Value = bref.Position.Coordinate(1)

                                                'récupération des attributs dans JDB entrée
                                                Importer_Attribut_dans_datagridview(bref, DataGridView_Blocs, Int_NewRow)
                                            End If

                                        End If

                                    End Using

                                End If

                            End Using

                        Catch

                        End Try

                    Next


                End Using


            Finally

                bt.Dispose()

            End Try

        End Using


    End Sub

    'COnvertir la couleur en texte 

    Private Function Couleur_en_texte(Color_Index As String) As String
        ' The result starts as the input, so any index outside 0 to 6 and 256 is returned
        ' unchanged, for example "7" or "250". The digits must match exactly, so "01" is not
        ' mapped.
        Dim Str_Couleur As String = Color_Index

        If Color_Index = "1" Then
            Str_Couleur = "Rouge"
        Else
            If Color_Index = "2" Then
                Str_Couleur = "Jaune"
            Else
                If Color_Index = "3" Then
                    Str_Couleur = "Vert"
                Else
                    If Color_Index = "4" Then
                        Str_Couleur = "Cyan"
                    Else
                        If Color_Index = "5" Then
                            Str_Couleur = "Bleu"
                        Else
                            If Color_Index = "6" Then
                                Str_Couleur = "Magenta"
                            Else
                                ' 256 and 0 are the ByLayer and ByBlock colour codes, shown as
                                ' DuCalque and DuBloc.
                                If Color_Index = "256" Then
                                    Str_Couleur = "DuCalque"
                                Else
                                    If Color_Index = "0" Then
                                        Str_Couleur = "DuBloc"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return Str_Couleur

    End Function

    ''' <summary>
    ''' Each attribute tag becomes a grid column named after the tag, created the first time the tag
    ''' is seen, and the attribute text goes into that column at Int_row. The row must already exist
    ''' before this is called.
    ''' </summary>
    Private Sub Importer_Attribut_dans_datagridview(ByRef BRef_Description As BlockReference, ByRef DataGridView_Attributs As DataGridView, Int_row As Integer)
        Dim BOOL_Ok_column As Boolean
        Dim Int_column_in_array As Integer
        Dim Int_column As Integer


        'Comptabiliser le nombre d'attributs pour le bloc
        For Int_attribut = 0 To BRef_Description.AttributeCollection.Count - 1
            Using attRef As AttributeReference = BRef_Description.AttributeCollection(Int_attribut).GetObject(OpenMode.ForRead, False, True)
                Dim Str_tag As String = attRef.Tag
                Dim Str_textstring As String = attRef.TextString

                'regarder si la colonne existe
                BOOL_Ok_column = False
                ' This is a linear scan of the existing column names. Under Option Compare Text, a
                ' tag that differs only in case reuses the existing column.
                For Int_column_in_array = 0 To DataGridView_Attributs.ColumnCount - 1
                    If DataGridView_Attributs.Columns(Int_column_in_array).Name = Str_tag Then
                        BOOL_Ok_column = True
                        Exit For
                    End If
                Next

                If Not BOOL_Ok_column Then
                    Int_column = DataGridView_Attributs.Columns.Add(Str_tag, Str_tag)
                    ' New tag columns get a ControlLight default background, so rows of blocks
                    ' without this tag stay grey. The cells filled below are set to White, which
                    ' marks the values that actually exist.
                    DataGridView_Attributs.Columns(Int_column).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    DataGridView_Attributs.Columns(Int_column).DefaultCellStyle.BackColor = SystemColors.ControlLight
                End If

                DataGridView_Attributs.Item(Str_tag, Int_row).Style.BackColor = System.Drawing.Color.White
                ' If one block carries the same tag twice, the later attribute overwrites the
                ' earlier value in this cell.
                DataGridView_Attributs.Item(Str_tag, Int_row).Value = Str_textstring

            End Using
        Next

    End Sub

    'Modification de la colonne et de la position ...
    Public Sub Bloc_Modification_Informations(db As Database,
                                              Str_Handle As String,
                                              Optional Double_Position_X As Double = 0,
                                              Optional DOuble_Position_Y As Double = 0,
                                              Optional Int_COuleur As Integer = 0,
                                              Optional Str_Layer As String = Nothing
                                              )
        ' Zero for a coordinate or the colour, and Nothing or "" for the layer, mean "keep the
        ' current value", so X 0, Y 0 or colour index 0 cannot be set here. The block table, model
        ' space and each scanned entity are opened for write because the matching entity is
        ' changed in place. The transaction commits at the end even when no handle matched.
        Dim pt2 As Point3d

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId,
                                                OpenMode.ForWrite)
            Try

                Using btr As BlockTableRecord = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace),
                                                                   OpenMode.ForWrite),
                                                          BlockTableRecord)


                    For Each btrId As ObjectId In btr
                        Try
                            ' Every entity is opened for write until the handle matches. An
                            ' exception inside this block goes to the outer Catch, and the scan
                            ' moves on to the next entity.
                            Using obj As DBObject = tr.GetObject(btrId, OpenMode.ForWrite, False, True)

                                Dim dtTemp As String = ""
                                Try
                                    dtTemp = obj.GetType().Name
                                Catch

                                End Try

                                If dtTemp = "BlockReference" Then

                                    Using bref As BlockReference = obj 'normal

                                        If bref.Handle.ToString() = Str_Handle Then
                                            If Not Int_COuleur = 0 Then
                                                Try
                                                    ' If the index is rejected, the exception is ignored
                                                    ' and the colour stays as it was.
                                                    bref.Color = Color.FromColorIndex(ColorMethod.ByAci, Int_COuleur)
                                                Catch
                                                End Try
                                            End If
                                            'déplacement
                                            If Not Double_Position_X = 0 Then
                                                Try
                                                    ' Only X changes; Y and Z are kept, so a block at
                                                    ' (100, 50, 0) with Double_Position_X 120 moves to
                                                    ' (120, 50, 0). Its attributes are then realigned to
                                                    ' the new transform by
                                                    ' Maj_Positions_Attribut_Deplacement.
                                                    pt2 = New Point3d(Double_Position_X, bref.Position.Coordinate(1), bref.Position.Coordinate(2))
                                                    bref.Position = pt2
                                                    Call Maj_Positions_Attribut_Deplacement(bref, tr)
                                                Catch ex As Exception
                                                End Try
                                            End If

                                            If Not DOuble_Position_Y = 0 Then
                                                ' This step has no Try of its own. A failure here
                                                ' goes to the per-entity Catch, which also skips the
                                                ' layer step and the Exit For, so the scan continues
                                                ' over the remaining entities.
                                                pt2 = New Point3d(bref.Position.Coordinate(0), DOuble_Position_Y, bref.Position.Coordinate(2))
                                                bref.Position = pt2
                                                Call Maj_Positions_Attribut_Deplacement(bref, tr)
                                            End If

                                            ' In Visual Basic a String compared = Nothing is also
                                            ' True for "", so an empty layer name means no change.
                                            If Not Str_Layer = Nothing Then
                                                Try
                                                    bref.Layer = Str_Layer
                                                Catch
                                                End Try
                                            End If

                                            ' Handles are unique within a database, so the scan
                                            ' stops at the first match.
                                            Exit For

                                        End If

                                    End Using

                                End If

                            End Using

                        Catch

                        End Try
                    Next


                End Using

            Finally

                bt.Dispose()

            End Try

            'Commit the changes and dispose the transaction
            tr.Commit()

        End Using
    End Sub

    'Récupérer les attribut du bloc JDB ou jdb de sortie
    Public Sub Recupere_les_attributs_JDB(ByRef db As Database,
                                          ByRef DataGridView_Attributs As DataGridView,
                                          Str_Handle_JDB As String,
                                          Str_Visibilité_JDB As String)
        ' Lists the attributes of the block whose handle is Str_Handle_JDB, keeping only the tags
        ' the parameter grid allows for that block name and visibility. Each new row gets the tag,
        ' the value, an X in Column_Test and the handle.
        Dim bt_modelspace As BlockTableRecord
        Dim Str_Nom_bloc As String

        ' The grid is emptied first, so the duplicate check further down can only find rows added
        ' earlier in this same call.
        DataGridView_Attributs.Rows.Clear()

        Using tr1 As Transaction = db.TransactionManager.StartTransaction()

            Dim bt2 As BlockTable = tr1.GetObject(db.BlockTableId,
                                                      OpenMode.ForRead)
            Try
                'On se positionne sur le model space 
                bt_modelspace = tr1.GetObject(bt2(BlockTableRecord.ModelSpace),
                                           OpenMode.ForRead)

                Using bt As BlockTableRecord = bt_modelspace

                    For Each btrId As ObjectId In bt
                        Try

                            Using obj As DBObject = tr1.GetObject(btrId, OpenMode.ForRead, False, True)

                                Dim dtTemp As String = ""
                                Try
                                    dtTemp = obj.GetType().Name
                                Catch

                                End Try


                                If dtTemp = "BlockReference" Then

                                    Using bref As BlockReference = obj 'normal

                                        If bref.Handle.ToString() = Str_Handle_JDB Then
                                            'Il a trouvé le bloc correspondant
                                            Using abRef As BlockReference = btrId.GetObject(OpenMode.ForRead, False, True)

                                                ' The entity that matched the handle is reopened
                                                ' through its ObjectId, and its attributes are read
                                                ' one by one.
                                                For i As Integer = 0 To abRef.AttributeCollection.Count - 1
                                                    Using ar As AttributeReference =
                                                            CType(abRef.AttributeCollection(i).GetObject(OpenMode.ForRead, False, True),
                                                            AttributeReference)

                                                        ' String.Contains is not affected by Option Compare
                                                        ' Text, so only tags that contain REPERE-JDB in
                                                        ' exactly that case are left out.
                                                        Dim Test_si_attribut_deja_dans_tableau As Boolean = False

                                                        'Si c'est le repere JDB on ne l'ajoute pas
                                                        If Not ar.Tag.Contains("REPERE-JDB") Then

                                                            'Regarder si le bloc est déjà dans le tableau 
                                                            For boucle_datagridivew = 0 To DataGridView_Attributs.Rows.Count - 1
                                                                ' A repeated tag finds the row added for its first
                                                                ' occurrence. That row's Column_Valeur is written
                                                                ' back into the drawing by
                                                                ' Bloc_Modification_ATTRIBUTS, which starts its own
                                                                ' transaction while tr1 is still open.
                                                                If DataGridView_Attributs.Item("Column_attributs", boucle_datagridivew).Value = ar.Tag Then
                                                                    Test_si_attribut_deja_dans_tableau = True

                                                                    'il a trouvé lattribut
                                                                    Bloc_Modification_ATTRIBUTS(Form_Schema_Elec.db, Str_Handle_JDB, ar.Tag, DataGridView_Attributs.Item("Column_Valeur", boucle_datagridivew).Value)
                                                                    DataGridView_Attributs.Item("Column_Test", boucle_datagridivew).Value = "X" 'il existe alors encocher la case test 

                                                                End If
                                                            Next

                                                            'récupération du nom du bloc 
                                                            Str_Nom_bloc = ""
                                                            Using class_teigha As New Class_DRANERO_Teigha
                                                                ' The resolved block name is one of the three keys
                                                                ' checked against the parameter grid.
                                                                Str_Nom_bloc = class_teigha.Str_True_Name_Bloc_Dynamique(db, tr1, bref)
                                                            End Using


                                                            'Récuperation du tag de l'attributs dans les parametres donc il faudra vérifier le nom du bloc et la visibilité et l'attributs 

                                                            'stocker si attributs dans tableau de parametre...
                                                            If Not Test_si_attribut_deja_dans_tableau Then
                                                                ' A new row is added only when the tag was not
                                                                ' already in the grid and the parameter grid lists
                                                                ' it for this block name and visibility.
                                                                If Test_si_imortation_attribut(ar.Tag, Str_Nom_bloc, Str_Visibilité_JDB) Then
                                                                    'ajouter une ligne 
                                                                    Dim newRow As Integer = DataGridView_Attributs.Rows.Add

                                                                    DataGridView_Attributs.Item("Column_attributs", newRow).Value = ar.Tag
                                                                    DataGridView_Attributs.Item("Column_Valeur", newRow).Value = ar.TextString
                                                                    DataGridView_Attributs.Item("Column_Test", newRow).Value = "X"
                                                                    DataGridView_Attributs.Item("Column_Handle_bloc", newRow).Value = Str_Handle_JDB
                                                                End If
                                                            End If

                                                        End If

                                                    End Using

                                                Next

                                            End Using

                                        End If

                                    End Using


                                End If

                            End Using

                        Catch

                        End Try

                    Next

                End Using

            Finally

                bt2.Dispose()

            End Try
            ' The transaction is committed rather than only disposed, so any change made to the
            ' database inside it is kept.
            tr1.Commit()

        End Using

        'Supprimer les lignes vides
        Dim obj_class_outils As New Class_Outils
        ' This runs after the transaction has closed, on the rows built above; each added row
        ' carries X in Column_Test.
        Call obj_class_outils.Delete_row_vide(DataGridView_Attributs, "Column_Test")


    End Sub

    'Tester si l'attribut dans la définiiton du bloc est à importer....
    Private Function Test_si_imortation_attribut(Str_Attributs As String, Str_Nom_bloc_JDB As String, Str_Visibilité_JDB As String) As Boolean
        ' Returns True only when a single row of
        ' Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS matches the block name, the
        ' visibility and the attribute tag, each compared as text ignoring case. An empty
        ' parameter grid gives False. For example, a row listing tag TENSION accepts that
        ' attribute only for the block name and visibility on the same row.
        Dim Test As Boolean = False

        For inbocle = 0 To Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Rows.Count - 1
            If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Nom_bloc", inbocle).Value = Str_Nom_bloc_JDB Then
                If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_Visibilite_bloc", inbocle).Value = Str_Visibilité_JDB Then
                    If Form_Schema_Elec.My_Form_Parametre.DataGridView_JDB_PTS.Item("Column_JDB_Attribut", inbocle).Value = Str_Attributs Then
                        Test = True
                        Exit For
                    End If
                End If
            End If
        Next

        Return Test


    End Function

    'Modification de la colonne et de la position ...
    Public Sub Bloc_Modification_ATTRIBUTS(db As Database,
                                           Str_Handle As String,
                                           Str_TAG As String,
                                           Str_Textstring As String)
        ' Set once the tag is written, to end both the attribute loop and the model-space scan. If
        ' the handle or the tag is not found, the transaction still commits, with nothing changed.
        Dim Bool_attribut_trouve As Boolean = False

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId,
                                                OpenMode.ForWrite)
            Try

                Using btr As BlockTableRecord = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace),
                                                                   OpenMode.ForWrite),
                                                          BlockTableRecord)


                    For Each btrId As ObjectId In btr
                        Try
                            ' As in Bloc_Modification_Informations, each scanned entity is opened
                            ' for write, and any exception skips to the next entity.
                            Using obj As DBObject = tr.GetObject(btrId, OpenMode.ForWrite, False, True)

                                Dim dtTemp As String = ""
                                Try
                                    dtTemp = obj.GetType().Name
                                Catch

                                End Try

                                If dtTemp = "BlockReference" Then

                                    Using bref As BlockReference = obj 'normal

                                        If bref.Handle.ToString() = Str_Handle Then
                                            'Attribut trouvé
                                            'modifier l'attribut.....
                                            For i As Integer = 0 To bref.AttributeCollection.Count - 1
                                                Using ar As AttributeReference =
                                                    bref.AttributeCollection(i).GetObject(OpenMode.ForWrite, False, True)
                                                    ' Only the first attribute with a matching tag is
                                                    ' changed; later attributes with the same tag keep
                                                    ' their text.
                                                    If ar.Tag = Str_TAG Then
                                                        ar.TextString = Str_Textstring
                                                        Bool_attribut_trouve = True
                                                        Exit For
                                                    End If
                                                End Using

                                            Next

                                        End If

                                    End Using

                                End If

                            End Using

                        Catch

                        End Try

                        ' This check sits outside the Try, so the scan stops right after the
                        ' entity whose attribute was changed.
                        If Bool_attribut_trouve Then Exit For
                    Next


                End Using

            Finally

                bt.Dispose()

            End Try

            'Commit the changes and dispose the transaction
            tr.Commit()

        End Using


    End Sub

    ''' <summary>
    ''' Re-applies each attribute definition to its attribute reference under the reference's
    ''' current BlockTransform, so the attributes follow a new position. For each attribute
    ''' reference it scans the whole block definition and acts on every definition with the same
    ''' tag; references without such a definition are left as they were. On Error Resume Next skips
    ''' any failing statement and carries on with the next one.
    ''' </summary>
    Private Sub Maj_Positions_Attribut_Deplacement(ByRef bRef As BlockReference, ByRef tm As Transaction)

        On Error Resume Next

        Dim attColl As AttributeCollection = bRef.AttributeCollection

        If attColl.Count > 0 Then
            ' Récupération de la définition du bloc
            Using blkDef As BlockTableRecord = tm.GetObject(bRef.BlockTableRecord, OpenMode.ForWrite)
                For Each attId As ObjectId In attColl
                    ' En écriture

                    Using attRef As AttributeReference = CType(tm.GetObject(attId,
                                                       OpenMode.ForWrite),
                                             AttributeReference)

                        For Each objId As ObjectId In blkDef
                            Using obj As DBObject = tm.GetObject(objId, OpenMode.ForRead)
                                Dim attDef As AttributeDefinition = TryCast(obj, AttributeDefinition)

                                If attDef IsNot Nothing Then
                                    ' Récupération de la correspondance AttRef/AttDef
                                    If attRef.Tag = attDef.Tag Then
                                        ' Et on force l'attRef
                                        Dim str_save_textstring As String = attRef.TextString
                                        ' SetAttributeFromBlock also brings in the definition's
                                        ' default text. The current value is therefore saved above
                                        ' and restored below; without that, the attribute would
                                        ' fall back to its default.
                                        attRef.SetAttributeFromBlock(attDef, bRef.BlockTransform)

                                        attRef.TextString = str_save_textstring
                                    End If
                                End If
                            End Using

                        Next
                    End Using

                Next

            End Using

        End If

    End Sub


End Class
