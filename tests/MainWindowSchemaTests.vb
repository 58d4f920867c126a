Imports System.Drawing
Imports ClosedXML.Excel
Imports Teigha.DatabaseServices

' Jobs M15-M30 of the main window (Form_Schema_Elec), run through its own joined events; results are
' read back from the saved drawing, the written workbooks and the grids.
Public Class MainWindowSchemaTests

    ''' <summary>
    ''' Resolved beside the test assembly, in its data folder. M28 and M29 use this database as the
    ''' one without a Circuits table, so both expect a failed or empty read from it.
    ''' </summary>
    Private Shared ReadOnly Fichier_mdb As String = Path.Combine(Path.GetDirectoryName(GetType(MainWindowSchemaTests).Assembly.Location), "data", "fruit.mdb")


    ''' <summary>Opens a copy of the multi-line model, the user's INI set to the same model.</summary>
    Private Shared Function Ouvrir() As String
        ' The UNIFILAIRE setting is written as "False" before the model is opened, so every test
        ' starts from the same INI value whatever an earlier run left. The return value is the
        ' path given back by Ouvrir_modele, which later tests save to and read from.
        Call New Class_Fichier_Ini().Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", "False")
        Return Ouvrir_modele("Schema Elec.dwg")
    End Function

    Private Shared Function Premiere_feuille(chemin As String) As IXLWorksheet
        ' Only the first sheet is read. M27 and M28 find their values there by fixed row and
        ' column numbers.
        Return New XLWorkbook(chemin).Worksheet(1)
    End Function


    ''' <summary>Saves the open drawing with the toolbar button and reads its blocks back.</summary>
    Private Shared Function Enregistrer_et_relire(chemin As String) As List(Of Bloc)
        ' The save goes through the toolbar button, so the window's own save handler writes the
        ' file. Blocs then reads that file, so the assertions see what was actually saved, not the
        ' grid's in-memory state.
        Fenetre.EnregistrerToolStripButton.PerformClick()
        Return Blocs(chemin)
    End Function

    Private Shared Function Compter(blocs As List(Of Bloc), nom As String) As Integer
        ' Matches the block name exactly, so a name that is only a prefix of another is not
        ' counted.
        Return blocs.Where(Function(b) b.Nom = nom).Count()
    End Function

    Private Shared Function Par_handle(blocs As List(Of Bloc), handle As Object) As Bloc
        ' Single throws if no block or more than one block has the handle. The caller's value,
        ' often an Object read from a grid cell, is passed through CStr before it is compared with
        ' the stored handle string.
        Return blocs.Single(Function(b) b.Handle = CStr(handle))
    End Function

    ''' <summary>Index of the n-th feeder row (not a grey busbar row) of the feeder grid.</summary>
    Private Shared Function Depart(n As Integer) As Integer
        ' Grey is the only test used on the NOM_DEPART cell to tell busbar rows from feeder rows.
        ' For example, with rows grey, white, white, grey, white, Depart(0) is 1 and Depart(2) is
        ' 4. ElementAt throws when the grid has fewer feeder rows than n+1.
        Dim g = Fenetre.DataGridView_Départs
        Return Enumerable.Range(0, g.RowCount).Where(Function(r) g.Item("NOM_DEPART", r).Style.BackColor <> Color.Gray).ElementAt(n)
    End Function

    Private Shared Function Ligne_JDB(n As Integer) As Integer
        Dim g = Fenetre.DataGridView_Départs
        ' This is the mirror of Depart and keeps only the grey rows. With rows grey, white, white,
        ' grey, Ligne_JDB(0) is 0 and Ligne_JDB(1) is 3, one grey row per folio as M21 uses them.
        Return Enumerable.Range(0, g.RowCount).Where(Function(r) g.Item("NOM_DEPART", r).Style.BackColor = Color.Gray).ElementAt(n)
    End Function

    ''' <summary>Selects one cell as a click does.</summary>
    Private Shared Sub Selectionner(g As DataGridView, colonne As String, ligne As Integer)
        ' Clearing first stops cells selected by an earlier step from joining the selection, which
        ' the copy and paste handlers would otherwise see.
        g.ClearSelection()
        ' Both the current cell and the selection are set, so a handler that reads either one
        ' finds the same cell.
        g.CurrentCell = g.Item(colonne, ligne)
        g.Item(colonne, ligne).Selected = True
    End Sub

    <Fact>
    Public Sub M15_folios_of_every_kind_are_inserted_into_the_drawing()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim avant = Blocs(chemin)
                     ' Counted before any insertion. The node count at the end is checked against
                     ' this number plus seven.
                     Dim folios = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count
                     ' A count that is not a number inserts nothing.
                     f.ToolStripTextBox_Nbre_folio.Text = "a"
                     ' Each insertion entry is clicked once while the count is still invalid. The
                     ' later assertions of exactly +7 folios and +1 per named block show that this
                     ' loop must add nothing.
                     For Each menu In New ToolStripItem() {f.Nouveau_FOLIO_ToolStripButton_Ajouter, f.InsérerUnFolioCarnetDeCâbleToolStripMenuItem, f.InsérerUnFolioSommaire0À50ToolStripMenuItem, f.InsérerUnFolioSommaire50À100ToolStripMenuItem, f.InsérerUnBornierToolStripMenuItem}
                         menu.PerformClick()
                     Next
                     ' With a count of 2, the folio button adds two folios. Each of the other
                     ' entries is then expected to add one block of its own kind, as the loop at
                     ' the assertions checks.
                     f.ToolStripTextBox_Nbre_folio.Text = "2"
                     f.Nouveau_FOLIO_ToolStripButton_Ajouter.PerformClick()
                     f.InsérerUnFolioCarnetDeCâbleToolStripMenuItem.PerformClick()
                     f.InsérerUnFolioSommaire0À50ToolStripMenuItem.PerformClick()
                     f.InsérerUnFolioSommaire50À100ToolStripMenuItem.PerformClick()
                     f.InsérerUnBornierToolStripMenuItem.PerformClick()
                     f.ToolStripButton2.PerformClick()
                     ' The model has its cover page: a second one is refused.
                     Repondre(Bouton("OK"))
                     ' The answer is set up before the click because the refusal message appears
                     ' during it. The assertion that follows looks for its text among the
                     ' collected messages.
                     f.ToolStripButton_Inserer_dwg.PerformClick()
                     Assert.Contains(Messages, Function(m) m.StartsWith("Une page de garde est déjà présente"))
                     Dim apres = Enregistrer_et_relire(chemin)
                     ' Seven new folio blocks are expected, matching the seven new nodes asserted
                     ' below in the folio tree.
                     Assert.Equal(Compter(avant, "FDP_FOLIO") + 7, Compter(apres, "FDP_FOLIO"))
                     Assert.Equal(Compter(avant, "ELEM_DEPART") + 18, Compter(apres, "ELEM_DEPART"))
                     For Each nom In {"DRANERO_CARNET_CABLES", "DRANERO_SOMMAIRE", "DRANERO_SOMMAIRE_50", "DRANERO_BORNIERS", "DRANERO_INFO_ARMOIRE"}
                         Assert.Equal(Compter(avant, nom) + 1, Compter(apres, nom))
                     Next
                     ' Exactly one cover block after the refused insertion shows that the refusal
                     ' left the drawing unchanged.
                     Assert.Equal(1, Compter(apres, "FDP_PDG"))
                     Assert.Equal(folios + 7, f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count)
                     ' Once the cover page is deleted, the button inserts one again.
                     f.TreeView_Folio.SelectedNode = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(0)
                     Repondre(Bouton("Yes"))
                     f.ToolStripButton_supprimer_folio.PerformClick()
                     Assert.Equal(0, Compter(Enregistrer_et_relire(chemin), "FDP_PDG"))
                     f.ToolStripButton_Inserer_dwg.PerformClick()
                     Assert.Equal(1, Compter(Enregistrer_et_relire(chemin), "FDP_PDG"))
                     ' Every queued dialog answer must have been used. An unused one means a
                     ' dialog the test expected never appeared.
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M16_a_folio_is_deleted_and_another_renamed_from_the_folio_tree()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     f.ToolStripTextBox_Nbre_folio.Text = "2"
                     f.Nouveau_FOLIO_ToolStripButton_Ajouter.PerformClick()
                     Dim noeuds = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes
                     ' The tree node names are block handles. The same strings are later looked up
                     ' with Par_handle in the saved drawing.
                     Dim supprime = noeuds(1).Name
                     Dim renomme = noeuds(2).Name
                     f.TreeView_Folio.SelectedNode = noeuds(1)
                     Repondre(Bouton("Yes"))
                     f.ToolStripButton_supprimer_folio.PerformClick()
                     ' The renamed node is found by name, not by index, because deleting node 1
                     ' shifts the later nodes down by one place.
                     f.TreeView_Folio.SelectedNode = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(renomme)
                     Repondre(Saisie("Éclairage bureaux"))
                     f.RenomerLeFolioToolStripMenuItem.PerformClick()
                     Dim apres = Enregistrer_et_relire(chemin)
                     Assert.DoesNotContain(apres, Function(b) b.Handle = supprime)
                     ' The expected 2 is the number of folio blocks left after two were added and
                     ' one was deleted.
                     Assert.Equal(2, Compter(apres, "FDP_FOLIO"))
                     Assert.Equal("Éclairage bureaux", Par_handle(apres, renomme).Attribut("NOMFOLIO"))
                     ' The node text only has to end with the new name. Whatever the tree puts
                     ' before it is not checked.
                     Assert.EndsWith(" Éclairage bureaux", f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(renomme).Text)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M17_project_company_and_cabinet_info_go_into_the_title_blocks()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     f.TextBox_numero_affaire.Text = "AFF-2024-17"
                     f.TextBox_nom_client.Text = "Mairie de Lyon"
                     f.TextBox_titre_plan.Text = "TGBT"
                     f.TextBox_nom_societe.Text = "Élec Dupont"
                     f.TextBox_Contact.Text = "04 78 00 00 00"
                     f.TextBox_IK1.Text = "6 kA"
                     f.TextBox_Régime_de_neutre.Text = "TT"
                     ' Two OK answers are queued for the three validation buttons that follow.
                     ' Sans_reponse at the end checks that both were used.
                     Repondre(Bouton("OK"), Bouton("OK"))
                     Cliquer(f.Button_Valider_Info_Affaire)
                     Cliquer(f.Button_Maj_Info_Societe)
                     Cliquer(f.Button_valider_maj_icc)
                     Dim apres = Enregistrer_et_relire(chemin)
                     ' Any folio block will do, since the project and company values are expected
                     ' on the first one found.
                     Dim folio = apres.First(Function(b) b.Nom = "FDP_FOLIO")
                     Assert.Equal("AFF-2024-17", folio.Attribut("NUMAFF"))
                     Assert.Equal("Mairie de Lyon", folio.Attribut("NOMCLIENT"))
                     Assert.Equal("TGBT", folio.Attribut("TITREPLAN"))
                     Assert.Equal("Élec Dupont", folio.Attribut("NOM_SOCIETE"))
                     Assert.Equal("04 78 00 00 00", folio.Attribut("NUMERO_TELEPHONE"))
                     ' The cover block must be unique. It carries the company name and the IK1 and
                     ' earthing-system values, which the folio blocks are not checked for.
                     Dim pdg = apres.Single(Function(b) b.Nom = "FDP_PDG")
                     Assert.Equal("Élec Dupont", pdg.Attribut("NOM_SOCIETE"))
                     Assert.Equal("6 kA", pdg.Attribut("IK1"))
                     Assert.Equal("TT", pdg.Attribut("REGIME"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M18_the_chosen_logo_is_resized_beside_the_drawing()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim source = Path.Combine(Nouveau_dossier(), "societe.png")
                     ' A 698 x 120 PNG is made on disk as the logo to choose. The saved logo is
                     ' expected at 349 x 60, half the source size in each dimension.
                     Using image As New Bitmap(698, 120)
                         image.Save(source, Imaging.ImageFormat.Png)
                     End Using
                     Oublier_fenetres_fermees()
                     ' The file dialog's answer is the new PNG. After browsing, the text box and
                     ' the preview must both show that file.
                     Repondre(Fichier(source))
                     Cliquer(f.Button_parcourir_logo)
                     Assert.Equal(source, f.TextBox_Logo.Text)
                     Assert.NotNull(f.PictureBox_logo.Image)
                     ' The drawing is closed to write the logo, and the user is asked to reopen it.
                     Repondre(Bouton("OK"), Bouton("OK"))
                     Cliquer(f.Button_save_info_logo)
                     ' The written logo is looked for as Logo.jpg in the drawing's own folder, not
                     ' beside the source image.
                     Dim logo = Path.Combine(Path.GetDirectoryName(chemin), "Logo.jpg")
                     Using lu = System.Drawing.Image.FromFile(logo)
                         Assert.Equal(New Size(349, 60), lu.Size)
                     End Using
                     ' bool_open_dwg is false after saving the logo, which matches the drawing
                     ' being closed to write it.
                     Assert.False(f.bool_open_dwg)
                     Assert.Contains(Messages, Function(m) m.StartsWith("Traitement terminé"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M19_revision_rows_are_copied_pasted_cleared_and_written_into_the_title_blocks()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Indice
                     ' Row 0 of the revision grid is filled. It is copied to rows 1 and 2, and
                     ' then parts of those rows are cut and cleared, so each row ends up
                     ' different.
                     g.Item("Column_Date", 0).Value = "01/02/2024"
                     g.Item("Column_Description", 0).Value = "Création"
                     g.Item("Column_Dessiné", 0).Value = "JD"
                     ' Menu: copy row A, paste on row B.
                     g.ClearSelection()
                     For Each c In {"Column_Date", "Column_Description", "Column_Dessiné"}
                         ' All three filled cells of row 0 are selected, so the menu copy takes
                         ' the whole revision line.
                         g.Item(c, 0).Selected = True
                     Next
                     f.ToolStripMenuItem2.PerformClick()
                     Selectionner(g, "Column_Date", 1)
                     f.ToolStripMenuItem3.PerformClick()
                     Assert.Equal("Création", g.Item("Column_Description", 1).Value)
                     ' Keyboard: Ctrl+V on row C, Ctrl+X on row B's description.
                     Selectionner(g, "Column_Date", 2)
                     Touche(g, Chr(22))
                     Selectionner(g, "Column_Description", 1)
                     ' Chr(24) is the character a Ctrl+X keypress produces, and Chr(22) the one
                     ' for Ctrl+V. The cut empties row 1's description, which leaves MODIFB blank
                     ' while DATEB keeps the pasted date.
                     Touche(g, Chr(24))
                     ' Menu: clear row C's date.
                     Selectionner(g, "Column_Date", 2)
                     f.ToolStripMenuItem4.PerformClick()
                     Repondre(Bouton("OK"))
                     ' Grid rows 0, 1 and 2 go to the title-block attributes ending in A, B and C.
                     ' That is why the assertions read MODIFA, DATEB and DATEC.
                     Cliquer(f.Button_Valid_Cartouche)
                     Dim folio = Enregistrer_et_relire(chemin).First(Function(b) b.Nom = "FDP_FOLIO")
                     Assert.Equal("Création", folio.Attribut("MODIFA"))
                     Assert.Equal("01/02/2024", folio.Attribut("DATEA"))
                     Assert.Equal("JD", folio.Attribut("NOMDESSA"))
                     Assert.Equal("01/02/2024", folio.Attribut("DATEB"))
                     Assert.Equal("", folio.Attribut("MODIFB"))
                     Assert.Equal("", folio.Attribut("DATEC"))
                     ' Row C keeps the description pasted from row A, and only its date was
                     ' cleared. This shows that the clear affected only the selected cell.
                     Assert.Equal("Création", folio.Attribut("MODIFC"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M20_feeder_grid_edits_reach_the_drawing_by_cell_menu_and_keyboard()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     ' Five feeder rows are taken in order, skipping the grey busbar rows. Each
                     ' ends in a different state, which the attribute checks after saving trace.
                     Dim d0 = Depart(0), d1 = Depart(1), d2 = Depart(2), d3 = Depart(3), d4 = Depart(4)
                     ' Live edits; the description edit is undone.
                     g.Item("NOM_DEPART", d0).Value = "ECL-1"
                     g.Item("CABLE", d0).Value = "3G1.5"
                     Selectionner(g, "DESCRIPTION", d0)
                     ' OnCellBeginEdit is raised before the value changes, so the window has a
                     ' value to restore. The undo button then puts DESCRIPTION back, and d0's
                     ' DESCRIPTION1 is expected empty after saving.
                     Appeler(g, "OnCellBeginEdit", New DataGridViewCellCancelEventArgs(g.Columns("DESCRIPTION").Index, d0))
                     g.Item("DESCRIPTION", d0).Value = "Erreur"
                     f.ToolStripButton_undo_Depart.PerformClick()
                     ' Two cells in different rows and columns are copied with the cells between them.
                     Selectionner(g, "NOM_DEPART", d0)
                     ' The two selected cells are in different rows and columns. The next
                     ' single-cell copy replaces this clipboard content before any paste.
                     g.Item("CABLE", d1).Selected = True
                     f.CopierToolStripMenuItem.PerformClick()
                     ' Menu copy / paste, keyboard copy / paste, menu clear.
                     Selectionner(g, "NOM_DEPART", d0)
                     f.CopierToolStripMenuItem.PerformClick()
                     Selectionner(g, "NOM_DEPART", d1)
                     f.CollerToolStripMenuItem.PerformClick()
                     Selectionner(g, "CABLE", d0)
                     ' Chr(3) is the character a Ctrl+C keypress produces. This copies d0's cable
                     ' so that the Ctrl+V on d1 gives d1 3G1.5. The menu clear then empties d0's
                     ' cable.
                     Touche(g, Chr(3))
                     Selectionner(g, "CABLE", d1)
                     Touche(g, Chr(22))
                     Selectionner(g, "CABLE", d0)
                     f.SupprimerCelluleToolStripMenuItem.PerformClick()
                     ' Duplicate d1 downwards, then Delete (confirmed) and Ctrl+X on d2, Ctrl+V on d3.
                     Selectionner(g, "NOM_DEPART", d1)
                     ' The downward duplication copies d1 into d2, as the immediate assertion of
                     ' d2's cable shows. The following Delete, confirmed with "Yes", and the cut
                     ' then empty d2 again.
                     f.ToolStripMenuItem_dupliquer_aval.PerformClick()
                     Assert.Equal("3G1.5", g.Item("CABLE", d2).Value)
                     Selectionner(g, "CABLE", d2)
                     Repondre(Bouton("Yes"))
                     Appeler(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                     Selectionner(g, "NOM_DEPART", d2)
                     Touche(g, Chr(24))
                     Selectionner(g, "NOM_DEPART", d3)
                     ' The paste on d3 receives the NOM_DEPART just cut from d2. That is why d3
                     ' saves as ECL-1 while d2 saves empty.
                     Touche(g, Chr(22))
                     ' Whole row: copy d1, paste on d4, then clear d4 with the menu.
                     Selectionner(g, "NOM_DEPART", d1)
                     f.CopierLigneToolStripMenuItem.PerformClick()
                     Selectionner(g, "NOM_DEPART", d4)
                     ' Pasting the copied row onto d4 first brings ECL-1 there. The menu delete
                     ' that follows clears the row, and d4 is checked empty after saving.
                     f.ToolStripMenuItem1.PerformClick()
                     Assert.Equal("ECL-1", g.Item("NOM_DEPART", d4).Value)
                     f.ToolStripMenuItem_supp.PerformClick()
                     ' A cable type missing from the column's list: its display error is cancelled without the default dialog.
                     g.Item("TYPE_CABLE", d1).Value = "H07RN-F"
                     ' The context combines formatting and display, like the error a combo column
                     ' raises for a value missing from its list. The handler must set Cancel for
                     ' the value to stay and be saved.
                     Dim erreur As New DataGridViewDataErrorEventArgs(New FormatException(), g.Columns("TYPE_CABLE").Index, d1, DataGridViewDataErrorContexts.Formatting Or DataGridViewDataErrorContexts.Display)
                     Appeler(g, "OnDataError", True, erreur)
                     Assert.True(erreur.Cancel)
                     Dim apres = Enregistrer_et_relire(chemin)
                     ' Each grid row's HANDLE_DEPART locates its block in the freshly saved
                     ' drawing. The attribute is then read from that block, not from the grid.
                     Dim Attribut = Function(ligne As Integer, tag As String) Par_handle(apres, g.Item("HANDLE_DEPART", ligne).Value).Attribut(tag)
                     Assert.Equal({"ECL-1", "", ""}, {Attribut(d0, "NOM_DEPART"), Attribut(d0, "DESCRIPTION1"), Attribut(d0, "CABLE")})
                     Assert.Equal({"ECL-1", "3G1.5", "H07RN-F"}, {Attribut(d1, "NOM_DEPART"), Attribut(d1, "CABLE"), Attribut(d1, "TYPE_CABLE")})
                     Assert.Equal({"", ""}, {Attribut(d2, "NOM_DEPART"), Attribut(d2, "CABLE")})
                     Assert.Equal("ECL-1", Attribut(d3, "NOM_DEPART"))
                     Assert.Equal({"", ""}, {Attribut(d4, "NOM_DEPART"), Attribut(d4, "CABLE")})
                     ' A description with an empty middle part, read back from the saved drawing, keeps its third part
                     ' in the third attribute when the row is written again.
                     g.Item("DESCRIPTION", d3).Value = "Hall # # quai"
                     Enregistrer_et_relire(chemin)
                     Dim ok As Boolean
                     ' The drawing is reloaded into the window from the saved file, so the grid is
                     ' refilled from the drawing's attributes rather than from the typed text.
                     f.Lancement_application(ok, chemin, chemin)
                     ' Set to true after the reload so that the window treats the drawing as open
                     ' for the cell edit that follows.
                     f.bool_open_dwg = True
                     g.Item("NOM_DEPART", d3).Value = "ECL-3"
                     apres = Enregistrer_et_relire(chemin)
                     Assert.Equal({"ECL-3", "Hall", "", "quai"}, {Attribut(d3, "NOM_DEPART"), Attribut(d3, "DESCRIPTION1"), Attribut(d3, "DESCRIPTION2"), Attribut(d3, "DESCRIPTION3")})
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M21_busbars_are_edited_for_a_folio_then_copied_onto_another_folio()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     f.ToolStripTextBox_Nbre_folio.Text = "1"
                     f.Nouveau_FOLIO_ToolStripButton_Ajouter.PerformClick()
                     ' The grey rows of the two folios supply the handles of the source and
                     ' target. In Sur below, their blocks' X positions mark each folio's frame.
                     Dim source = g.Item("HANDLE_DEPART", Ligne_JDB(0)).Value
                     Dim cible = g.Item("HANDLE_DEPART", Ligne_JDB(1)).Value
                     ' The grey row's button opens the busbar editor of its folio: a lower busbar with its protection.
                     Repondre(Remplir(Of Form_JDB_Schema_Elec)(Sub(d)
                                                                   d.DataGridView_JDB.Item("Column_Niveau", 1).Value = "Niveau Bas"
                                                                   d.DataGridView_JDB.Item("TYPE_PROTECTION", 1).Value = "Tri"
                                                                   d.DataGridView_JDB.Item("Column_Type_JDB", 1).Value = "Protection et renvoi"
                                                                   d.DataGridView_JDB.Item("Column_Nom_JDB", 1).Value = "JDB-A"
                                                               End Sub))
                     Appeler(g, "OnCellClick", New DataGridViewCellEventArgs(g.Columns("DESCRIPTION").Index, Ligne_JDB(0)))
                     ' A feeder row is refused; the first folio's busbars are copied, then pasted on the second folio.
                     Selectionner(g, "NOM_DEPART", Depart(0))
                     Repondre(Bouton("OK"))
                     ' Copying busbars from a feeder row is refused with a message. The copy is
                     ' then repeated from the grey row, where it is allowed.
                     f.CopierJeuDeBarreToolStripMenuItem.PerformClick()
                     Assert.Contains("Impossible de copier ce type de ligne", Messages)
                     Selectionner(g, "NOM_DEPART", Ligne_JDB(0))
                     f.CopierJeuDeBarreToolStripMenuItem.PerformClick()
                     Selectionner(g, "NOM_DEPART", Ligne_JDB(1))
                     f.CollerJeuDeBarreToolStripMenuItem.PerformClick()
                     Dim apres = Enregistrer_et_relire(chemin)
                     Dim Sur = Function(folio As Object)
                                   Dim x = Par_handle(apres, folio).Position.X
                                   ' A block belongs to a folio if its X lies in [X, X+420) of the
                                   ' folio's block and its Y is above 150. For a folio at X=462,
                                   ' blocks with X from 462 up to but not including 882 count.
                                   Return apres.Where(Function(b) b.Position.X >= x AndAlso b.Position.X < x + 420 AndAlso b.Position.Y > 150).
                                                Select(Function(b) b.Nom & "|" & b.Visibilite & "|" & b.Attribut("REPERE-JDB")).OrderBy(Function(t) t).ToList()
                               End Function
                     ' Each block is written as name, visibility and REPERE-JDB, and the list is
                     ' sorted, so only the set of blocks is compared, not the order they were
                     ' inserted in.
                     Assert.Equal({"DRANERO_JDB_ACCESSOIRE_3|Renvoi aval|", "DRANERO_JDB_AVAL_3|Protection et renvoi|JDB-A", "DRANERO_PROTECTION_3|Disjoncteur|"}, Sur(source))
                     ' The target folio must get exactly the same set of busbar blocks as the
                     ' source folio.
                     Assert.Equal(Sur(source), Sur(cible))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M22_duplicates_and_type_mismatches_are_marked_and_standard_feeders_fill_in()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     Dim d0 = Depart(0), d1 = Depart(1), d2 = Depart(2), d3 = Depart(3)
                     g.Item("NOM_DEPART", d0).Value = "PC-1"
                     g.Item("NOM_DEPART", d1).Value = "PC-1"
                     Repondre(Bouton("OK"))
                     ' The duplicate check is a toggle. The first click marks both identical names
                     ' in light coral, and a second click removes the marking.
                     f.ToolStripMenuItem_Doublon.PerformClick()
                     Assert.Equal({Color.LightCoral, Color.LightCoral}, {g.Item("NOM_DEPART", d0).Style.BackColor, g.Item("NOM_DEPART", d1).Style.BackColor})
                     f.ToolStripMenuItem_Doublon.PerformClick()
                     Assert.NotEqual(Color.LightCoral, g.Item("NOM_DEPART", d0).Style.BackColor)
                     ' Standard feeders (option on): the protection type alone fills in the protection and its connections.
                     Assert.True(f.ToolStripMenuItem_Inserer_des_départs_types.Checked)
                     g.Item("TYPE_PROTECTION", d2).Value = "Mono"
                     g.Item("COMMENTAIRE", d2).Value = "Prise triphasée"
                     ' With the option checked, setting only TYPE_PROTECTION fills the protection,
                     ' the after-protection and the upstream connection columns on that row.
                     Assert.Equal({"Disjoncteur", "Aucun", "Sur JDB Aval"}, {g.Item("PROTECTION", d2).Value, g.Item("APRES_PROT", d2).Value, g.Item("AMONT_RAC", d2).Value})
                     Repondre(Bouton("OK"))
                     ' The comment says three-phase while the type is single-phase, so the check
                     ' marks TYPE_PROTECTION on d2 and reports the error.
                     f.ToolStripMenuItem_Descrption_Type_Verif.PerformClick()
                     Assert.Equal(Color.LightCoral, g.Item("TYPE_PROTECTION", d2).Style.BackColor)
                     Assert.Contains("Erreur type de protection trouvée, indiqué en rouge dans le tableau", Messages)
                     f.ToolStripMenuItem_Descrption_Type_Verif.PerformClick()
                     Assert.NotEqual(Color.LightCoral, g.Item("TYPE_PROTECTION", d2).Style.BackColor)
                     ' Option off: the type is set alone.
                     f.ToolStripMenuItem_Inserer_des_départs_types.PerformClick()
                     g.Item("TYPE_PROTECTION", d3).Value = "Tri"
                     ' The option is turned off only for the d3 edit and then turned back on. This
                     ' leaves the menu checked for later tests, while d3 keeps no protection and
                     ' no protection handle.
                     f.ToolStripMenuItem_Inserer_des_départs_types.PerformClick()
                     Assert.True(f.ToolStripMenuItem_Inserer_des_départs_types.Checked)
                     Assert.Equal("", If(g.Item("PROTECTION", d3).Value, ""))
                     Dim apres = Enregistrer_et_relire(chemin)
                     ' The protection block written for d2 is found through the handle the grid
                     ' holds in HANDLE_PROTECTION.
                     Dim protection = Par_handle(apres, g.Item("HANDLE_PROTECTION", d2).Value)
                     Assert.Equal({"DRANERO_PROTECTION_2", "Disjoncteur"}, {protection.Nom, protection.Visibilite})
                     Assert.Equal("", If(g.Item("HANDLE_PROTECTION", d3).Value, ""))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M23_cables_of_a_layout_plan_are_dropped_onto_the_feeder_grid()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     Dim plan = Path.Combine(Nouveau_dossier(), "Plan RDC.dwg")
                     ' The layout plan holds two ELEM_DEPART inserts. Only PC-CUISINE carries all
                     ' seven attributes, and ECL-SALON has just a name and a cable.
                     File.WriteAllText(plan, "TEIGHA-STANDIN-DWG 1" & vbLf &
                         "<drawing><block name=""ELEM_DEPART"" size=""0,0,40,40"">" &
                         "<attdef tag=""NOM_DEPART""/><attdef tag=""CABLE""/><attdef tag=""TYPE_CABLE""/><attdef tag=""DESCRIPTION1""/>" &
                         "<attdef tag=""PUISSANCE""/><attdef tag=""LONGUEUR""/><attdef tag=""COMMENTAIRE1""/></block><modelspace>" &
                         "<insert block=""ELEM_DEPART"" position=""100,100,0""><attrib tag=""NOM_DEPART"" text=""PC-CUISINE""/><attrib tag=""CABLE"" text=""3G2.5""/>" &
                         "<attrib tag=""TYPE_CABLE"" text=""U1000R2V""/><attrib tag=""DESCRIPTION1"" text=""Prises cuisine""/><attrib tag=""PUISSANCE"" text=""3500W""/>" &
                         "<attrib tag=""LONGUEUR"" text=""25m""/><attrib tag=""COMMENTAIRE1"" text=""Plan de travail""/></insert>" &
                         "<insert block=""ELEM_DEPART"" position=""200,100,0""><attrib tag=""NOM_DEPART"" text=""ECL-SALON""/><attrib tag=""CABLE"" text=""3G1.5""/></insert>" &
                         "</modelspace></drawing>")
                     Oublier_fenetres_fermees()
                     Repondre(Fichier(plan))
                     f.ToolStripMenuItem_open_verif.PerformClick()
                     ' The import window is reached through the form's private field, which is why
                     ' Champ is used instead of a public member.
                     Dim import = DirectCast(Champ(f, "My_Form_Import_depuis_plan"), Form_Import_Depuis_Plan_Dimplantations)
                     Try
                         Assert.True(import.Visible)
                         Dim cables = import.DataGridView_Carnet_Cables
                         ' Single requires exactly one imported row named PC-CUISINE.
                         Dim ligne = Enumerable.Range(0, cables.RowCount).Single(Function(r) CStr(cables.Item("Column_Reperer", r).Value) = "PC-CUISINE")
                         ' The drag source's payload: seven values under FileDrop.
                         Dim valeurs As Object() = {"Column_Reperer", "Column_Section", "Column_Type", "Column_Description", "Column_Puissance", "Column_Longueur", "Column_Commentaire"}.
                             Select(Function(c) cables.Item(c, ligne).Value).ToArray()
                         Dim donnees As New DataObject()
                         donnees.SetData(DataFormats.FileDrop, valeurs)
                         Dim d0 = Depart(0)
                         Dim cellule = g.GetCellDisplayRectangle(g.Columns("NOM_DEPART").Index, d0, False)
                         ' The drop point is 3 pixels inside d0's NOM_DEPART cell, turned into
                         ' screen coordinates, so the grid's hit test on the drop lands on that
                         ' cell.
                         Dim ecran = g.PointToScreen(New Point(cellule.X + 3, cellule.Y + 3))
                         Dim glisser As New DragEventArgs(donnees, 0, ecran.X, ecran.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
                         Appeler(g, "OnDragEnter", glisser)
                         ' Copy is expected from DragEnter although the event offers both Copy and
                         ' Move.
                         Assert.Equal(DragDropEffects.Copy, glisser.Effect)
                         Appeler(g, "OnDragDrop", glisser)
                         ' After the drop, the imported row is marked light coral in the import
                         ' window, and the seven values are written to d0's block.
                         Assert.Equal(Color.LightCoral, cables.Item("Column_Reperer", ligne).Style.BackColor)
                         Dim bloc_depart = Par_handle(Enregistrer_et_relire(chemin), g.Item("HANDLE_DEPART", d0).Value)
                         Assert.Equal({"PC-CUISINE", "3G2.5", "U1000R2V", "Prises cuisine", "3500W", "25m", "Plan de travail"},
                                      {"NOM_DEPART", "CABLE", "TYPE_CABLE", "DESCRIPTION1", "PUISSANCE", "LONGUEUR", "COMMENTAIRE1"}.Select(Function(t) bloc_depart.Attribut(t)).ToArray())
                     Finally
                         ' Hidden in Finally so the import window does not stay shown when an
                         ' assertion above fails.
                         import.Hide()
                     End Try
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M24_feeders_exported_to_excel_come_back_into_the_drawing()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     Dim d0 = Depart(0), d1 = Depart(1)
                     g.Item("NOM_DEPART", d0).Value = "ECL-1"
                     Dim classeur = Path.Combine(Nouveau_dossier(), "Départs.xlsx")
                     ' The workbook is written, then handed to the program registered for it (none under Mono).
                     Oublier_fenetres_fermees()
                     Repondre(Fichier(classeur))
                     ' The export writes the file before trying to open it, so the exception is
                     ' recorded and the workbook is still read back below.
                     Assert.IsType(Of ComponentModel.Win32Exception)(Record.Exception(Sub() f.ToolStripButton_Exporter_Excel_schema.PerformClick()))
                     Using wb As New XLWorkbook(classeur)
                         Dim feuille = wb.Worksheet("BD_DRANERO")
                         ' Column numbers are looked up by the header text in row 1, so the test
                         ' does not depend on the column order of the export.
                         Dim colonnes = feuille.Row(1).CellsUsed().ToDictionary(Function(c) c.GetString(), Function(c) c.Address.ColumnNumber)
                         ' Rows are matched by HANDLE_DEPART. The import uses that handle to send
                         ' each edited row back to its own block.
                         Dim ligne = feuille.RowsUsed().Single(Function(r) r.Cell(colonnes("HANDLE_DEPART")).GetString() = CStr(g.Item("HANDLE_DEPART", d0).Value))
                         Assert.Equal("ECL-1", ligne.Cell(colonnes("NOM_DEPART")).GetString())
                         ligne.Cell(colonnes("NOM_DEPART")).Value = "ECL-2"
                         ligne.Cell(colonnes("CABLE")).Value = "3G1.5"
                         feuille.RowsUsed().Single(Function(r) r.Cell(colonnes("HANDLE_DEPART")).GetString() = CStr(g.Item("HANDLE_DEPART", d1).Value)).Cell(colonnes("NOM_DEPART")).Value = "PC-1"
                         wb.Save()
                     End Using
                     Oublier_fenetres_fermees()
                     ' Three answers follow the import: a "Yes" confirmation, the workbook to
                     ' read, and an OK on the message "Import terminé.".
                     Repondre(Bouton("Yes"), Fichier(classeur), Bouton("OK"))
                     f.ToolStripButton_imoorter_excel.PerformClick()
                     Assert.Contains("Import terminé.", Messages)
                     Dim apres = Enregistrer_et_relire(chemin)
                     Dim b0 = Par_handle(apres, g.Item("HANDLE_DEPART", d0).Value)
                     Assert.Equal({"ECL-2", "3G1.5"}, {b0.Attribut("NOM_DEPART"), b0.Attribut("CABLE")})
                     Assert.Equal("PC-1", Par_handle(apres, g.Item("HANDLE_DEPART", d1).Value).Attribut("NOM_DEPART"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M25_marking_numbers_the_folios_and_the_protections()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     f.ToolStripTextBox_Nbre_folio.Text = "1"
                     f.InsérerUnFolioSommaire0À50ToolStripMenuItem.PerformClick()
                     g.Item("TYPE_PROTECTION", Depart(0)).Value = "Tri"
                     g.Item("TYPE_PROTECTION", Depart(1)).Value = "Mono"
                     Cliquer(f.Button_cocher)
                     Repondre(Bouton("OK"))
                     Cliquer(f.Button_Valider_reperer)
                     Dim apres = Enregistrer_et_relire(chemin)
                     ' Folios are sorted by X. Each gets its number and the total count, so two
                     ' folios give "1|2" and "2|2".
                     Assert.Equal({"1|2", "2|2"}, apres.Where(Function(b) b.Nom = "FDP_FOLIO").OrderBy(Function(b) b.Position.X).Select(Function(b) b.Attribut("FOLIO") & "|" & b.Attribut("NBRF")).ToArray())
                     ' The protections and the downstream connections are numbered in X order, one
                     ' per feeder whose protection type was set.
                     Assert.Equal({"1Q1", "1Q2"}, apres.Where(Function(b) b.Nom.StartsWith("DRANERO_PROTECTION_")).OrderBy(Function(b) b.Position.X).Select(Function(b) b.Attribut("REPERE")).ToArray())
                     Assert.Equal({"1", "2"}, apres.Where(Function(b) b.Nom.StartsWith("DRANERO_RACCORDEMENT_AVAL_")).OrderBy(Function(b) b.Position.X).Select(Function(b) b.Attribut("NUMERO")).ToArray())
                     Dim sommaire = apres.Single(Function(b) b.Nom = "DRANERO_SOMMAIRE")
                     ' The summary's first entry is the cover page, and the indices of the next
                     ' two entries are expected as "0".
                     Assert.Equal({"Page de garde", "0", "0"}, {sommaire.Attribut("FOLIO_000"), sommaire.Attribut("INDICE_001"), sommaire.Attribut("INDICE_002")})
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M26_one_layout_is_made_per_folio()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     f.ToolStripTextBox_Nbre_folio.Text = "2"
                     f.Nouveau_FOLIO_ToolStripButton_Ajouter.PerformClick()
                     Repondre(Bouton("OK"))
                     Cliquer(f.Button_creation_presentation)
                     f.EnregistrerToolStripButton.PerformClick()
                     Dim noms As New List(Of String)
                     Using db As New Database(False, False)
                         db.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
                         Using tr = db.TransactionManager.StartTransaction()
                             ' The layout names are read straight from the saved file's layout
                             ' dictionary with a read transaction, not through the window.
                             For Each entree As DBDictionaryEntry In CType(tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary)
                                 noms.Add(entree.Key)
                             Next
                         End Using
                     End Using
                     Assert.Equal({"Folio 0", "Folio 1", "Folio 2", "Folio 3", "Model"}, noms.OrderBy(Function(n) n).ToArray())
                     ' Each layout is zoomed to its sheet (A4 centred on 148.5, 105); its window keeps its folio's frame
                     ' (420 x 297 from the folio's X).
                     Dim Centres = Function(numero As Integer) System.Text.RegularExpressions.Regex.Matches(File.ReadAllText(chemin), "number=." & numero & ".[^>]*viewcenter=.([-0-9.E+]+,[-0-9.E+]+)").Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value)
                     Assert.Equal(Enumerable.Repeat("148.5,105", 4), Centres(1))
                     ' A frame of 420 x 297 is centred at X+210 and 148.5. Centres 210, 672, 1134
                     ' and 1596 differ by 462, so the folios are expected 462 apart starting at
                     ' X=0.
                     Assert.Equal({"210,148.5", "672,148.5", "1134,148.5", "1596,148.5"}, Centres(2))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M27_the_cable_schedule_is_written_to_excel()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     g.Item("NOM_DEPART", Depart(0)).Value = "ECL-1"
                     g.Item("CABLE", Depart(0)).Value = "3G1.5"
                     g.Item("NOM_DEPART", Depart(1)).Value = "PC-1"
                     Dim classeur = Path.Combine(Nouveau_dossier(), "Carnet.xlsx")
                     Oublier_fenetres_fermees()
                     ' The first answer is the target workbook. The "No" declines the question
                     ' asked after writing.
                     Repondre(Fichier(classeur), Bouton("No"))
                     Cliquer(f.Button_Creation_carnet_cable)
                     Dim feuille = Premiere_feuille(classeur)
                     ' Feeder rows start at row 11, with the name in column 1 and the cable in
                     ' column 4. Row 13 is empty because only two feeders were given names.
                     Assert.Equal({"ECL-1", "3G1.5", "PC-1", ""}, {feuille.Cell(11, 1).GetString(), feuille.Cell(11, 4).GetString(), feuille.Cell(12, 1).GetString(), feuille.Cell(13, 1).GetString()})
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M28_the_calculation_note_is_written_then_checked_against_a_database_without_circuits()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     g.Item("NOM_DEPART", Depart(0)).Value = "PC-1"
                     g.Item("TYPE_PROTECTION", Depart(0)).Value = "Tri"
                     g.Item("PUISSANCE", Depart(0)).Value = "9kW"
                     Dim note = Path.Combine(Nouveau_dossier(), "Note.xlsx")
                     Oublier_fenetres_fermees()
                     Repondre(Fichier(note), Bouton("No"))
                     Cliquer(f.Button_Note_de_calcul)
                     Dim feuille = Premiere_feuille(note)
                     ' Row 1 holds the named feeder, with "3P+PE" shown for protection type "Tri"
                     ' and the power copied as typed.
                     Assert.Equal({"PC-1", "3P+PE", "9kW"}, {feuille.Cell(1, 1).GetString(), feuille.Cell(1, 3).GetString(), feuille.Cell(1, 5).GetString()})
                     ' Check: the database has no Circuits table; the read error is passed over and every feeder is not found.
                     Dim verification = Path.Combine(Nouveau_dossier(), "Vérification.xlsx")
                     Oublier_fenetres_fermees()
                     ' Three answers in order: the check workbook to write, the database to read,
                     ' and "No" to the closing question.
                     Repondre(Fichier(verification), Fichier(Fichier_mdb), Bouton("No"))
                     Cliquer(f.Button_verif_NC)
                     ' The workbook-creation error message must not appear, even though the
                     ' database read fails.
                     Assert.DoesNotContain(Messages, Function(m) m.StartsWith(DordeZa.My.Resources.Erreur_lors_de_la_création_du_))
                     feuille = Premiere_feuille(verification)
                     ' Row 1 is the header. The feeder not found in the database is written with
                     ' INTROUVABLE and ERREUR in columns 7 and 12.
                     Assert.Equal({"REPERE DWG", "PC-1", "INTROUVABLE", "ERREUR"}, {feuille.Cell(1, 1).GetString(), feuille.Cell(2, 1).GetString(), feuille.Cell(2, 7).GetString(), feuille.Cell(2, 12).GetString()})
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M29_importing_breaker_types_from_a_database_without_circuits_fails_naming_the_table()
        Executer(Sub()
                     Ouvrir()
                     Dim f = Fenetre
                     Fenetre.DataGridView_Départs.Item("NOM_DEPART", Depart(0)).Value = "PC-1"
                     Oublier_fenetres_fermees()
                     Repondre(Fichier(Fichier_mdb))
                     ' The database exception escapes the click. Its message must name the missing
                     ' Circuits table, and the TYPE cell must stay unchanged.
                     Dim ex = Assert.ThrowsAny(Of Data.Common.DbException)(Sub() Cliquer(f.Button_type_caneco))
                     Assert.Contains("'Circuits'", ex.Message)
                     Assert.Equal("", If(Fenetre.DataGridView_Départs.Item("TYPE", Depart(0)).Value, ""))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M30_the_toolbar_opens_the_automatic_design_which_generates_the_schematic()
        Executer(Sub()
                     Dim chemin = Ouvrir()
                     Dim f = Fenetre
                     ' The tests run behind the gate: the window's Load is the login. Conception_auto hides the window and
                     ' shows it again, which must not start the login here.
                     Dim connexion = DirectCast([Delegate].CreateDelegate(GetType(EventHandler), f, "Form_Reperer_Schema_Elec_Load"), EventHandler)
                     RemoveHandler f.Load, connexion
                     ' The message flag is saved here and restored in Finally, because the
                     ' generation may change it.
                     Dim messages_avant = f.Bool_afficher_message
                     Dim assistant As Form_AUTO = Nothing
                     Try
                         ' The wizard as the start-up leaves it (default boards), no PDF; "Générer" is clicked once it is up.
                         f.My_Form_Conception_AUTO.Initialiser()
                         Oublier_fenetres_fermees()
                         Repondre(Sub(d)
                                      assistant = DirectCast(d, Form_AUTO)
                                      assistant.CheckBox_imprimer_elec.Checked = False
                                      ' BeginInvoke posts the click to the wizard's message loop.
                                      ' This way Générer is clicked only after the wizard is up
                                      ' and running its own loop, not inside this answer callback.
                                      d.BeginInvoke(CType(Sub() Cliquer(assistant.Button_Générer), MethodInvoker))
                                  End Sub, Bouton("OK"), Bouton("No"), Bouton("OK"), Bouton("OK"))
                         f.ToolStripButton_conception_auto.PerformClick()
                         ' The wizard shown must be the window's own instance, the one Initialiser
                         ' prepared.
                         Assert.Same(f.My_Form_Conception_AUTO, assistant)
                         Assert.True(f.Visible)
                         ' The last message is compared exactly, with its spelling as written.
                         Assert.Equal("Taitement terminé", Messages.Last())
                     Finally
                         f.Hide()
                         f.Bool_afficher_message = messages_avant
                         ' The print option is checked again so the shared wizard instance does
                         ' not keep it unticked for other tests.
                         If assistant IsNot Nothing Then assistant.CheckBox_imprimer_elec.Checked = True
                         AddHandler f.Load, connexion
                     End Try
                     ' The generation saved the drawing: its folios, named after the wizard's boards, fill the summary.
                     Dim apres = Blocs(chemin)
                     Dim folios = apres.Where(Function(b) b.Nom = "FDP_FOLIO").OrderBy(Function(b) b.Position.X).ToList()
                     ' The wizard's default boards give 14 folios. Each folio's NBRF carries that
                     ' total, and the first three names in X order also start the summary after
                     ' the cover page.
                     Assert.Equal(14, folios.Count)
                     Assert.All(folios, Sub(b) Assert.Equal("14", b.Attribut("NBRF")))
                     Assert.Equal({"Sommaire", "AMONT GENERAL", "Arrivée armoire"}, folios.Take(3).Select(Function(b) b.Attribut("NOMFOLIO")).ToArray())
                     Dim sommaire = apres.Single(Function(b) b.Nom = "DRANERO_SOMMAIRE")
                     Assert.Equal({"Page de garde", "Sommaire", "AMONT GENERAL"}, {sommaire.Attribut("FOLIO_000"), sommaire.Attribut("FOLIO_001"), sommaire.Attribut("FOLIO_002")})
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

End Class
