' Reads block data from a drawing database into Windows Forms grids and combo columns. To inspect
' a named block, the code inserts a temporary instance at the origin of model space, finds it
' again by the handle the insertion call reports, reads it, and then deletes or explodes it.
' Mise_a_jour_Pts_blocs_JDB repeats this for each visibility value. It uses the combo-filling
' routine as its source of values and the explode routine to expose nested marker blocks and
' texts. The two Read_..._départ routines walk a block list built by
' Création_datagridview_liste_bloc and send each block name to an
' Insere_dans_datagridview_departs_* helper, which by default writes into the target grid's last
' row. Option Compare Text makes the = and <> string tests in this file case-insensitive, while
' String.Contains stays case-sensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Runtime
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Partial Public Class Class_Read_Save_Schema
    Implements IDisposable


    ''' <summary>
    ''' Adds the allowed values of the block's dynamic properties to Columns_comobox by inserting a
    ''' throwaway instance, reading it and deleting it again. The insertion, the read and the
    ''' deletion run in that order and are linked only by Str_HANDLE: the insertion call receives
    ''' it, the read loop matches block references against it, and the deletion uses it. With
    ''' Bool_ne_pas_importer_HASHTAG set, each value is cut at its first '#'.
    ''' </summary>
    Public Sub Insertion_attributs_dans_combobox(ByRef DB As Database, ByVal Str_nom_bloc As String, ByRef Columns_comobox As Object, Optional Bool_ne_pas_importer_HASHTAG As Boolean = False)

        ' With no database the method returns before touching the column, so not even the blank
        ' entry below is offered.
        If DB = Nothing Then Exit Sub

        ' The single-space value goes through the same helper as the block values and before them,
        ' so it comes first in the values Mise_a_jour_Pts_blocs_JDB later walks and skips as
        ' blank.
        Verifier_si_la_valeur_est_dans_le_comoboxcolumn_datagrdiview(" ", Columns_comobox)

        Dim Str_HANDLE As String = ""

        'Insertion d'un bloc
        Using My_Class_Insertion As New Class_Insertion_Modification_Schema

            ' The insertion point does not matter, because only property definitions are read and
            ' the instance is removed at the end of the method.
            Dim My_point As New Teigha.Geometry.Point3d(0, 0, 0)

            My_Class_Insertion.Insertion_Bloc_Model_Space_SANS_VISIBILITE(DB, Str_nom_bloc, My_point, Str_HANDLE, "")

        End Using

        'Lecture des attributs
        Using My_tansaction As Transaction = DB.TransactionManager.StartTransaction

            ' The table is opened through the database while the transaction is active, so it
            ' belongs to that transaction and is released with it.
            Using My_Blocktable As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)

                Using My_BlocktableRecord As BlockTableRecord = DirectCast(My_tansaction.GetObject(My_Blocktable(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    ' Every entity in model space is visited, not only the new one; the handle
                    ' test below picks out the inserted instance.
                    For Each My_Entity_ID As ObjectId In My_BlocktableRecord

                        ' Any failure while reading one entity is swallowed, and the loop moves on
                        ' to the next entity.
                        Try

                            ' The last two arguments leave erased objects unopened (that raises,
                            ' and the Try above skips the object) and still open entities on
                            ' locked layers.
                            Using Entity As DBObject = My_tansaction.GetObject(My_Entity_ID, OpenMode.ForRead, False, True)

                                Dim str_typ As String = ""

                                Try
                                    ' GetType().Name gives the runtime class name, so subclasses
                                    ' of BlockReference carry another name and are not treated as
                                    ' block references below.
                                    str_typ = Entity.GetType().Name
                                Catch

                                End Try

                                If str_typ = "BlockReference" Then

                                    Using Bl_ref As BlockReference = Entity

                                        ' Handle.ToString gives the handle in hexadecimal text,
                                        ' the same form as the string the insertion call fills in.
                                        If Bl_ref.Handle.ToString = Str_HANDLE Then

                                            'I. LECTURE DES COLONNES DYNAMIQUES 
                                            Using Prop_collection As DynamicBlockReferencePropertyCollection = Bl_ref.DynamicBlockReferencePropertyCollection

                                                For i_prop As Integer = 0 To Prop_collection.Count - 1

                                                    ' Only dynamic properties whose type code prints as
                                                    ' 1 are read; every other property of the block is
                                                    ' ignored.
                                                    If Prop_collection.Item(i_prop).PropertyTypeCode.ToString = "1" Then 'c'est une column

                                                        'TAILLE DES COLONNES
                                                        Dim Allvalue As Object = Prop_collection.Item(i_prop).GetAllowedValues

                                                        ' GetAllowedValues returns an array; for an empty
                                                        ' array UBound is -1, so the loop does not run and
                                                        ' nothing is added.
                                                        For i_var As Integer = 0 To UBound(Allvalue)

                                                            Dim Str_values As String = Allvalue(i_var)

                                                            'Supprimer tous les articles situés après le '#'
                                                            If Bool_ne_pas_importer_HASHTAG = True Then
                                                                ' Example: "Coffret 2 rangées # ancien" splits into
                                                                ' "Coffret 2 rangées " and " ancien". The first part
                                                                ' is kept and its single trailing space removed,
                                                                ' giving "Coffret 2 rangées".
                                                                If Str_values.Contains("#") = True Then

                                                                    Dim Str_Tab() As String = Str_values.Split("#")
                                                                    Str_values = Str_Tab(0)

                                                                    ' Only one trailing space is removed ("A  #x" gives
                                                                    ' "A "). The length test covers a value that starts
                                                                    ' with '#', which leaves an empty string.
                                                                    If Str_values.Length > 0 AndAlso Str_values(Str_values.Length - 1) = " " Then Str_values = Str_values.Substring(0, Str_values.Length - 1)

                                                                End If
                                                            End If
                                                            ' Each value, trimmed or not, is passed to the same
                                                            ' helper as the blank entry above.
                                                            Verifier_si_la_valeur_est_dans_le_comoboxcolumn_datagrdiview(Str_values, Columns_comobox)

                                                        Next

                                                    End If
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
            End Using

            ' Committing ends this read transaction before the deletion helper works on the
            ' database with the same handle.
            My_tansaction.Commit()

        End Using

        'Suppression du bloc

        Using My_Class_Insertion As New Class_Insertion_Modification_Schema
            ' The temporary instance is removed by the handle captured at insertion, leaving model
            ' space as it was before the call, apart from any failure inside the helper.
            My_Class_Insertion.Suppresion_Schema_Elec_Bloc(DB, Str_HANDLE, Nothing)
        End Using

    End Sub

    ''' <summary>
    ''' Cette fonction explose le module qui a pour handel Str_Handle 
    ''' </summary>
    ''' <param name="DB"></param>
    ''' <param name="Str_Handle"></param>
    Private Sub Explose_Bloc_Suivant_HANDLE(ByRef DB As Database, ByVal Str_Handle As String)

        'Explose du bloc
        Using My_tansaction As Transaction = DB.TransactionManager.StartTransaction

            ' Model space is opened for read only, but the attribute references below are opened
            ' for write through the same top transaction, which the Commit at the end saves.
            Using My_Blocktable As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)

                Using My_BlocktableRecord As BlockTableRecord = DirectCast(My_tansaction.GetObject(My_Blocktable(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    ' Walks model space until the reference whose handle equals Str_Handle has
                    ' been exploded.
                    For Each My_Entity_ID As ObjectId In My_BlocktableRecord

                        Try

                            ' The arguments mean what they do in the combobox routine: erased
                            ' objects raise and are skipped, and locked layers are still opened.
                            Using Entity As DBObject = My_tansaction.GetObject(My_Entity_ID, OpenMode.ForRead, False, True)

                                Dim str_typ As String = ""

                                Try
                                    ' As above, only the exact runtime type name BlockReference
                                    ' passes the test that follows.
                                    str_typ = Entity.GetType().Name
                                Catch

                                End Try

                                If str_typ = "BlockReference" Then

                                    Using Bl_ref As BlockReference = Entity

                                        Dim My_Class_Fichier_Ini As New Class_Fichier_Ini

                                        'Noms des attributs visibles
                                        Dim My_Attributereference_Collection As Teigha.DatabaseServices.AttributeCollection = Bl_ref.AttributeCollection

                                        ' Loop through each attribute reference in the collection
                                        For a As Integer = 0 To My_Attributereference_Collection.Count - 1

                                            ' Get the ObjectId of the attribute reference
                                            Dim attributeRefId As ObjectId = My_Attributereference_Collection(a)

                                            ' Each attribute is opened for write by its own
                                            ' ObjectId, within the transaction started above.
                                            Using My_Attributereference As AttributeReference = attributeRefId.GetObject(OpenMode.ForWrite, False, True)
                                                ' The attribute then displays its tag instead of its
                                                ' value. This happens for every block reference
                                                ' visited before the loop stops, the target
                                                ' included, because the handle test comes after it.
                                                My_Attributereference.TextString = My_Attributereference.Tag
                                            End Using

                                        Next

                                        If Bl_ref.Handle.ToString = Str_Handle Then
                                            ' The exploded pieces are appended to the owner space,
                                            ' which is model space here. They become the visible
                                            ' entities that Mise_a_jour_Pts_blocs_JDB reads next.
                                            Bl_ref.ExplodeGeometryToOwnerSpace()
                                            ' Leaves the walk at once, so the loop does not
                                            ' continue over model space after new entities have
                                            ' been appended to it.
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

            ' Saves both the attribute text changes and the exploded geometry.
            My_tansaction.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Adds rows to Datagridview_Pts for each non-blank visibility value of Str_nom_bloc. For each
    ''' value it clears the database, inserts the block with that visibility, explodes it, and
    ''' records the positions of three nested marker blocks and the text of every visible DBText.
    ''' The grid must have the columns named below; if one is missing, the exception is caught per
    ''' entity after Rows.Add, which leaves a partly filled row.
    ''' </summary>
    Public Sub Mise_a_jour_Pts_blocs_JDB(ByRef DB As Database, ByVal Str_nom_bloc As String, ByRef Datagridview_Pts As DataGridView)

        ' A new, unattached column is used only to hold the list of visibility values.
        ' Bool_ne_pas_importer_HASHTAG keeps its default, so the values keep any '#' suffix.
        Dim Columns_comobox As New DataGridViewComboBoxColumn
        Insertion_attributs_dans_combobox(DB, Str_nom_bloc, Columns_comobox)
        Dim Str_visibilite As String = ""

        ' The list includes the single-space entry that the combo routine adds first; the blank
        ' test below skips it.
        For i As Integer = 0 To Columns_comobox.Items.Count - 1

            Str_visibilite = Columns_comobox.Items(i)

            ' Trim turns both the space entry and any empty value into "", so neither triggers an
            ' insertion.
            If Trim(Str_visibilite) = "" Then Continue For

            'Suppression de tous les blocs
            Using My_Class_Modification As New Class_Insertion_Modification_Schema

                ' Clearing everything first means model space holds only this visibility's
                ' instance and its exploded pieces, so points from an earlier visibility are not
                ' counted again.
                My_Class_Modification.Effacer_all_espace_object_DB(DB)

            End Using

            'Insertion d'un bloc
            Dim Str_HANDLE As String = ""

            Using My_Class_Insertion As New Class_Insertion_Modification_Schema

                Dim My_point As New Teigha.Geometry.Point3d(0, 0, 0)

                ' Unlike the combo routine, this call applies Str_visibilite, so the explosion
                ' that follows shows only that state's geometry.
                My_Class_Insertion.Insertion_Bloc_Model_Space_AVEC_VISIBILITE(DB, Str_nom_bloc, My_point, Str_HANDLE, "", Str_visibilite, False, 0)

            End Using

            'Explose du bloc
            Explose_Bloc_Suivant_HANDLE(DB, Str_HANDLE)


            'Lecture des attributs
            Using My_tansaction As Transaction = DB.TransactionManager.StartTransaction

                ' This transaction only reads. It is disposed without Commit, which changes
                ' nothing because no object is opened for write.
                Using My_Blocktable As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)

                    Using My_BlocktableRecord As BlockTableRecord = DirectCast(My_tansaction.GetObject(My_Blocktable(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                        ' Both the exploded pieces and any block reference left in model space are
                        ' walked; only visible entities with the expected names or types add rows.
                        For Each My_Entity_ID As ObjectId In My_BlocktableRecord

                            Try

                                ' Erased objects raise and are skipped by the Try; entities on
                                ' locked layers are still opened.
                                Using Entity As DBObject = My_tansaction.GetObject(My_Entity_ID, OpenMode.ForRead, False, True)

                                    Dim str_typ As String = ""

                                    Try
                                        str_typ = Entity.GetType().Name
                                    Catch

                                    End Try

                                    If str_typ = "BlockReference" Then

                                        Using Bl_ref As BlockReference = Entity

                                            ' Invisible references are skipped even when their
                                            ' name matches one of the marker names.
                                            If Bl_ref.Visible = True Then

                                                ' Block names are compared with =, so under Option
                                                ' Compare Text "dranero_info_zone_protection" also
                                                ' matches. Each marker found adds a row with its X
                                                ' and Y; Z is not recorded.
                                                If Bl_ref.Name = "DRANERO_INFO_ZONE_PROTECTION" Then

                                                    Dim myrow_index As Integer
                                                    myrow_index = Datagridview_Pts.Rows.Add()
                                                    Datagridview_Pts.Item("Column_Nom_bloc", myrow_index).Value = Str_nom_bloc
                                                    Datagridview_Pts.Item("Column_Visibilite_bloc", myrow_index).Value = Str_visibilite

                                                    Datagridview_Pts.Item("Column_Type", myrow_index).Value = Type_PTS_BLOCS_JDB.PROTECTION.ToString
                                                    Datagridview_Pts.Item("Column_PTS_X", myrow_index).Value = Bl_ref.Position.X
                                                    Datagridview_Pts.Item("Column_PTS_Y", myrow_index).Value = Bl_ref.Position.Y

                                                End If

                                                ' Same row layout as the protection marker, with the
                                                ' AVAL_PROTECTION type.
                                                If Bl_ref.Name = "DRANERO_INFO_ZONE_ACCESSOIRE_JDB" Then

                                                    Dim myrow_index As Integer
                                                    myrow_index = Datagridview_Pts.Rows.Add()
                                                    Datagridview_Pts.Item("Column_Nom_bloc", myrow_index).Value = Str_nom_bloc
                                                    Datagridview_Pts.Item("Column_Visibilite_bloc", myrow_index).Value = Str_visibilite

                                                    Datagridview_Pts.Item("Column_Type", myrow_index).Value = Type_PTS_BLOCS_JDB.AVAL_PROTECTION.ToString
                                                    Datagridview_Pts.Item("Column_PTS_X", myrow_index).Value = Bl_ref.Position.X
                                                    Datagridview_Pts.Item("Column_PTS_Y", myrow_index).Value = Bl_ref.Position.Y

                                                End If

                                                ' Same row layout again, with the FILS type. A
                                                ' reference matches at most one of the three names,
                                                ' so it adds at most one row.
                                                If Bl_ref.Name = "DRANERO_INFO_ZONE_FILS" Then

                                                    Dim myrow_index As Integer
                                                    myrow_index = Datagridview_Pts.Rows.Add()
                                                    Datagridview_Pts.Item("Column_Nom_bloc", myrow_index).Value = Str_nom_bloc
                                                    Datagridview_Pts.Item("Column_Visibilite_bloc", myrow_index).Value = Str_visibilite

                                                    Datagridview_Pts.Item("Column_Type", myrow_index).Value = Type_PTS_BLOCS_JDB.FILS.ToString
                                                    Datagridview_Pts.Item("Column_PTS_X", myrow_index).Value = Bl_ref.Position.X
                                                    Datagridview_Pts.Item("Column_PTS_Y", myrow_index).Value = Bl_ref.Position.Y

                                                End If

                                            End If

                                        End Using

                                    End If

                                    ' Visible texts add an ATTRIBUT row that carries the text
                                    ' content but no coordinates.
                                    If str_typ = "DBText" Then

                                        Using My_DB_TEXT As DBText = Entity
                                            If My_DB_TEXT.Visible = True Then

                                                Dim myrow_index As Integer
                                                myrow_index = Datagridview_Pts.Rows.Add()
                                                Datagridview_Pts.Item("Column_Nom_bloc", myrow_index).Value = Str_nom_bloc
                                                Datagridview_Pts.Item("Column_Visibilite_bloc", myrow_index).Value = Str_visibilite

                                                Datagridview_Pts.Item("Column_Type", myrow_index).Value = Type_PTS_BLOCS_JDB.ATTRIBUT.ToString
                                                Datagridview_Pts.Item("Column_JDB_Attribut", myrow_index).Value = My_DB_TEXT.TextString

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
        Next

    End Sub

    ''' <summary>
    ''' Fills My_comobox with the allowed values of the block's dynamic properties, using the same
    ''' insert, read and delete sequence as Insertion_attributs_dans_combobox. Unlike that routine,
    ''' it checks for no null database, offers no blank entry, does no '#' trimming, and adds every
    ''' value straight to Items. Calling it twice on the same column therefore lists each value
    ''' twice.
    ''' </summary>
    Public Sub Insertion_attributs_dans_LISTBOX(ByRef DB As Database, ByVal Str_nom_bloc As String, ByRef My_comobox As DataGridViewComboBoxColumn)

        Dim Str_HANDLE As String = ""

        ' Test des attributs dynamiques 
        'Insertion d'un bloc
        Using My_Class_Insertion As New Class_Insertion_Modification_Schema

            Dim My_point As New Teigha.Geometry.Point3d(0, 0, 0)

            ' The handle filled in here is the only link to the instance read below and deleted at
            ' the end.
            My_Class_Insertion.Insertion_Bloc_Model_Space_SANS_VISIBILITE(DB, Str_nom_bloc, My_point, Str_HANDLE, "")

        End Using

        'Lecture des attributs
        Using My_tansaction As Transaction = DB.TransactionManager.StartTransaction

            ' Same read path as the combobox routine: model space for read, with each entity
            ' opened inside the transaction.
            Using My_Blocktable As BlockTable = DB.BlockTableId.GetObject(OpenMode.ForRead)

                Using My_BlocktableRecord As BlockTableRecord = DirectCast(My_tansaction.GetObject(My_Blocktable(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    For Each My_Entity_ID As ObjectId In My_BlocktableRecord

                        Try

                            Using Entity As DBObject = My_tansaction.GetObject(My_Entity_ID, OpenMode.ForRead, False, True)

                                Dim str_typ As String = ""

                                Try
                                    str_typ = Entity.GetType().Name
                                Catch

                                End Try

                                If str_typ = "BlockReference" Then

                                    Using Bl_ref As BlockReference = Entity

                                        ' Only the freshly inserted reference is read; other
                                        ' instances of the same block already in model space are
                                        ' ignored.
                                        If Bl_ref.Handle.ToString = Str_HANDLE Then

                                            'I. LECTURE DES COLONNES DYNAMIQUES 
                                            Using Prop_collection As DynamicBlockReferencePropertyCollection = Bl_ref.DynamicBlockReferencePropertyCollection

                                                For i_prop As Integer = 0 To Prop_collection.Count - 1

                                                    ' As in the combobox routine, only properties whose
                                                    ' type code prints as 1 provide values.
                                                    If Prop_collection.Item(i_prop).PropertyTypeCode.ToString = "1" Then 'c'est une column
                                                        'TAILLE DES COLONNES

                                                        Dim Allvalue As Object = Prop_collection.Item(i_prop).GetAllowedValues
                                                        ' Items.Add keeps any duplicate allowed values as
                                                        ' separate entries.
                                                        For i_var As Integer = 0 To UBound(Allvalue)

                                                            My_comobox.Items.Add(Allvalue(i_var))

                                                        Next
                                                    End If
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
            End Using

            ' Commit ends the read so the deletion helper can work on the database.
            My_tansaction.Commit()

        End Using

        'Suppression du bloc
        Using My_Class_Insertion As New Class_Insertion_Modification_Schema
            ' Removes the temporary instance by its handle, as the combobox routine does.
            My_Class_Insertion.Suppresion_Schema_Elec_Bloc(DB, Str_HANDLE, Nothing)
        End Using

    End Sub

    ''' <summary>
    ''' Cette fonction relie l'alimentation aux Folios et départs.
    ''' </summary>
    ''' <param name="DB"></param>

    Public Sub Read_Schema_pour_remplir_datagridview_départ(ByVal db As Database, ByRef DataGridView_Departs As Windows.Forms.DataGridView)

        'TRI PAR POSITION COLONNE 'Y'

        DataGridView_Departs.Rows.Clear()

        'ON EFFACE TOUS PAR PAR DEFAUT LA TAILLE DES COLONNES EST AJUSTEE AUTOMATIQUEMENT.
        'DONC ON LA REMET A NON AFFICHE POUR OPTIMISER LE TEMPS DE TRAITEMENT DANS LE CODE

        For i1 As Integer = 0 To DataGridView_Departs.Columns.Count - 1
            ' Auto-sizing is turned off while rows are filled and restored to AllCells at the end
            ' of the method.
            DataGridView_Departs.Columns(i1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Next

        ' My_Class supplies the exact names of the folio block and the départ block compared
        ' below.
        Using My_Class As New Class_BD_Schema

            ' The block list is produced in ascending order. Because the helpers write into the
            ' grid's last row by default, blocks that follow a départ in this order fill that
            ' départ's row.
            Dim My_DataGridView_Liste_Element As DataGridView = Création_datagridview_liste_bloc(db, ListSortDirection.Ascending)
            ' The counter is handed to the folio helper for each folio block met in the list.
            Dim i_numero_Folio As Integer = 1 'Initialisation à '1', doit coincider avec 'Syn_Folio' 
            For R As Integer = 0 To My_DataGridView_Liste_Element.RowCount - 1

                'ON TRAITE LES BLOCS FOLIOS SEULEMENT ET LES DEPARTS SEULEMENT ET PUIS C'EST TOUT

                Dim Str_nom_bloc As String = My_DataGridView_Liste_Element.Item("Column_Nom", R).Value
                ' Assigning the cell value to an Integer rounds it to the nearest even integer on
                ' a tie, so 12.5 becomes 12, 13.5 becomes 14 and 480.7 becomes 481.
                Dim e_Pos_y As Integer = My_DataGridView_Liste_Element.Item("Column_Y", R).Value

                'BLOC FOLIO
                'FOLIO

                If Str_nom_bloc = My_Class.Str_Bloc_Folios Then
                    ' Folio blocks are handled whatever their Y, and Continue For stops any
                    ' further test on the same row.
                    Insere_dans_datagridview_departs_BLOC_FOLIO(DataGridView_Departs, My_DataGridView_Liste_Element, R, i_numero_Folio)
                    Continue For
                End If

                'BLOC DEPART 

                If Str_nom_bloc = My_Class.Str_Bloc_Départ Then
                    ' Départ blocks are also handled whatever their Y; the name test is exact but
                    ' case-insensitive.
                    Insere_dans_datagridview_departs_BLOC_DEPART(db, DataGridView_Departs, My_DataGridView_Liste_Element, R)
                    Continue For
                End If

                ' The text box value is converted to a number for this comparison; non-numeric
                ' text throws here, and no handler in this method catches it. Example: with a
                ' limit of "500", a block at Y 480 goes on to the name tests and one at Y 520 is
                ' skipped.
                If e_Pos_y <= Form_Schema_Elec.My_Form_Parametre.TextBox_Y_hauteur_max_departs.Text Then

                    'BLOC SITUE DANS LA ZONE PROTECTION

                    'APRES PROTECTION - JDB

                    If Str_nom_bloc.Contains("DRANERO_APRES_LA_PROTECTION") = True Then
                        ' The Contains tests below are case-sensitive and are checked in order; a
                        ' name containing several keys is handled only by the first matching test.
                        Insere_dans_datagridview_departs_BLOC_APRES_PROTECTION(db, DataGridView_Departs, My_DataGridView_Liste_Element, R)
                        Continue For
                    End If

                    ' RACCORDEMENT - FT

                    If Str_nom_bloc.Contains("DRANERO_RACCORDEMENT_AVAL") = True Then
                        'PROTECTION
                        'ON VERIFIE SI CE BLOC SE SITUE DANS LE DEPART 
                        'ON TEST TOUS LES DEPARTS 

                        'RACCORDEMENT
                        Insere_dans_datagridview_departs_BLOC_RACCORDEMENT(db, DataGridView_Departs, My_DataGridView_Liste_Element, R)
                        ' Raccordement aval blocks are handled before the accessory, amont and
                        ' protection tests.
                        Continue For
                    End If

                    'ACCESSOIRE DE PROTECTION 

                    If Str_nom_bloc.Contains("DRANERO_ACCESSOIRE") = True Then
                        'PROTECTION
                        'ON VERIFIE SI CE BLOC SE SITUE DANS LE DEPART 
                        'ON TEST TOUS LES DEPARTS 

                        'ACCESOIRE DE PROTECTION
                        Insere_dans_datagridview_departs_BLOC_ACCESSOIRE_PROTECTION(db,
                                                                                    DataGridView_Departs, My_DataGridView_Liste_Element, R)
                        ' Accessory blocks are written into the row the earlier blocks left last
                        ' in the grid.
                        Continue For
                    End If

                    ' AMONT - RAC

                    If Str_nom_bloc.Contains("DRANERO_RACCORDEMENT_AMONT") = True Then
                        ' Raccordement amont blocks are tested after the aval form, so a name
                        ' containing both keys goes to the aval helper above.
                        Insere_dans_datagridview_departs_BLOC_AMONT_RAC(db, DataGridView_Departs, My_DataGridView_Liste_Element, R)
                        Continue For
                    End If

                    ' PROTECTION 

                    If Str_nom_bloc.Contains("DRANERO_PROTECTION") = True Then
                        'PROTECTION
                        'ON VERIFIE SI CE BLOC SE SITUE DANS LE DEPART 
                        'ON TEST TOUS LES DEPARTS 
                        Insere_dans_datagridview_departs_BLOC_PROTECTION(db, DataGridView_Departs,
                                                                         My_DataGridView_Liste_Element, R)
                        ' The protection helper fills the handle and visibility, and fills the
                        ' protection type only when the grid is not in unifilaire mode.
                        Continue For
                    End If
                    'CONDUCTEUR

                    If Str_nom_bloc.Contains("DRANERO_CONDUCTEURS") = True Then
                        ' Conductor blocks are used only in unifilaire mode; otherwise they fall
                        ' through and add nothing.
                        If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked Then
                            ' In unifilaire mode, this helper's visibility value becomes
                            ' TYPE_PROTECTION, replacing anything already there.
                            Insere_dans_datagridview_departs_BLOC_CONDUCTEUR(db, DataGridView_Departs,
                                                                             My_DataGridView_Liste_Element, R)
                            Continue For
                        End If
                    End If

                End If

            Next

        End Using

        ' Restores automatic column sizing once, after all rows are in.
        For i As Integer = 0 To DataGridView_Departs.Columns.Count - 1
            DataGridView_Departs.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
    End Sub
    ''' <summary>
    ''' Cette fonction relie le JDB aux Folios et départs.
    ''' </summary>
    ''' <param name="DB"></param>

    Public Sub Read_JDB_pour_remplir_datagridview_départ(ByVal db As Database, ByRef DataGridView_JDB As Windows.Forms.DataGridView)


        ' Unlike the départ routine, this one has no folio, départ or height filter; only
        ' accessory and protection names are used.
        DataGridView_JDB.Rows.Clear()

        'ON EFFACE TOUS PAR PAR DEFAUT LA TAILLE DES COLONNES EST AJUSTEE AUTOMATIQUEMENT.
        'DONC ON LA REMET A NON AFFICHE POUR OPTIMISER LE TEMPS DE TRAITEMENT DANS LE CODE

        For i1 As Integer = 0 To DataGridView_JDB.Columns.Count - 1
            ' Same sizing trick as the départ routine: off while filling, AllCells after.
            DataGridView_JDB.Columns(i1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Next

        Using My_Class As New Class_BD_Schema

            ' Uses the same ascending block list as the départ routine.
            Dim My_DataGridView_Liste_Element As DataGridView = Création_datagridview_liste_bloc(db, ListSortDirection.Ascending)
            Dim i_numero_Folio As Integer = 1 'Initialisation à '1', doit coincider avec 'Syn_Folio' 
            Dim i_row_departs As Integer

            For R As Integer = 0 To My_DataGridView_Liste_Element.RowCount - 1

                'ON TRAITE LES BLOCS FOLIOS SEULEMENT ET LES DEPARTS SEULEMENT ET PUIS C'EST TOUT

                Dim Str_nom_bloc As String = My_DataGridView_Liste_Element.Item("Column_Nom", R).Value
                ' The Y value is read but plays no part in choosing a block here.
                Dim e_Pos_y As Integer = My_DataGridView_Liste_Element.Item("Column_Y", R).Value

                ' PROTECTION 

                If Str_nom_bloc.Contains("DRANERO_ACCESSOIRE") = True Then
                    'PROTECTION
                    'ON VERIFIE SI CE BLOC SE SITUE DANS LE DEPART 
                    'ON TEST TOUS LES DEPARTS 

                    'ACCESOIRE DE PROTECTION
                    Insere_dans_datagridview_departs_BLOC_ACCESSOIRE_PROTECTION(db,
                                                                                DataGridView_JDB, My_DataGridView_Liste_Element, R)
                    ' No row is added for an accessory, so the helper works on the grid as it
                    ' stands.
                    Continue For
                End If
                ' PROTECTION 

                If Str_nom_bloc.Contains("DRANERO_PROTECTION") = True Then
                    'PROTECTION
                    'ON VERIFIE SI CE BLOC SE SITUE DANS LE DEPART 
                    'ON TEST TOUS LES DEPARTS 
                    i_row_departs = DataGridView_JDB.Rows.Add()
                    ' The row added just before this call is the grid's last row, so the helper's
                    ' default target is that new row.
                    Insere_dans_datagridview_departs_BLOC_PROTECTION(db, DataGridView_JDB,
                                                                         My_DataGridView_Liste_Element, R)
                    Continue For
                End If


            Next

        End Using

        For i As Integer = 0 To DataGridView_JDB.Columns.Count - 1
            DataGridView_JDB.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
    End Sub

    ''' <summary>
    ''' Turns an ACI colour index, given as text, into a French colour name. Indices outside the
    ''' listed ones return an empty string; for example, "5" gives "Bleu" and "7" gives "". The
    ''' tests are independent, and at most one of them can match.
    ''' </summary>
    Private Function Color_Index_EN_TEXTE(Str_couleur_index As String) As String

        Dim Str_retour As String = ""

        If Str_couleur_index = "256" Then Str_retour = "DuCalque"
        If Str_couleur_index = "1" Then Str_retour = "Rouge"
        If Str_couleur_index = "5" Then Str_retour = "Bleu"
        If Str_couleur_index = "3" Then Str_retour = "Vert"
        If Str_couleur_index = "4" Then Str_retour = "Cyan"
        If Str_couleur_index = "6" Then Str_retour = "Magenta"
        If Str_couleur_index = "2" Then Str_retour = "Jaune"
        If Str_couleur_index = "34" Then Str_retour = "Marron"
        If Str_couleur_index = "146" Then Str_retour = "Bleu foncé"
        If Str_couleur_index = "55" Then Str_retour = "Vert/Marron"
        If Str_couleur_index = "30" Then Str_retour = "Orange"

        Return Str_retour
    End Function

    ''' <summary>
    ''' Copies one protection block's handle and visibility into a row of the grid, then reads its
    ''' attributes into the same row. The row is the grid's last one unless Int_row_optionnal is
    ''' given; i is the row of the source list.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_PROTECTION(ByVal db As Database, ByRef DataGridView_Departs As Windows.Forms.DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, Optional Int_row_optionnal As Integer = -1)

        Using My_Class_BD_Schema As New Class_BD_Schema

            ' The default target is the last row; with an empty grid the method exits before any
            ' write.
            Dim R As Integer = DataGridView_Departs.RowCount - 1

            If R < 0 Then Exit Sub
            ' Any value other than -1 replaces the default row. It is used without a range check,
            ' so an index outside the grid throws.
            If Not Int_row_optionnal = -1 Then R = Int_row_optionnal

            DataGridView_Departs.Item("HANDLE_PROTECTION", R).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            DataGridView_Departs.Item("PROTECTION", R).Value = My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value

            ' In unifilaire mode the protection type is left alone, because the conductor helper
            ' writes it from the conductor's visibility.
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                ' The type is not overwritten once set. Under Option Compare Text an empty string
                ' also equals Nothing here, so an empty cell gets filled too.
                If DataGridView_Departs.Item("TYPE_PROTECTION", R).Value = Nothing Then
                    DataGridView_Departs.Item("TYPE_PROTECTION", R).Value = My_Class_BD_Schema.Str_Retourne_type_protection(My_DataGridView_Liste_Element.Item("Column_Nom", i).Value)
                End If
            End If

            'LECTURE DES INFORMATIONS DONT LES JDB

            Bloc_PROTECTION_Read_Attribut(db, DataGridView_Departs, R, DataGridView_Departs.Item("HANDLE_PROTECTION", R).Value)

        End Using

    End Sub

    ''' <summary>
    ''' Writes a conductor block's handle into the target row and puts its visibility into
    ''' TYPE_PROTECTION unconditionally. The row is chosen as in the protection helper.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_CONDUCTEUR(ByVal db As Database, ByRef DataGridView_Departs As Windows.Forms.DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, Optional Int_row_optionnal As Integer = -1)

        Using My_Class_BD_Schema As New Class_BD_Schema

            Dim R As Integer = DataGridView_Departs.RowCount - 1

            If R < 0 Then Exit Sub
            If Not Int_row_optionnal = -1 Then R = Int_row_optionnal

            DataGridView_Departs.Item("HANDLE_CONDUCTEUR", R).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            ' This is the only place in this file where the conductor's visibility becomes the
            ' protection type.
            DataGridView_Departs.Item("TYPE_PROTECTION", R).Value = My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value

        End Using

    End Sub

    ''' <summary>
    ''' Links a JDB block to a row: if the block's visibility is one of the choices of the row's
    ''' Column_Type_JDB combo cell, its handle, visibility and, outside unifilaire mode, protection
    ''' type are written. The attribute and colour reads then follow for the row's HANDLE_JDB.
    ''' </summary>
    Private Sub Insere_dans_datagridview_departs_BLOC_JDB(ByVal db As Database, ByRef DataGridView_Departs As Windows.Forms.DataGridView, ByRef My_DataGridView_Liste_Element As DataGridView, ByVal i As Integer, Optional Int_row_optionnal As Integer = -1)

        Using My_Class_BD_Schema As New Class_BD_Schema

            ' Same row choice as the other helpers: the last row by default, nothing done on an
            ' empty grid.
            Dim R As Integer = DataGridView_Departs.RowCount - 1

            If R < 0 Then Exit Sub
            If Not Int_row_optionnal = -1 Then R = Int_row_optionnal

            'Verifier si la visibilité Existe dans le datagridview 
            Dim Columns_comobox As New DataGridViewComboBoxCell
            ' The grid's own cell replaces the new one created above. If Column_Type_JDB is not a
            ' combo column, the assignment fails with an invalid cast.
            Columns_comobox = DataGridView_Departs.Item("Column_Type_JDB", R)

            ' The value is checked against the cell's existing choices, so an unknown visibility
            ' leaves HANDLE_JDB and Column_Type_JDB as they were.
            If Verifier_si_la_valeur_est_dans_le_comobox(My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value, Columns_comobox) Then

                DataGridView_Departs.Item("HANDLE_JDB", R).Value = My_DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
                DataGridView_Departs.Item("Column_Type_JDB", R).Value = My_DataGridView_Liste_Element.Item("Column_VISIBLITE", i).Value

                If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then
                    ' Here the protection type is overwritten even when it is already set, unlike
                    ' the protection helper.
                    DataGridView_Departs.Item("TYPE_PROTECTION", R).Value = My_Class_BD_Schema.Str_Retourne_type_protection(My_DataGridView_Liste_Element.Item("Column_Nom", i).Value)
                End If

            End If

            ' ZONE JDB 

            Bloc_JDB_Read_Attribut(db, DataGridView_Departs, R, DataGridView_Departs.Item("HANDLE_JDB", R).Value)

            ' Reads the colour for whatever HANDLE_JDB holds, even when the visibility check above
            ' rejected this block.
            DataGridView_Departs.Item("Column_Couleur", R).Value = Bloc_JDB_Read_couleur(db, DataGridView_Departs.Item("HANDLE_JDB", R).Value)

        End Using

    End Sub

End Class
