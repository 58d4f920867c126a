' Moves title-block data between a Teigha drawing database and Windows Forms grids: revision
' indices A to K, company details, folio names, and the summary block listing every folio. Each
' import or update builds a hidden four-column DataGridView, loads the "SHEMA-ELEC-INDICE" section
' into it through Class_Fichier_Ini, and adds one row per block attribute (block name, attribute
' tag, label). It then either reads the drawing into that grid and copies the values out to the
' user's grid, or fills the grid from the user's grid and writes it back. Rows are matched by
' their label text in Column_Liste, never by position. Option Compare Text makes every label and
' attribute-tag comparison case-insensitive.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Unikey.Net

Partial Public Class Class_Outils_Schema

    Implements IDisposable

    ''' <summary>
    ''' Fills the value column of the hidden variable grid from the four company strings, matching
    ''' on the labels that Ajouter_datagridview_varible_bloc_DRANERO_Societe registers. Every row
    ''' with a matching label is written. Both the FDP_PDG row and the FDP_FOLIO row for a field
    ''' therefore get the same value. Rows with any other label are left untouched.
    ''' </summary>
    Private Sub Ajouter_Valeur_SOCIETE_dans_datagridview_cartouche(ByRef MyDatagridview As DataGridView, Str_Nom_societe As String, Str_Adresse As String, Str_code_postal As String, Str_contact As String)

        For i As Integer = 0 To MyDatagridview.RowCount - 1

            If MyDatagridview.Item("Column_Liste", i).Value = "Nom de votre société" Then
                MyDatagridview.Item("Column_Description", i).Value = Str_Nom_societe
            Else
                If MyDatagridview.Item("Column_Liste", i).Value = "Adresse" Then
                    MyDatagridview.Item("Column_Description", i).Value = Str_Adresse
                Else
                    If MyDatagridview.Item("Column_Liste", i).Value = "Code postal et ville" Then
                        MyDatagridview.Item("Column_Description", i).Value = Str_code_postal
                    Else
                        If MyDatagridview.Item("Column_Liste", i).Value = "Contact" Then
                            MyDatagridview.Item("Column_Description", i).Value = Str_contact
                        End If
                    End If
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Registers the four company attributes for both title blocks under identical labels. One
    ''' label therefore maps to two rows, which is what lets a single label-based pass fill both
    ''' blocks at once.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_Societe(ByRef MyDatagridview As DataGridView)

        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NOM_SOCIETE", "Nom de votre société")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "ADRESSE", "Adresse")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "VILLE", "Code postal et ville")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NUMERO_TELEPHONE", "Contact")

        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NOM_SOCIETE", "Nom de votre société")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "ADRESSE", "Adresse")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "VILLE", "Code postal et ville")
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NUMERO_TELEPHONE", "Contact")

    End Sub

    ''' <summary>
    ''' Reads revision data from the drawing into the user's revision grid. The hidden grid must be
    ''' fully described (INI rows plus revision variables) before Teigha_Importation_info is called
    ''' with an empty handle. Rows are then pruned by Delete_row_vide on Column_Description, and
    ''' only afterwards are the values copied out by letter.
    ''' </summary>
    Public Sub Importations_informations_Indice_de_revision(db As Database, ByRef MyDatagridview_Indice_de_revision As DataGridView)

        Dim MyDatagridview As New DataGridView

        MyDatagridview.AllowUserToAddRows = False
        MyDatagridview.Columns.Add("Column_Name", "Column_Name")
        MyDatagridview.Columns.Add("Column_Attribut", "Column_Attribut")
        MyDatagridview.Columns.Add("Column_Description", "Column_Description")
        MyDatagridview.Columns.Add("Column_Liste", "Column_Liste")

        ' AutoSizeMode is set to None on each column of the hidden grid; the update methods below
        ' build the same grid without this loop.
        For i = 0 To MyDatagridview.Columns.Count - 1
            MyDatagridview.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Next

        Dim MyClass_Fichier_Ini As New Class_Fichier_Ini

        MyClass_Fichier_Ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-INDICE", MyDatagridview)

        Ajouter_datagridview_varible_bloc_DRANERO_Indice_de_revision(MyDatagridview)
        Teigha_Importation_info(db, MyDatagridview, "")
        Dim MyClass_Outils As New Class_Outils
        MyClass_Outils.Delete_row_vide(MyDatagridview, "Column_Description")

        ' The copy goes from the hidden grid into the user's grid. This is the reverse direction
        ' of Ajouter_Valeur_INDICE_DE_REVISION_dans_datagridview_cartouche.
        Importation_Valeur_INDICE_DE_REVISION_dans_datagridview_cartouche(MyDatagridview_Indice_de_revision, MyDatagridview)

    End Sub

    ''' <summary>
    ''' Writes the user's revision grid back to the drawing. The order matters: the variable rows
    ''' must exist before values are filled by label, and the values must be in place before
    ''' Teigha_Mise_a_jour_info runs. Otherwise the write sees empty descriptions.
    ''' </summary>
    Public Sub Mise_a_jour_informations_Indice_de_revision(db As Database, MyDatagridview_Indice_de_revision As DataGridView)

        Dim MyDatagridview As New DataGridView

        MyDatagridview.AllowUserToAddRows = False
        MyDatagridview.Columns.Add("Column_Name", "Column_Name")
        MyDatagridview.Columns.Add("Column_Attribut", "Column_Attribut")
        MyDatagridview.Columns.Add("Column_Description", "Column_Description")
        MyDatagridview.Columns.Add("Column_Liste", "Column_Liste")
        Dim MyClass_Fichier_Ini As New Class_Fichier_Ini

        MyClass_Fichier_Ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-INDICE", MyDatagridview)
        Ajouter_datagridview_varible_bloc_DRANERO_Indice_de_revision(MyDatagridview)
        Ajouter_Valeur_INDICE_DE_REVISION_dans_datagridview_cartouche(MyDatagridview_Indice_de_revision, MyDatagridview)
        Teigha_Mise_a_jour_info(db, MyDatagridview, "")

    End Sub

    ''' <summary>
    ''' Writes a single folio name. Only the NOMFOLIO row of FDP_FOLIO is added to the INI rows
    ''' here, and Handle_folio is passed to Teigha_Mise_a_jour_info instead of the empty string used
    ''' by the revision methods.
    ''' </summary>
    Public Sub Mise_a_jour_informations_nom_du_folio(ByRef db As Database, Str_nom_folio As String, Handle_folio As String)

        Dim MyDatagridview As New DataGridView

        MyDatagridview.AllowUserToAddRows = False
        MyDatagridview.Columns.Add("Column_Name", "Column_Name")
        MyDatagridview.Columns.Add("Column_Attribut", "Column_Attribut")
        MyDatagridview.Columns.Add("Column_Description", "Column_Description")
        MyDatagridview.Columns.Add("Column_Liste", "Column_Liste")
        Dim MyClass_Fichier_Ini As New Class_Fichier_Ini

        MyClass_Fichier_Ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-INDICE", MyDatagridview)
        Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NOMFOLIO", "Nom du Folio")
        Ajouter_Valeur_NOM_du_folio_dans_datagridview_cartouche(MyDatagridview, Str_nom_folio)
        Teigha_Mise_a_jour_info(db, MyDatagridview, Handle_folio)

    End Sub


    ''' <summary>
    ''' Registers five attributes per revision letter for FDP_PDG, then again for FDP_FOLIO. That is
    ''' 2 blocks × 11 letters × 5 = 110 calls. The labels carry no block name, so each label appears
    ''' twice in the grid.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_Indice_de_revision(ByRef MyDatagridview As DataGridView)

        Dim Str_Indice As String = "A"
        Dim Str_nom_bloc As String = "FDP_PDG"

        For ii As Integer = 0 To 1

            ' Eleven passes give the letters A through K. Chr(Asc("A") + 1) gives "B", and so on
            ' up to "K"; the letter then advances once more to "L" before the reset below.
            For i As Integer = 0 To 10
                Ajouter_datagridview_varible_Indice_de_revision(MyDatagridview, Str_nom_bloc, "MODIF" & Str_Indice, "Indice " & Str_Indice & " - Modification")
                Ajouter_datagridview_varible_Indice_de_revision(MyDatagridview, Str_nom_bloc, "DATE" & Str_Indice, "Indice " & Str_Indice & " - Date")
                Ajouter_datagridview_varible_Indice_de_revision(MyDatagridview, Str_nom_bloc, "NOMDESS" & Str_Indice, "Indice " & Str_Indice & " - Dessiné par")
                Ajouter_datagridview_varible_Indice_de_revision(MyDatagridview, Str_nom_bloc, "NOMVERIF" & Str_Indice, "Indice " & Str_Indice & " - Vérifié par")
                Ajouter_datagridview_varible_Indice_de_revision(MyDatagridview, Str_nom_bloc, "NOMAPR" & Str_Indice, "Indice " & Str_Indice & " - Approuvé par")
                Dim num As Integer = Asc(Str_Indice)
                Str_Indice = Chr(Asc(Str_Indice) + 1)
            Next
            Str_nom_bloc = "FDP_FOLIO"
            ' The letter is reset so that the second block gets the same A to K tags as the first.
            Str_Indice = "A"
        Next

    End Sub

    ''' <summary>
    ''' Maps row i of the user's revision grid to letter Chr(65 + i): row 0 is "A", row 3 is "D".
    ''' That row's five cells are written into every hidden-grid row carrying the matching "Indice X
    ''' - ..." label. A user row beyond the eleventh produces letter "L" or later, which matches no
    ''' registered label, so nothing is written for it.
    ''' </summary>
    Private Sub Ajouter_Valeur_INDICE_DE_REVISION_dans_datagridview_cartouche(MyDatagridview_Indice_de_revision As DataGridView, ByRef MyDatagridview_Variable As DataGridView)

        Dim MyClass_Fichier_Ini As New Class_Fichier_Ini
        Dim Str_Indice As String = "A"

        For i As Integer = 0 To MyDatagridview_Indice_de_revision.RowCount - 1

            ' The cells are read into String variables first, so an empty cell arrives as Nothing
            ' and is written back as such.
            Dim Str_Modif As String = MyDatagridview_Indice_de_revision.Item("Column_Description", i).Value
            Dim Str_Date As String = MyDatagridview_Indice_de_revision.Item("Column_Date", i).Value
            Dim Str_Dessine As String = MyDatagridview_Indice_de_revision.Item("Column_Dessiné", i).Value
            Dim Str_Verifie As String = MyDatagridview_Indice_de_revision.Item("Column_Verifié", i).Value
            Dim Str_Approuve As String = MyDatagridview_Indice_de_revision.Item("Column_Approuvé", i).Value
            Dim num As Integer

            ' Each hidden row is compared with all five labels for the current letter. An
            ' unmatched row, such as an INI row or a row for another letter, simply falls through.
            For j As Integer = 0 To MyDatagridview_Variable.RowCount - 1

                If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Modification" Then
                    MyDatagridview_Variable.Item("Column_Description", j).Value = Str_Modif
                Else
                    If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Date" Then
                        MyDatagridview_Variable.Item("Column_Description", j).Value = Str_Date
                    Else
                        If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Dessiné par" Then
                            MyDatagridview_Variable.Item("Column_Description", j).Value = Str_Dessine

                        Else
                            If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Vérifié par" Then
                                MyDatagridview_Variable.Item("Column_Description", j).Value = Str_Verifie

                            Else
                                If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Approuvé par" Then
                                    MyDatagridview_Variable.Item("Column_Description", j).Value = Str_Approuve
                                End If
                            End If
                        End If
                    End If
                End If

            Next

            ' The letter advances once per user row, whether or not any label matched, so the
            ' mapping stays strictly positional.
            num = Asc(Str_Indice)
            Str_Indice = Chr(Asc(Str_Indice) + 1)

        Next

    End Sub
    ''' <summary>
    ''' Does the same letter-per-row walk as the method above, but copies in the other direction,
    ''' from the hidden grid into the user's grid. When two hidden rows share a label (the FDP_PDG
    ''' and FDP_FOLIO copies), each match overwrites the cell. The row later in grid order therefore
    ''' wins, and a pruned row leaves the cell unchanged.
    ''' </summary>
    Private Sub Importation_Valeur_INDICE_DE_REVISION_dans_datagridview_cartouche(MyDatagridview_Indice_de_revision As DataGridView, ByRef MyDatagridview_Variable As DataGridView)

        Dim MyClass_Fichier_Ini As New Class_Fichier_Ini
        Dim Str_Indice As String = "A"
        For i As Integer = 0 To MyDatagridview_Indice_de_revision.RowCount - 1

            Dim num As Integer
            For j As Integer = 0 To MyDatagridview_Variable.RowCount - 1

                If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Modification" Then
                    MyDatagridview_Indice_de_revision.Item("Column_Description", i).Value = MyDatagridview_Variable.Item("Column_Description", j).Value

                Else
                    If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Date" Then
                        MyDatagridview_Indice_de_revision.Item("Column_Date", i).Value = MyDatagridview_Variable.Item("Column_Description", j).Value

                    Else
                        If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Dessiné par" Then
                            MyDatagridview_Indice_de_revision.Item("Column_Dessiné", i).Value = MyDatagridview_Variable.Item("Column_Description", j).Value

                        Else
                            If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Vérifié par" Then
                                MyDatagridview_Indice_de_revision.Item("Column_Verifié", i).Value = MyDatagridview_Variable.Item("Column_Description", j).Value

                            Else
                                If MyDatagridview_Variable.Item("Column_Liste", j).Value = "Indice " & Str_Indice & " - Approuvé par" Then
                                    MyDatagridview_Indice_de_revision.Item("Column_Approuvé", i).Value = MyDatagridview_Variable.Item("Column_Description", j).Value
                                End If
                            End If
                        End If
                    End If
                End If

            Next

            num = Asc(Str_Indice)
            Str_Indice = Chr(Asc(Str_Indice) + 1)

        Next

    End Sub


    ''' <summary>
    ''' Rewrites every summary block in model space from the folio tree. Each second-level node
    ''' becomes one FOLIO_nnn and one INDICE_nnn entry, and nodes whose tags are never found are
    ''' reported afterwards.
    ''' </summary>
    Public Sub Mise_a_jour_sommaire(ByRef db As Database, ByRef Treeview_folios As TreeView)

        Dim Str_erreur As String = ""
        ' Str_erreur starts as a list of every child node's text, each preceded by vbCrLf. Entries
        ' are removed as their attributes are written, so whatever remains at the end names the
        ' folios with no slot.
        For i As Integer = 0 To Treeview_folios.Nodes.Count - 1
            For j As Integer = 0 To Treeview_folios.Nodes(i).Nodes.Count - 1
                Str_erreur &= vbCrLf & Treeview_folios.Nodes(i).Nodes(j).Text
            Next
        Next
        ' The folio index is taken from the last dated revision row, meaning the row just before
        ' the first row with an empty Column_Date. For example, with rows 0 and 1 dated and row 2
        ' empty, the result is row 1's Column_Indice. An undated first row keeps "0", and so does
        ' a grid where every row is dated, because the loop then never assigns.
        Dim Str_indice_folio As String = "0"
        For i As Integer = 0 To Form_Schema_Elec.DataGridView_Indice.RowCount - 1
            ' A cell whose value is Nothing also compares equal to "" here.
            If Form_Schema_Elec.DataGridView_Indice.Item("Column_Date", i).Value = "" Then
                If (i - 1) >= 0 Then
                    Str_indice_folio = Form_Schema_Elec.DataGridView_Indice.Item("Column_Indice", i - 1).Value
                End If
                Exit For
            End If
        Next
        Using MyTr As Transaction = db.TransactionManager.StartTransaction

            Using MyBT As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)

                Using MS_BTR As BlockTableRecord = MyTr.GetObject(MyBT(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    For Each ObjId As ObjectId In MS_BTR

                        Try
                            ' Objects are opened for write with erased objects excluded, and
                            ' opening on locked layers is forced.
                            Using obj As DBObject = MyTr.GetObject(ObjId, OpenMode.ForWrite, False, True)
                                '--- Récupérer le nom de l'objet courant
                                Dim Str_Nom_Objet As String = ""
                                ' Any failure to read the type name leaves Str_Nom_Objet empty, so
                                ' that object is just skipped.
                                Try
                                    Str_Nom_Objet = obj.GetType.Name
                                Catch
                                End Try

                                ' The check matches the exact runtime type name, so types derived
                                ' from BlockReference do not qualify.
                                If Str_Nom_Objet = "BlockReference" Then
                                    Using blkRef As BlockReference = obj
                                        ' Only blocks whose insertion X is at or beyond the form's
                                        ' Double_debut_schema are examined.
                                        If blkRef.Position.Coordinate(0) >= Form_Schema_Elec.Double_debut_schema Then

                                            Dim Valeur_Nom_Bloc As String = ""
                                            Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                ' The true name is resolved through
                                                ' Class_DRANERO_Teigha so that dynamic block
                                                ' instances are matched by their defining block's
                                                ' name.
                                                Valeur_Nom_Bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_Dynamique(db, MyTr, blkRef)
                                            End Using

                                            If Valeur_Nom_Bloc = "DRANERO_SOMMAIRE" Or Valeur_Nom_Bloc = "DRANERO_SOMMAIRE_50" Then

                                                Using blkRef_Modif As BlockReference = ObjId.GetObject(OpenMode.ForWrite, False, True)

                                                    ' All attributes are blanked first. Any folio or
                                                    ' index slot that no tree node fills ends up empty
                                                    ' rather than keeping stale text.
                                                    For j As Integer = 0 To blkRef_Modif.AttributeCollection.Count - 1
                                                        Using AttRef As AttributeReference = blkRef_Modif.AttributeCollection.Item(j).GetObject(OpenMode.ForWrite, False, True)
                                                            AttRef.TextString = ""
                                                        End Using
                                                    Next
                                                    For k As Integer = 0 To Treeview_folios.Nodes.Count - 1
                                                        For L As Integer = 0 To Treeview_folios.Nodes(k).Nodes.Count - 1

                                                            Dim Str_Numéro_folio As String = Treeview_folios.Nodes(k).Nodes(L).Text
                                                            ' The folio number is the three characters after the
                                                            ' first six, and the name is everything from
                                                            ' character 12 onward. For example, a node text
                                                            ' "Folio 012 - Moteurs" gives number "012" and name
                                                            ' "Moteurs". Text shorter than 12 characters throws.
                                                            ' The outer Catch then abandons the rest of this
                                                            ' block, whose attributes have already been blanked.
                                                            Str_Numéro_folio = Str_Numéro_folio.ToString.Remove(0, 6)
                                                            Str_Numéro_folio = Str_Numéro_folio.ToString.Remove(3, Str_Numéro_folio.Length - 3)
                                                            Dim Str_Nom_folio As String = Treeview_folios.Nodes(k).Nodes(L).Text
                                                            Str_Nom_folio = Str_Nom_folio.ToString.Remove(0, 12)

                                                            Dim MyClass_Fichier_Ini As New Class_Fichier_Ini

                                                            For i As Integer = 0 To blkRef_Modif.AttributeCollection.Count - 1
                                                                Using AttRef As AttributeReference = blkRef_Modif.AttributeCollection.Item(i).GetObject(OpenMode.ForWrite, False, True)

                                                                    ' Str_Numéro_folio selects the FOLIO_ and INDICE_
                                                                    ' tags. FOLIO_ receives the node's name, while every
                                                                    ' INDICE_ tag gets the same Str_indice_folio.
                                                                    If AttRef.Tag = "FOLIO_" & Str_Numéro_folio Then

                                                                        AttRef.TextString = Str_Nom_folio
                                                                        ' Replace removes every occurrence of this node's
                                                                        ' line, so two nodes with identical text are cleared
                                                                        ' together.
                                                                        Str_erreur = Str_erreur.Replace(vbCrLf & Treeview_folios.Nodes(k).Nodes(L).Text, "")

                                                                    Else

                                                                        If AttRef.Tag = "INDICE_" & Str_Numéro_folio Then

                                                                            AttRef.TextString = Str_indice_folio
                                                                            Str_erreur = Str_erreur.Replace(vbCrLf & Treeview_folios.Nodes(k).Nodes(L).Text, "")


                                                                        End If

                                                                    End If
                                                                End Using
                                                            Next
                                                        Next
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
            End Using
            ' Per-object exceptions are swallowed inside the loop, so the commit still applies all
            ' successful writes even if some blocks failed.
            MyTr.Commit()
        End Using

        ' Any folio left in Str_erreur is reported only when the form's
        ' Bool_ne_plus_afficher_image flag is False. Otherwise the leftovers are dropped without
        ' notice.
        If Str_erreur <> "" Then

            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                MsgBox("Pour information impossible de mettre à jour le sommaire pour les folios suivant : " & vbCrLf & Str_erreur, vbInformation, "DRANERO-BrasaNix")
            End If
        End If

    End Sub


End Class
