Imports System.Drawing
Imports ClosedXML.Excel
Imports Teigha.DatabaseServices

' Jobs M15-M30 of the main window (Form_Schema_Elec), run through its own joined events; results are
' read back from the saved drawing, the written workbooks and the grids.
Public Class MainWindowSchemaTests

    Private Shared ReadOnly Fichier_mdb As String = Path.Combine(Path.GetDirectoryName(GetType(MainWindowSchemaTests).Assembly.Location), "data", "fruit.mdb")

    ''' <summary>One block reference of model space, as read back from a drawing file.</summary>
    Private Class Bloc
        Public Nom As String
        Public Handle As String
        Public X As Double
        Public Y As Double
        Public Visibilite As String
        Public ReadOnly Attributs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Function Attribut(tag As String) As String
            Dim v As String = Nothing
            Return If(Attributs.TryGetValue(tag, v), v, Nothing)
        End Function
    End Class

    Private Shared Function Blocs(chemin As String) As List(Of Bloc)
        Dim liste As New List(Of Bloc)
        Using db As New Database(False, False)
            db.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt = CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                Dim ms = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                For Each id As ObjectId In ms
                    Dim br = TryCast(tr.GetObject(id, OpenMode.ForRead), BlockReference)
                    If br Is Nothing Then Continue For
                    Dim b As New Bloc With {.Nom = br.Name, .Handle = br.Handle.ToString(), .X = br.Position.X, .Y = br.Position.Y}
                    For Each p As DynamicBlockReferenceProperty In br.DynamicBlockReferencePropertyCollection
                        If p.PropertyTypeCode = 1 Then b.Visibilite = CStr(p.Value)
                    Next
                    For Each aid As ObjectId In br.AttributeCollection
                        Dim a = CType(tr.GetObject(aid, OpenMode.ForRead), AttributeReference)
                        b.Attributs(a.Tag) = a.TextString
                    Next
                    liste.Add(b)
                Next
                tr.Commit()
            End Using
        End Using
        Return liste
    End Function

    ''' <summary>Saves the open drawing with the toolbar button and reads its blocks back.</summary>
    Private Shared Function Enregistrer_et_relire(chemin As String) As List(Of Bloc)
        Fenetre.EnregistrerToolStripButton.PerformClick()
        Return Blocs(chemin)
    End Function

    Private Shared Function Compter(blocs As List(Of Bloc), nom As String) As Integer
        Return blocs.Where(Function(b) b.Nom = nom).Count()
    End Function

    Private Shared Function Par_handle(blocs As List(Of Bloc), handle As Object) As Bloc
        Return blocs.Single(Function(b) b.Handle = CStr(handle))
    End Function

    ''' <summary>Index of the n-th feeder row (not a grey busbar row) of the feeder grid.</summary>
    Private Shared Function Depart(n As Integer) As Integer
        Dim g = Fenetre.DataGridView_Départs
        Return Enumerable.Range(0, g.RowCount).Where(Function(r) g.Item("NOM_DEPART", r).Style.BackColor <> Color.Gray).ElementAt(n)
    End Function

    Private Shared Function Ligne_JDB(n As Integer) As Integer
        Dim g = Fenetre.DataGridView_Départs
        Return Enumerable.Range(0, g.RowCount).Where(Function(r) g.Item("NOM_DEPART", r).Style.BackColor = Color.Gray).ElementAt(n)
    End Function

    ''' <summary>Selects one cell as a click does.</summary>
    Private Shared Sub Selectionner(g As DataGridView, colonne As String, ligne As Integer)
        g.ClearSelection()
        g.CurrentCell = g.Item(colonne, ligne)
        g.Item(colonne, ligne).Selected = True
    End Sub

    ''' <summary>A click on a button of the window (never shown here, so Button.PerformClick would not fire).</summary>
    Private Shared Sub Cliquer(bouton As Button)
        Appeler(bouton, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub Touche(g As DataGridView, caractere As Char)
        Appeler(g, "OnKeyPress", New KeyPressEventArgs(caractere))
    End Sub

    <Fact>
    Public Sub M15_folios_of_every_kind_are_inserted_into_the_drawing()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     Dim avant = Blocs(chemin)
                     Dim folios = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count
                     f.ToolStripTextBox_Nbre_folio.Text = "2"
                     f.Nouveau_FOLIO_ToolStripButton_Ajouter.PerformClick()
                     f.InsérerUnFolioCarnetDeCâbleToolStripMenuItem.PerformClick()
                     f.InsérerUnFolioSommaire0À50ToolStripMenuItem.PerformClick()
                     f.InsérerUnFolioSommaire50À100ToolStripMenuItem.PerformClick()
                     f.InsérerUnBornierToolStripMenuItem.PerformClick()
                     f.ToolStripButton2.PerformClick()
                     ' The model has its cover page: a second one is refused.
                     Repondre(Bouton("OK"))
                     f.ToolStripButton_Inserer_dwg.PerformClick()
                     Assert.Contains(Messages, Function(m) m.StartsWith("Une page de garde est déjà présente"))
                     Dim apres = Enregistrer_et_relire(chemin)
                     Assert.Equal(Compter(avant, "FDP_FOLIO") + 7, Compter(apres, "FDP_FOLIO"))
                     Assert.Equal(Compter(avant, "ELEM_DEPART") + 18, Compter(apres, "ELEM_DEPART"))
                     For Each nom In {"DRANERO_CARNET_CABLES", "DRANERO_SOMMAIRE", "DRANERO_SOMMAIRE_50", "DRANERO_BORNIERS", "DRANERO_INFO_ARMOIRE"}
                         Assert.Equal(Compter(avant, nom) + 1, Compter(apres, nom))
                     Next
                     Assert.Equal(1, Compter(apres, "FDP_PDG"))
                     Assert.Equal(folios + 7, f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count)
                     ' Once the cover page is deleted, the button inserts one again.
                     f.TreeView_Folio.SelectedNode = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(0)
                     Repondre(Bouton("Yes"))
                     f.ToolStripButton_supprimer_folio.PerformClick()
                     Assert.Equal(0, Compter(Enregistrer_et_relire(chemin), "FDP_PDG"))
                     f.ToolStripButton_Inserer_dwg.PerformClick()
                     Assert.Equal(1, Compter(Enregistrer_et_relire(chemin), "FDP_PDG"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M16_a_folio_is_deleted_and_another_renamed_from_the_folio_tree()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     f.ToolStripTextBox_Nbre_folio.Text = "2"
                     f.Nouveau_FOLIO_ToolStripButton_Ajouter.PerformClick()
                     Dim noeuds = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes
                     Dim supprime = noeuds(1).Name
                     Dim renomme = noeuds(2).Name
                     f.TreeView_Folio.SelectedNode = noeuds(1)
                     Repondre(Bouton("Yes"))
                     f.ToolStripButton_supprimer_folio.PerformClick()
                     f.TreeView_Folio.SelectedNode = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(renomme)
                     Repondre(Saisie("Éclairage bureaux"))
                     f.RenomerLeFolioToolStripMenuItem.PerformClick()
                     Dim apres = Enregistrer_et_relire(chemin)
                     Assert.DoesNotContain(apres, Function(b) b.Handle = supprime)
                     Assert.Equal(2, Compter(apres, "FDP_FOLIO"))
                     Assert.Equal("Éclairage bureaux", Par_handle(apres, renomme).Attribut("NOMFOLIO"))
                     Assert.EndsWith(" Éclairage bureaux", f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(renomme).Text)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M17_project_company_and_cabinet_info_go_into_the_title_blocks()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     f.TextBox_numero_affaire.Text = "AFF-2024-17"
                     f.TextBox_nom_client.Text = "Mairie de Lyon"
                     f.TextBox_titre_plan.Text = "TGBT"
                     f.TextBox_nom_societe.Text = "Élec Dupont"
                     f.TextBox_Contact.Text = "04 78 00 00 00"
                     f.TextBox_IK1.Text = "6 kA"
                     f.TextBox_Régime_de_neutre.Text = "TT"
                     Repondre(Bouton("OK"), Bouton("OK"))
                     Cliquer(f.Button_Valider_Info_Affaire)
                     Cliquer(f.Button_Maj_Info_Societe)
                     Cliquer(f.Button_valider_maj_icc)
                     Dim apres = Enregistrer_et_relire(chemin)
                     Dim folio = apres.First(Function(b) b.Nom = "FDP_FOLIO")
                     Assert.Equal("AFF-2024-17", folio.Attribut("NUMAFF"))
                     Assert.Equal("Mairie de Lyon", folio.Attribut("NOMCLIENT"))
                     Assert.Equal("TGBT", folio.Attribut("TITREPLAN"))
                     Assert.Equal("Élec Dupont", folio.Attribut("NOM_SOCIETE"))
                     Assert.Equal("04 78 00 00 00", folio.Attribut("NUMERO_TELEPHONE"))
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
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     Dim source = Path.Combine(Nouveau_dossier(), "societe.png")
                     Using image As New Bitmap(698, 120)
                         image.Save(source, Imaging.ImageFormat.Png)
                     End Using
                     Repondre(Fichier(source))
                     Cliquer(f.Button_parcourir_logo)
                     Assert.Equal(source, f.TextBox_Logo.Text)
                     Assert.NotNull(f.PictureBox_logo.Image)
                     ' The drawing is closed to write the logo, and the user is asked to reopen it.
                     Repondre(Bouton("OK"), Bouton("OK"))
                     Cliquer(f.Button_save_info_logo)
                     Dim logo = Path.Combine(Path.GetDirectoryName(chemin), "Logo.jpg")
                     Using lu = System.Drawing.Image.FromFile(logo)
                         Assert.Equal(New Size(349, 60), lu.Size)
                     End Using
                     Assert.False(f.bool_open_dwg)
                     Assert.Contains(Messages, Function(m) m.StartsWith("Traitement terminé"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M19_revision_rows_are_copied_pasted_cleared_and_written_into_the_title_blocks()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Indice
                     g.Item("Column_Date", 0).Value = "01/02/2024"
                     g.Item("Column_Description", 0).Value = "Création"
                     g.Item("Column_Dessiné", 0).Value = "JD"
                     ' Menu: copy row A, paste on row B.
                     g.ClearSelection()
                     For Each c In {"Column_Date", "Column_Description", "Column_Dessiné"}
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
                     Touche(g, Chr(24))
                     ' Menu: clear row C's date.
                     Selectionner(g, "Column_Date", 2)
                     f.ToolStripMenuItem4.PerformClick()
                     Repondre(Bouton("OK"))
                     Cliquer(f.Button_Valid_Cartouche)
                     Dim folio = Enregistrer_et_relire(chemin).First(Function(b) b.Nom = "FDP_FOLIO")
                     Assert.Equal("Création", folio.Attribut("MODIFA"))
                     Assert.Equal("01/02/2024", folio.Attribut("DATEA"))
                     Assert.Equal("JD", folio.Attribut("NOMDESSA"))
                     Assert.Equal("01/02/2024", folio.Attribut("DATEB"))
                     Assert.Equal("", folio.Attribut("MODIFB"))
                     Assert.Equal("", folio.Attribut("DATEC"))
                     Assert.Equal("Création", folio.Attribut("MODIFC"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M20_feeder_grid_edits_reach_the_drawing_by_cell_menu_and_keyboard()
        Executer(Sub()
                     Dim chemin = Ouvrir_modele()
                     Dim f = Fenetre
                     Dim g = f.DataGridView_Départs
                     Dim d0 = Depart(0), d1 = Depart(1), d2 = Depart(2), d3 = Depart(3), d4 = Depart(4)
                     ' Live edits; the description edit is undone.
                     g.Item("NOM_DEPART", d0).Value = "ECL-1"
                     g.Item("CABLE", d0).Value = "3G1.5"
                     Selectionner(g, "DESCRIPTION", d0)
                     Appeler(g, "OnCellBeginEdit", New DataGridViewCellCancelEventArgs(g.Columns("DESCRIPTION").Index, d0))
                     g.Item("DESCRIPTION", d0).Value = "Erreur"
                     f.ToolStripButton_undo_Depart.PerformClick()
                     ' Menu copy / paste, keyboard copy / paste, menu clear.
                     Selectionner(g, "NOM_DEPART", d0)
                     f.CopierToolStripMenuItem.PerformClick()
                     Selectionner(g, "NOM_DEPART", d1)
                     f.CollerToolStripMenuItem.PerformClick()
                     Selectionner(g, "CABLE", d0)
                     Touche(g, Chr(3))
                     Selectionner(g, "CABLE", d1)
                     Touche(g, Chr(22))
                     Selectionner(g, "CABLE", d0)
                     f.SupprimerCelluleToolStripMenuItem.PerformClick()
                     ' Duplicate d1 downwards, then Delete (confirmed) and Ctrl+X on d2, Ctrl+V on d3.
                     Selectionner(g, "NOM_DEPART", d1)
                     f.ToolStripMenuItem_dupliquer_aval.PerformClick()
                     Assert.Equal("3G1.5", g.Item("CABLE", d2).Value)
                     Selectionner(g, "CABLE", d2)
                     Repondre(Bouton("Yes"))
                     Appeler(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                     Selectionner(g, "NOM_DEPART", d2)
                     Touche(g, Chr(24))
                     Selectionner(g, "NOM_DEPART", d3)
                     Touche(g, Chr(22))
                     ' Whole row: copy d1, paste on d4, then clear d4 with the menu.
                     Selectionner(g, "NOM_DEPART", d1)
                     f.CopierLigneToolStripMenuItem.PerformClick()
                     Selectionner(g, "NOM_DEPART", d4)
                     f.ToolStripMenuItem1.PerformClick()
                     Assert.Equal("ECL-1", g.Item("NOM_DEPART", d4).Value)
                     f.ToolStripMenuItem_supp.PerformClick()
                     ' A cable type missing from the column's list: its display error is cancelled without the default dialog.
                     g.Item("TYPE_CABLE", d1).Value = "H07RN-F"
                     Dim erreur As New DataGridViewDataErrorEventArgs(New FormatException(), g.Columns("TYPE_CABLE").Index, d1, DataGridViewDataErrorContexts.Formatting Or DataGridViewDataErrorContexts.Display)
                     Appeler(g, "OnDataError", True, erreur)
                     Assert.True(erreur.Cancel)
                     Dim apres = Enregistrer_et_relire(chemin)
                     Dim Attribut = Function(ligne As Integer, tag As String) Par_handle(apres, g.Item("HANDLE_DEPART", ligne).Value).Attribut(tag)
                     Assert.Equal({"ECL-1", "", ""}, {Attribut(d0, "NOM_DEPART"), Attribut(d0, "DESCRIPTION1"), Attribut(d0, "CABLE")})
                     Assert.Equal({"ECL-1", "3G1.5", "H07RN-F"}, {Attribut(d1, "NOM_DEPART"), Attribut(d1, "CABLE"), Attribut(d1, "TYPE_CABLE")})
                     Assert.Equal({"", ""}, {Attribut(d2, "NOM_DEPART"), Attribut(d2, "CABLE")})
                     Assert.Equal("ECL-1", Attribut(d3, "NOM_DEPART"))
                     Assert.Equal({"", ""}, {Attribut(d4, "NOM_DEPART"), Attribut(d4, "CABLE")})
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

End Class
