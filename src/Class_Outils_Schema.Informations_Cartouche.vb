' Reads and writes attribute text of block references in a drawing's model space, using a
' DataGridView as the table that pairs a block-name fragment (Column_Name), an attribute tag
' (Column_Attribut), a value (Column_Description) and a label (Column_Liste).
' Teigha_Importation_info and Teigha_Mise_a_jour_info scan model space under one transaction and
' keep block references at or right of Form_Schema_Elec.Double_debut_schema. Each block whose
' resolved name contains a row's name is handed to a helper that copies values between the grid
' and its attributes. The public entry points build the grid first, from an INI/XML preset plus
' added rows, then import or update, then read results back by label.
' Mise_a_jour_informations_ARMOIRE writes a fixed set of tags directly, without a grid, and Option
' Compare Text makes every = string test in the file case-insensitive.
Option Compare Text

Imports Microsoft.Win32

Imports Unikey

Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.BoundaryRepresentation

Partial Public Class Class_Outils_Schema
    Implements IDisposable

    ''' <summary>
    ''' Permet de mettre à jour les informations sur les blocs Armoire
    ''' </summary>
    ''' <param name="Str_IK1"></param>
    ''' <param name="Str_IK23"></param>
    ''' <param name="Str_Regime_de_neutre"></param>
    ''' <param name="Str_Description_armoire_1"></param>
    ''' <param name="Str_Description_armoire_2"></param>
    ''' <param name="Str_Description_armoire_3"></param>
    ''' <remarks></remarks>
    Public Sub Mise_a_jour_informations_ARMOIRE(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_IK1 As String, ByVal Str_IK23 As String, ByVal Str_Regime_de_neutre As String, ByVal Str_Description_armoire_1 As String, ByVal Str_Description_armoire_2 As String, ByVal Str_Description_armoire_3 As String, _
                                                 ByVal TextBox_origine As String, ByVal TextBox_reseau As String, ByVal TextBox_nom_coffret As String, ByVal TextBox_Arrivée_description As String, ByVal TextBox_Arrivée_type_cable As String, ByVal TextBox_Arrivée_cable As String, ByVal TextBox_Arrivée_longueur As String, ByVal TextBox_Arrivée_puissance As String, ByVal TextBox_Arrivée_commentaire As String)

        ' One transaction covers the whole scan, so all attribute edits on the matching blocks are
        ' committed together at the end.
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
            ' The block table is opened through the transaction started above, which is the top
            ' transaction that GetObject on an ObjectId uses.
            Using bt = DirectCast(db.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTable)
                Using btr As Teigha.DatabaseServices.BlockTableRecord = DirectCast(tr.GetObject(bt.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)
                    ' Each ObjectId in model space is visited once, in the order the enumerator
                    ' yields them, so every qualifying block receives the same values.
                    Using btrEnum As Teigha.DatabaseServices.BlockTableRecordEnumerator = btr.GetEnumerator
                        While btrEnum.MoveNext

                            ' A failure on one entity is swallowed and the loop moves on to the
                            ' next one; edits already made to earlier blocks are still committed
                            ' below.
                            Try
                                Dim id As Teigha.DatabaseServices.ObjectId = btrEnum.Current
                                ' Arguments are False for openErased and True for
                                ' forceOpenOnLockedLayer, so erased entities are not opened and
                                ' entities on locked layers can still be opened for write.
                                Using ent As Teigha.DatabaseServices.DBObject = tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                                    Dim Str_Type_Objet_Teigha As String = ""
                                    Try
                                        ' If reading the type name throws, the name stays empty
                                        ' and the entity is skipped by the test below.
                                        Str_Type_Objet_Teigha = ent.GetType.Name
                                    Catch
                                    End Try
                                    ' Matching is on the exact runtime type name, so a subclass of
                                    ' BlockReference with a different type name is skipped, unlike
                                    ' a TypeOf test would do.
                                    If Str_Type_Objet_Teigha = "BlockReference" Then
                                        Using BLkRef As Teigha.DatabaseServices.BlockReference = DirectCast(ent, Teigha.DatabaseServices.BlockReference)

                                            ' Only blocks whose insertion point X is at least the
                                            ' form's shared Double_debut_schema value are
                                            ' processed; a block at X = 10 with a threshold of 20
                                            ' is ignored.
                                            If BLkRef.Position.X >= Form_Schema_Elec.Double_debut_schema Then

                                                Dim Str_Name_Bloc_Dynamique As String = ""
                                                Using [myclass] = New Class_DRANERO_Teigha
                                                    ' Matching uses the name returned by
                                                    ' Str_True_Name_Bloc_Dynamique, not BLkRef.Name, and
                                                    ' it runs inside the open transaction.
                                                    Str_Name_Bloc_Dynamique = [myclass].Str_True_Name_Bloc_Dynamique(db, tr, BLkRef)
                                                End Using

                                                ' The flag stays False for any other name, so such
                                                ' blocks are left untouched.
                                                Dim boolean_bloc_ARMOIRE_Ok As Boolean = False

                                                ' Two block names qualify, FDP_PDG and
                                                ' DRANERO_INFO_ARMOIRE. Under Option Compare Text
                                                ' the comparison ignores case.
                                                If Str_Name_Bloc_Dynamique = "FDP_PDG" Then
                                                    boolean_bloc_ARMOIRE_Ok = True
                                                Else
                                                    If Str_Name_Bloc_Dynamique = "DRANERO_INFO_ARMOIRE" Then
                                                        boolean_bloc_ARMOIRE_Ok = True
                                                    End If
                                                End If
                                                If boolean_bloc_ARMOIRE_Ok = True Then

                                                    ' The same entity is opened again by id, through the
                                                    ' top transaction, to reach its attribute collection
                                                    ' for write.
                                                    Using blkRef_Armoire As Teigha.DatabaseServices.BlockReference = DirectCast(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True), Teigha.DatabaseServices.BlockReference)
                                                        Dim myclassinire As New Class_Fichier_Ini

                                                        ' A block without attributes has a count of 0, so
                                                        ' this loop does not run and nothing is written.
                                                        For cpt_attribut As Integer = 0 To blkRef_Armoire.AttributeCollection.Count - 1
                                                            Using AttRef As Teigha.DatabaseServices.AttributeReference = DirectCast(blkRef_Armoire.AttributeCollection(cpt_attribut).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True), Teigha.DatabaseServices.AttributeReference)

                                                                ' Each attribute receives at most one value, picked
                                                                ' by its tag; attributes whose tags are not in this
                                                                ' chain keep their current text.
                                                                If AttRef.Tag = "IK1" Then
                                                                    ' AttributeReference derives from DBText, so the
                                                                    ' cast only exposes TextString, which holds the
                                                                    ' attribute's displayed value.
                                                                    DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = Str_IK1
                                                                Else
                                                                    If AttRef.Tag = "IK2" Then
                                                                        ' The IK2 tag receives the Str_IK23 parameter.
                                                                        DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = Str_IK23
                                                                    Else
                                                                        If AttRef.Tag = "REGIME" Then
                                                                            DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = Str_Regime_de_neutre
                                                                        Else
                                                                            If AttRef.Tag = "DESCRIPTION_ARMOIRE_1" Then
                                                                                DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = Str_Description_armoire_1
                                                                            Else
                                                                                If AttRef.Tag = "DESCRIPTION_ARMOIRE_2" Then
                                                                                    DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = Str_Description_armoire_2
                                                                                Else
                                                                                    If AttRef.Tag = "DESCRIPTION_ARMOIRE_3" Then
                                                                                        DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = Str_Description_armoire_3
                                                                                    Else
                                                                                        ' Under Option Compare Text the lower-case "reseau"
                                                                                        ' also matches a tag stored as RESEAU.
                                                                                        If AttRef.Tag = "reseau" Then
                                                                                            DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_reseau
                                                                                        Else
                                                                                            If AttRef.Tag = "ORIGINE" Then
                                                                                                DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_origine
                                                                                            Else
                                                                                                If AttRef.Tag = "NOM_COFFRET" Then
                                                                                                    DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_nom_coffret
                                                                                                Else
                                                                                                    If AttRef.Tag = "DESCRIPTION" Then
                                                                                                        DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_Arrivée_description
                                                                                                    Else
                                                                                                        If AttRef.Tag = "TYPE_CABLE" Then
                                                                                                            DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_Arrivée_type_cable
                                                                                                        Else
                                                                                                            If AttRef.Tag = "CABLE" Then
                                                                                                                DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_Arrivée_cable
                                                                                                            Else
                                                                                                                If AttRef.Tag = "LONGUEUR" Then
                                                                                                                    DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_Arrivée_longueur
                                                                                                                Else
                                                                                                                    If AttRef.Tag = "PUISSANCE" Then
                                                                                                                        DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_Arrivée_puissance
                                                                                                                    Else
                                                                                                                        If AttRef.Tag = "COMMENTAIRE" Then
                                                                                                                            DirectCast(AttRef, Teigha.DatabaseServices.DBText).TextString = TextBox_Arrivée_commentaire
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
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
                                                    End Using
                                                End If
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
            ' The commit runs once after the scan, so every block's edits are kept even when some
            ' entities threw and were skipped.
            tr.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Permet de mettre à jour les attributs des blocs listés dans le datagridview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Teigha_Mise_a_jour_info(ByRef database As Teigha.DatabaseServices.Database, ByRef DataGridView_Liste_variable As DataGridView, Optional ByVal Str_Handle_bloc As String = "")
        ' The scan logic repeats the one in Mise_a_jour_informations_ARMOIRE, but the values to
        ' write come from the grid rather than from parameters.
        Using AcTrans As Teigha.DatabaseServices.Transaction = database.TransactionManager.StartTransaction
            Using bloctable As Teigha.DatabaseServices.BlockTable = AcTrans.GetObject(database.BlockTableId, Teigha.DatabaseServices.OpenMode.ForWrite)
                Using BlockRecord As Teigha.DatabaseServices.BlockTableRecord = AcTrans.GetObject(bloctable.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite)
                    Using BlockRecordEnum As Teigha.DatabaseServices.BlockTableRecordEnumerator = BlockRecord.GetEnumerator
                        While BlockRecordEnum.MoveNext
                            Try
                                Dim id As Teigha.DatabaseServices.ObjectId = BlockRecordEnum.Current
                                ' The entity is opened for write with forceOpenOnLockedLayer set,
                                ' so blocks on locked layers are updated as well.
                                Using ent As Teigha.DatabaseServices.DBObject = AcTrans.GetObject(id, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)

                                    Dim Str_Type_Objet_Teigha As String = ""
                                    Try
                                        Str_Type_Objet_Teigha = ent.GetType.Name
                                    Catch
                                    End Try

                                    ' Only objects whose runtime type name is exactly
                                    ' BlockReference go on to name matching.
                                    If Str_Type_Objet_Teigha = "BlockReference" Then
                                        Using BLkRef As Teigha.DatabaseServices.BlockReference = DirectCast(ent, Teigha.DatabaseServices.BlockReference)
                                            ' Blocks with an insertion X below
                                            ' Form_Schema_Elec.Double_debut_schema are skipped.
                                            If BLkRef.Position.X >= Form_Schema_Elec.Double_debut_schema Then

                                                Dim Str_Name_Bloc_Dynamique As String = ""
                                                Using [myclass] = New Class_DRANERO_Teigha
                                                    Str_Name_Bloc_Dynamique = [myclass].Str_True_Name_Bloc_Dynamique(database, AcTrans, BLkRef)
                                                End Using

                                                ' Rows are tried in order, and the first row whose
                                                ' Column_Name occurs in the block's name triggers
                                                ' the update for that block.
                                                For i As Integer = 0 To DataGridView_Liste_variable.RowCount - 1
                                                    Dim Str_Name As String = DataGridView_Liste_variable.Item("Column_Name", i).Value
                                                    ' InStr with vbTextCompare returns the 1-based
                                                    ' position of Str_Name inside the block name,
                                                    ' ignoring case, or 0 when absent. For example,
                                                    ' "FDP_FOLIO" found in "FDP_FOLIO_A4" gives 1, and
                                                    ' an empty or Nothing name gives 1, so such a row
                                                    ' matches every block.
                                                    Dim p = InStr(Str_Name_Bloc_Dynamique, Str_Name, vbTextCompare)

                                                    If p > 0 Then
                                                        ' An empty handle means every matching block is
                                                        ' updated; otherwise only the entity whose handle
                                                        ' string equals Str_Handle_bloc is updated.
                                                        If Str_Handle_bloc <> "" Then
                                                            If Str_Handle_bloc = ent.Handle.ToString Then
                                                                ' The helper itself scans all grid rows for each
                                                                ' attribute, so one call per block is enough, and
                                                                ' Exit For stops the same block from being written
                                                                ' twice.
                                                                Modification_attribut_en_fonction_datagridview_liste_variable(id, DataGridView_Liste_variable, Str_Name_Bloc_Dynamique)
                                                                Exit For
                                                            End If
                                                        Else
                                                            Modification_attribut_en_fonction_datagridview_liste_variable(id, DataGridView_Liste_variable, Str_Name_Bloc_Dynamique)
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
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
            ' All updated blocks are committed together once the scan ends.
            AcTrans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Mirrors Teigha_Mise_a_jour_info, but copies attribute text into the grid's
    ''' Column_Description cells instead of writing attributes.
    ''' </summary>
    Private Sub Teigha_Importation_info(ByVal database As Teigha.DatabaseServices.Database, ByRef DataGridView_Liste_variable As DataGridView, Optional ByVal Str_handle_bloc As String = "")
        Using AcTrans As Teigha.DatabaseServices.Transaction = database.TransactionManager.StartTransaction
            ' The table, model space and entities are opened for read only, because the attributes
            ' are read and not changed here.
            Using bloctable As Teigha.DatabaseServices.BlockTable = AcTrans.GetObject(database.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)
                Using BlockRecord As Teigha.DatabaseServices.BlockTableRecord = AcTrans.GetObject(bloctable.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForRead)
                    Using BlockRecordEnum As Teigha.DatabaseServices.BlockTableRecordEnumerator = BlockRecord.GetEnumerator
                        While BlockRecordEnum.MoveNext
                            Try
                                Dim id As Teigha.DatabaseServices.ObjectId = BlockRecordEnum.Current
                                Using ent As Teigha.DatabaseServices.DBObject = AcTrans.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False, True)
                                    Dim Str_Type_Objet_Teigha As String = ""
                                    Try
                                        Str_Type_Objet_Teigha = ent.GetType.Name
                                    Catch
                                    End Try
                                    If Str_Type_Objet_Teigha = "BlockReference" Then
                                        Using BLkRef As Teigha.DatabaseServices.BlockReference = DirectCast(ent, Teigha.DatabaseServices.BlockReference)
                                            If BLkRef.Position.X >= Form_Schema_Elec.Double_debut_schema Then

                                                Dim Str_Name_Bloc_Dynamique As String = ""
                                                Using [myclass] = New Class_DRANERO_Teigha
                                                    Str_Name_Bloc_Dynamique = [myclass].Str_True_Name_Bloc_Dynamique(database, AcTrans, BLkRef)
                                                End Using

                                                ' Same row test as the update: the first row whose
                                                ' Column_Name is found, case-insensitively, in the
                                                ' block's resolved name selects the block.
                                                For i As Integer = 0 To DataGridView_Liste_variable.RowCount - 1
                                                    Dim Str_Name As String = DataGridView_Liste_variable.Item("Column_Name", i).Value
                                                    Dim p = InStr(Str_Name_Bloc_Dynamique, Str_Name, vbTextCompare)

                                                    If p > 0 Then
                                                        ' With no handle every matching block is read, and a
                                                        ' later block overwrites the Column_Description
                                                        ' cells filled by an earlier one, so the last block
                                                        ' in enumeration order wins.
                                                        If Str_handle_bloc = "" Then
                                                            Importation_attribut_en_fonction_datagridview_liste_variable(id, DataGridView_Liste_variable, Str_Name_Bloc_Dynamique)
                                                            Exit For
                                                        Else
                                                            ' Handle.ToString is compared with the caller's
                                                            ' handle string, so only that single entity is read.
                                                            If Str_handle_bloc = ent.Handle.ToString Then
                                                                Importation_attribut_en_fonction_datagridview_liste_variable(id, DataGridView_Liste_variable, Str_Name_Bloc_Dynamique)
                                                                Exit For
                                                            End If
                                                        End If
                                                    End If
                                                Next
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
            ' The commit ends the transaction even though only reads were made.
            AcTrans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' For each attribute of the block, the first grid row whose tag equals the attribute tag and
    ''' whose name occurs in the block name gets that attribute's text in Column_Description.
    ''' </summary>
    Private Sub Importation_attribut_en_fonction_datagridview_liste_variable(ByRef id As Teigha.DatabaseServices.ObjectId, ByRef DataGridView_Liste_variable As DataGridView, ByVal Str_Name_bloc As String)
        ' The block is reopened by id for write through the caller's top transaction; the
        ' attributes are read here and never changed.
        Using blkRefIn As Teigha.DatabaseServices.BlockReference = DirectCast(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True), Teigha.DatabaseServices.BlockReference)
            Dim myclassinire As New Class_Fichier_Ini
            For cpt_i_att As Integer = 0 To blkRefIn.AttributeCollection.Count - 1
                Using attRefIN As Teigha.DatabaseServices.AttributeReference = DirectCast(blkRefIn.AttributeCollection(cpt_i_att).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True), Teigha.DatabaseServices.AttributeReference)
                    For i As Integer = 0 To DataGridView_Liste_variable.RowCount - 1
                        Dim Str_Name_INI As String = DataGridView_Liste_variable.Item("Column_Name", i).Value
                        Dim Str_Attribut_INI As String = DataGridView_Liste_variable.Item("Column_Attribut", i).Value

                        ' p is non-zero when the row's Column_Name occurs, ignoring case, in the
                        ' block's resolved name.
                        Dim p = InStr(Str_Name_bloc, Str_Name_INI, vbTextCompare)

                        ' And does not short-circuit, so both the tag test and p are always
                        ' evaluated; the tag comparison ignores case under Option Compare Text.
                        If attRefIN.Tag = Str_Attribut_INI And p > 0 Then
                            Dim st = DirectCast(attRefIN, Teigha.DatabaseServices.DBText).TextString
                            If st = vbNullString Then
                                st = ""
                            End If
                            ' The cell receives TextString directly, not the st variable computed
                            ' above.
                            DataGridView_Liste_variable.Item("Column_Description", i).Value = DirectCast(attRefIN, Teigha.DatabaseServices.DBText).TextString
                            ' Exit For stops after the first matching row, so if two rows share
                            ' the same tag and block name, the later row is never filled by this
                            ' attribute.
                            Exit For
                        End If
                    Next
                End Using
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Write counterpart of the import helper: for each attribute of the block, the first row
    ''' matching on tag and on block-name fragment supplies the new text from Column_Description.
    ''' </summary>
    Private Sub Modification_attribut_en_fonction_datagridview_liste_variable(ByRef id As Teigha.DatabaseServices.ObjectId, ByVal DataGridView_Liste_variable As DataGridView, ByVal Str_Name_bloc As String)
        Using blkRefIn As Teigha.DatabaseServices.BlockReference = DirectCast(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True), Teigha.DatabaseServices.BlockReference)
            Dim myclassinire As New Class_Fichier_Ini
            For cpt_i_att As Integer = 0 To blkRefIn.AttributeCollection.Count - 1
                Using attRefIN As Teigha.DatabaseServices.AttributeReference = DirectCast(blkRefIn.AttributeCollection(cpt_i_att).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True), Teigha.DatabaseServices.AttributeReference)

                    For i As Integer = 0 To DataGridView_Liste_variable.RowCount - 1
                        Dim Str_Name_INI As String = DataGridView_Liste_variable.Item("Column_Name", i).Value
                        Dim Str_Attribut_INI As String = DataGridView_Liste_variable.Item("Column_Attribut", i).Value

                        Dim p = InStr(Str_Name_bloc, Str_Name_INI, vbTextCompare)

                        ' A row matches only when its tag equals the attribute tag, ignoring case,
                        ' and its Column_Name occurs in the block name.
                        If attRefIN.Tag = Str_Attribut_INI And p > 0 Then
                            Dim st = DirectCast(attRefIN, Teigha.DatabaseServices.DBText).TextString
                            If st = vbNullString Then
                                st = ""
                            End If
                            ' The cell value is assigned as an Object to TextString, so it is
                            ' converted to a string when the assignment runs.
                            DirectCast(attRefIN, Teigha.DatabaseServices.DBText).TextString = DataGridView_Liste_variable.Item("Column_Description", i).Value
                            ' Only the first matching row is applied to each attribute, so
                            ' duplicate rows further down have no effect.
                            Exit For
                        End If
                    Next
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Permet d'éditer la liste des varaible sléctionner
    ''' </summary>
    ''' <param name="MyDatagridview"></param>
    ''' <remarks></remarks>
    Private Sub Ajouter_datagridview_varible_Cartouche(ByRef MyDatagridview As DataGridView, ByVal Str_nom_bloc As String, ByVal Str_nom_attribut As String, ByVal Str_correspondance As String)
        ' Rows.Add returns the new row's index, which is then used to fill three cells;
        ' Column_Description stays empty until an import or the caller fills it.
        Dim i As Integer = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", i).Value = Str_nom_attribut
        MyDatagridview.Item("Column_Name", i).Value = Str_nom_bloc
        MyDatagridview.Item("Column_Liste", i).Value = Str_correspondance
    End Sub

    Private Sub Ajouter_datagridview_varible_Indice_de_revision(ByRef MyDatagridview As DataGridView, ByVal Str_nom_bloc As String, ByVal Str_nom_attribut As String, ByVal Str_correspondance As String)
        ' Same row layout as Ajouter_datagridview_varible_Cartouche: the tag, the block-name
        ' fragment and the label that callers later use to find the row.
        Dim i As Integer = MyDatagridview.Rows.Add()
        MyDatagridview.Item("Column_Attribut", i).Value = Str_nom_attribut
        MyDatagridview.Item("Column_Name", i).Value = Str_nom_bloc
        MyDatagridview.Item("Column_Liste", i).Value = Str_correspondance
    End Sub

    ''' <summary>
    ''' Permet d'importer les infromations de la societe 
    ''' </summary>
    ''' <param name="Str_nom_societe"></param>
    ''' <remarks></remarks>
    Public Sub Importations_informations_societe(ByVal db As Database, ByRef Str_nom_societe As String, ByRef Str_rue_societe As String, ByRef Str_ville_societe As String, ByRef Str_contact_societe As String)
        ' The form is created only to borrow its DataGridView_Cartouche as a working table and is
        ' disposed at End Using.
        Using myform As New Form_Parametre_Schema
            Dim myclassini As New Class_Fichier_Ini

            ' The preset rows are loaded first, and the DRANERO société rows are appended after
            ' them, so both sets are matched during the import.
            myclassini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-CARTOUCHE", myform.DataGridView_Cartouche)
            Ajouter_datagridview_varible_bloc_DRANERO_Societe(myform.DataGridView_Cartouche)
            ' An empty handle means every qualifying block in model space is read into the grid.
            Teigha_Importation_info(db, myform.DataGridView_Cartouche, "")

            Dim myclassoutils As New Class_Outils
            ' Runs after the import, when Column_Description holds the read values, and passes
            ' that column to Delete_row_vide.
            myclassoutils.Delete_row_vide(myform.DataGridView_Cartouche, "Column_Description")

            ' The ByRef output strings are handed on with the filled grid, so the caller's
            ' variables are set through this call.
            Importation_Valeur_SOCIETE_dans_datagridview_cartouche(myform.DataGridView_Cartouche, Str_nom_societe, Str_rue_societe, Str_ville_societe, Str_contact_societe)
        End Using

    End Sub
    ''' <summary>
    ''' Permet d'inserer les informations de l'affaire dans un objet liste   
    ''' </summary>
    ''' <param name="Str_numero_affaire"></param>
    ''' <param name="Str_nom_client"></param>
    ''' <param name="Str_service_client"></param>
    ''' <param name="Str_titre_affaire"></param>
    ''' <param name="Str_ss_titre_affaire"></param>
    ''' <param name="Str_titre_plan"></param>
    ''' <param name="Str_ss_titre_plan"></param>
    ''' <param name="Str_numero_plan"></param>
    ''' <remarks></remarks>
    Public Sub Importations_informations_affaire(ByVal db As Database, ByRef Str_numero_affaire As String, ByRef Str_nom_client As String, ByRef Str_service_client As String, ByRef Str_titre_affaire As String, ByRef Str_ss_titre_affaire As String, ByRef Str_titre_plan As String, ByRef Str_ss_titre_plan As String, ByRef Str_numero_plan As String)
        ' Same sequence as Importations_informations_societe: load the preset, add rows, import
        ' from all blocks, clean up, then extract values.
        Using myform As New Form_Parametre_Schema
            Dim myclassini As New Class_Fichier_Ini

            myclassini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-CARTOUCHE", myform.DataGridView_Cartouche)
            ' Both the cartouche rows and the ICC rows are appended before the single import scan,
            ' so one pass over model space fills both.
            Ajouter_datagridview_varible_bloc_DRANERO_CARTOUCHE(myform.DataGridView_Cartouche)
            Ajouter_datagridview_varible_bloc_DRANERO_ICC(myform.DataGridView_Cartouche)
            Teigha_Importation_info(db, myform.DataGridView_Cartouche, "")

            Dim myclassoutils As New Class_Outils
            ' Delete_row_vide is given Column_Description, so it works on the values filled in by
            ' the import above.
            myclassoutils.Delete_row_vide(myform.DataGridView_Cartouche, "Column_Description")

            ' The eight ByRef strings are passed with the filled grid, so the caller's variables
            ' are set through this call.
            Importation_Valeur_AFFAIRE_dans_datagridview_cartouche(myform.DataGridView_Cartouche, Str_numero_affaire, Str_nom_client, Str_service_client, Str_titre_affaire, Str_ss_titre_affaire, Str_titre_plan, Str_ss_titre_plan, Str_numero_plan)
        End Using
    End Sub
    ''' <summary>
    ''' Permet d'importer les infromations du nom et numero du folio    
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Str_informations_nom_folio(ByVal db As Database, ByVal Str_Handle_folio As String, ByRef Str_nom_du_folio As String, ByRef Str_numero_du_folio As String)
        '*** Va servir de stockage avant export ou traitement
        Dim DataGridView_Folio_Info As New DataGridView
        '*** Empéche l'insertion sur le Datagridview
        DataGridView_Folio_Info.AllowUserToAddRows = False
        '*** Variable de stockage
        DataGridView_Folio_Info.Columns.Add("Column_Name", "Column_Name")
        ' Column names must match the ones the import helpers look up by name: Column_Name,
        ' Column_Attribut, Column_Description and Column_Liste.
        DataGridView_Folio_Info.Columns.Add("Column_Attribut", "Column_Attribut")
        DataGridView_Folio_Info.Columns.Add("Column_Description", "Column_Description")
        DataGridView_Folio_Info.Columns.Add("Column_Liste", "Column_Liste")
        '*** Ouverture désfichier preset du shema elec 
        Dim myclassini As New Class_Fichier_Ini
        ' The revision-index preset is loaded into this grid before the two folio rows are
        ' appended.
        myclassini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-INDICE", DataGridView_Folio_Info)
        '*** Impotr les infos du Bloc FDP_FOLIO dans le datagridview
        Ajouter_datagridview_varible_Cartouche(DataGridView_Folio_Info, "FDP_FOLIO", "NOMFOLIO", "Nom du Folio")
        ' Both rows target attributes of FDP_FOLIO blocks and are told apart later only by their
        ' Column_Liste label.
        Ajouter_datagridview_varible_Cartouche(DataGridView_Folio_Info, "FDP_FOLIO", "FOLIO", "Repère - Folios")
        ' With a non-empty handle only that one block is read; with an empty handle, the last
        ' matching block in model space supplies the values.
        Teigha_Importation_info(db, DataGridView_Folio_Info, Str_Handle_folio)

        Dim myclassoutils As New Class_Fichier_Ini
        ' Every row is checked, so if several rows carry the same label, the last one overwrites
        ' the output.
        For i As Integer = 0 To DataGridView_Folio_Info.RowCount - 1
            If DataGridView_Folio_Info.Item("Column_Liste", i).Value = "Nom du Folio" Then
                ' Because the two labelled rows are always added, both outputs are always
                ' assigned; if no block matched, the cell value is Nothing and the output becomes
                ' Nothing.
                Str_nom_du_folio = DataGridView_Folio_Info.Item("Column_Description", i).Value
            Else
                If DataGridView_Folio_Info.Item("Column_Liste", i).Value = "Repère - Folios" Then
                    Str_numero_du_folio = DataGridView_Folio_Info.Item("Column_Description", i).Value
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Permet de mettre à jour les informations sur les blocs cartouche
    ''' </summary>
    ''' <param name="Str_numero_affaire"></param>
    ''' <param name="Str_nom_client"></param>
    ''' <param name="Str_service_client"></param>
    ''' <param name="Str_titre_affaire"></param>
    ''' <param name="Str_ss_titre_affaire"></param>
    ''' <param name="Str_titre_plan"></param>
    ''' <param name="Str_ss_titre_plan"></param>
    ''' <param name="Str_numero_plan"></param>
    ''' <remarks></remarks>
    Public Sub Mise_a_jour_informations_affaire(ByVal db As Teigha.DatabaseServices.Database, ByVal Str_numero_affaire As String, ByVal Str_nom_client As String, ByVal Str_service_client As String, ByVal Str_titre_affaire As String, ByVal Str_ss_titre_affaire As String, ByVal Str_titre_plan As String, ByVal Str_ss_titre_plan As String, ByVal Str_numero_plan As String)
        ' The form serves only as a holder for DataGridView_Cartouche and is disposed when the
        ' update has finished.
        Using myform As New Form_Parametre_Schema
            Dim myclassini As New Class_Fichier_Ini
            myclassini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-CARTOUCHE", myform.DataGridView_Cartouche)
            Ajouter_datagridview_varible_bloc_DRANERO_CARTOUCHE(myform.DataGridView_Cartouche)
            ' The parameter values are passed in before the write, because Teigha_Mise_a_jour_info
            ' copies each row's Column_Description into the matching attributes.
            Ajouter_Valeur_AFFAIRE_dans_datagridview_cartouche(myform.DataGridView_Cartouche, Str_numero_affaire, Str_nom_client, Str_service_client, Str_titre_affaire, Str_ss_titre_affaire, Str_titre_plan, Str_ss_titre_plan, Str_numero_plan)
            ' An empty handle makes every qualifying cartouche block in model space receive the
            ' same values in a single transaction.
            Teigha_Mise_a_jour_info(db, myform.DataGridView_Cartouche, "")
        End Using
    End Sub

End Class
