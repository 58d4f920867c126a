' Moves cabinet and title-block information between a drawing database and the caller, either
' directly through block attributes or through a DataGridView whose rows pair a label in
' Column_Liste with a value in Column_Description. Mise_a_jour_informations_ARMOIRE_NEW writes
' attribute values and READ_informations_ARMOIRE reads the same tags back into ByRef variables.
' Both visit only model-space block references at or right of
' Form_Schema_Elec.Double_debut_schema, and only those whose name from
' Str_True_Name_Bloc_Dynamique matches. The grid methods find rows by label text, so the labels
' added by the Ajouter_datagridview_varible_* methods must equal those tested by the fill and
' import methods. Option Compare Text makes every string equality test here case-insensitive, for
' tags, block names and labels alike.
Option Compare Text


Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.Path

Imports Teigha
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.GraphicsSystem
Imports Teigha.DatabaseServices

Partial Public Class Class_Outils_Schema
    Implements IDisposable




    ''' <summary>
    ''' Writes the same cabinet values into every model-space block reference at or to the right of
    ''' Form_Schema_Elec.Double_debut_schema whose name from Str_True_Name_Bloc_Dynamique is FDP_PDG
    ''' or DRANERO_INFO_ARMOIRE. Attributes whose tag is not listed below are left as they are. A
    ''' block without attributes is visited but stays unchanged.
    ''' </summary>
    Public Sub Mise_a_jour_informations_ARMOIRE_NEW(ByVal db As Database, Str_IK1 As String, Str_IK23 As String, Str_Regime_de_neutre As String,
                                               Str_Description_armoire_1 As String,
                                               Str_Description_armoire_2 As String,
                                               Str_Description_armoire_3 As String,
                                               TextBox_origine As String,
                                               TextBox_reseau As String,
                                               TextBox_nom_coffret As String,
                                               TextBox_Arrivée_description As String,
                                               TextBox_Arrivée_type_cable As String,
                                               TextBox_Arrivée_cable As String,
                                               TextBox_Arrivée_longueur As String,
                                               TextBox_Arrivée_puissance As String,
                                               TextBox_Arrivée_commentaire As String
                                                    )


        ' The whole scan runs in one transaction. Writes made through the attribute references
        ' take effect only when tr.Commit runs at the end. If an exception escapes before that,
        ' disposing the transaction discards every change.
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

            ' Open the Block table for read


            Dim bt As Teigha.DatabaseServices.BlockTable = tr.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)

            ' The Finally releases the block table even when reading model space throws. The
            ' exception still propagates in that case, so Commit is skipped and nothing is saved.
            Try
                ' Only model space is scanned. Block references placed in paper-space layouts or
                ' nested inside other block definitions are never visited.
                Using btr0 As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(bt(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForRead)

                    ' Entities are taken in model-space storage order. Because all of them get the
                    ' same values, order does not change the outcome here.
                    For Each acObjId As Teigha.DatabaseServices.ObjectId In btr0
                        ' The empty Catch confines any failure to the current entity, and the loop
                        ' moves on to the next one. Attributes already written on a block before a
                        ' failure stay written and are committed with the rest.
                        Try
                            ' The last two arguments skip erased objects and still open objects on
                            ' locked layers. Blocks on a locked layer are therefore updated too.
                            Using acEnt As Teigha.DatabaseServices.DBObject = tr.GetObject(acObjId, Teigha.DatabaseServices.OpenMode.ForRead, False, True)

                                Dim str_curve_type As String = ""
                                Try
                                    ' GetType().Name is the exact runtime class name. Types
                                    ' derived from BlockReference, such as Table or MInsertBlock,
                                    ' report their own name and fail the test that follows. The
                                    ' Try keeps the default empty string if the name cannot be
                                    ' read.
                                    str_curve_type = acEnt.GetType().Name
                                Catch
                                End Try
                                ' Only plain block references go past this point. Lines, text and
                                ' all other entities are skipped silently.
                                If str_curve_type = "BlockReference" Then
                                    Using acBlkRef As Teigha.DatabaseServices.BlockReference = acEnt
                                        ' Coordinate(0) is the X of the insertion point, and the
                                        ' bound is inclusive. With Double_debut_schema at 100, a
                                        ' block inserted at X = 100 is processed and one at X =
                                        ' 99.9 is skipped.
                                        If acBlkRef.Position.Coordinate(0) >= Form_Schema_Elec.Double_debut_schema Then
                                            Dim couche_parcourue As String = ""


                                            ' The name compared below is whatever
                                            ' Str_True_Name_Bloc_Dynamique returns for this
                                            ' reference, not necessarily the reference's own Name
                                            ' property. The helper is created and disposed for
                                            ' each qualifying block.
                                            Using Class_Teigha As New DordeZa.Class_DRANERO_Teigha()
                                                couche_parcourue = Class_Teigha.Str_True_Name_Bloc_Dynamique(db, tr, acBlkRef)

                                            End Using

                                            ' Either of the two block names enables writing. Under
                                            ' Option Compare Text, a name returned as "fdp_pdg"
                                            ' also qualifies.
                                            Dim Ecriture_info As Boolean = False
                                            If couche_parcourue = "FDP_PDG" Then
                                                Ecriture_info = True
                                            Else
                                                If couche_parcourue = "DRANERO_INFO_ARMOIRE" Then
                                                    Ecriture_info = True
                                                End If
                                            End If

                                            If Ecriture_info = True Then
                                                ' The same entity is opened again, this time for
                                                ' write, so its attributes can be changed. The last
                                                ' two arguments again skip erased objects and allow
                                                ' locked layers.
                                                Using blkrecGC As Teigha.DatabaseServices.BlockReference = acObjId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)

                                                    'traitement de la table bt
                                                    Dim Class_appel_ini As New Class_Fichier_Ini

                                                    ' A block with no attributes has Count = 0, so the
                                                    ' bound is -1 and the loop body never runs. The
                                                    ' block is left as it was.
                                                    For acAttRef_index = 0 To blkrecGC.AttributeCollection.Count - 1

                                                        ' Each attribute reference is opened for write by
                                                        ' its position in the collection. Its TextString is
                                                        ' replaced only if one of the tests below matches.
                                                        Using acAttRef As Teigha.DatabaseServices.AttributeReference = blkrecGC.AttributeCollection.Item(acAttRef_index).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)


                                                            ' Each attribute receives at most one value, from
                                                            ' the first tag test that matches. The IK2 tag
                                                            ' receives Str_IK23. Two attributes with the same
                                                            ' tag on one block both receive the same string.
                                                            If acAttRef.Tag = "IK1" Then

                                                                acAttRef.TextString = Str_IK1
                                                            Else
                                                                If acAttRef.Tag = "IK2" Then

                                                                    acAttRef.TextString = Str_IK23
                                                                Else
                                                                    If acAttRef.Tag = "REGIME" Then

                                                                        acAttRef.TextString = Str_Regime_de_neutre
                                                                    Else
                                                                        If acAttRef.Tag = "DESCRIPTION_ARMOIRE_1" Then

                                                                            acAttRef.TextString = Str_Description_armoire_1
                                                                        Else
                                                                            If acAttRef.Tag = "DESCRIPTION_ARMOIRE_2" Then

                                                                                acAttRef.TextString = Str_Description_armoire_2
                                                                            Else
                                                                                If acAttRef.Tag = "DESCRIPTION_ARMOIRE_3" Then

                                                                                    acAttRef.TextString = Str_Description_armoire_3
                                                                                Else
                                                                                    ' The lowercase "reseau" still matches a tag stored
                                                                                    ' as RESEAU because of Option Compare Text. This is
                                                                                    ' the same tag that READ_informations_ARMOIRE tests
                                                                                    ' as "RESEAU".
                                                                                    If acAttRef.Tag = "reseau" Then

                                                                                        acAttRef.TextString = TextBox_reseau
                                                                                    Else
                                                                                        If acAttRef.Tag = "ORIGINE" Then

                                                                                            acAttRef.TextString = TextBox_origine
                                                                                        Else
                                                                                            If acAttRef.Tag = "NOM_COFFRET" Then

                                                                                                acAttRef.TextString = TextBox_nom_coffret
                                                                                            Else
                                                                                                ' The test is whole-string equality, so DESCRIPTION
                                                                                                ' never captures the DESCRIPTION_ARMOIRE_1 to _3
                                                                                                ' tags. Those tags are already handled by the
                                                                                                ' earlier branches anyway.
                                                                                                If acAttRef.Tag = "DESCRIPTION" Then

                                                                                                    acAttRef.TextString = TextBox_Arrivée_description
                                                                                                Else
                                                                                                    If acAttRef.Tag = "TYPE_CABLE" Then

                                                                                                        acAttRef.TextString = TextBox_Arrivée_type_cable
                                                                                                    Else
                                                                                                        If acAttRef.Tag = "CABLE" Then

                                                                                                            acAttRef.TextString = TextBox_Arrivée_cable
                                                                                                        Else
                                                                                                            If acAttRef.Tag = "LONGUEUR" Then

                                                                                                                acAttRef.TextString = TextBox_Arrivée_longueur
                                                                                                            Else
                                                                                                                If acAttRef.Tag = "PUISSANCE" Then

                                                                                                                    acAttRef.TextString = TextBox_Arrivée_puissance
                                                                                                                Else
                                                                                                                    If acAttRef.Tag = "COMMENTAIRE" Then

                                                                                                                        acAttRef.TextString = TextBox_Arrivée_commentaire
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
                    Next
                End Using
            Finally
                bt.Dispose()
            End Try

            ' Commit runs even when some entities failed inside the swallowed Catch. The changes
            ' that did succeed are therefore saved, and the ones that failed are simply absent.
            tr.Commit()
        End Using


    End Sub

    ''' <summary>
    ''' Fills the ByRef strings from the attributes of qualifying FDP_PDG blocks, using the same
    ''' position and name filters as the writer. Any output whose tag is not found keeps the value
    ''' the caller passed in. If several FDP_PDG blocks qualify, each later one in model-space order
    ''' overwrites what earlier ones set. The final values therefore come from the last block that
    ''' carries each tag.
    ''' </summary>
    Public Sub READ_informations_ARMOIRE(ByRef db As Database, ByRef Str_IK1 As String,
                                         ByRef Str_IK23 As String,
                                         ByRef Str_Regime_de_neutre As String,
                                         ByRef Str_Description_armoire_1 As String,
                                         ByRef Str_Description_armoire_2 As String,
                                         ByRef Str_Description_armoire_3 As String,
                                         ByRef TextBox_origine As String,
                                         ByRef TextBox_reseau As String,
                                         ByRef TextBox_nom_coffret As String,
                                         ByRef TextBox_Arrivée_description As String,
                                         ByRef TextBox_Arrivée_type_cable As String,
                                         ByRef TextBox_Arrivée_cable As String,
                                         ByRef TextBox_Arrivée_longueur As String,
                                         ByRef TextBox_Arrivée_puissance As String,
                                         ByRef TextBox_Arrivée_commentaire As String
                                        )


        ' The transaction is committed at the end even though nothing is assigned to the drawing.
        ' The attributes opened for write below are left with their text unchanged.
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

            ' Open the Block table for read


            Dim bt As Teigha.DatabaseServices.BlockTable = tr.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)

            ' The Finally disposes the block table on every exit path. An exception from opening
            ' model space still escapes the method and skips the commit.
            Try
                Using btr0 As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(bt(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForRead)

                    ' Visit order matters here. When several qualifying blocks exist, values read
                    ' later replace values read earlier.
                    For Each acObjId As Teigha.DatabaseServices.ObjectId In btr0
                        ' A failure on one entity is swallowed and the scan continues. Outputs
                        ' already assigned from a partly read block keep those values.
                        Try
                            Using acEnt As Teigha.DatabaseServices.DBObject = tr.GetObject(acObjId, Teigha.DatabaseServices.OpenMode.ForRead, False, True)

                                Dim str_curve_type As String = ""
                                Try
                                    ' Only an object whose exact runtime type name is
                                    ' BlockReference qualifies. Derived types such as Table or
                                    ' MInsertBlock are excluded.
                                    str_curve_type = acEnt.GetType().Name
                                Catch
                                End Try
                                If str_curve_type = "BlockReference" Then
                                    Using acBlkRef As Teigha.DatabaseServices.BlockReference = acEnt
                                        ' The same inclusive X threshold as in the writer applies.
                                        ' Blocks to the left of Double_debut_schema are never
                                        ' read.
                                        If acBlkRef.Position.Coordinate(0) >= Form_Schema_Elec.Double_debut_schema Then
                                            Dim couche_parcourue As String = ""


                                            Using Class_Teigha As New DordeZa.Class_DRANERO_Teigha()
                                                couche_parcourue = Class_Teigha.Str_True_Name_Bloc_Dynamique(db, tr, acBlkRef)


                                            End Using

                                            ' Only FDP_PDG blocks are read here, while the writer
                                            ' also updates DRANERO_INFO_ARMOIRE blocks. A drawing
                                            ' holding only a DRANERO_INFO_ARMOIRE block leaves
                                            ' every output at the value the caller passed in.
                                            If couche_parcourue = "FDP_PDG" Then

                                                ' The block is opened for write although only
                                                ' TextString is read. Opening it for read would give
                                                ' the same values.
                                                Using blkrecGC As Teigha.DatabaseServices.BlockReference = acObjId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)

                                                    'traitement de la table bt
                                                    Dim Class_appel_ini As New Class_Fichier_Ini

                                                    ' A block with zero attributes makes the range 0 to
                                                    ' -1 and assigns nothing.
                                                    For acAttRef_index = 0 To blkrecGC.AttributeCollection.Count - 1

                                                        Using acAttRef As Teigha.DatabaseServices.AttributeReference = blkrecGC.AttributeCollection.Item(acAttRef_index).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, False, True)


                                                            ' The first matching tag decides which output
                                                            ' receives the text. The IK2 tag fills Str_IK23,
                                                            ' mirroring the writer.
                                                            If acAttRef.Tag = "IK1" Then

                                                                Str_IK1 = acAttRef.TextString
                                                            Else
                                                                If acAttRef.Tag = "IK2" Then

                                                                    Str_IK23 = acAttRef.TextString
                                                                Else
                                                                    If acAttRef.Tag = "REGIME" Then

                                                                        Str_Regime_de_neutre = acAttRef.TextString
                                                                    Else
                                                                        If acAttRef.Tag = "DESCRIPTION_ARMOIRE_1" Then

                                                                            Str_Description_armoire_1 = acAttRef.TextString
                                                                        Else
                                                                            If acAttRef.Tag = "DESCRIPTION_ARMOIRE_2" Then

                                                                                Str_Description_armoire_2 = acAttRef.TextString
                                                                            Else
                                                                                If acAttRef.Tag = "DESCRIPTION_ARMOIRE_3" Then

                                                                                    Str_Description_armoire_3 = acAttRef.TextString
                                                                                Else
                                                                                    ' "RESEAU" here and "reseau" in the writer refer to
                                                                                    ' the same tag, because of Option Compare Text.
                                                                                    If acAttRef.Tag = "RESEAU" Then

                                                                                        TextBox_reseau = acAttRef.TextString
                                                                                    Else
                                                                                        If acAttRef.Tag = "ORIGINE" Then

                                                                                            TextBox_origine = acAttRef.TextString
                                                                                        Else
                                                                                            If acAttRef.Tag = "NOM_COFFRET" Then

                                                                                                TextBox_nom_coffret = acAttRef.TextString
                                                                                            Else
                                                                                                ' Exact equality keeps DESCRIPTION separate from the
                                                                                                ' DESCRIPTION_ARMOIRE_n tags handled above.
                                                                                                If acAttRef.Tag = "DESCRIPTION" Then

                                                                                                    TextBox_Arrivée_description = acAttRef.TextString
                                                                                                Else
                                                                                                    If acAttRef.Tag = "TYPE_CABLE" Then

                                                                                                        TextBox_Arrivée_type_cable = acAttRef.TextString
                                                                                                    Else
                                                                                                        If acAttRef.Tag = "CABLE" Then

                                                                                                            TextBox_Arrivée_cable = acAttRef.TextString
                                                                                                        Else
                                                                                                            If acAttRef.Tag = "LONGUEUR" Then

                                                                                                                TextBox_Arrivée_longueur = acAttRef.TextString
                                                                                                            Else
                                                                                                                If acAttRef.Tag = "PUISSANCE" Then

                                                                                                                    TextBox_Arrivée_puissance = acAttRef.TextString
                                                                                                                Else
                                                                                                                    If acAttRef.Tag = "COMMENTAIRE" Then

                                                                                                                        TextBox_Arrivée_commentaire = acAttRef.TextString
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
                    Next
                End Using
            Finally
                bt.Dispose()
            End Try

            ' Committing or aborting leaves the drawing the same here, since no attribute text was
            ' assigned.
            tr.Commit()
        End Using


    End Sub

    ''' <summary>
    ''' Adds the eight project and plan entries twice, once for block name FDP_PDG and once for
    ''' FDP_FOLIO, each call passing a block name, an attribute tag and a display label. Both sets
    ''' use identical labels. One label match in Ajouter_Valeur_AFFAIRE_dans_datagridview_cartouche
    ''' therefore fills both blocks' rows, and a match in
    ''' Importation_Valeur_AFFAIRE_dans_datagridview_cartouche reads whichever row comes last.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_CARTOUCHE(ByRef MyDatagridview As System.Windows.Forms.DataGridView)


        'NOMCLIENT
        'NOMSERVICE
        'TITREAFFAIRE
        'STITREAFFAIRE
        'TITREPLAN
        'STITREPLAN
        'NUMPLAN
        'NUMAFF


        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NOMCLIENT", "Nom du Client")
        ' Each label here is the exact key, apart from letter case, that the AFFAIRE fill and
        ' import methods compare. Editing a label on one side only makes those methods skip the
        ' row.
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NOMSERVICE", "Nom du Service Client")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "TITREAFFAIRE", "Titre de l'affaire")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "STITREAFFAIRE", "Sous-titre de l'affaire")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "TITREPLAN", "Titre du Plan")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "STITREPLAN", "Sous-titre du Plan")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NUMPLAN", "N° de Plan")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NUMAFF", "N° d' Affaire")

        ' The FDP_FOLIO set must repeat the same tags and labels as the FDP_PDG set. Otherwise the
        ' two blocks stop receiving matching values.
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NOMCLIENT", "Nom du Client")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NOMSERVICE", "Nom du Service Client")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "TITREAFFAIRE", "Titre de l'affaire")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "STITREAFFAIRE", "Sous-titre de l'affaire")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "TITREPLAN", "Titre du Plan")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "STITREPLAN", "Sous-titre du Plan")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NUMPLAN", "N° de Plan")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NUMAFF", "N° d' Affaire")

    End Sub

    ''' <summary>
    ''' Adds four rows, all for block FDP_PDG. The fourth uses the tag INFORMATIONS_ARMOIRE, which
    ''' is not one of the DESCRIPTION_ARMOIRE_1 to _3 tags that Mise_a_jour_informations_ARMOIRE_NEW
    ''' writes.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_ICC(ByRef MyDatagridview As System.Windows.Forms.DataGridView)


        ' IK1 and IK2 are the tags the attribute writer and reader handle directly. Here they are
        ' labelled for the grid as "IK1 Max" and "IK2/3 Max".
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "IK1", "IK1 Max")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "IK2", "IK2/3 Max")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "REGIME", "Régime de neutre")
        ' The label keeps the spelling "Decription armoire".
        ' Ajouter_Valeur_ICC_dans_datagridview_cartouche compares against exactly this text.
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "INFORMATIONS_ARMOIRE", "Decription armoire")

    End Sub
    ''' <summary>
    ''' Rows are matched by the text in Column_Liste, which must equal the labels added by
    ''' Ajouter_datagridview_varible_bloc_DRANERO_ICC apart from letter case. Every matching row is
    ''' set and rows with other labels are untouched. An empty grid does nothing.
    ''' </summary>
    Private Sub Ajouter_Valeur_ICC_dans_datagridview_cartouche(ByRef MyDatagridview As System.Windows.Forms.DataGridView, Str_IK1 As String, Str_IK2 As String, Str_regime_de_neutre As String, Str_Description_armoire As String)

        Dim Class_appel_ini As New Class_Fichier_Ini

        ' Every row is examined, not just the first match. Grids built from both block sets get
        ' every matching row filled.
        For i = 0 To MyDatagridview.RowCount - 1
            ' Value is an Object, so the comparison is late-bound. A cell whose Value is Nothing
            ' compares as an empty string and matches none of the labels.
            If MyDatagridview.Item("Column_Liste", i).Value = "IK1 Max" Then
                MyDatagridview.Item("Column_Description", i).Value = Str_IK1
            Else
                ' The "IK2/3 Max" row receives Str_IK2. This is the value the drawing keeps under
                ' the IK2 tag.
                If MyDatagridview.Item("Column_Liste", i).Value = "IK2/3 Max" Then
                    MyDatagridview.Item("Column_Description", i).Value = Str_IK2
                Else
                    If MyDatagridview.Item("Column_Liste", i).Value = "Régime de neutre" Then
                        MyDatagridview.Item("Column_Description", i).Value = Str_regime_de_neutre
                    Else
                        ' The text must match the label added in
                        ' Ajouter_datagridview_varible_bloc_DRANERO_ICC, including its missing
                        ' "s", or this row is left blank.
                        If MyDatagridview.Item("Column_Liste", i).Value = "Decription armoire" Then
                            MyDatagridview.Item("Column_Description", i).Value = Str_Description_armoire
                        End If
                    End If
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Sets Column_Description on every row labelled "Nom du Folio", compared without regard to
    ''' case. None of the row-adding methods in this file add that label, so only rows put in the
    ''' grid by other means are affected.
    ''' </summary>
    Private Sub Ajouter_Valeur_NOM_du_folio_dans_datagridview_cartouche(ByRef MyDatagridview As System.Windows.Forms.DataGridView, Str_nom_du_folio As String)

        Dim Class_appel_ini As New Class_Fichier_Ini

        ' An empty grid gives the range 0 to -1, and the method returns without changes.
        For i = 0 To MyDatagridview.RowCount - 1
            ' A late-bound Object comparison treats a Nothing cell as an empty string, so such
            ' rows are skipped.
            If MyDatagridview.Item("Column_Liste", i).Value = "Nom du Folio" Then
                MyDatagridview.Item("Column_Description", i).Value = Str_nom_du_folio
            End If
        Next
    End Sub

    ''' <summary>
    ''' This fills Column_Description of every row whose label matches. With the layout from
    ''' Ajouter_datagridview_varible_bloc_DRANERO_CARTOUCHE, "Titre du Plan" sets two rows, one per
    ''' block name. Labels such as "N° d' Affaire", with its space after the apostrophe, must match
    ''' the added labels exactly apart from case.
    ''' </summary>
    Private Sub Ajouter_Valeur_AFFAIRE_dans_datagridview_cartouche(ByRef MyDatagridview As System.Windows.Forms.DataGridView, Str_numero_affaire As String, Str_nom_client As String, Str_service_client As String, Str_titre_affaire As String, Str_ss_titre_affaire As String, Str_titre_plan As String, Str_ss_titre_plan As String, Str_numero_plan As String)

        Dim Class_appel_ini As New Class_Fichier_Ini

        ' Rows are tested one by one against the eight labels from
        ' Ajouter_datagridview_varible_bloc_DRANERO_CARTOUCHE. Each row takes at most one value.
        For i = 0 To MyDatagridview.RowCount - 1
            ' The label contains a space after the apostrophe. The text must stay identical to the
            ' one added for both block names.
            If MyDatagridview.Item("Column_Liste", i).Value = "N° d' Affaire" Then
                MyDatagridview.Item("Column_Description", i).Value = Str_numero_affaire
            Else
                If MyDatagridview.Item("Column_Liste", i).Value = "Nom du Client" Then
                    MyDatagridview.Item("Column_Description", i).Value = Str_nom_client
                Else
                    If MyDatagridview.Item("Column_Liste", i).Value = "Nom du Service Client" Then
                        MyDatagridview.Item("Column_Description", i).Value = Str_service_client
                    Else
                        If MyDatagridview.Item("Column_Liste", i).Value = "Titre de l'affaire" Then
                            MyDatagridview.Item("Column_Description", i).Value = Str_titre_affaire
                        Else
                            If MyDatagridview.Item("Column_Liste", i).Value = "Sous-titre de l'affaire" Then
                                MyDatagridview.Item("Column_Description", i).Value = Str_ss_titre_affaire
                            Else
                                ' With both block sets present, this branch runs twice, once for
                                ' the FDP_PDG row and once for the FDP_FOLIO row.
                                If MyDatagridview.Item("Column_Liste", i).Value = "Titre du Plan" Then
                                    MyDatagridview.Item("Column_Description", i).Value = Str_titre_plan
                                Else
                                    If MyDatagridview.Item("Column_Liste", i).Value = "Sous-titre du Plan" Then
                                        MyDatagridview.Item("Column_Description", i).Value = Str_ss_titre_plan
                                    Else
                                        If MyDatagridview.Item("Column_Liste", i).Value = "N° de Plan" Then
                                            MyDatagridview.Item("Column_Description", i).Value = Str_numero_plan
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies Column_Description back into the ByRef strings for rows whose label matches, the
    ''' reverse of Ajouter_Valeur_AFFAIRE_dans_datagridview_cartouche. A variable whose label is
    ''' absent keeps the caller's value. When a label appears on several rows, as with both block
    ''' sets, the last row in grid order wins.
    ''' </summary>
    Private Sub Importation_Valeur_AFFAIRE_dans_datagridview_cartouche(ByRef MyDatagridview As System.Windows.Forms.DataGridView, ByRef Str_numero_affaire As String, ByRef Str_nom_client As String, ByRef Str_service_client As String, ByRef Str_titre_affaire As String, ByRef Str_ss_titre_affaire As String, ByRef Str_titre_plan As String, ByRef Str_ss_titre_plan As String, ByRef Str_numero_plan As String)

        Dim Class_appel_ini As New Class_Fichier_Ini

        ' All rows are scanned, so later duplicates overwrite earlier ones. Example: with PDG rows
        ' first, the FDP_FOLIO "Titre du Plan" value is what Str_titre_plan ends up holding.
        For i = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("Column_Liste", i).Value = "N° d' Affaire" Then
                ' The cell Value is converted to String at run time. A Nothing cell sets the
                ' variable to Nothing rather than leaving it unchanged.
                Str_numero_affaire = MyDatagridview.Item("Column_Description", i).Value
            Else
                If MyDatagridview.Item("Column_Liste", i).Value = "Nom du Client" Then
                    Str_nom_client = MyDatagridview.Item("Column_Description", i).Value
                Else
                    If MyDatagridview.Item("Column_Liste", i).Value = "Nom du Service Client" Then
                        Str_service_client = MyDatagridview.Item("Column_Description", i).Value
                    Else
                        If MyDatagridview.Item("Column_Liste", i).Value = "Titre de l'affaire" Then
                            Str_titre_affaire = MyDatagridview.Item("Column_Description", i).Value
                        Else
                            If MyDatagridview.Item("Column_Liste", i).Value = "Sous-titre de l'affaire" Then
                                Str_ss_titre_affaire = MyDatagridview.Item("Column_Description", i).Value
                            Else
                                If MyDatagridview.Item("Column_Liste", i).Value = "Titre du Plan" Then
                                    Str_titre_plan = MyDatagridview.Item("Column_Description", i).Value
                                Else
                                    If MyDatagridview.Item("Column_Liste", i).Value = "Sous-titre du Plan" Then
                                        Str_ss_titre_plan = MyDatagridview.Item("Column_Description", i).Value
                                    Else
                                        If MyDatagridview.Item("Column_Liste", i).Value = "N° de Plan" Then
                                            Str_numero_plan = MyDatagridview.Item("Column_Description", i).Value
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads the four company rows into the ByRef strings by label. A missing label leaves its
    ''' variable as passed, and with duplicate labels the last row wins.
    ''' </summary>
    Private Sub Importation_Valeur_SOCIETE_dans_datagridview_cartouche(ByRef MyDatagridview As System.Windows.Forms.DataGridView, ByRef Str_nom_societe As String, ByRef Str_rue_societe As String, ByRef Str_ville_societe As String, ByRef Str_contact_societe As String)

        Dim Class_appel_ini As New Class_Fichier_Ini

        ' An empty grid assigns nothing, and each row matches at most one of the four labels.
        For i = 0 To MyDatagridview.RowCount - 1
            ' These four labels must equal, apart from case, the labels that the company rows
            ' carry when they are added to the grid.
            If MyDatagridview.Item("Column_Liste", i).Value = "Nom de votre société" Then
                Str_nom_societe = MyDatagridview.Item("Column_Description", i).Value
            Else
                If MyDatagridview.Item("Column_Liste", i).Value = "Adresse" Then
                    Str_rue_societe = MyDatagridview.Item("Column_Description", i).Value
                Else
                    If MyDatagridview.Item("Column_Liste", i).Value = "Code postal et ville" Then
                        Str_ville_societe = MyDatagridview.Item("Column_Description", i).Value
                    Else
                        If MyDatagridview.Item("Column_Liste", i).Value = "Contact" Then
                            Str_contact_societe = MyDatagridview.Item("Column_Description", i).Value
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a throwaway Form_Parametre_Schema only to use its DataGridView_Cartouche grid. The
    ''' method never displays the form. The order is load grid, add company rows, fill values, then
    ''' pass the grid to Teigha_Mise_a_jour_info. Values can only be set on rows that already exist,
    ''' and the update reads the grid as it stands at that moment.
    ''' </summary>
    Public Sub Mise_a_jour_informations_societe(ByVal db As Database, Str_Nom_societe As String, Str_Adresse As String, Str_code_postal As String, Str_contact As String)

        ' The Using disposes the form, and with it the grid, once Teigha_Mise_a_jour_info returns.
        ' The grid therefore cannot be used after this block.
        Using Form_changement_valeur_var_complexe As New Form_Parametre_Schema
            Dim Class_appel_ini As New Class_Fichier_Ini
            ' The grid is first filled by Function_Open_DATAGRDIVEIW_Fichier_INI_XML under the key
            ' "SHEMA-ELEC-CARTOUCHE". The company rows are added to whatever that call loads.
            Class_appel_ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-CARTOUCHE", Form_changement_valeur_var_complexe.DataGridView_Cartouche)

            Ajouter_datagridview_varible_bloc_DRANERO_Societe(Form_changement_valeur_var_complexe.DataGridView_Cartouche)
            ' The four strings are matched to the company rows just added. This must run after
            ' Ajouter_datagridview_varible_bloc_DRANERO_Societe, or there are no rows for it to
            ' fill.
            Ajouter_Valeur_SOCIETE_dans_datagridview_cartouche(Form_changement_valeur_var_complexe.DataGridView_Cartouche, Str_Nom_societe, Str_Adresse, Str_code_postal, Str_contact)


            ' The drawing update receives the database and the filled grid. It runs last, so the
            ' new company values are already in the grid when it is called.
            Teigha_Mise_a_jour_info(db, Form_changement_valeur_var_complexe.DataGridView_Cartouche, "")
        End Using

    End Sub


End Class
