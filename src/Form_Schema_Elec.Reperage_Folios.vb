' Handles the form's actions on an open electrical drawing. They update the title block logo and
' revision indices, number terminals, protections, remote switches, contactors and MX coils,
' insert folios and special pages, and copy bus-bar set data from one folio to another. Most
' actions run only when bool_open_dwg is set and work on the shared database db. The drawing work
' is passed to Class_Outils_Schema, Class_Insertion_Modification_Schema or Class_DRANERO_Teigha
' objects, each created and disposed for a single call. After changing the drawing, a handler
' usually reloads DataGridView_Départs through Class_Read_Save_Schema, redraws the preview hDevice
' and sets Bool_modification_du_dwg. Option Compare Text makes every string "=" and "<>" here
' case-insensitive, so a layout typed "model" matches "Model".
Option Compare Text

Imports Unikey.Net
Imports System.ComponentModel
Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.TransactionManager
Imports Teigha.Runtime
Imports Teigha.GraphicsSystem
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports Teigha.LayerManager.LayerInfo
Imports TD_Mgd_objects = Teigha.Mgd.Objects
Imports Teigha.PlottingServices
Imports TD_Mgd_PlottingServices = Teigha.Mgd.PlottingServices
Imports Teigha.Colors
Imports Teigha.Bim
Imports System.Drawing
Imports System.Drawing.Text
Imports Teigha.TV
Imports Teigha.Mgd

Partial Public Class Form_Schema_Elec
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves db through Save_DB before the logo update runs. The logo update then gets the same
    ''' file name held by OpenFileDialog_DWG, together with the path of the logo model.
    ''' </summary>
    Public Sub Mise_a_jour_logo_suivant_path(ByVal Str_path_modele_logo As String)

        Using My_Class_DRANERO_Teigha As Class_DRANERO_Teigha = New Class_DRANERO_Teigha
            My_Class_DRANERO_Teigha.Save_DB(db, True, OpenFileDialog_DWG)
        End Using

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema
            My_Class_Outils_Schema.Mise_a_jour_Logo_depuis_fichier(db, Str_path_modele_logo, OpenFileDialog_DWG.FileName)
        End Using

    End Sub

    ''' <summary>
    ''' Rebuilds the logo from the model path in TextBox_Logo. If that file already exists, the user
    ''' must first agree to close the drawing while the application stays open. Cancel leaves the
    ''' drawing and logo untouched. After the update, the user is told to reopen the file.
    ''' </summary>
    Private Sub Button_save_info_logo_Click(sender As Object, e As EventArgs) Handles Button_save_info_logo.Click  ' Modification & Source image logo

        Dim Str_path_modele_logo As String
        Dim Str_path_dwg As String

        If bool_open_dwg Then

            ' Both paths are read before the drawing may be closed below, so the update gets the
            ' values that were in place when the button was clicked.
            Str_path_dwg = OpenFileDialog_DWG.FileName
            Str_path_modele_logo = TextBox_Logo.Text
            Dim Class_Validation_Power As Class_Validation = New Class_Validation
            ' Only an existing logo file forces the drawing to close. With no file at that path,
            ' the update runs on the drawing that is still open.
            If Class_Validation_Power.Function_Bool_File_Existe(TextBox_Logo.Text) Then
                If MsgBox("Un logo est déja présent dans votre dossier nous devons fermer le schéma électrique pour créer le logo, souhaitez vous continuer ?", vbOKCancel, "DRANERO-BrasaNix") = MsgBoxResult.Ok Then
                    Femerture_fichier_dwg_mais_pas_du_logiciel()
                Else
                    Exit Sub
                End If
            End If


            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                ' Mise_a_jour_Logo gets db, the path of the drawing file and the logo model path.
                ' This is a different call from the Mise_a_jour_Logo_depuis_fichier used by
                ' Mise_a_jour_logo_suivant_path.
                My_Class_Outils_Schema.Mise_a_jour_Logo(db, Str_path_dwg, Str_path_modele_logo)
            End Using
            MsgBox("Traitement terminé, merci de réouvrir votre fichier", MsgBoxStyle.Information, "DRANERO-BRASANIX")

            ' Unlike the other handlers, which set the flag to True after changing the drawing,
            ' this one clears it once the logo has been processed.
            Bool_modification_du_dwg = False

        End If

    End Sub

    ''' <summary>
    ''' Writes the revision grid into the title blocks through Mise_a_jour_indice, shows the done
    ''' message, then marks the drawing as changed.
    ''' </summary>
    Private Sub Button_Valid_Cartouche_Click(sender As Object, e As EventArgs) Handles Button_Valid_Cartouche.Click
        If bool_open_dwg Then
            Mise_a_jour_indice()
            MsgBox(My.Resources.Traitement_terminé, MsgBoxStyle.Information, "DRANERO-BRASANIX")
            Bool_modification_du_dwg = True
        End If
    End Sub

    ''' <summary>
    ''' Passes the rows of DataGridView_Indice, as they stand, to
    ''' Mise_a_jour_informations_Indice_de_revision, which writes them into db.
    ''' </summary>
    Public Sub Mise_a_jour_indice()

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Mise_a_jour_informations_Indice_de_revision(db, DataGridView_Indice)
        End Using

    End Sub

#Region "REPEREFICATION"
    ''' <summary>
    ''' Terminal numbering takes no lettering or folio options, so all four option controls are
    ''' passed as Nothing.
    ''' </summary>
    Public Sub Reperer_bornes()

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Bornes, Nothing, Nothing, Nothing, Nothing)

        End Using


    End Sub
    ''' <summary>
    ''' Protections are numbered with their own group of controls, passed in this order: the letter
    ''' radio button, the folio check box, the text box and the number radio button.
    ''' </summary>
    Public Sub Reperer_disjoncteur()

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Protections, RadioButton_lettre_Prot, CheckBox_folio_protection, TextBox_Texte_Prot, RadioButton_numero_Prot)

        End Using


    End Sub
    ''' <summary>
    ''' Same call as for protections, with the MX coil group of controls in the same argument order.
    ''' </summary>
    Public Sub Reperer_Accessoire_disjoncteur()

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Bobine_MX, RadioButton_Lettre_MX, CheckBox_Folio_MX, TextBox_Texte_MX, RadioButton_Numero_MX)

        End Using


    End Sub

    ''' <summary>
    ''' Numbers remote switches first and contactors second, using a single tool object. Reperer
    ''' runs these two steps in the opposite order.
    ''' </summary>
    Public Sub Reperer_Element_apres_disjoncteur()

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Telerupteur, RadioButton_lettre_tel, CheckBox_Folio_Telerupt, TextBox_texte_tel, RadioButton_numero_tel)
            My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Contacteur, RadioButton_lettre_contacteur, CheckBox_Folio_Contacteur, TextBox_texte_contacteur, RadioButton_numero_contacteur)
        End Using


    End Sub

    ''' <summary>
    ''' Runs every numbering or update step whose check box is ticked, in a fixed order. Folio
    ''' numbering and the TreeView_Folio rebuild come before the summary, cable book and
    ''' terminal-block steps, which read TreeView_Folio. The departures grid is reloaded before the
    ''' cable book and terminal-block steps, which read it. With every box unticked, the grid is
    ''' still reloaded and both flags are still set at the end.
    ''' </summary>
    Public Sub Reperer()

        ' Stays False for the whole run, while the grid is reloaded up to three times, and is set
        ' back to True only after the last step.
        bool_modif_Datagridview = False
        Active_Progress_bar()

        If CheckBox_bornes.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Bornes, Nothing, Nothing, Nothing, Nothing)

            End Using
        End If

        ' Type-2 terminals are numbered separately from the first terminal type, each under its
        ' own check box.
        If CheckBox_Bornes_Type_2.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Bornes_Type_2, Nothing, Nothing, Nothing, Nothing)


            End Using
        End If

        If CheckBox_disj.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Protections, RadioButton_lettre_Prot, CheckBox_folio_protection, TextBox_Texte_Prot, RadioButton_numero_Prot)
            End Using
        End If

        If CheckBox_contacteur.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Contacteur, RadioButton_lettre_contacteur, CheckBox_Folio_Contacteur, TextBox_texte_contacteur, RadioButton_numero_contacteur)
            End Using
        End If

        If CheckBox_tel.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Telerupteur, RadioButton_lettre_tel, CheckBox_Folio_Telerupt, TextBox_texte_tel, RadioButton_numero_tel)
            End Using

        End If

        If CheckBox_reperer_bobine_mx.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Bobine_MX, RadioButton_Lettre_MX, CheckBox_Folio_MX, TextBox_Texte_MX, RadioButton_Numero_MX)

            End Using
        End If

        ' After folio numbering, the folio tree is rebuilt from db, so later steps that take
        ' TreeView_Folio see the new numbers.
        If CheckBox_folio.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Folios, Nothing, Nothing, Nothing, Nothing)


            End Using
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Liste_Folios_Dans_TreeView(db, TreeView_Folio)


            End Using
        End If

        ' Numbers the folio count separately from the folios themselves. It runs after folio
        ' numbering when both boxes are ticked.
        If CheckBox_nombre_folio.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Nbre_folios, Nothing, Nothing, Nothing, Nothing)


            End Using
        End If

        ' The summary is built from TreeView_Folio. The tree is refreshed above only when
        ' CheckBox_folio is also ticked; otherwise it holds the tree as it was before this run.
        If CheckBox_MAJ_Sommaire.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Mise_a_jour_sommaire(db, TreeView_Folio)

            End Using
        End If

        ' This reload runs on every pass, whatever is ticked, so the cable book and terminal-block
        ' steps below start from the drawing's current departures.
        Using My_Class_Read_Save_Schema As Class_Read_Save_Schema = New Class_Read_Save_Schema
            My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)
        End Using

        If CheckBox_MAJ_Carnet_cables.Checked Then

            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                ' The cable book reads both the folio tree and the departures grid. The grid is
                ' reloaded right after so the terminal-block step sees what this step wrote.
                My_Class_Outils_Schema.Mise_a_jour_carnet_cables(db, TreeView_Folio, DataGridView_Départs)
            End Using

            Using My_Class_Read_Save_Schema As Class_Read_Save_Schema = New Class_Read_Save_Schema
                My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)
            End Using

        End If

        If CheckBox_Mise_a_jour_bornier.Checked Then


            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                ' Same pattern as the cable book: the update reads the tree and the grid, then the
                ' grid is reloaded from db.
                My_Class_Outils_Schema.Mise_a_jour_SCHEMA_BORNIER(db, TreeView_Folio, DataGridView_Départs)
            End Using

            Using My_Class_Read_Save_Schema As Class_Read_Save_Schema = New Class_Read_Save_Schema
                My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)
            End Using

        End If

        If CheckBox_Nomenclature.Checked Then

            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Mise_a_jour_Nomenclature(db)
            End Using

        End If

        ' The last folio index step runs last, after every other numbering and page update in this
        ' run.
        If CheckBox_last_indice_folio.Checked Then
            Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Indice_Folio, Nothing, Nothing, Nothing, Nothing)


            End Using
        End If

        Bool_modification_du_dwg = True
        bool_modif_Datagridview = True
        Arret_Progress_bar()
    End Sub

    ''' <summary>
    ''' Runs Reperer and shows the done message only when a drawing is open. Reperer itself sets the
    ''' modified flag.
    ''' </summary>
    Private Sub Button_Valider_reperer_Click(sender As Object, e As EventArgs) Handles Button_Valider_reperer.Click

        If bool_open_dwg Then
            Reperer()
            MsgBox(My.Resources.Traitement_terminé, MsgBoxStyle.Information, "DRANERO-BRASANIX")
        End If

    End Sub

#End Region

#Region "SELECTION FOLIO"


    ''' <summary>
    ''' On a double-click, first switches the layout combo to "Model". A top-level node then zooms
    ''' to the drawing extents and saves the view. A folio node, whose Name holds a block handle,
    ''' shows that block in panel1. On Error Resume Next lets the handler carry on past any failing
    ''' statement, so the node is still highlighted after a failed view change.
    ''' </summary>
    Private Sub TreeView_Folio_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView_Folio.NodeMouseDoubleClick

        Dim Str_handle_objet As String

        On Error Resume Next
        If ToolStripComboBox_Liste_presentation.Text <> "Model" Then
            ToolStripComboBox_Liste_presentation.Text = "Model"
        End If

        If e.Node.Level = 0 Then
            Using My_Class_DRANERO_Teigha As Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                My_Class_DRANERO_Teigha.Modification_View_Extents_et_save_localisation_view(db, hDevice)
            End Using
            e.Node.BackColor = System.Drawing.Color.LightBlue
        Else
            If e.Node.Level = 1 Then
                ' Only the children of "Noeud_Folios" are reset to white. A top-level node
                ' highlighted by an earlier double-click keeps its colour.
                For i = 0 To TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count - 1
                    TreeView_Folio.Nodes("Noeud_Folios").Nodes(i).BackColor = System.Drawing.Color.White
                Next i

                ' The node's Name, not its Text, carries the handle of the folio block that
                ' Afficher_bloc_Handle looks up.
                Str_handle_objet = e.Node.Name

                Using My_Class_DRANERO_Teigha As Class_DRANERO_Teigha = New Class_DRANERO_Teigha
                    My_Class_DRANERO_Teigha.Afficher_bloc_Handle(hDevice, db, panel1, Str_handle_objet)
                End Using

                e.Node.BackColor = System.Drawing.Color.LightBlue
            End If

        End If

    End Sub


    ''' <summary>
    ''' Cancelling every collapse keeps the folio tree always expanded.
    ''' </summary>
    Private Sub TreeView_Folio_BeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles TreeView_Folio.BeforeCollapse
        e.Cancel = True
    End Sub


#End Region

#Region "PDG+FOLIO"

    ''' <summary>
    ''' With a node selected and the answer Yes, returns that node's Index among its siblings. With
    ''' No, it returns 0. With nothing selected, it returns the number of folio nodes, i.e. the
    ''' position after the last one. For example, with 5 folios and no selection it returns 5.
    ''' </summary>
    Private Function Int_Numero_folio_a_creer() As Integer

        Dim Int_compteur As Integer = 0

        If TreeView_Folio.SelectedNode IsNot Nothing Then ' Le noeud à était selectionné 
            If MsgBox(My.Resources.Confirmer_l_insertion_d_une_pr + CStr(TreeView_Folio.SelectedNode.Index), MsgBoxStyle.YesNo, "DRANERO-BRASANIX") = MsgBoxResult.Yes Then
                Return TreeView_Folio.SelectedNode.Index
            Else
                Return 0
            End If
        Else ' Le noeud n'était pas selectionné 
            Return TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count
        End If

    End Function

    ''' <summary>
    ''' Inserts Int_nbr_folio pages of the requested kind, then offers to renumber folios and
    ''' refresh the company, project and revision information on every folio. It then always
    ''' rebuilds the folio tree, redraws if allowed and reloads the departures grid. A count of 0 or
    ''' less inserts nothing, but the tree, view and grid refresh still run.
    ''' </summary>
    Public Sub Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(ByVal Type_element_a_inserer As Class_Outils_Schema.Type_element_a_reperer, ByVal Int_nbr_folio As Integer)

        'Type element a inserer est un enum , il y a de differents enum possibles 

        If bool_open_dwg Then

            ' From here, any failing statement is skipped and execution goes on with the next one,
            ' so a failed insertion still reaches the refreshes and the stop of the progress bar.
            On Error Resume Next
            Active_Progress_bar()
            Dim Bool_maj_info As Boolean
            If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.PDG Then



                ' A cover page is listed in the tree as "Folio 000 - Page de garde"
                ' (Insere_les_elements_dans_treeview); such a level-1 node blocks a new one.
                For i As Integer = 0 To TreeView_Folio.Nodes.Count - 1
                    For j As Integer = 0 To TreeView_Folio.Nodes(i).Nodes.Count - 1
                        If TreeView_Folio.Nodes(i).Nodes(j).Text = "Folio 000 - Page de garde" Then
                            MsgBox("Une page de garde est déjà présente dans votre dessin, une seule page de garde n'est autorisée", vbInformation, "DRANERO-BrasaNix")
                            Exit Sub
                        End If
                    Next j
                Next i
            End If

            Using My_Class_BD_Schema As Class_BD_Schema = New Class_BD_Schema
                Dim Str_bloc As String

                ' Each pass asks Point_3D_Insertion_Nouveau_Folio for a point, with db already
                ' holding the pages inserted in the earlier passes.
                For i = 0 To Int_nbr_folio - 1

                    ' Every kind except the cover page uses the folio frame block. The
                    ' kind-specific block, if any, is added on top of it below.
                    Str_bloc = My_Class_BD_Schema.Str_Bloc_Folios       'l'insertion du bloc folio intégre l'insertion en B du PDG 
                    If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.PDG Then
                        Str_bloc = My_Class_BD_Schema.Str_Bloc_PDG
                    End If

                    Dim Int_Numero_Folio As Integer

                    Int_Numero_Folio = TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count

                    Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                        My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, Str_bloc, My_Class_BD_Schema.Point_3D_Insertion_Nouveau_Folio(db), "", "")
                    End Using

                    If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.Folios Then
                        Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                            ' A new folio gets the legend block, then one departure block per
                            ' slot.
                            My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, My_Class_BD_Schema.Str_Bloc_Départ_Legende, My_Class_BD_Schema.Point_3D_Insertion_Départ_Legende(db), "", "")

                            ' Slots are numbered from 1: with Int_Nombre_départ_par_folio equal to
                            ' 3, departures go to positions 1, 2 and 3.
                            For j = 0 To My_Class_BD_Schema.Int_Nombre_départ_par_folio - 1
                                My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, My_Class_BD_Schema.Str_Bloc_Départ, My_Class_BD_Schema.Point_3D_Insertion_Départ(db, j + 1), "", "")
                            Next j
                        End Using
                    Else
                        ' Summary, cable book, terminal-block and cabinet-information pages each
                        ' add one content block at the legend's insertion point. Kinds matched by
                        ' none of these branches, the cover page included, add nothing beyond
                        ' their page block.
                        If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.Sommaire_0 Then
                            Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                                My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, My_Class_BD_Schema.Str_Bloc_Sommaire_0, My_Class_BD_Schema.Point_3D_Insertion_Départ_Legende(db), "", "")
                            End Using
                        Else
                            If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.Sommaire_50 Then
                                Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                                    My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, My_Class_BD_Schema.Str_Bloc_Sommaire_50, My_Class_BD_Schema.Point_3D_Insertion_Départ_Legende(db), "", "")
                                End Using
                            Else
                                If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.Carnet_cables Then
                                    Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                                        My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, My_Class_BD_Schema.Str_Bloc_Carnet_cables, My_Class_BD_Schema.Point_3D_Insertion_Départ_Legende(db), "", "")
                                    End Using
                                Else
                                    If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.bornier Then
                                        Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                                            My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, My_Class_BD_Schema.Str_Bloc_BORNIERS, My_Class_BD_Schema.Point_3D_Insertion_Départ_Legende(db), "", "")
                                        End Using
                                    Else
                                        If Type_element_a_inserer = Class_Outils_Schema.Type_element_a_reperer.info_armoire Then
                                            Using My_Class_Insertion_Modification_Schema As Class_Insertion_Modification_Schema = New Class_Insertion_Modification_Schema
                                                ' The cabinet-information block is named directly
                                                ' here, unlike the other blocks, whose names come
                                                ' from Class_BD_Schema.
                                                My_Class_Insertion_Modification_Schema.Insertion_Bloc_Model_Space_SANS_VISIBILITE(db, "DRANERO_INFO_ARMOIRE", My_Class_BD_Schema.Point_3D_Insertion_Départ_Legende(db), "", "")
                                            End Using
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next

                ' Starts as False, so nothing is updated when the user answers No.
                Bool_maj_info = False

                ' When Bool_afficher_message is False, the four updates run without asking.
                If Me.Bool_afficher_message Then

                    If MsgBox("Suite à la création d'un nouveau folio souhaitez-vous sur l'ensemble des folios : " + vbCrLf & "- Mettre à jour les repères ?" + vbCrLf & "- Mettre à jour les informations société  ?" + vbCrLf & "- Mettre à jour les informations de l'affaire ?" + vbCrLf & "- Mettre à jour l'ensemble des indices de révisions ?", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.Yes Then
                        Bool_maj_info = True

                    End If
                Else
                    Bool_maj_info = True ' L'utilisateur a choisi de ne plus affichier cette fenetre

                End If

                ' Folios are renumbered before the company, project and index data are written, so
                ' those three updates run on the numbered folios.
                If Bool_maj_info Then
                    'Reperage folio
                    Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                        My_Class_Outils_Schema.Reperer_Elements(db, Class_Outils_Schema.Type_element_a_reperer.Folios, Nothing, Nothing, Nothing, Nothing)
                    End Using

                    'Mise a jour information société 
                    Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                        My_Class_Outils_Schema.Mise_a_jour_informations_societe(db, TextBox_nom_societe.Text, TextBox_Adresse.Text, TextBox_Code_postal_et_ville.Text, TextBox_Contact.Text)

                    End Using

                    'Mise a jour information affaire 
                    Maj_info_affaire()


                    Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                        'Mise a jour des indices
                        My_Class_Outils_Schema.Mise_a_jour_informations_Indice_de_revision(db, DataGridView_Indice)


                    End Using
                End If

                Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
                    ' The tree is rebuilt after every insertion, whether or not the information
                    ' was updated, so it lists the new pages.
                    My_Class_Outils_Schema.Liste_Folios_Dans_TreeView(db, TreeView_Folio)

                End Using
                'Dans ces cas de figures Autocad etait déjà open donc on peut réactualisé l'affichage 
                If Bool_mise_a_jour_dwg Then

                    ' A redraw needs both Bool_mise_a_jour_dwg and image display to be on.
                    ' Otherwise the preview shows its earlier image until the next refresh.
                    If Me.Bool_ne_plus_afficher_image = False Then
                        hDevice.Update()
                    End If

                End If


                'Metre a jour datagridview_depart 
                bool_modif_Datagridview = False
                ' The reload runs with bool_modif_Datagridview set to False, and the flag is set
                ' back to True once the grid holds the drawing's departures.
                Using My_Class_Read_Save_Schema As Class_Read_Save_Schema = New Class_Read_Save_Schema
                    My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)
                End Using
                bool_modif_Datagridview = True
            End Using
            Arret_Progress_bar()
        End If

    End Sub

    ''' <summary>
    ''' Inserts a single cover page. Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables refuses it
    ''' if the tree already lists one.
    ''' </summary>
    Private Sub ToolStripButton_Inserer_dwg_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Inserer_dwg.Click
        If bool_open_dwg Then
            Bool_modification_du_dwg = True
            Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.PDG, 1)
        End If
    End Sub

    ''' <summary>
    ''' Inserts as many folios as the toolbar box asks for, then sets the box back to 1. For
    ''' example, "3" inserts three folios. Text rejected by IsNumeric does nothing and leaves the
    ''' box as typed.
    ''' </summary>
    Private Sub Nouveau_FOLIO_ToolStripButton_Click(sender As Object, e As EventArgs) Handles Nouveau_FOLIO_ToolStripButton_Ajouter.Click
        If bool_open_dwg Then
            If IsNumeric(ToolStripTextBox_Nbre_folio.Text) Then
                ' The text converts implicitly; text that cannot be read as a number inserts nothing.
                Dim Int_nbr_folio As Integer = ToolStripTextBox_Nbre_folio.Text
                Bool_modification_du_dwg = True
                Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.Folios, Int_nbr_folio)
                ' The Integer 1 is converted to the text "1" on assignment.
                ToolStripTextBox_Nbre_folio.Text = 1

            End If
        End If

    End Sub

#End Region

#Region "DATAGRIDVIEW_DEPART"


#Region "MENUE de copie"
    ''' <summary>
    ''' The copied cells are kept in nbre_de_copie and liste_copier, which the paste handler and the
    ''' keyboard shortcuts of the departures grid share.
    ''' </summary>
    Private Sub CopierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierToolStripMenuItem.Click

        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Copier_Datagridview(DataGridView_Départs, nbre_de_copie, liste_copier)

    End Sub

    Private Sub CollerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollerToolStripMenuItem.Click

        Dim My_Class_outils As New Class_Outils
        ' Pastes from the same nbre_de_copie and liste_copier pair that the copy handler filled.
        ' The revision grid uses its own pair, so copying in one grid never pastes into the other.
        My_Class_outils.Coller_Datagridview(DataGridView_Départs, nbre_de_copie, liste_copier, False)

    End Sub

    Private Sub SupprimerCelluleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerCelluleToolStripMenuItem.Click

        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Suppresion_valeur_cellule_Datagridview(DataGridView_Départs)

    End Sub

    ''' <summary>
    ''' bool_effacer_ligne is True only while the row is being removed. The preview is then resized
    ''' to panel1's bounds and redrawn if image display is on.
    ''' </summary>
    Private Sub ToolStripMenuItem_supp_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_supp.Click
        Dim rect As System.Drawing.Rectangle
        bool_effacer_ligne = True
        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Effacer_Ligne_Datagridview(DataGridView_Départs)

        'Mise a jour de l'affichage
        rect = panel1.Bounds
        hDevice.OnSize(rect)
        If Me.Bool_ne_plus_afficher_image = False Then
            hDevice.Update()
        End If
        bool_effacer_ligne = False
    End Sub

    Private Sub ToolStripMenuItem_dupliquer_aval_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_dupliquer_aval.Click

        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Dupliquer_Ligne_Aval_Datagridview(DataGridView_Départs)

    End Sub

    Private Sub ToolStripMenuItem_dupliquer_amont_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_dupliquer_amont.Click

        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Dupliquer_Ligne_Amont_Datagridview(DataGridView_Départs)

    End Sub

    ''' <summary>
    ''' A click on a gray DESCRIPTION cell opens the bus-bar set form for that departure, filled
    ''' from db through the departure's handle. The drawing is marked as changed however the dialog
    ''' closes. Any click on a data row also resizes and redraws the preview, unless
    ''' Bool_arret_affichage is set.
    ''' </summary>
    Private Sub DataGridView_Départs_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Départs.CellClick
        ' Header clicks have a RowIndex of -1 and are ignored entirely, with no redraw.
        If e.RowIndex >= 0 Then ' Verifier que l'on click bien dans une ligne 

            If DataGridView_Départs.Columns(e.ColumnIndex).Name = "DESCRIPTION" Then ' Etre sur la bonne colonne 
                If DataGridView_Départs.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = System.Drawing.Color.Gray Then 'le bouton est active c'est qu'il y a un jdb pour le départ click 
                    Dim Str_handle As String
                    Str_handle = DataGridView_Départs.Item("HANDLE_DEPART", e.RowIndex).Value
                    ' The form gets the handle in its constructor, and its grid is filled from db
                    ' before ShowDialog.
                    Dim form As Form_JDB_Schema_Elec = New Form_JDB_Schema_Elec(Str_handle)
                    Dim Class_Read_Save_Schema As Class_Read_Save_Schema = New Class_Read_Save_Schema
                    Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_JDB(db, Str_handle, form, Nothing)
                    Dim Boul_confirme_dialog_JDB As MsgBoxResult = form.ShowDialog
                    GC.Collect()
                    Bool_modification_du_dwg = True
                End If
            End If
            'Mise a jour de l'affichage
            If Bool_arret_affichage = False Then

                Dim rect As System.Drawing.Rectangle = panel1.Bounds
                hDevice.OnSize(rect)
                If Me.Bool_ne_plus_afficher_image = False Then
                    hDevice.Update()
                End If
            End If

        End If
    End Sub


#End Region


#End Region

#Region "PRESENTATION"
    ''' <summary>
    ''' Rebuilds all layouts from db through Mise_a_jour_all_presentation, which also gets the
    ''' layout manager lm, the preview device and the layout combo.
    ''' </summary>
    Public Sub mise_a_jour_presentation()

        Using My_Class_Outils_Schema As Class_Outils_Schema = New Class_Outils_Schema()
            My_Class_Outils_Schema.Mise_a_jour_all_presentation(db, lm, hDevice, ToolStripComboBox_Liste_presentation)
        End Using

    End Sub

    Private Sub Button_creation_presentation_Click(sender As Object, e As EventArgs) Handles Button_creation_presentation.Click

        If bool_open_dwg Then
            Bool_modification_du_dwg = True
            Active_Progress_bar()

            ' Switches back to the model layout before the layouts are rebuilt.
            If ToolStripComboBox_Liste_presentation.Text <> "Model" Then
                ToolStripComboBox_Liste_presentation.Text = "Model"
            End If
            mise_a_jour_presentation()
            MsgBox(My.Resources.Créations_éffectuées, MsgBoxStyle.Information, "DRANERO-BrasaNix")
            Arret_Progress_bar()
        End If

    End Sub

#End Region


#Region "Evènements de la fenêtre"

    Private Sub QuitterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitterToolStripMenuItem.Click
        ' La demande d'enregistrement est faite par FormClosing.
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the user cancels the save prompt, the drawing stays open. Otherwise it is closed while
    ''' the application keeps running.
    ''' </summary>
    Private Sub ToolStripButton_close_dwg_Click(sender As Object, e As EventArgs) Handles ToolStripButton_close_dwg.Click
        If bool_open_dwg = True Then
            If Proposer_Enregistrement() = MsgBoxResult.Cancel Then Exit Sub
            Femerture_fichier_dwg_mais_pas_du_logiciel()
        End If
    End Sub

    Private Sub EnregistrerSousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnregistrerSousToolStripMenuItem.Click
        If bool_open_dwg = True Then
            Save_AS_DWG()
        End If
    End Sub

    Private Sub Button_Note_de_calcul_Click(sender As Object, e As EventArgs) Handles Button_Note_de_calcul.Click
        If bool_open_dwg = True Then
            Note_de_calcul_Model_DRANERO()
        End If
    End Sub

    Private Sub AideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AideToolStripMenuItem.Click
        TabControl_Schema.SelectedTab = TabPage_Aide
    End Sub

    Private Sub Button_copier_Click(sender As Object, e As EventArgs) Handles Button_copier.Click
        ' Clipboard.SetText refuse une chaîne vide.
        If TextBox_Key.Text <> "" Then
            Clipboard.SetText(TextBox_Key.Text)
        End If
    End Sub

    ''' <summary>
    ''' Inserts one cabinet-information page through the same routine as folios and cover pages.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If bool_open_dwg = True Then
            Bool_modification_du_dwg = True
            Création_folios_ou_pdg_ou_sommaire_ou_carnet_cables(Class_Outils_Schema.Type_element_a_reperer.info_armoire, 1)
        End If
    End Sub

    ''' <summary>
    ''' Ticking the item runs Verifier_description_egale_type(True). Unticking it gives every
    ''' LightCoral TYPE_PROTECTION cell the background of the DESCRIPTION cell on the same row.
    ''' Cells of any other colour are left as they are.
    ''' </summary>
    Private Sub ToolStripMenuItem_Descrption_Type_Verif_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Descrption_Type_Verif.Click
        If ToolStripMenuItem_Descrption_Type_Verif.Checked = False Then
            ToolStripMenuItem_Descrption_Type_Verif.Checked = True
            Verifier_description_egale_type(True)
        Else
            ToolStripMenuItem_Descrption_Type_Verif.Checked = False
            For i = 0 To DataGridView_Départs.RowCount - 1
                If DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = System.Drawing.Color.LightCoral Then
                    DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = DataGridView_Départs.Item("DESCRIPTION", i).Style.BackColor
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Only toggles the check mark. The checked state is read elsewhere.
    ''' </summary>
    Private Sub ToolStripMenuItem_Inserer_des_départs_types_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Inserer_des_départs_types.Click
        ToolStripMenuItem_Inserer_des_départs_types.Checked = Not ToolStripMenuItem_Inserer_des_départs_types.Checked
    End Sub

    ''' <summary>
    ''' Changing the layout makes db the working database, selects the layout by the combo's text
    ''' and rebuilds the preview device on panel1. hDevice is tested again after initializeGraphics,
    ''' so the redraw runs only if a device is set after that call.
    ''' </summary>
    Private Sub ToolStripComboBox_Liste_presentation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox_Liste_presentation.SelectedIndexChanged
        If db Is Nothing Then Exit Sub
        HostApplicationServices.WorkingDatabase = db
        LayoutManager.Current.CurrentLayout = ToolStripComboBox_Liste_presentation.Text
        ' L'ancien périphérique montre l'ancienne présentation : il est libéré avant d'en créer un autre.
        If hDevice IsNot Nothing Then hDevice.Dispose()
        Using Class_Teigha As New Class_DRANERO_Teigha
            Class_Teigha.initializeGraphics(panel1, db, hDevice)
        End Using
        If Me.Bool_ne_plus_afficher_image = False AndAlso hDevice IsNot Nothing Then hDevice.Update()
    End Sub

    ''' <summary>
    ''' Handling DataError stops the grid from showing its default error dialog for values it cannot
    ''' format or parse.
    ''' </summary>
    Private Sub DataGridView_Départs_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_Départs.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' 3 est Ctrl+C, 22 Ctrl+V, 24 Ctrl+X, comme dans la fenêtre des jeux de barres.
    ''' </summary>
    Private Sub DataGridView_Départs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView_Départs.KeyPress
        Dim My_Class_outils As New Class_Outils
        ' RefreshEdit reloads the current cell's editor from the stored cell value, dropping any
        ' uncommitted typing, before a shortcut acts.
        DataGridView_Départs.RefreshEdit()
        If e.KeyChar = Chr(3) Then My_Class_outils.Copier_Datagridview(DataGridView_Départs, nbre_de_copie, liste_copier)
        If e.KeyChar = Chr(22) Then My_Class_outils.Coller_Datagridview(DataGridView_Départs, nbre_de_copie, liste_copier, False)
        ' Cut is copy followed by clearing the selected cells, so the cleared values stay
        ' available to paste.
        If e.KeyChar = Chr(24) Then
            My_Class_outils.Copier_Datagridview(DataGridView_Départs, nbre_de_copie, liste_copier)
            My_Class_outils.Suppresion_valeur_cellule_Datagridview(DataGridView_Départs)
        End If
    End Sub

    Private Sub DataGridView_Départs_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_Départs.KeyDown
        ' Delete clears the selected cells only after the user answers Yes. The rows themselves
        ' are kept.
        If e.KeyData = Keys.Delete Then
            If MsgBox("Souhaitez vous effacer les cellules sélectionnées ?", vbYesNo, "DRANERO-BrasaNix") = vbYes Then
                Dim My_Class_outils As New Class_Outils
                My_Class_outils.Suppresion_valeur_cellule_Datagridview(DataGridView_Départs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same shortcuts as the departures grid, using the revision grid's own buffers,
    ''' nbre_de_copie_Indice and liste_copier_Indice.
    ''' </summary>
    Private Sub DataGridView_Indice_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView_Indice.KeyPress
        Dim My_Class_outils As New Class_Outils
        DataGridView_Indice.RefreshEdit()
        If e.KeyChar = Chr(3) Then My_Class_outils.Copier_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice)
        If e.KeyChar = Chr(22) Then My_Class_outils.Coller_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice, False)
        If e.KeyChar = Chr(24) Then
            My_Class_outils.Copier_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice)
            My_Class_outils.Suppresion_valeur_cellule_Datagridview(DataGridView_Indice)
        End If
    End Sub

    ''' <summary>
    ''' Menu copy for the revision grid, filling the same buffers as its Ctrl+C.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Copier_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice)
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Coller_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice, False)
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Dim My_Class_outils As New Class_Outils
        My_Class_outils.Suppresion_valeur_cellule_Datagridview(DataGridView_Indice)
    End Sub

    ''' <summary>
    ''' Retient le folio de la ligne grise « Jeux de barres » sélectionnée : son jeu de barres sera
    ''' collé sur un autre folio.
    ''' </summary>
    Private Sub CopierJeuDeBarreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierJeuDeBarreToolStripMenuItem.Click
        ' Only the handle is stored here. Nothing is read from the drawing until the paste, so the
        ' paste uses the source folio's state at paste time.
        If bool_open_dwg = False Then Exit Sub
        ' Exactly one selected cell is required, because its row decides which folio is meant.
        If DataGridView_Départs.SelectedCells.Count <> 1 Then
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.Information, "DRANERO-BrasaNix")
            Exit Sub
        End If
        Dim Int_Row As Integer = DataGridView_Départs.SelectedCells(0).RowIndex
        ' A gray NOM_DEPART cell marks a folio's bus-bar set row, and only such a row can be
        ' copied.
        If DataGridView_Départs.Item("NOM_DEPART", Int_Row).Style.BackColor = System.Drawing.Color.Gray Then
            Str_HANDLE_JDB_Copier = DataGridView_Départs.Item("HANDLE_DEPART", Int_Row).Value
        Else
            MsgBox(My.Resources.Impossible_de_copier_ce_type_d, MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If
    End Sub

    ''' <summary>
    ''' Colle le jeu de barres copié sur le folio de la ligne grise sélectionnée. Les lignes des deux
    ''' folios sont lues comme pour la fenêtre des jeux de barres, puis celles du folio copié sont
    ''' reportées cellule par cellule dans la fenêtre (non affichée) du folio cible : ses modifications
    ''' de cellule insèrent ou remplacent les blocs, comme si l'utilisateur les saisissait.
    ''' </summary>
    Private Sub CollerJeuDeBarreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollerJeuDeBarreToolStripMenuItem.Click
        ' Nothing happens until a bus-bar set has been copied.
        If bool_open_dwg = False Or String.IsNullOrEmpty(Str_HANDLE_JDB_Copier) Then Exit Sub
        If DataGridView_Départs.SelectedCells.Count <> 1 Then
            MsgBox(My.Resources.Veuillez_sélectionner_une_seul, MsgBoxStyle.Information, "DRANERO-BrasaNix")
            Exit Sub
        End If
        Dim Int_Row As Integer = DataGridView_Départs.SelectedCells(0).RowIndex
        ' The target must also be a gray bus-bar set row. Any other row gets a message and no
        ' change.
        If DataGridView_Départs.Item("NOM_DEPART", Int_Row).Style.BackColor <> System.Drawing.Color.Gray Then
            MsgBox("Merci de sélectionner la ligne « Jeux de barres » du folio", MsgBoxStyle.Information, "DRANERO-BrasaNix")
            Exit Sub
        End If
        Dim Str_handle_cible As String = DataGridView_Départs.Item("HANDLE_DEPART", Int_Row).Value

        ' Le niveau et le type de protection passent avant le jeu de barres, qui en dépend ; le jeu de
        ' barres avant sa protection et ses accessoires.
        Dim Colonnes() As String = {"Column_Niveau", "Column_Couleur", "TYPE_PROTECTION", "Column_Type_JDB", "PROTECTION", "DIFFERENTIEL", "ACCESSOIRE_PROTECTION", "Column_Acc_JDB",
                                    "REPERE", "INTENSITE", "TYPE", "TYPE_2", "TYPE_3", "REPERE_ACCESSOIRE_PROTECTION", "REPERE_ACC_JDB", "Column_Nom_JDB"}
        ' Both forms are created and filled but never shown. The Using block disposes both once
        ' the cells are copied.
        Using Form_source As New Form_JDB_Schema_Elec(Str_HANDLE_JDB_Copier), Form_cible As New Form_JDB_Schema_Elec(Str_handle_cible)
            Using My_Class_Read_Save_Schema As New Class_Read_Save_Schema
                My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_JDB(db, Str_HANDLE_JDB_Copier, Form_source, Nothing)
                My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_JDB(db, Str_handle_cible, Form_cible, Nothing)
            End Using
            ' Rows are matched by index: row i of the source goes to row i of the target. Columns
            ' are written in the order of Colonnes.
            For i = 0 To Form_source.DataGridView_JDB.RowCount - 1
                For Each Str_colonne As String In Colonnes
                    ' Target cells marked ReadOnly keep their value, even when the source cell
                    ' differs.
                    If Form_cible.DataGridView_JDB.Item(Str_colonne, i).ReadOnly = False Then
                        Form_cible.DataGridView_JDB.Item(Str_colonne, i).Value = Form_source.DataGridView_JDB.Item(Str_colonne, i).Value
                    End If
                Next
            Next
        End Using
        Bool_modification_du_dwg = True

        ' The departures grid is reloaded from db so that it shows the blocks the hidden target
        ' form changed.
        bool_modif_Datagridview = False
        Using My_Class_Read_Save_Schema As New Class_Read_Save_Schema
            My_Class_Read_Save_Schema.Read_Schema_pour_remplir_datagridview_départ(db, DataGridView_Départs)
        End Using
        bool_modif_Datagridview = True

        ' The preview is resized to panel1's bounds and redrawn if image display is on.
        hDevice.OnSize(panel1.Bounds)
        If Me.Bool_ne_plus_afficher_image = False Then hDevice.Update()
    End Sub

    Private Sub DataGridView_Départs_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView_Départs.DragEnter
        ' Only FileDrop data is accepted, as a copy. The cable row below is read from that same
        ' format.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Reçoit une ligne de câble glissée depuis l'import du plan d'implantation : repère, section,
    ''' type, description, puissance, longueur, commentaire, dans cet ordre.
    ''' </summary>
    Private Sub DataGridView_Départs_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView_Départs.DragDrop
        ' The dropped data must be an Object array of at least 7 items. Anything else, an array of
        ' file paths included, is ignored.
        Dim cable() As Object = TryCast(e.Data.GetData(DataFormats.FileDrop), Object())
        If cable Is Nothing OrElse cable.Length < 7 Then Exit Sub
        ' e.X and e.Y are screen coordinates, so they are converted to the grid's client
        ' coordinates before the hit test.
        Dim pt As System.Drawing.Point = DataGridView_Départs.PointToClient(New System.Drawing.Point(e.X, e.Y))
        Dim Int_Row As Integer = DataGridView_Départs.HitTest(pt.X, pt.Y).RowIndex
        ' A drop outside any row gives -1 and is ignored.
        If Int_Row < 0 Then Exit Sub
        ' Les lignes grises sont les folios et les jeux de barres.
        If DataGridView_Départs.Item("NOM_DEPART", Int_Row).Style.BackColor = System.Drawing.Color.Gray Then Exit Sub
        ' A cable type not yet listed is added to TYPE_CABLE's items, so the value written below
        ' is one of its listed items.
        If cable(2) IsNot Nothing AndAlso TYPE_CABLE.Items.Contains(cable(2)) = False Then TYPE_CABLE.Items.Add(cable(2))
        Dim Colonnes() As String = {"NOM_DEPART", "CABLE", "TYPE_CABLE", "DESCRIPTION", "PUISSANCE", "LONGUEUR", "COMMENTAIRE"}
        ' Item i goes to column Colonnes(i): the mark cable(0) goes to NOM_DEPART, the section
        ' cable(1) to CABLE, and so on up to the comment cable(6) in COMMENTAIRE. Any items after
        ' the seventh are ignored.
        For i = 0 To 6
            DataGridView_Départs.Item(Colonnes(i), Int_Row).Value = cable(i)
        Next
        Bool_modification_du_dwg = True
        ' After the row is filled, the import form checks the departures grid through
        ' Verification_départ_importe.
        My_Form_Import_depuis_plan.Verification_départ_importe(DataGridView_Départs)
    End Sub

    Private Sub panel1_DragEnter(sender As Object, e As DragEventArgs) Handles panel1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Opens a DWG dropped on the preview, as Open does with a file chosen in the dialog.
    ''' </summary>
    Private Sub panel1_DragDrop(sender As Object, e As DragEventArgs) Handles panel1.DragDrop
        Dim Fichiers() As String = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
        ' Only the first dropped file is considered, and its name must end in ".dwg", in any case.
        If Fichiers Is Nothing OrElse Fichiers.Length = 0 OrElse Not Fichiers(0).EndsWith(".dwg", StringComparison.OrdinalIgnoreCase) Then Exit Sub
        ' The current drawing may be saved first. Cancel keeps it open and skips the new file.
        If Proposer_Enregistrement() = MsgBoxResult.Cancel Then Exit Sub
        Bool_New_fichier_dwg = False
        Dim Bool_ok As Boolean = False
        ' The dropped path is passed as both path arguments. bool_open_dwg is set only when
        ' Bool_ok comes back True.
        Lancement_application(Bool_ok, Fichiers(0), Fichiers(0))
        If Bool_ok = True Then bool_open_dwg = True
    End Sub

#End Region

End Class
