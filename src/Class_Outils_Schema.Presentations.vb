' Builds one paper-space layout per folio or cover-page block found in model space, and offers
' related helpers that list folios in a tree, find block X positions, flag duplicate feed names
' and import plan rows into the feed grid. Layout creation starts in Mise_a_jour_all_presentation,
' which fills an in-memory search grid from the ini XML section and a block-list grid from the
' drawing. Création_des_presentations_en_fonction_block_modele_space then turns one existing
' layout into a template named by Str_nom_presentation_modele and copies it once per block,
' centring and scaling its viewports on the block. It deletes the template afterwards, so the
' template step must come first and the delete step last. Option Compare Text makes every string
' comparison here case-insensitive, including layout names, "Model", equivalence labels and the
' duplicate check.
Option Compare Text

Imports DordeZa.Class_Fichier_Ini
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem
Imports Teigha.Colors
Imports Color = Teigha.Colors.Color
Imports System.Windows.Forms
Imports DordeZa.Class_Teigha_Blocks
Imports DordeZa.Class_Schema_Elec

Partial Public Class Class_Outils_Schema
    Implements IDisposable


    ''' <summary>
    ''' Adds one child node under the top-level node keyed "Noeud_Folios" for each grid row that has
    ''' a handle, using the handle as the node key. The tree must already hold that node, since
    ''' Nodes.Item returns Nothing for an unknown key and the Add call would then fail. Rows whose
    ''' equivalence is neither folio nor cover page are skipped.
    ''' </summary>
    Public Sub Insere_les_elements_dans_treeview(ByRef db As Database, ByRef DataGridView_Liste_Element As DataGridView, ByRef My_treeview As TreeView)
        Dim i As Integer = 0
        Dim Str_Handle As String
        Dim Str_Equivalence As String
        For i = 0 To DataGridView_Liste_Element.RowCount - 1 Step 1
            ' A cell holding Nothing gives a Nothing string, which VB compares equal to "", so
            ' such rows fail the handle test below and are ignored.
            Str_Handle = DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            Str_Equivalence = DataGridView_Liste_Element.Item("Column_Equivalence", i).Value

            If Str_Handle <> "" Then
                If Str_Equivalence = "Repère - Folios" Then
                    'recherche le nom du dossier dans la base de donnée acces dans raport a l'handle.
                    Dim Str_Name_folio As String = ""
                    Dim Str_Numero_Folio As String = ""
                    ' The name and number strings are passed so the call can fill them. A number
                    ' still empty afterwards is shown as xxx.
                    Str_informations_nom_folio(db, Str_Handle, Str_Name_folio, Str_Numero_Folio) 'Renvoi le nom du dossier 
                    If Str_Numero_Folio = "" Then
                        Str_Numero_Folio = "xxx"
                    Else
                        ' Pads the folio number to three digits so the labels sort in order. "7"
                        ' has one character and becomes "007", "12" becomes "012", and "123" or
                        ' longer is left as it is. The first test can never feed the second,
                        ' because a padded value already has three characters.
                        If Str_Numero_Folio.Count = "2" Then Str_Numero_Folio = "0" & Str_Numero_Folio
                        If Str_Numero_Folio.Count = "1" Then Str_Numero_Folio = "00" & Str_Numero_Folio
                    End If
                    ' Labels read like "Folio 012 - name". The cover page gets the fixed label
                    ' "Folio 000 - Page de garde" on the next branch, so it sorts ahead of the
                    ' numbered folios.
                    Dim Node_folio As TreeNode = My_treeview.Nodes.Item("Noeud_Folios").Nodes.Add(Str_Handle, "Folio " & Str_Numero_Folio & " - " & Str_Name_folio)
                ElseIf Str_Equivalence = "Repère - Page de garde" Then
                    My_treeview.Nodes.Item("Noeud_Folios").Nodes.Add(Str_Handle, "Folio 000 - Page de garde")
                End If
            End If
        Next
        ' Expands every node, not just the folio node, once all rows have been added.
        My_treeview.ExpandAll()
    End Sub

    ''' <summary>
    ''' Regenerates every presentation from the folio and cover-page blocks in model space. If the
    ''' drawing lists no such block, it shows an information message and leaves the layouts
    ''' untouched.
    ''' </summary>
    Public Sub Mise_a_jour_all_presentation(db As Database, ByRef lm As LayoutManager, ByRef hDevice As LayoutHelperDevice, ByRef MyCombobox As ToolStripComboBox)
        'créé un datagridview
        Dim DatagridviewModele_Recherche_bloc As New DataGridView
        ' This grid is never displayed. It only serves as an in-memory table of search criteria
        ' for the block-listing routine.
        With DatagridviewModele_Recherche_bloc
            .AllowUserToAddRows = False
            'Creation des colonnes dans le datagridview (les nom doivent obligatoirement etre identique au fichier ini)
            .Columns.Add("Column_Name", "Column_Name")
            .Columns.Add("Column_Attribut", "Column_Attribut")
            .Columns.Add("Column_Description", "Column_Description")
            .Columns.Add("Column_Liste", "Column_Liste")
        End With
        'Ouverture du fichier xml -> datagridview
        Dim My_Function_fichier_ini As New Class_Fichier_Ini
        ' Loads the SHEMA-ELEC-REPERE-ELEMENTS section of the ini XML into the grid, one row per
        ' searched element.
        My_Function_fichier_ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", DatagridviewModele_Recherche_bloc)

        '**************************************************************************
        'Ajouter les variables supplémentaires dans le datagridview
        '**************************************************************************
        Ajouter_datagridview_varible_bloc_DRANERO_Elements(DatagridviewModele_Recherche_bloc, Type_element_a_reperer.Folios)
        ' Adds the Folios and the PDG criteria so that both folio title blocks and cover-page
        ' blocks are found in the same search.
        Ajouter_datagridview_varible_bloc_DRANERO_Elements(DatagridviewModele_Recherche_bloc, Type_element_a_reperer.PDG)
        '------------------------------------------------------------------------------

        'créé un datagridview
        Dim datagridview_liste_bloc As New DataGridView
        ' The handle column's name is spelled Column_HANDEL while its header reads Column_HANDLE.
        ' Every reader in this file looks it up by the name, so the name has to keep that
        ' spelling.
        With datagridview_liste_bloc
            .AllowUserToAddRows = False
            'Creation des colonnes dans le datagridview (les nom doivent obligatoirement etre identique au fichier ini)
            .Columns.Add("Column_HANDEL", "Column_HANDLE")
            .Columns.Add("Column_X", "Column_X")
            .Columns.Add("Column_Y", "Column_Y")
            .Columns.Add("Column_Repere", "Column_Repere")
            .Columns.Add("Column_Nom", "Column_Nom")
            .Columns.Add("Column_Equivalence", "Column_Equivalence")
        End With
        ' Appel la Routine 
        Teigha_Creation_datagriview_liste_bloc(db, DatagridviewModele_Recherche_bloc,
                                               datagridview_liste_bloc, Type_element_a_reperer.PDG)
        'Création des presentations
        If datagridview_liste_bloc.RowCount > 0 Then
            ' Only runs when the listing found at least one block. Rows are then used in the order
            ' the listing produced them.
            Création_des_presentations_en_fonction_block_modele_space(db, hDevice, lm, MyCombobox, datagridview_liste_bloc)
        Else
            ' With no row found, no template is created and no existing layout is renamed or
            ' deleted.
            MsgBox(My.Resources.Resources.Aucune_présentations_trouvées_, MsgBoxStyle.Information, "DRANERO-BRASANIX")
        End If

    End Sub

    ''' <summary>
    ''' Prepares the template layout, then creates one layout for each listed block whose
    ''' equivalence is a folio or cover page and whose bounding box is non-zero, and finally deletes
    ''' the template. New layouts are named "Folio 0", "Folio 1" and so on by creation count, not by
    ''' folio number.
    ''' </summary>
    Private Sub Création_des_presentations_en_fonction_block_modele_space(db As Database, ByRef hDevice As LayoutHelperDevice, ByRef lm As LayoutManager, ByRef MyCombobox As ToolStripComboBox, ByRef DataGridView_Liste_Element As DataGridView)
        'Creation du modele presentation
        Creation_modele_presentation(MyCombobox, lm)
        'Varible
        Dim NumRows_Presentation As Integer = 0
        Dim Index_Debut As Integer = 0
        ' With the portrait cover-page option checked, row 0 gets no layout. This matches
        ' Creation_modele_presentation, which under the same option keeps one extra existing
        ' layout.
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_PDG_Portrait.Checked = True Then
            Index_Debut = 1
        Else
            Index_Debut = 0
        End If
        For i = Index_Debut To DataGridView_Liste_Element.RowCount - 1 Step 1
            Dim Str_Handle As String = DataGridView_Liste_Element.Item("Column_HANDEL", i).Value
            Dim Bounding_bloc As Double()
            Using My_Function_Teigha As New Class_DRANERO_Teigha
                ' The returned array is read as X1, Y1, X2, Y2 at indices 0 to 3, which is how
                ' Création_une_presentation uses it.
                Bounding_bloc = My_Function_Teigha.Boundig_bloc_Handle(db, Str_Handle)
            End Using
            Dim Str_Equivalence As String = DataGridView_Liste_Element.Item("Column_Equivalence", i).Value
            ' A box whose four values sum to zero counts as "no box" and creates no layout. This
            ' includes an all-zero box and also a symmetric one such as -10, -5, 10, 5.
            If Bounding_bloc(0) + Bounding_bloc(1) + Bounding_bloc(2) + Bounding_bloc(3) <> 0 Then
                If Str_Handle <> "" Then
                    If Str_Equivalence = "Repère - Folios" Or
                        Str_Equivalence = "Repère - Page de garde" Then
                        ' The counter only advances when a layout is created, so skipped rows
                        ' leave no gaps. For example, rows folio, skipped, folio give "Folio 0"
                        ' and "Folio 1".
                        Création_une_presentation(db, hDevice, lm, MyCombobox, "Folio " & NumRows_Presentation, Bounding_bloc)
                        NumRows_Presentation = NumRows_Presentation + 1
                    End If
                End If
            End If
        Next
        'Suppression du modele Presentation
        Suppresion_modele_presentation(db, hDevice, lm, MyCombobox)
    End Sub
    ''' <summary>
    ''' Renames one existing layout to the template name and deletes the others, so that copies
    ''' start from a single template. The combobox is not reloaded in between, so it still holds the
    ''' old names throughout.
    ''' </summary>
    Private Sub Creation_modele_presentation(ByRef MyCombobox As ToolStripComboBox, ByRef lm As LayoutManager)
        'recherche le premier layout (tous sauf model)
        Dim Passer_premier_layout As Boolean = False
        Dim Index_Debut As Integer = 0
        ' Skip mode starts at index 1 and also passes over the first non-Model entry found. With
        ' items Model, L1, L2, L3, portrait picks L2 and the default picks L1.
        If Form_Schema_Elec.My_Form_Parametre.CheckBox_PDG_Portrait.Checked = True Then
            Index_Debut = 1
            Passer_premier_layout = True
        Else
            Index_Debut = 0
        End If

        Dim Premier_Layout As String = ""
        For i = Index_Debut To MyCombobox.Items.Count - 1 Step 1
            If Not MyCombobox.Items(i) = "Model" Then
                If Passer_premier_layout = False Then
                    Premier_Layout = MyCombobox.Items(i)
                    Exit For
                Else
                    Passer_premier_layout = False
                End If
            End If
        Next
        'Renomme la premiere PDG en modele
        Try
            ' A failed rename is only reported. The code goes on, and later copies then depend on
            ' whether a layout with the template name exists.
            lm.RenameLayout(Premier_Layout, Str_nom_presentation_modele)
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
        End Try
        'Supprimes les autres presentations
        Index_Debut = 0
        ' The first non-Model entry is always kept. Any later entry is deleted unless it is the
        ' renamed layout, which the stale combobox still lists under its old name, or the template
        ' name itself. With Model, L1, L2, L3: portrait keeps L1 and renames L2, deleting L3,
        ' while the default renames L1 and deletes L2 and L3.
        For i = 0 To MyCombobox.Items.Count - 1 Step 1
            If Not MyCombobox.Items(i) = "Model" Then
                If Index_Debut <> 0 Then
                    If Not MyCombobox.Items(i) = Premier_Layout Then
                        If Not MyCombobox.Items(i) = Str_nom_presentation_modele Then
                            Try
                                lm.DeleteLayout(MyCombobox.Items(i))
                            Catch ex As Teigha.Runtime.Exception
                                MsgBox(ex.Message)
                            End Try
                        End If
                    End If
                Else
                    Index_Debut = 1
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Runs after all copies are made. It removes the template, then reloads the combobox from the
    ''' drawing so it shows only layouts that still exist, and selects Model.
    ''' </summary>
    Private Sub Suppresion_modele_presentation(db As Database, ByRef hDevice As LayoutHelperDevice, ByRef lm As LayoutManager,
                                               ByRef MyCombobox As ToolStripComboBox)
        'Suprresion du modele présentation
        Try
            lm.DeleteLayout(Str_nom_presentation_modele)
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
        End Try
        Using My_Function_Teigha As New Class_DRANERO_Teigha
            My_Function_Teigha.Liste_Layout_dans_ToolStripcombobox(MyCombobox, db)
            MyCombobox.Text = "Model"
        End Using
    End Sub

    ''' <summary>
    ''' Copies the template to a layout named Str_Nom_Folio, then fits that layout's viewports on
    ''' the block box in two transactions. The first only recentres them; the second recentres again
    ''' and sets the scale. Afterwards it reloads the combobox and selects the new layout.
    ''' </summary>
    Private Sub Création_une_presentation(db As Database, ByRef hDevice As LayoutHelperDevice, ByRef lm As LayoutManager, ByRef MyCombobox As ToolStripComboBox, Str_Nom_Folio As String, Bounding_bloc As Double())
        'Creation de la presentation 
        Try
            ' If the copy fails, for example because the name already exists, the message is shown
            ' and the passes below still act on whatever layout carries that name.
            lm.CopyLayout(Str_nom_presentation_modele, Str_Nom_Folio)
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
        End Try
        'modification du nom de la PDG en fonction du nom du folio
        Using myT As Transaction = db.TransactionManager.StartTransaction
            Using LayoutDict As DBDictionary =
             DirectCast(db.LayoutDictionaryId.GetObject(OpenMode.ForRead), DBDictionary)
                For Each entry As DBDictionaryEntry In LayoutDict
                    ' The key comparison is case-insensitive, so "folio 0" would also match "Folio
                    ' 0".
                    If entry.Key = Str_Nom_Folio Then
                        Dim layoutid As ObjectId = entry.Value
                        Using tm As TransactionManager = db.TransactionManager
                            ' Opens the layout for write, skipping erased objects (False) and
                            ' forcing the open on locked layers (True).
                            Using oob As DBObject = myT.GetObject(layoutid, OpenMode.ForWrite, False, True)
                                ' sélectionne le bloc correspondant
                                Using la As Layout = DirectCast(oob, Layout)
                                    Using btr As BlockTableRecord = DirectCast(la.BlockTableRecordId.GetObject(OpenMode.ForWrite), BlockTableRecord)
                                        ' sélectionne l'objet (Ici Viewport)
                                        For Each regen As ObjectId In btr
                                            Using REGENTITY As DBObject = myT.GetObject(regen, OpenMode.ForWrite, False, True)
                                                'Cherche le type d'object
                                                Dim Str_Type_OBJECT As String = ""
                                                Try
                                                    ' The match is on the exact runtime type name, so
                                                    ' every entity whose type is Viewport in this layout
                                                    ' is moved to the same centre.
                                                    Str_Type_OBJECT = REGENTITY.GetType.Name
                                                Catch
                                                End Try
                                                Dim X1 As Double = Bounding_bloc(0)
                                                Dim Y1 As Double = Bounding_bloc(1)
                                                Dim X2 As Double = Bounding_bloc(2)
                                                Dim Y2 As Double = Bounding_bloc(3)
                                                If Str_Type_OBJECT = "Viewport" Then
                                                    Using vptmp As Teigha.DatabaseServices.Viewport = DirectCast(REGENTITY, Teigha.DatabaseServices.Viewport)
                                                        Try
                                                            ' The viewport is unlocked before its view is
                                                            ' changed and is left unlocked afterwards.
                                                            vptmp.Locked = False
                                                            ' Centre of the box. For example, a box from 0, 0 to
                                                            ' 420, 297 gives a centre of 210, 148.5.
                                                            Dim XC As Double = (X1 + X2) / 2
                                                            Dim YC As Double = (Y1 + Y2) / 2
                                                            vptmp.ViewCenter = New Point2d(XC, YC)
                                                        Catch ex As Teigha.Runtime.Exception
                                                            MsgBox(ex.Message)
                                                        End Try
                                                    End Using
                                                End If
                                            End Using
                                        Next
                                    End Using
                                End Using
                            End Using
                            ' Keys in the layout dictionary are unique, so at most one entry
                            ' commits. If no entry matches, myT ends without a commit and nothing
                            ' is changed.
                            myT.Commit()
                        End Using
                    End If
                Next
            End Using
            'Ajuste Location 
            Using transaction2 As Transaction = db.TransactionManager.StartTransaction
                ' The second pass finds the same layout again by name and repeats the centring
                ' before it computes the scale, using the viewport's paper-space width and height.
                Dim layoutDictId = db.LayoutDictionaryId
                Using openDictUID As DBDictionary = DirectCast(layoutDictId.GetObject(OpenMode.ForRead), DBDictionary)
                    For Each entry As DBDictionaryEntry In openDictUID
                        If entry.Key = Str_Nom_Folio Then
                            Dim layoutid As ObjectId = entry.Value
                            Using tm As TransactionManager = db.TransactionManager
                                Using oob As DBObject = transaction2.GetObject(layoutid, OpenMode.ForWrite, False, True)
                                    ' sélectionne le bloc correspondant
                                    Using la As Layout = DirectCast(oob, Layout)
                                        Using btr As BlockTableRecord = DirectCast(la.BlockTableRecordId.GetObject(OpenMode.ForWrite), BlockTableRecord)
                                            ' sélectionne l'objet (Ici Viewport)
                                            For Each regen As ObjectId In btr
                                                Using REGENTITY As DBObject = transaction2.GetObject(regen, OpenMode.ForWrite, False, True)
                                                    'Cherche le type d'object
                                                    Dim Str_Type_OBJECT As String = ""
                                                    Try
                                                        Str_Type_OBJECT = REGENTITY.GetType.Name
                                                    Catch
                                                    End Try
                                                    Dim X11 As Double = Bounding_bloc(0)
                                                    Dim Y11 As Double = Bounding_bloc(1)
                                                    Dim X22 As Double = Bounding_bloc(2)
                                                    Dim Y22 As Double = Bounding_bloc(3)
                                                    If Str_Type_OBJECT = "Viewport" Then
                                                        Using vptmp As Teigha.DatabaseServices.Viewport = DirectCast(REGENTITY, Teigha.DatabaseServices.Viewport)
                                                            Try
                                                                vptmp.Locked = False
                                                                Dim XC As Double = (X11 + X22) / 2
                                                                Dim YC As Double = (Y11 + Y22) / 2
                                                                vptmp.ViewCenter = New Point2d(XC, YC)
                                                                ' The viewport size is read after the centre is set,
                                                                ' and it is the paper-space size that the sheet must
                                                                ' fit into.
                                                                Dim Double_hauteur_fenetre As Double = vptmp.Height
                                                                Dim Double_largeur_fenetre As Double = vptmp.Width

                                                                ' Double_largeur_feuille and Double_hauteur_feuille are the sheet width and height in model
                                                                ' units. A zero side makes its ratio infinite as a
                                                                ' Double, without any exception, so the other side
                                                                ' decides the scale.
                                                                Dim Double_largeur_feuille As Double = X22 - X11
                                                                Dim Double_hauteur_feuille As Double = Y22 - Y11

                                                                ' Double_echelle_X and Double_echelle_Y are how much each side must shrink to
                                                                ' fit. The smaller one wins so the whole sheet fits
                                                                ' both ways, then it is reduced by the percentage.
                                                                ' Example: viewport 400 wide by 280 high, sheet 800
                                                                ' by 400, gives Double_echelle_X = 0.5 and Double_echelle_Y = 0.7, so the scale
                                                                ' is 0.5; at 95 % it becomes 0.475.
                                                                Dim Double_echelle_X As Double = Double_largeur_fenetre / Double_largeur_feuille
                                                                Dim Double_echelle_Y As Double = Double_hauteur_fenetre / Double_hauteur_feuille

                                                                ' The numeric setting is a percentage. 100 makes the
                                                                ' limiting side of the block fill the viewport
                                                                ' exactly, and values above 100 leave part of the
                                                                ' block outside it.
                                                                Dim pourcentage As Double = Form_Schema_Elec.My_Form_Parametre.NumericUpDown_Pourcentage_Fenetres.Value / 100

                                                                ' When both ratios are equal the Else branch uses
                                                                ' the Y ratio, which gives the same scale.
                                                                If Double_echelle_X < Double_echelle_Y Then
                                                                    vptmp.CustomScale = Double_echelle_X * pourcentage
                                                                Else
                                                                    vptmp.CustomScale = Double_echelle_Y * pourcentage
                                                                End If
                                                            Catch ex As Teigha.Runtime.Exception
                                                                MsgBox(ex.Message)
                                                            End Try
                                                        End Using
                                                    End If
                                                End Using
                                            Next
                                        End Using
                                    End Using
                                End Using
                                ' Commits only the matching layout's changes, once, just as in the
                                ' first pass.
                                transaction2.Commit()
                            End Using
                        End If
                    Next
                End Using
            End Using

        End Using
        ' Reloads the list first so the new layout name exists in the combobox before it is
        ' selected. The view helper then receives the drawing and hDevice.
        Using My_Function_Teigha As New Class_DRANERO_Teigha
            My_Function_Teigha.Liste_Layout_dans_ToolStripcombobox(MyCombobox, db)
            MyCombobox.Text = Str_Nom_Folio
            My_Function_Teigha.Modification_View_Extents_et_save_localisation_view(db, hDevice)
        End Using
    End Sub

    ''' <summary>
    ''' Lists the folio and cover-page blocks with the same search set-up as
    ''' Mise_a_jour_all_presentation and returns the largest Column_X among them. It returns -1 when
    ''' none is found.
    ''' </summary>
    Public Function Position_X_Bloc_last_presentation(db As Database) As Double
        Dim DoublePositionX As Double = 0
        'créé un datagridview
        Dim DatagridviewModele_Recherche_bloc As New DataGridView
        With DatagridviewModele_Recherche_bloc
            .AllowUserToAddRows = False
            'Creation des colonnes dans le datagridview (les nom doivent obligatoirement etre identique au fichier ini)
            .Columns.Add("Column_Name", "Column_Name")
            .Columns.Add("Column_Attribut", "Column_Attribut")
            .Columns.Add("Column_Description", "Column_Description")
            .Columns.Add("Column_Liste", "Column_Liste")
        End With
        'Ouverture du fichier xml -> datagridview
        Dim My_Function_fichier_ini As New Class_Fichier_Ini
        My_Function_fichier_ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", DatagridviewModele_Recherche_bloc)

        '**************************************************************************
        'Ajouter les variables supplémentaires dans le datagridview
        '**************************************************************************
        Ajouter_datagridview_varible_bloc_DRANERO_Elements(DatagridviewModele_Recherche_bloc, Type_element_a_reperer.Folios)
        Ajouter_datagridview_varible_bloc_DRANERO_Elements(DatagridviewModele_Recherche_bloc, Type_element_a_reperer.PDG)
        '------------------------------------------------------------------------------

        'créé un datagridview
        Dim datagridview_liste_bloc As New DataGridView
        With datagridview_liste_bloc
            .AllowUserToAddRows = False
            'Creation des colonnes dans le datagridview (les nom doivent obligatoirement etre identique au fichier ini)
            .Columns.Add("Column_HANDEL", "Column_HANDLE")
            .Columns.Add("Column_X", "Column_X")
            .Columns.Add("Column_Y", "Column_Y")
            .Columns.Add("Column_Repere", "Column_Repere")
            .Columns.Add("Column_Nom", "Column_Nom")
            .Columns.Add("Column_Equivalence", "Column_Equivalence")
        End With
        ' Appel la Routine 
        Teigha_Creation_datagriview_liste_bloc(db, DatagridviewModele_Recherche_bloc,
                                               datagridview_liste_bloc, Type_element_a_reperer.PDG)
        'recherche la PDG la plus a droite
        If datagridview_liste_bloc.RowCount = 0 Then
            ' -1 tells the caller that no block was listed.
            DoublePositionX = -1 'Pas de PDG trouvé
        Else
            'Détermine la PDG la plus a droite
            For i = 0 To datagridview_liste_bloc.RowCount - 1 Step 1
                ' The cell value is converted implicitly to Double, so a non-numeric cell would
                ' throw here.
                Dim DoublePositionX1 As Double = datagridview_liste_bloc.Item("Column_X", i).Value
                ' The running maximum starts at 0, so if every X is negative the result is 0. For
                ' example, Xs of -50 and -10 return 0 rather than -10.
                If DoublePositionX < DoublePositionX1 Then
                    DoublePositionX = DoublePositionX1
                End If
            Next
            'Renvoi le Double position X de la PDG la plus a droite
        End If
        Return DoublePositionX
    End Function
    ''' <summary>
    ''' Scans model space for the entity whose handle string equals Str_Handle and returns its
    ''' insertion X, or -1 if there is none.
    ''' </summary>
    Public Function Position_X_Bloc_Handle(db As Database, ByVal Str_Handle As String) As Double
        Dim DoublePositionX As Double = -1 'Pas de PDG trouvé
        Using myT As Transaction = db.TransactionManager.StartTransaction
            Using btr As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Try
                    Using btm As BlockTableRecord = DirectCast(myT.GetObject(btr.Item(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                        For Each btrId As ObjectId In btm
                            Try
                                ' sélectionne le bloc selon l'x,y trouvé
                                Using oo As DBObject = myT.GetObject(btrId, OpenMode.ForRead, False, True)
                                    ' sélectionne le nom de l'objet
                                    Dim Str_nameObject As String = ""
                                    'Cherche le type d'object
                                    Try
                                        Str_nameObject = oo.GetType.Name
                                    Catch
                                    End Try

                                    ' The handle comparison follows Option Compare Text, so letter
                                    ' case in the handle string does not matter.
                                    If oo.Handle.ToString = Str_Handle Then
                                        ' If the matching entity is not a BlockReference, the cast
                                        ' throws. The empty Catch below swallows it and the scan
                                        ' moves on, so the result stays -1.
                                        Using BR1 As BlockReference = DirectCast(oo, BlockReference)
                                            'Renvoi le Double position X de la PDG 
                                            DoublePositionX = BR1.Position.Coordinate(0)
                                            ' Handles are unique in a database, so the scan stops
                                            ' at the first match.
                                            Exit For
                                        End Using
                                    End If
                                End Using
                            Catch
                            End Try
                        Next
                    End Using
                Finally
                    btr.Close()
                End Try
            End Using
        End Using
        Return DoublePositionX
    End Function
    ''' <summary>
    ''' Only works when the menu item is checked; otherwise it returns 0 and changes no colours. It
    ''' first clears earlier marks, then compares every pair of feed names. The count rises once per
    ''' ordered pair, so a name on two rows adds 2 and one on three rows adds 6.
    ''' </summary>
    Public Function Verifier_Doublon_Schema_Elec_Depart(ByRef MyDatagridview As DataGridView, ToolStripMenuItem_Verife_doublon As ToolStripMenuItem) As Integer
        Verifier_Doublon_Schema_Elec_Depart = 0
        'Init de la couleur de fond de la céllule  depart mis en doublon
        If ToolStripMenuItem_Verife_doublon.Checked = True Then
            For i = 0 To MyDatagridview.RowCount - 1 Step 1
                ' Clears an earlier mark by copying the background of the row's DESCRIPTION cell
                ' back onto the NOM_DEPART cell.
                If MyDatagridview.Item("NOM_DEPART", i).Style.BackColor = System.Drawing.Color.LightCoral Then
                    MyDatagridview.Item("NOM_DEPART", i).Style.BackColor = MyDatagridview.Item("DESCRIPTION", i).Style.BackColor
                End If
            Next
            'Vérification des doublons
            For A = 0 To MyDatagridview.RowCount - 1 Step 1
                Dim Chaine_1 As String = ""
                ' Empty or Nothing cells stay "" and are skipped, so blank names are never
                ' flagged.
                If Not MyDatagridview.Item("NOM_DEPART", A).Value = Nothing Then Chaine_1 = MyDatagridview.Item("NOM_DEPART", A).Value
                If Chaine_1 <> "" Then
                    For B = 0 To MyDatagridview.RowCount - 1 Step 1
                        Dim Chaine_2 As String = ""
                        If Not MyDatagridview.Item("NOM_DEPART", B).Value = Nothing Then Chaine_2 = MyDatagridview.Item("NOM_DEPART", B).Value
                        ' Because of Option Compare Text, "D1" and "d1" count as duplicates. The A
                        ' <> B test stops a row from matching itself.
                        If Chaine_2 = Chaine_1 And A <> B Then
                            MyDatagridview.Item("NOM_DEPART", A).Style.BackColor = System.Drawing.Color.LightCoral
                            MyDatagridview.Item("NOM_DEPART", A).ToolTipText = "Doublon"
                            Verifier_Doublon_Schema_Elec_Depart = Verifier_Doublon_Schema_Elec_Depart + 1
                        End If
                    Next
                End If
            Next
        End If
        Return Verifier_Doublon_Schema_Elec_Depart
    End Function
    ''' <summary>
    ''' Writes each checked plan row into the feed grid, starting at the row of the first entry in
    ''' SelectedCells. At least one cell must be selected, or SelectedCells(0) throws. The columns
    ''' map as Column_Reperer to NOM_DEPART, Column_Section to CABLE, Column_Type to TYPE_CABLE and
    ''' Column_Description to DESCRIPTION.
    ''' </summary>
    Public Sub Importation_depart_depuis_paln(ByRef Mydatagridview_Depart As DataGridView, Mydatagridview_plan As DataGridView)
        'Recherche du premier index de Mydatagridview_Depart a partir d'ou vas etre inserré les departs
        Dim Index_premier_index_Mydatagridview_Depart As Integer = Mydatagridview_Depart.SelectedCells(0).RowIndex
        ' This is the offset from the start row. It grows for each row written and for each gray
        ' row skipped. For example, starting at row 5 with row 6 gray, three checked rows land in
        ' rows 5, 7 and 8.
        Dim Numero_de_la_ligne As Integer = 0
        For i = 0 To Mydatagridview_plan.RowCount - 1 Step 1
            If Mydatagridview_plan.Item("Column_CheckBox", i).Value = True Then
                'Ne rien fair si mis en mode maintenance
                Try
                    ' Gray rows at the target position are stepped over. Reading past the last row
                    ' throws here and is ignored, and the bounds check below handles that case.
                    Do While Mydatagridview_Depart.Item("NOM_DEPART", Index_premier_index_Mydatagridview_Depart + Numero_de_la_ligne).Style.BackColor = System.Drawing.Color.Gray
                        Numero_de_la_ligne = Numero_de_la_ligne + 1
                    Loop
                Catch
                End Try
                ' Once the offset runs past the last row, a message is shown and the loop stops.
                ' Rows already written keep their new values.
                If Index_premier_index_Mydatagridview_Depart + Numero_de_la_ligne <= Mydatagridview_Depart.RowCount - 1 Then
                    Mydatagridview_Depart.Item("NOM_DEPART", Index_premier_index_Mydatagridview_Depart + Numero_de_la_ligne).Value = Mydatagridview_plan.Item("Column_Reperer", i).Value
                    Mydatagridview_Depart.Item("CABLE", Index_premier_index_Mydatagridview_Depart + Numero_de_la_ligne).Value = Mydatagridview_plan.Item("Column_Section", i).Value
                    Mydatagridview_Depart.Item("TYPE_CABLE", Index_premier_index_Mydatagridview_Depart + Numero_de_la_ligne).Value = Mydatagridview_plan.Item("Column_Type", i).Value
                    Mydatagridview_Depart.Item("DESCRIPTION", Index_premier_index_Mydatagridview_Depart + Numero_de_la_ligne).Value = Mydatagridview_plan.Item("Column_Description", i).Value
                    Numero_de_la_ligne = Numero_de_la_ligne + 1
                Else
                    MsgBox(My.Resources.Resources.Impossible_d_importer_tous_les, MsgBoxStyle.Information, "DRANERO-BRASANIX")
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Kinds of element the listing and criteria helpers can search for. This file passes only
    ''' Folios and PDG.
    ''' </summary>
    Public Enum Type_element_a_reperer
        Contacteur = 0
        Telerupteur = 1
        Bornes = 2
        Bobine_MX = 3
        Protections = 4
        Folios = 5
        PDG = 6
        Nbre_folios = 7
        Indice_Folio = 8
        Prot_Sous_JDB = 9
        Bornes_Type_2 = 10
        Sommaire_0 = 11
        Sommaire_50 = 12
        Carnet_cables = 13
        Folio_sans_depart = 14
        bornier = 15
        info_armoire = 16
    End Enum
End Class
