Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports ClosedXML.Excel
Imports Teigha.DatabaseServices

' Jobs A1-A20 of the automatic design: the wizard Form_AUTO reached as the program reaches it (the main window's
' My_Form_Conception_AUTO, shown modally by Conception_auto on an open drawing), Class_Conception_Auto, and the two
' start-up dialogs Form_Choix_nouveau and Dialog_Configurer. Results are read back from the wizard's grids, the
' saved drawing, the files written and the settings.
Public Class AutoTests

#Region "Aides"

    ''' <summary>
    ''' The main window is past its start-up: its Load (the licence gate, run once when the program starts) is not run
    ''' again when Conception_auto shows the window back.
    ''' </summary>
    Private Shared Sub Demarrage_passe()
        ' The Static local keeps its value across every call in the process; comparing it with
        ' Fenetre by reference means each new main window instance has its Load handler detached
        ' once, and later calls for the same instance return at once.
        Static fenetre_demarree As Form_Schema_Elec
        If fenetre_demarree Is Fenetre Then Exit Sub
        ' The Load handler is private, so it is looked up by reflection with the NonPublic and
        ' Instance flags; if the name does not match, GetMethod returns Nothing and CreateDelegate
        ' below throws.
        Dim chargement = GetType(Form_Schema_Elec).GetMethod("Form_Reperer_Schema_Elec_Load", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A delegate built on the same target and method compares equal to the one the window
        ' attached, which is what lets RemoveHandler find and detach it; after this, showing the
        ' window again through Conception_auto raises Load without Form_Reperer_Schema_Elec_Load.
        RemoveHandler Fenetre.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), Fenetre, chargement), EventHandler)
        ' Recorded only after the handler is detached, so a failure above leaves the next call to
        ' try again.
        fenetre_demarree = Fenetre
    End Sub

    ''' <summary>
    ''' Opens a copy of the model, puts the wizard back to its start-up state (Initialiser, as Intialiser_logiciel
    ''' does), then shows it the way the program does (Conception_auto). corps runs inside the open wizard, its
    ''' dialogs answered with Repondre; the wizard is then closed with its own menu "Fermer" unless corps closed it.
    ''' Returns the drawing's path (file name nom).
    ''' </summary>
    Private Shared Function Assistant(corps As Action(Of Form_AUTO), Optional nom As String = "Schema.dwg") As String
        ' Runs first so the Load handler is already gone when Conception_auto shows the main
        ' window below.
        Demarrage_passe()
        ' The path of the drawing opened for this test is also the function's result, so callers
        ' can read the saved drawing back with Blocs or compare its text after the wizard closes.
        Dim chemin = Ouvrir_modele(nom:=nom)
        ' The wizard is the instance the main window keeps, so its entries outlive one call unless
        ' Initialiser clears them; A14 relies on this when it reads TextBox_numero_affaire after
        ' the wizard has been closed.
        Dim w = Fenetre.My_Form_Conception_AUTO
        w.Initialiser()
        ' Set by the posted body if corps throws; the exception cannot travel to this call there,
        ' because the body runs from the message loop of the modal wizard.
        Dim erreur As Exception = Nothing
        ' Called before any answer is queued for this wizard session.
        Oublier_fenetres_fermees()
        ' The wizard's turn comes from the answer timer: the body is posted so that the dialogs it opens can be
        ' answered in turn.
        Repondre(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                              ' Catching here lets the wizard still be closed
                                                              ' after a failed assertion, so Conception_auto
                                                              ' returns and the failure is rethrown afterwards.
                                                              Try
                                                                  corps(w)
                                                              Catch ex As Exception
                                                                  erreur = ex
                                                                  ' Called only on failure, before the closing answer
                                                                  ' below is queued.
                                                                  Oublier_reponses()
                                                              End Try
                                                              ' corps may already have closed the wizard, as A14
                                                              ' does with Fermer; a wizard no longer visible is
                                                              ' not closed a second time.
                                                              If w.Visible Then
                                                                  ' Under Mono hiding the modal wizard closes it, which asks to save the .DRANERO: No.
                                                                  Repondre(Bouton("No"))
                                                                  ' Fermer is clicked only after its answer is queued,
                                                                  ' because the save question it raises is modal and
                                                                  ' would otherwise wait for input.
                                                                  w.ToolStripMenuItem8.PerformClick()
                                                              End If
                                                          End Sub)))
        ' Both flags are read before the design starts and are put back in the Finally, whether
        ' the design ended normally or threw.
        Dim etat = (Fenetre.Bool_afficher_message, Fenetre.Bool_mise_a_jour_dwg)
        Try
            ' Conception_auto shows the wizard modally, so this call returns only once the wizard
            ' has been closed, either by corps or by the Fermer click in the posted body.
            Fenetre.Conception_auto()
        Finally
            ' A design leaves the main window's messages on: the other tests get the window as the program has it
            ' before any design.
            Fenetre.Bool_afficher_message = etat.Item1
            Fenetre.Bool_mise_a_jour_dwg = etat.Item2
            ' The failure from corps is rethrown only after the flags are restored;
            ' ExceptionDispatchInfo keeps the original stack trace, so the test reports the line
            ' in corps that failed.
            If erreur IsNot Nothing Then ExceptionDispatchInfo.Capture(erreur).Throw()
        End Try
        ' Reached only when corps raised nothing.
        Return chemin
    End Function

    ''' <summary>Generates the drawing alone (no PDF, cable book, calculation file or opening): confirmed, .DRANERO not saved.</summary>
    Private Shared Sub Generer_le_dessin_seul(w As Form_AUTO)
        ' The generation tab is selected first, and its output boxes are set there.
        w.TabControl_Etape_gen.SelectedTab = w.TabPage4
        ' With all four outputs unticked, only the drawing is produced, so tests using this helper
        ' read the saved drawing alone and nothing is handed to another program.
        w.CheckBox_imprimer_elec.Checked = False
        w.CheckBox_creer_carnet_cable.Checked = False
        w.CheckBox_creer_fichier_caneco.Checked = False
        w.CheckBox_open_DWG.Checked = False
        ' OK answers the generation's confirmation and No the question about saving the .DRANERO,
        ' in that order; they are queued before the click because the click blocks on those
        ' dialogs.
        Repondre(Bouton("OK"), Bouton("No"))
        w.Button_Générer.PerformClick()
    End Sub

    ''' <summary>
    ''' Lists a combo column's offered values as strings, so tests can check what the wizard loaded
    ''' into its pick lists.
    ''' </summary>
    Private Shared Function Elements(colonne As DataGridViewComboBoxColumn) As String()
        Return colonne.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
    End Function

    ''' <summary>Adds a departure row to the wizard: board, name, description, protection type, cable.</summary>
    Private Shared Function Depart(w As Form_AUTO, jdb As String, nom As String, description As String, Optional type As String = "Mono", Optional cable As String = "3G2.5") As Integer
        Dim g = w.DataGridView_Départs
        ' Rows.Add returns the new row's index, which is also the result, so a test can set more
        ' cells such as PUISSANCE or INTENSITE on that row.
        Dim r = g.Rows.Add()
        ' Cells are addressed by column name and row index, and a column name not in the grid
        ' throws; an empty text or Nothing, as in A11's unnamed departure, is stored as given.
        g("Column_JDB_du_depart", r).Value = jdb
        g("NOM_DEPART", r).Value = nom
        g("DESCRIPTION", r).Value = description
        g("TYPE_PROTECTION", r).Value = type
        g("CABLE", r).Value = cable
        Return r
    End Function

    Private Shared Function Ligne_protection(w As Form_AUTO, nom As String) As Integer
        ' Gives the row of the board named nom in the boards grid, or -1 when there is none; A4
        ' asserts -1 for a deleted meter's header, and RemoveAt(-1) would throw in the tests that
        ' remove a board.
        Return Array.IndexOf(Valeurs(w.DataGridView_Protection, "Column_Nom_JDB"), nom)
    End Function




#End Region

#Region "A1-A5"

    <Fact>
    Public Sub A1_the_pick_lists_come_from_the_blocks_of_the_open_drawing()
        ' Every test runs its body through Executer and, in most cases, ends by requiring
        ' Sans_reponse to be empty.
        Executer(Sub()
                     ' chemin is the path of the model copy, read back after the wizard has
                     ' closed.
                     Dim chemin = Assistant(Sub(w)
                                                ' Visibility values of DRANERO_APRES_LA_PROTECTION_n / _ACCESSOIRE_n / _PROTECTION_n.
                                                Assert.Contains("Centrale de mesure", Elements(w.Column_Aval))
                                                Assert.Contains("Contact NF", Elements(w.Column_ACCESSOIRE_PROTECTION))
                                                Assert.Contains("Disjoncteur différentiel", Elements(w.Protection))
                                                Assert.Contains("Sectionneur", Elements(w.Column_JDB_protection))
                                            End Sub)
                     ' The blocks inserted to read them are gone again.
                     Fenetre.Save()
                     ' Saving first makes the file on disk match the drawing as it stands after
                     ' the wizard closed, so a block inserted to read the visibility states and
                     ' not erased again would show up in Blocs.
                     Assert.DoesNotContain(Blocs(chemin), Function(b) b.Nom.StartsWith("DRANERO_APRES_LA_PROTECTION") OrElse b.Nom.StartsWith("DRANERO_PROTECTION"))
                     ' Sans_reponse holds message texts, as A18 filters it by text; this test and
                     ' most others require it empty.
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A2_reset_puts_back_the_default_meters_boards_and_empty_fields()
        Executer(Sub()
                     Assistant(Sub(w)
                                   ' Four kinds of entry are changed (job number, a departure, a
                                   ' meter and a removed default board), so the reset has
                                   ' something to put back in each.
                                   w.TextBox_numero_affaire.Text = "AFF-A2"
                                   Depart(w, "JDB GENERAL", "D1", "Prises")
                                   w.ListBox_compteurs.Items.Add("IRVE")
                                   w.DataGridView_Protection.Rows.RemoveAt(Ligne_protection(w, "Divers"))
                                   ' "Save your file?" No, then "Confirm" OK.
                                   Repondre(Bouton("No"), Bouton("OK"))
                                   ' Closing the drawing from the wizard resets it; the save
                                   ' question is declined and the confirmation accepted, as queued
                                   ' above.
                                   w.ToolStripButton_close_dwg.PerformClick()
                                   ' The default meters are exactly these three, in this order,
                                   ' the same list A4 and A13 start from.
                                   Assert.Equal({"Eclairages", "PC", "CVC"}, w.ListBox_compteurs.Items.Cast(Of String)())
                                   Assert.Empty(Valeurs(w.DataGridView_Départs, "NOM_DEPART"))
                                   Assert.Equal("", w.TextBox_numero_affaire.Text)
                                   Assert.Contains("Divers", Valeurs(w.DataGridView_Protection, "Column_Nom_JDB"))
                                   ' 15 is the default number of boards; A13 expects 16 once one
                                   ' more meter has added its header row.
                                   Assert.Equal(15, Valeurs(w.DataGridView_Protection, "Column_Nom_JDB").Length)
                                   ' Besides the grids, the reset also puts back the switch type,
                                   ' the neutral system and the ticked CheckBox_AU.
                                   Assert.Equal("Tétra", w.ComboBox_inter_type.Text)
                                   Assert.Equal("TT", w.ComboBox_regime_neutre.Text)
                                   Assert.True(w.CheckBox_AU.Checked)
                               End Sub)
                     ' Every answer queued inside the wizard must have been used by a dialog.
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A3_maj_general_adds_the_default_boards_back()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Protection
                                   ' Each index is looked up after the previous removal, because
                                   ' RemoveAt shifts the rows below it.
                                   g.Rows.RemoveAt(Ligne_protection(w, "Divers"))
                                   g.Rows.RemoveAt(Ligne_protection(w, "CVC"))
                                   ' MajGENERAL adds back the default boards that are missing and
                                   ' leaves the switch type at Tétra.
                                   w.MajGENERALToolStripMenuItem.PerformClick()
                                   Assert.Contains("Divers", Valeurs(g, "Column_Nom_JDB"))
                                   Assert.Contains("CVC", Valeurs(g, "Column_Nom_JDB"))
                                   Assert.Equal("Tétra", w.ComboBox_inter_type.Text)
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A4_meters_are_added_and_deleted_with_their_board_and_aux_2_follows_aux_1()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Protection
                                   ' Meters are managed on TabPage1, selected before its buttons
                                   ' are used.
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage1
                                   ' Saisie answers the name prompt that Button_Ajouter opens.
                                   Repondre(Saisie("IRVE"))
                                   w.Button_Ajouter.PerformClick()
                                   Assert.Equal({"Eclairages", "PC", "CVC", "IRVE"}, w.ListBox_compteurs.Items.Cast(Of String)())
                                   ' Adding a meter also adds a read-only header row named "JDB
                                   ' SOUS COMPTEUR : " plus the meter name, with the meter in its
                                   ' meter cell, and offers the meter and that row in the two
                                   ' combo columns.
                                   Dim r = Ligne_protection(w, "JDB SOUS COMPTEUR : IRVE")
                                   Assert.Equal("IRVE", g("Column_compteurs", r).Value)
                                   Assert.True(g.Rows(r).ReadOnly)
                                   Assert.Contains("IRVE", Elements(w.Column_compteurs))
                                   Assert.Contains("JDB SOUS COMPTEUR : IRVE", Elements(w.Column_JDB_du_depart))
                                   ' The same name in another case is refused.
                                   Repondre(Saisie("irve"), Bouton("OK"))
                                   w.Button_Ajouter.PerformClick()
                                   Assert.Contains("Compteur déja présent dans votre liste", Messages)
                                   Assert.Equal(4, w.ListBox_compteurs.Items.Count)
                                   ' Deleting PC removes its header row; its boards lose their meter.
                                   w.ListBox_compteurs.SelectedItem = "PC"
                                   Repondre(Bouton("OK"))
                                   w.Button_supprimer.PerformClick()
                                   Assert.Equal({"Eclairages", "CVC", "IRVE"}, w.ListBox_compteurs.Items.Cast(Of String)())
                                   Assert.Equal(-1, Ligne_protection(w, "JDB SOUS COMPTEUR : PC"))
                                   ' A board that belonged to PC keeps its row, but its meter cell
                                   ' becomes an empty string.
                                   Assert.Equal("", g("Column_compteurs", Ligne_protection(w, "Prise de courant 1 Public")).Value)
                                   Assert.DoesNotContain("PC", Elements(w.Column_compteurs))
                                   ' Auxiliary 2 is offered only with auxiliary 1.
                                   w.CheckBox_Auxiliaire_1.Checked = False
                                   Assert.False(w.CheckBox_Aux_2.Enabled)
                                   w.CheckBox_Auxiliaire_1.Checked = True
                                   ' Ticking auxiliary 1 again enables auxiliary 2 again.
                                   Assert.True(w.CheckBox_Aux_2.Enabled)
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A5_boards_grid_moves_undoes_clears_and_copies()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Protection
                                   ' The boards grid's toolbar is used from TabPage2.
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage2
                                   ' Move "Divers" up above "Prise de courant 2 Privée".
                                   Dim r = Ligne_protection(w, "Divers")
                                   g.CurrentCell = g("Column_calibre", r)
                                   w.ToolStripButton_UP_JDB.PerformClick()
                                   ' After the move up, Divers is at r - 1 and the board that was
                                   ' above it drops to r; the move down then brings Divers back to
                                   ' r, because the current cell followed Divers.
                                   Assert.Equal("Divers", g("Column_Nom_JDB", r - 1).Value)
                                   Assert.Equal("Prise de courant 2 Privée", g("Column_Nom_JDB", r).Value)
                                   w.ToolStripButton_Down_JDB.PerformClick()
                                   Assert.Equal("Divers", g("Column_Nom_JDB", r).Value)
                                   ' An edit is undone.
                                   g.CurrentCell = g("Column_calibre", r)
                                   ' The edit goes through BeginEdit and EndEdit, as a user's
                                   ' would, and the undo button then brings back the previous 32A.
                                   g.BeginEdit(True)
                                   g("Column_calibre", r).Value = "40A"
                                   g.EndEdit()
                                   w.ToolStripButton_undo_protection.PerformClick()
                                   Assert.Equal("32A", g("Column_calibre", r).Value)
                                   ' Copy the calibre of "Eclairages 1 Public" (25A) onto "Divers".
                                   g.CurrentCell = g("Column_calibre", Ligne_protection(w, "Eclairages 1 Public"))
                                   ' ChrW(3) and ChrW(22) are the Ctrl+C and Ctrl+V control
                                   ' characters; Touche sends them to the grid, which copies from
                                   ' its current cell and then pastes into the new current cell.
                                   Touche(g, ChrW(3))
                                   g.CurrentCell = g("Column_calibre", r)
                                   Touche(g, ChrW(22))
                                   Assert.Equal("25A", g("Column_calibre", r).Value)
                                   ' Cleared: only the fixed rows come back.
                                   Repondre(Bouton("OK"))
                                   ' Clearing asks for a confirmation, answered OK.
                                   w.ToolStripButton_Clear_Tableau.PerformClick()
                                   ' The fixed rows are the general upstream, the general board
                                   ' and one header per default meter, in that order.
                                   Assert.Equal({"AMONT GENERAL", "JDB GENERAL", "JDB SOUS COMPTEUR : Eclairages", "JDB SOUS COMPTEUR : PC", "JDB SOUS COMPTEUR : CVC"}, Valeurs(g, "Column_Nom_JDB"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

#End Region

#Region "A6-A11"

    <Fact>
    Public Sub A6_unticked_boards_hide_their_departures_and_the_sort_follows_the_boards()
        Executer(Sub()
                     Assistant(Sub(w)
                                   ' g holds the departures and p the boards with their display
                                   ' ticks.
                                   Dim g = w.DataGridView_Départs
                                   Dim p = w.DataGridView_Protection
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage2
                                   Depart(w, "CVC", "C1", "Clim")
                                   Depart(w, "Eclairages 1 Public", "E1", "Hall")
                                   Depart(w, "JDB GENERAL", "G1", "Armoire")
                                   Depart(w, "Eclairages 1 Public", "E2", "Couloir")
                                   ' visibles lists the names of the rows shown, leaving out the
                                   ' grid's new row, so hidden departures are not counted.
                                   Dim visibles = Function() g.Rows.Cast(Of DataGridViewRow)().Where(Function(x) Not x.IsNewRow AndAlso x.Visible).Select(Function(x) CStr(x.Cells("NOM_DEPART").Value)).ToArray()
                                   ' All boards ticked, then "Eclairages 1 Public" unticked: its two departures are hidden.
                                   w.Afficher_all_depart()
                                   ' OnCellContentClick is protected, so Appeler calls it on the
                                   ' grid to act as a click on that board's display checkbox.
                                   Appeler(p, "OnCellContentClick", New DataGridViewCellEventArgs(w.Column_Check_affichage.Index, Ligne_protection(w, "Eclairages 1 Public")))
                                   ' C1 and G1 remain in row order; E1 and E2 are hidden together
                                   ' with their board.
                                   Assert.Equal({"C1", "G1"}, visibles())
                                   ' All unticked, then all ticked again.
                                   w.ToolStripButton_cocher_lensemble_des_departs.PerformClick()
                                   Assert.Empty(visibles())
                                   w.ToolStripButton_cocher_lensemble_des_departs.PerformClick()
                                   Assert.Equal(4, visibles().Length)
                                   ' Sorted like the software: JDB GENERAL first, then the boards in meter order.
                                   w.ToolStripButton_trier_comme_le_logiciel.PerformClick()
                                   ' JDB GENERAL's departure comes first, then Eclairages 1
                                   ' Public's two in their previous order, then CVC's.
                                   Assert.Equal({"G1", "E1", "E2", "C1"}, Valeurs(g, "NOM_DEPART"))
                                   ' Only the first three order codes are checked.
                                   Assert.Equal({"02000", "04000", "04001"}, Valeurs(g, "Column_Ordre").Take(3))
                                   ' The boards grid is reordered too: after the fixed rows,
                                   ' Eclairages 1 Public follows its meter's header, and Divers
                                   ' ends the list.
                                   Assert.Equal({"AMONT GENERAL", "JDB GENERAL", "JDB SOUS COMPTEUR : Eclairages", "Eclairages 1 Public"}, Valeurs(p, "Column_Nom_JDB").Take(4))
                                   Assert.Equal("Divers", Valeurs(p, "Column_Nom_JDB").Last())
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A7_departures_grid_moves_undoes_copies_clears_and_takes_a_typed_cable_type()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Départs
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage2
                                   Depart(w, "JDB GENERAL", "D1", "Prises")
                                   Depart(w, "JDB GENERAL", "D2", "Moteur")
                                   ' The board counts its departures.
                                   Assert.Equal(2, w.DataGridView_Protection("Column_Nbr_depart", Ligne_protection(w, "JDB GENERAL")).Value)
                                   ' Moves act on the current cell's row: D2 goes up, then back
                                   ' down.
                                   g.CurrentCell = g("NOM_DEPART", 1)
                                   w.ToolStripButton_ATTRIBUTS_UP.PerformClick()
                                   Assert.Equal({"D2", "D1"}, Valeurs(g, "NOM_DEPART"))
                                   w.ToolStripButton_ATTRIBUTS_DOWN.PerformClick()
                                   Assert.Equal({"D1", "D2"}, Valeurs(g, "NOM_DEPART"))
                                   ' Edit, then undo.
                                   g.CurrentCell = g("DESCRIPTION", 0)
                                   ' As in the boards grid, an edit made through BeginEdit and
                                   ' EndEdit is undone by the grid's own undo button.
                                   g.BeginEdit(True)
                                   g("DESCRIPTION", 0).Value = "Bureaux"
                                   g.EndEdit()
                                   w.ToolStripButton_undo_datagridview.PerformClick()
                                   Assert.Equal("Prises", g("DESCRIPTION", 0).Value)
                                   ' Copy D2's cable onto D1.
                                   g("CABLE", 1).Value = "5G6"
                                   g.CurrentCell = g("CABLE", 1)
                                   Touche(g, ChrW(3))
                                   g.CurrentCell = g("CABLE", 0)
                                   Touche(g, ChrW(22))
                                   Assert.Equal("5G6", g("CABLE", 0).Value)
                                   ' A cable type typed into the combo (the grid's own key handling) joins its list, for every row,
                                   ' and the cell.
                                   g.CurrentCell = g("TYPE_CABLE", 0)
                                   For Each c In "H07RN-F"
                                       ' Each character reaches the grid as a WM_CHAR message
                                       ' (&H102) through its protected ProcessKeyEventArgs, so the
                                       ' grid opens its combo editor and the text builds up in the
                                       ' editing control.
                                       Appeler(g, "ProcessKeyEventArgs", Message.Create(g.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero))
                                   Next
                                   Assert.Equal("H07RN-F", g.EditingControl.Text)
                                   ' Moving the current cell commits the typed text to the cell,
                                   ' and the value also joins the items of the other row's combo.
                                   g.CurrentCell = g("CABLE", 0)
                                   Assert.Equal("H07RN-F", g("TYPE_CABLE", 0).Value)
                                   Assert.Contains("H07RN-F", DirectCast(g("TYPE_CABLE", 1), DataGridViewComboBoxCell).Items.Cast(Of String)())
                                   ' Moves are refused while some departures are hidden.
                                   w.Afficher_all_depart()
                                   ' Unticking JDB GENERAL hides both of its departures, which is
                                   ' enough to refuse moves.
                                   Appeler(w.DataGridView_Protection, "OnCellContentClick", New DataGridViewCellEventArgs(w.Column_Check_affichage.Index, Ligne_protection(w, "JDB GENERAL")))
                                   Repondre(Bouton("OK"))
                                   w.ToolStripButton_ATTRIBUTS_UP.PerformClick()
                                   ' Messages holds the texts shown; the refusal's OK was queued
                                   ' before the click.
                                   Assert.Contains("Impossible de déplacer une cellule lorsque l'ensemble des départs ne sont pas affichées", Messages)
                                   ' Cleared.
                                   Repondre(Bouton("OK"))
                                   ' Clearing the departures is confirmed with OK.
                                   w.ToolStripButton_effacer_tableau_depart.PerformClick()
                                   Assert.Empty(Valeurs(g, "NOM_DEPART"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A8_find_and_replace_in_the_whole_grid_or_the_selected_cells()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Départs
                                   Depart(w, "JDB GENERAL", "ECL-1", "ECL hall")
                                   Depart(w, "JDB GENERAL", "ECL-2", "ECL quai")
                                   ' Remplir fills the find-and-replace dialog when it opens; the
                                   ' whole-table option replaces in every cell, names and
                                   ' descriptions alike.
                                   Repondre(Remplir(Of Dialog_recherch_remplace)(Sub(d)
                                                                                     d.RadioButton_tout_tableau.Checked = True
                                                                                     d.TextBox_rechercher.Text = "ECL"
                                                                                     d.TextBox_remplacer.Text = "LUM"
                                                                                 End Sub))
                                   w.RechercherRemplacerToolStripMenuItem.PerformClick()
                                   ' ECL is replaced where it appears inside the text, not only as
                                   ' a whole value: ECL-1 becomes LUM-1.
                                   Assert.Equal({"LUM-1", "LUM-2"}, Valeurs(g, "NOM_DEPART"))
                                   Assert.Equal({"LUM hall", "LUM quai"}, Valeurs(g, "DESCRIPTION"))
                                   ' In the selected cells only.
                                   g.ClearSelection()
                                   ' A single cell is selected, so only the second name changes to
                                   ' E-2 and the descriptions keep LUM.
                                   g("NOM_DEPART", 1).Selected = True
                                   Repondre(Remplir(Of Dialog_recherch_remplace)(Sub(d)
                                                                                     d.RadioButton_cellule_select.Checked = True
                                                                                     d.TextBox_rechercher.Text = "LUM"
                                                                                     d.TextBox_remplacer.Text = "E"
                                                                                 End Sub))
                                   w.RechercherRemplacerToolStripMenuItem.PerformClick()
                                   Assert.Equal({"LUM-1", "E-2"}, Valeurs(g, "NOM_DEPART"))
                                   Assert.Equal({"LUM hall", "LUM quai"}, Valeurs(g, "DESCRIPTION"))
                                   ' An empty search text changes nothing.
                                   Repondre(Remplir(Of Dialog_recherch_remplace)(Sub(d)
                                                                                     d.RadioButton_tout_tableau.Checked = True
                                                                                     d.TextBox_remplacer.Text = "X"
                                                                                 End Sub))
                                   ' The dialog is opened a third time, this time without search
                                   ' text.
                                   w.RechercherRemplacerToolStripMenuItem.PerformClick()
                                   Assert.Equal({"LUM-1", "E-2"}, Valeurs(g, "NOM_DEPART"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A9_duplicate_departures_are_removed()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Depart(w, "JDB GENERAL", "D1", "Prises")
                                   Depart(w, "JDB GENERAL", "D2", "Moteur")
                                   ' Of the five rows, D1 and d1 differ in case, board and
                                   ' description, and the two D2 rows are identical.
                                   Depart(w, "CVC", "d1", "Prises bis")
                                   Depart(w, "JDB GENERAL", "D2", "Moteur")
                                   Depart(w, "JDB GENERAL", "D3", "Four")
                                   Repondre(Bouton("OK"))
                                   ' Three rows remain, so names are matched ignoring case and the
                                   ' other columns.
                                   w.SupprimerLesDoublonsToolStripMenuItem.PerformClick()
                                   Dim noms = Valeurs(w.DataGridView_Départs, "NOM_DEPART")
                                   Assert.Equal(3, noms.Length)
                                   ' Which of D1 and d1 survives is not fixed, so the names are
                                   ' uppercased and sorted before they are compared.
                                   Assert.Equal({"D1", "D2", "D3"}, noms.Select(Function(n) n.ToUpper()).OrderBy(Function(n) n))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A10_a_departure_moves_to_the_emergency_lighting_table()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Départs
                                   Depart(w, "Eclairages 1 Public", "ECL1", "Hall")
                                   Depart(w, "Eclairages 1 Public", "BAES1", "BAES hall", , "2x1.5")
                                   ' The move acts on the current cell's row, the one for BAES1 at
                                   ' index 1.
                                   g.CurrentCell = g("DESCRIPTION", 1)
                                   Repondre(Bouton("OK"))
                                   ' The departure leaves the departures grid, and its name, cable
                                   ' and description land in the matching columns of the emergency
                                   ' table.
                                   w.DéplacerVersTableauBAESToolStripMenuItem.PerformClick()
                                   Assert.Equal({"ECL1"}, Valeurs(g, "NOM_DEPART"))
                                   Dim b = w.DataGridView_BAES
                                   Assert.Equal({"BAES1"}, Valeurs(b, "Column_BAES_Nom"))
                                   Assert.Equal({"2x1.5"}, Valeurs(b, "Column_BAES_Cable"))
                                   Assert.Equal({"BAES hall"}, Valeurs(b, "Column_BAES_Description"))
                                   ' Several cells selected: refused.
                                   g.SelectAll()
                                   Repondre(Bouton("OK"))
                                   w.DéplacerVersTableauBAESToolStripMenuItem.PerformClick()
                                   Assert.Contains("Merci de sélectionner une seul celleule", Messages)
                                   Assert.Equal(1, Valeurs(g, "NOM_DEPART").Length)
                                   ' The grid's empty new row moves nothing.
                                   g.ClearSelection()
                                   ' The current cell is on the grid's empty new row, and the
                                   ' emergency table keeps only BAES1.
                                   g.CurrentCell = g("DESCRIPTION", g.NewRowIndex)
                                   Repondre(Bouton("OK"))
                                   w.DéplacerVersTableauBAESToolStripMenuItem.PerformClick()
                                   Assert.Equal({"BAES1"}, Valeurs(b, "Column_BAES_Nom"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A11_auto_fill_sets_phase_cable_type_rating_and_board_from_the_entries()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Départs
                                   ' Board and protection type are left empty so the auto fill has
                                   ' to choose them; PUISSANCE is set on three rows only.
                                   Dim prises = Depart(w, "", "PC1", "Prises bureau", "", "3G2.5")
                                   g("PUISSANCE", prises).Value = "1000W"
                                   Dim four = Depart(w, "", "F1", "Four", "", "5G6 AR2V")
                                   g("PUISSANCE", four).Value = "12.5kW"
                                   Dim moteur = Depart(w, "", "M1", "Moteur", "", "5G16")
                                   g("PUISSANCE", moteur).Value = "3x6kW"
                                   Depart(w, "", "TD1", "Armoire atelier", "", "5G10 CR1")
                                   Depart(w, "", "BAES1", "BAES hall", "", "2x1.5")
                                   Depart(w, "", Nothing, "BAES quai", "", "2x1.5")
                                   ' One click fills every row and moves the emergency lights out
                                   ' of the grid.
                                   w.ToolStripButton_ia_saisie_auto.PerformClick()
                                   ' The two BAES rows have left, and the other four keep their
                                   ' order.
                                   Assert.Equal({"PC1", "F1", "M1", "TD1"}, Valeurs(g, "NOM_DEPART"))
                                   ' Only PC1, with its 3G2.5 cable, gets Mono; the three 5G rows
                                   ' get Tétra.
                                   Assert.Equal({"Mono", "Tétra", "Tétra", "Tétra"}, Valeurs(g, "TYPE_PROTECTION"))
                                   Assert.Equal({"Disjoncteur", "Disjoncteur", "Disjoncteur", "Disjoncteur"}, Valeurs(g, "Protection"))
                                   ' An AR2V or CR1 suffix in the cable text decides the cable
                                   ' type: 5G6 AR2V gives U-1000 AR2V and 5G10 CR1 gives CR1,
                                   ' while the rows without a suffix get U-1000 R2V.
                                   Assert.Equal({"U-1000 R2V", "U-1000 AR2V", "U-1000 R2V", "CR1"}, Valeurs(g, "TYPE_CABLE"))
                                   ' 1000 W / (230 V x 0.8) = 5.4 A: 10A, raised to 16A for sockets; 12.5 kW tetra (the dot read as the
                                   ' French decimal comma): 22.6 A, 25A;
                                   ' 18 kW: 32.5 A, 40A and over 14 kW sent to JDB GENERAL, as the cabinet is; no power, no rating.
                                   Assert.Equal({"16A", "25A", "40A", ""}, Valeurs(g, "INTENSITE"))
                                   ' PC1 and F1 keep an empty board; M1 and TD1 both go to JDB
                                   ' GENERAL, the first by its 18 kW and TD1 as a cabinet with no
                                   ' power.
                                   Assert.Equal({"", "", "JDB GENERAL", "JDB GENERAL"}, Valeurs(g, "Column_JDB_du_depart"))
                                   ' The emergency lights move to their table, the one without a name too (read from the bottom up).
                                   Assert.Equal({"", "BAES1"}, Valeurs(w.DataGridView_BAES, "Column_BAES_Nom"))
                                   Assert.Equal({"BAES quai", "BAES hall"}, Valeurs(w.DataGridView_BAES, "Column_BAES_Description"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

#End Region

#Region "A12-A17"

    <Fact>
    Public Sub A12_departures_exported_to_excel_come_back_by_the_import()
        Executer(Sub()
                     ' The workbook is written to a folder of its own for this test.
                     Dim xlsx = Path.Combine(Nouveau_dossier(), "Departs.xlsx")
                     Assistant(Sub(w)
                                   Dim g = w.DataGridView_Départs
                                   ' Only C1 is given a power, so PUISSANCE can be checked after
                                   ' the round trip.
                                   Dim r = Depart(w, "CVC", "C1", "Clim", "Tétra", "5G6")
                                   g("PUISSANCE", r).Value = "6kW"
                                   ' Departures without a description are not read back, but the ones after them are.
                                   Depart(w, "JDB GENERAL", "D1", "")
                                   Depart(w, "JDB GENERAL", "D2", "Prises")
                                   Depart(w, "JDB GENERAL", "D3", "")
                                   Depart(w, "JDB GENERAL", "D4", "Four", "Tétra")
                                   Repondre(Fichier(xlsx))
                                   ' The workbook is written, then handed to the program registered for .xlsx (none under Mono).
                                   Dim refus = Record.Exception(Sub() w.ToolStripButton_ATTRIBUTS_Exporter.PerformClick())
                                   Assert.IsType(Of ComponentModel.Win32Exception)(refus)
                                   Using classeur As New XLWorkbook(xlsx)
                                       Dim f = classeur.Worksheets.First()
                                       ' Row 1 holds the headers, so C1 is in row 2, its name in
                                       ' column 2 and its description in column 3; a leading
                                       ' apostrophe is trimmed because the cell text may carry
                                       ' one.
                                       Assert.Equal("C1", f.Cell(2, 2).GetString().TrimStart("'"c))
                                       Assert.Equal("Clim", f.Cell(2, 3).GetString().TrimStart("'"c))
                                   End Using
                                   ' The grid is emptied, so every row found afterwards came from
                                   ' the import.
                                   g.Rows.Clear()
                                   Oublier_fenetres_fermees()
                                   ' The workbook, "the table will be cleared" OK, then "import done".
                                   Repondre(Fichier(xlsx), Bouton("OK"), Bouton("OK"))
                                   w.ToolStripButton_ATTRIBUTS_Importer_Excel.PerformClick()
                                   ' D1 and D3 had empty descriptions and are skipped; D2 and D4
                                   ' after them are read, 3 rows in all.
                                   Assert.Equal({"C1", "D2", "D4"}, Valeurs(g, "NOM_DEPART"))
                                   Assert.Equal({"CVC", "JDB GENERAL", "JDB GENERAL"}, Valeurs(g, "Column_JDB_du_depart"))
                                   ' D2 kept Mono, Depart's default, and only C1 brings back a
                                   ' power.
                                   Assert.Equal({"Tétra", "Mono", "Tétra"}, Valeurs(g, "TYPE_PROTECTION"))
                                   Assert.Equal({"6kW", "", ""}, Valeurs(g, "PUISSANCE"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A13_the_project_file_saved_is_opened_back()
        Executer(Sub()
                     Dim projet = Path.Combine(Nouveau_dossier(), "Projet.DRANERO")
                     Assistant(Sub(w)
                                   ' Every kind of entry is set, so the saved project can be
                                   ' compared field by field after it is reopened.
                                   w.TextBox_numero_affaire.Text = "AFF-A13"
                                   w.TextBox_depuis.Text = "TGBT"
                                   w.ComboBox_regime_neutre.Text = "TNS"
                                   w.CheckBox_Parafoudre.Checked = True
                                   w.CheckBox_AU.Checked = False
                                   Depart(w, "CVC", "C1", "Clim", "Tétra", "5G6")
                                   ' The values go in column order: name, description, the
                                   ' lighting link left empty, and cable.
                                   w.DataGridView_BAES.Rows.Add("BAES1", "BAES hall", "", "2x1.5")
                                   Repondre(Saisie("IRVE"))
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage1
                                   w.Button_Ajouter.PerformClick()
                                   Repondre(Fichier(projet), Bouton("OK"))
                                   ' Saving asks for the file name, then shows a message answered
                                   ' OK.
                                   w.EnregistrerToolStripButton.PerformClick()
                                   Assert.True(File.Exists(projet))
                                   ' The wizard reset, then the project opened back.
                                   w.Initialiser()
                                   Oublier_fenetres_fermees()
                                   Repondre(Fichier(projet))
                                   w.OuvrirToolStripButton1.PerformClick()
                                   Assert.Equal("AFF-A13", w.TextBox_numero_affaire.Text)
                                   Assert.Equal("TGBT", w.TextBox_depuis.Text)
                                   Assert.Equal("TNS", w.ComboBox_regime_neutre.Text)
                                   Assert.True(w.CheckBox_Parafoudre.Checked)
                                   Assert.False(w.CheckBox_AU.Checked)
                                   Assert.Equal({"Eclairages", "PC", "CVC", "IRVE"}, w.ListBox_compteurs.Items.Cast(Of String)())
                                   Assert.Equal({"C1"}, Valeurs(w.DataGridView_Départs, "NOM_DEPART"))
                                   Assert.Equal({"CVC"}, Valeurs(w.DataGridView_Départs, "Column_JDB_du_depart"))
                                   Assert.Equal({"BAES1"}, Valeurs(w.DataGridView_BAES, "Column_BAES_Nom"))
                                   Assert.Contains("JDB SOUS COMPTEUR : IRVE", Valeurs(w.DataGridView_Protection, "Column_Nom_JDB"))
                                   ' 15 default boards plus the IRVE header row make 16.
                                   Assert.Equal(16, Valeurs(w.DataGridView_Protection, "Column_Nom_JDB").Length)
                                   ' The wizard's title ends with the project's path.
                                   Assert.EndsWith(projet, w.Text)
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A14_closing_the_wizard_even_after_a_generation_keeps_its_entries_and_leaves_the_drawing_as_it_was()
        Executer(Sub()
                     ' The first pass generates on one drawing; its messages are then cleared so
                     ' the second pass is judged on its own.
                     Assistant(AddressOf Generer_le_dessin_seul)
                     Assert.Contains("Taitement terminé", Messages)
                     Messages.Clear() : Sans_reponse.Clear()
                     ' The wizard is shown again on another drawing, then left with "Fermer".
                     Dim avant As String = Nothing
                     Dim chemin = Assistant(Sub(w)
                                                ' The drawing's text is read while the wizard is
                                                ' open, before any change, to compare with the file
                                                ' after closing.
                                                avant = File.ReadAllText(Fenetre.OpenFileDialog_DWG.FileName)
                                                w.TextBox_numero_affaire.Text = "AFF-A14"
                                                Repondre(Bouton("No"))
                                                ' Fermer's save question is answered No, as queued
                                                ' just above.
                                                w.ToolStripMenuItem8.PerformClick()
                                                Assert.False(w.Visible)
                                            End Sub)
                     Assert.True(Fenetre.Visible)
                     Assert.False(Fenetre.My_Form_Carnet_cable.Visible)
                     ' Closing without generating leaves the drawing file byte for byte as it was
                     ' read.
                     Assert.Equal(avant, File.ReadAllText(chemin))
                     Assert.DoesNotContain("Taitement terminé", Messages)
                     ' The entry typed in the closed wizard is still there on the main window's
                     ' instance.
                     Assert.Equal("AFF-A14", Fenetre.My_Form_Conception_AUTO.TextBox_numero_affaire.Text)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A15_new_creates_a_drawing_from_the_user_model()
        Executer(Sub()
                     ' The user's model, made at the first start (Dialog_Configurer), is there.
                     Dim logiciel As New Class_Logiciel_DRANERO_Brasanix
                     ' The user's model is copied from the shipped resource when it is absent, so
                     ' the test does not depend on a first start having run.
                     If Not File.Exists(logiciel.Path_Schema_Elec_Modele_Dwg) Then
                         Directory.CreateDirectory(Path.GetDirectoryName(logiciel.Path_Schema_Elec_Modele_Dwg))
                         File.Copy(Path.Combine(Ressources, "Save DRANERO", "Schema Elec.dwg"), logiciel.Path_Schema_Elec_Modele_Dwg)
                     End If
                     Dim nouveau = Path.Combine(Nouveau_dossier(), "Nouveau.dwg")
                     Assistant(Sub(w)
                                   ' The open drawing is saved first, so New has nothing to offer to save.
                                   Fenetre.Save()
                                   Oublier_fenetres_fermees()
                                   ' OK answers the first dialog that New opens, and the file
                                   ' dialog then gets the new drawing's path.
                                   Repondre(Bouton("OK"), Fichier(nouveau))
                                   w.ToolStripButton1.PerformClick()
                               End Sub)
                     Assert.Empty(Sans_reponse)
                     Assert.True(File.Exists(nouveau))
                     ' The main window now has the new drawing open, built from the model, since
                     ' it holds an FDP_FOLIO block.
                     Assert.Equal(nouveau, Fenetre.OpenFileDialog_DWG.FileName)
                     Assert.True(Fenetre.bool_open_dwg)
                     Assert.Contains(Blocs(nouveau), Function(b) b.Nom = "FDP_FOLIO")
                     ' Saved, so that the new drawing leaves no change pending for the next tests.
                     Fenetre.Save()
                 End Sub)
    End Sub

    <Fact>
    Public Sub A16_selected_cables_of_the_cable_book_become_departures()
        Executer(Sub()
                     Dim xlsx = Path.Combine(Nouveau_dossier(), "Carnet.xlsx")
                     ' The sheet has four rows: headers, then three cables with mark, designation,
                     ' section and nature.
                     Using classeur As New XLWorkbook()
                         Dim f = classeur.Worksheets.Add("Carnet")
                         Dim lignes = {({"Repère", "Désignation", "Section", "Nature"}), ({"A16-C1", "Prises", "3G2.5", "U1000 R2V"}),
                                       ({"A16-C2", "Moteur", "5G6", "H07RNF A16"}), ({"A16-C3", "Eclairage", "3G1.5", "U1000 R2V"})}
                         For i = 0 To lignes.Length - 1
                             For j = 0 To 3
                                 f.Cell(i + 1, j + 1).Value = lignes(i)(j)
                             Next
                         Next
                         classeur.SaveAs(xlsx)
                     End Using
                     Assistant(Sub(w)
                                   Dim avant = Valeurs(w.DataGridView_Départs, "NOM_DEPART").Length
                                   ' The cable book window belongs to the main window and is
                                   ' opened from the wizard.
                                   w.ToolStripButton_afficher_carnet_cables.PerformClick()
                                   Dim c = Fenetre.My_Form_Carnet_cable
                                   Assert.True(c.Visible)
                                   Oublier_fenetres_fermees()
                                   ' The workbook, "the table will be cleared" OK, then "import done".
                                   Repondre(Fichier(xlsx), Bouton("OK"), Bouton("OK"))
                                   ' The import asks for the workbook, then confirms that the
                                   ' table is cleared, then reports the end.
                                   c.ToolStripButton_importer_excel.PerformClick()
                                   Dim g = c.DataGridView_Carnet_Cables
                                   g.ClearSelection()
                                   ' The DataGridView indexer takes the column first and the row
                                   ' second: cells in rows 0 and 2 are selected, in different
                                   ' columns, and the import takes their rows, A16-C1 and A16-C3,
                                   ' leaving out A16-C2.
                                   g(0, 0).Selected = True
                                   g(1, 2).Selected = True
                                   ' Maps each departure field label shown in the correspondence
                                   ' dialog to the workbook header to read it from.
                                   Dim choix As New Dictionary(Of String, String) From {{"Nom du départ", "Repère"}, {"Description", "Désignation"}, {"Câble", "Section"}, {"Type de câble", "Nature"}}
                                   Repondre(Remplir(Of Dialog_correspondance_tableau)(Sub(d)
                                                                                          For Each r As DataGridViewRow In d.DataGridView_correspondance.Rows
                                                                                              Dim colonne As String = Nothing
                                                                                              choix.TryGetValue(CStr(r.Cells("Column_texte_Departs").Value), colonne)
                                                                                              ' A label without a mapping gets an empty choice.
                                                                                              r.Cells("Column_texte_Import").Value = If(colonne, "")
                                                                                          Next
                                                                                      End Sub))
                                   c.ImporterDépartsToolStripMenuItem.PerformClick()
                                   Dim g2 = w.DataGridView_Départs
                                   ' Only the rows added by the import are compared, by skipping
                                   ' the row count taken before.
                                   Assert.Equal({"A16-C1", "A16-C3"}, Valeurs(g2, "NOM_DEPART").Skip(avant))
                                   Assert.Equal({"Prises", "Eclairage"}, Valeurs(g2, "DESCRIPTION").Skip(avant))
                                   Assert.Equal({"3G2.5", "3G1.5"}, Valeurs(g2, "CABLE").Skip(avant))
                                   Assert.Equal({"U1000 R2V", "U1000 R2V"}, Valeurs(g2, "TYPE_CABLE").Skip(avant))
                                   ' An imported cable type also joins the TYPE_CABLE column's
                                   ' list.
                                   Assert.Contains("U1000 R2V", Elements(w.TYPE_CABLE))
                               End Sub)
                     ' The cable book is hidden again once the wizard has closed.
                     Assert.False(Fenetre.My_Form_Carnet_cable.Visible)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A17_emergency_lights_are_edited_and_linked_to_their_lighting_circuit()
        Executer(Sub()
                     Assistant(Sub(w)
                                   Depart(w, "Eclairages 1 Public", "ECL1", "Hall")
                                   Depart(w, "Eclairages 1 Public", "ECL2", "Quai")
                                   Dim b = w.DataGridView_BAES
                                   b.Rows.Add("BAES2", "BAES quai", Nothing, "5G1.5")
                                   b.Rows.Add("BAES1", "BAES hall", Nothing, "2x1.5")
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage_BAES
                                   ' The link column offers an empty choice plus each departure on
                                   ' Eclairages 1 Public.
                                   Assert.Equal({"", "ECL1", "ECL2"}, Elements(w.Column_BAES_ECL))
                                   b.CurrentCell = b("Column_BAES_Nom", 1)
                                   ' BAES1 was added second; moving it up puts it first.
                                   w.ToolStripButton_UP_BAES.PerformClick()
                                   Assert.Equal({"BAES1", "BAES2"}, Valeurs(b, "Column_BAES_Nom"))
                                   b.CurrentCell = b("Column_BAES_Cable", 0)
                                   b.BeginEdit(True)
                                   b("Column_BAES_Cable", 0).Value = "3G1.5"
                                   b.EndEdit()
                                   ' The emergency table has its own undo, which brings back
                                   ' 2x1.5.
                                   w.ToolStripButton_undo_BAES.PerformClick()
                                   Assert.Equal("2x1.5", b("Column_BAES_Cable", 0).Value)
                                   ' ToolStripButton3 links the lights in row order, BAES1 to ECL1
                                   ' and BAES2 to ECL2, and gives U-1000 R2V only to BAES2 with
                                   ' its 5G1.5 cable.
                                   w.ToolStripButton3.PerformClick()
                                   Assert.Equal({"ECL1", "ECL2"}, Valeurs(b, "Column_BAES_ECL"))
                                   Assert.Equal({"", "U-1000 R2V"}, Valeurs(b, "Column_BAES_Type_cable"))
                                   ' A departure renamed: the link to it is dropped when the tab is shown again.
                                   w.DataGridView_Départs("NOM_DEPART", 1).Value = "ECL9"
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage2
                                   ' Leaving the tab and coming back refreshes it: the stale link
                                   ' is emptied and the choices now list ECL9.
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage_BAES
                                   Assert.Equal({"ECL1", ""}, Valeurs(b, "Column_BAES_ECL"))
                                   Assert.Equal({"", "ECL1", "ECL9"}, Elements(w.Column_BAES_ECL))
                                   Repondre(Bouton("OK"))
                                   ' Clearing the emergency table is confirmed with OK.
                                   w.ToolStripButton_Clear_BAES.PerformClick()
                                   Assert.Empty(Valeurs(b, "Column_BAES_Nom"))
                               End Sub)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

#End Region

#Region "A18-A20"

    <Fact>
    Public Sub A18_generation_draws_the_entries_saves_the_drawing_and_writes_the_pdf_and_workbooks()
        Executer(Sub()
                     Dim chemin As String = Nothing
                     Assistant(Sub(w)
                                   ' The path is taken now, because after the generation the main
                                   ' window no longer has this drawing open.
                                   chemin = Fenetre.OpenFileDialog_DWG.FileName
                                   w.TextBox_numero_affaire.Text = "AFF-A18"
                                   w.TextBox_nom_client.Text = "Client A18"
                                   w.TextBox_titre_affaire.Text = "Groupe scolaire"
                                   w.TextBox_Dessine_par.Text = "JD"
                                   w.TextBox_IK1.Text = "IK07"
                                   w.TextBox_depuis.Text = "TGBT A18"
                                   w.TextBox_inter_calibre.Text = "63A"
                                   w.ComboBox_regime_neutre.Text = "TNS"
                                   Dim g = w.DataGridView_Départs
                                   ' Three departures on three boards, two of them with a rating;
                                   ' BAES1 is then linked to ECL1 on the BAES tab.
                                   Dim r = Depart(w, "Eclairages 1 Public", "ECL1", "Eclairage hall", "Mono", "3G1.5")
                                   g("INTENSITE", r).Value = "10A"
                                   r = Depart(w, "JDB GENERAL", "TD1", "Armoire atelier", "Tétra", "5G10")
                                   g("INTENSITE", r).Value = "40A"
                                   Depart(w, "AMONT GENERAL", "PAC", "Pompe à chaleur", "Tétra", "5G6")
                                   w.DataGridView_BAES.Rows.Add("BAES1", "BAES hall", Nothing, "2x1.5")
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage_BAES
                                   w.DataGridView_BAES("Column_BAES_ECL", 0).Value = "ECL1"
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage4
                                   ' All four outputs are ticked: the PDF, the cable book
                                   ' workbook, the calculation workbook and opening the drawing.
                                   w.CheckBox_imprimer_elec.Checked = True
                                   w.CheckBox_creer_carnet_cable.Checked = True
                                   w.CheckBox_creer_fichier_caneco.Checked = True
                                   w.CheckBox_open_DWG.Checked = True
                                   ' Confirm the generation, then do not save the .DRANERO.
                                   Repondre(Bouton("OK"), Bouton("No"))
                                   w.Button_Générer.PerformClick()
                               End Sub, "Schema.Dwg")
                     ' The PDF and the drawing are handed to the programs registered for them (none under Mono); the
                     ' generation still ends, the drawing is closed and the main window comes back.
                     Assert.Contains("Taitement terminé", Messages)
                     Assert.True(Fenetre.Enabled)
                     ' The main window's open drawing has changed, so the generated drawing was
                     ' closed.
                     Assert.NotEqual(chemin, Fenetre.OpenFileDialog_DWG.FileName)
                     Dim b = Blocs(chemin)
                     ' FDP_PDG carries the job fields typed in, and MODIFA holds Création.
                     Dim pdg = b.Single(Function(x) x.Nom = "FDP_PDG")
                     Assert.Equal("AFF-A18", pdg.Attribut("NUMAFF"))
                     Assert.Equal("Client A18", pdg.Attribut("NOMCLIENT"))
                     Assert.Equal("Groupe scolaire", pdg.Attribut("TITREAFFAIRE"))
                     Assert.Equal("TNS", pdg.Attribut("REGIME"))
                     Assert.Equal("IK07", pdg.Attribut("IK1"))
                     Assert.Equal("Création", pdg.Attribut("MODIFA"))
                     Assert.Equal("JD", pdg.Attribut("NOMDESSA"))
                     Dim folios = b.Where(Function(x) x.Nom = "FDP_FOLIO").Select(Function(x) x.Attribut("NOMFOLIO")).ToArray()
                     ' Only the first four folios are fixed; the relay folio and the cable book
                     ' folio come later.
                     Assert.Equal({"Sommaire", "AMONT GENERAL", "Arrivée armoire", "Eclairages 1 Public"}, folios.Take(4))
                     Assert.Contains("Eclairages 1 Public", folios)
                     Assert.Contains("RELAYAGE", folios)
                     Assert.Contains("Carnet de cables", folios)
                     Dim departs = b.Where(Function(x) x.Nom = "ELEM_DEPART" AndAlso x.Attribut("NOM_DEPART") <> "").ToArray()
                     ' Departures are drawn in board order: AMONT GENERAL's PAC, JDB GENERAL's
                     ' TD1, then ECL1 followed by its emergency light BAES1; blocks with an empty
                     ' NOM_DEPART are left out of the check.
                     Assert.Equal({"PAC", "TD1", "ECL1", "BAES1"}, departs.Select(Function(x) x.Attribut("NOM_DEPART")))
                     Assert.Equal({"5G6", "5G10", "3G1.5", "2x1.5"}, departs.Select(Function(x) x.Attribut("CABLE")))
                     ' One board head carries the TextBox_depuis text, another joins the board and
                     ' meter names.
                     Assert.Contains(b, Function(x) x.Nom.StartsWith("DRANERO_JDB_HAUT") AndAlso x.Attribut("REPERE-JDB") = "TGBT A18")
                     Assert.Contains(b, Function(x) x.Nom.StartsWith("DRANERO_JDB_HAUT") AndAlso x.Attribut("REPERE-JDB") = "JDB GENERAL - COMPTEUR : Eclairages")
                     ' The incoming 63A and TD1's 40A are both drawn on protection blocks.
                     Assert.Contains(b, Function(x) x.Nom.StartsWith("DRANERO_PROTECTION") AndAlso x.Attribut("INTENSITE") = "63A")
                     Assert.Contains(b, Function(x) x.Nom.StartsWith("DRANERO_PROTECTION") AndAlso x.Attribut("INTENSITE") = "40A")
                     Dim carnet = b.Single(Function(x) x.Nom = "DRANERO_CARNET_CABLES")
                     ' REP_000 to REP_003 list the four cables sorted by name.
                     Assert.Equal({"BAES1", "ECL1", "PAC", "TD1"}, Enumerable.Range(0, 4).Select(Function(i) carnet.Attribut("REP_00" & i)))
                     ' The files beside the drawing, whose extension is not in lower case.
                     Dim pdf = Path.ChangeExtension(chemin, ".pdf")
                     ' ChangeExtension replaces .Dwg whatever its case; the PDF's text has to
                     ' begin with its %PDF header.
                     Assert.StartsWith("%PDF", File.ReadAllText(pdf))
                     ' The workbook names are the drawing's path without its extension, plus a
                     ' suffix.
                     Using classeur As New XLWorkbook(Path.ChangeExtension(chemin, Nothing) & "-CARNET DE CABLES.xlsx")
                         Dim textes = classeur.Worksheets.First().CellsUsed().Select(Function(c) c.GetString()).ToArray()
                         Assert.Contains(textes, Function(t) t.Contains("ECL1"))
                         Assert.Contains(textes, Function(t) t.Contains("TD1"))
                     End Using
                     Using classeur As New XLWorkbook(Path.ChangeExtension(chemin, Nothing) & "- CANECO.xlsx")
                         Dim textes = classeur.Worksheets.First().CellsUsed().Select(Function(c) c.GetString()).ToArray()
                         Assert.Contains(textes, Function(t) t.Contains("TD1"))
                     End Using
                     ' Messages starting with "Pour information" and the end message may be left
                     ' unanswered; any other may not.
                     Assert.Empty(Sans_reponse.Where(Function(m) Not m.StartsWith("Pour information") AndAlso m <> "Taitement terminé"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub A18_generation_is_refused_while_a_departure_lacks_its_board_or_protection_type()
        Executer(Sub()
                     Dim avant As String = Nothing
                     Dim chemin = Assistant(Sub(w)
                                                avant = File.ReadAllText(Fenetre.OpenFileDialog_DWG.FileName)
                                                Dim g = w.DataGridView_Départs
                                                Depart(w, "JDB GENERAL", "D1", "Prises")
                                                ' D2 is given neither a board nor a protection type.
                                                Dim r = Depart(w, "", "D2", "Moteur", "")
                                                w.TabControl_Etape_gen.SelectedTab = w.TabPage4
                                                Repondre(Bouton("OK"))
                                                w.Button_Générer.PerformClick()
                                                ' Generation stops and the wizard stays open.
                                                Assert.True(w.Visible)
                                                Assert.Contains(Messages, Function(m) m.Contains("Merci de définir un JDB à l'ensemble des départs"))
                                                Assert.Contains(Messages, Function(m) m.Contains("Merci de renseigner l'ensemble des types de protection"))
                                                ' D2's row is looked up again rather than relying on
                                                ' r, in case the generation's checks moved rows.
                                                r = Array.IndexOf(Valeurs(g, "NOM_DEPART"), "D2")
                                                Assert.Equal(Drawing.Color.LightCoral, g("Column_JDB_du_depart", r).Style.BackColor)
                                                Assert.Equal(Drawing.Color.LightCoral, g("TYPE_PROTECTION", r).Style.BackColor)
                                                ' With two rows, 1 - r is D1's row, whose type cell
                                                ' is not highlighted.
                                                Assert.NotEqual(Drawing.Color.LightCoral, g("TYPE_PROTECTION", 1 - r).Style.BackColor)
                                            End Sub)
                     ' The refused generation leaves the drawing file unchanged.
                     Assert.Equal(avant, File.ReadAllText(chemin))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A18_nine_meters_get_no_empty_continuation_folio_after_the_last_one()
        Executer(Sub()
                     Dim chemin As String = Nothing
                     Assistant(Sub(w)
                                   chemin = Fenetre.OpenFileDialog_DWG.FileName
                                   w.TabControl_Etape_gen.SelectedTab = w.TabPage1
                                   ' Six meters, M4 to M9, added to the three defaults make nine.
                                   For i = 4 To 9
                                       Repondre(Saisie("M" & i))
                                       w.Button_Ajouter.PerformClick()
                                   Next
                                   Generer_le_dessin_seul(w)
                               End Sub)
                     Dim b = Blocs(chemin)
                     ' The nine meters take rows 1 to 9 of one "Les compteurs" folio; the boards follow on their own folios.
                     Dim folios = b.Where(Function(x) x.Nom = "FDP_FOLIO").Select(Function(x) x.Attribut("NOMFOLIO")).ToArray()
                     ' All nine meters share one "Les compteurs" folio, and a board folio comes
                     ' right after it.
                     Assert.Equal(1, folios.Count(Function(n) n = "Les compteurs"))
                     Assert.Equal("Eclairages 1 Public", folios(Array.IndexOf(folios, "Les compteurs") + 1))
                     ' M9, the last meter, is drawn as a departure description.
                     Assert.Contains(b, Function(x) x.Nom = "ELEM_DEPART" AndAlso x.Attribut("DESCRIPTION3") = "M9")
                     Assert.Contains("Taitement terminé", Messages)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A18_aux_2_without_aux_1_is_left_out_and_a_relay_departure_after_a_full_folio_keeps_its_row()
        Executer(Sub()
                     Dim chemin = Assistant(Sub(w)
                                                ' Aux 2 is ticked while still enabled; unticking aux
                                                ' 1 afterwards gives aux 2 without aux 1, as A4
                                                ' shows it being disabled.
                                                w.CheckBox_Aux_2.Checked = True
                                                w.CheckBox_Auxiliaire_1.Checked = False
                                                ' Four relay departures fill the relay folio; the fifth, with its emergency light, opens the next one.
                                                For i = 1 To 5
                                                    Depart(w, "(FOLIOS RELAYAGE)", "R" & i, "Relais " & i)
                                                Next
                                                w.DataGridView_BAES.Rows.Add("BAES5", "BAES relais", Nothing, "2x1.5")
                                                w.TabControl_Etape_gen.SelectedTab = w.TabPage_BAES
                                                w.DataGridView_BAES("Column_BAES_ECL", 0).Value = "R5"
                                                Generer_le_dessin_seul(w)
                                            End Sub)
                     Dim b = Blocs(chemin)
                     ' No block carries the value Auxiliaire in any attribute.
                     Assert.DoesNotContain(b, Function(x) x.Attributs.ContainsValue("Auxiliaire"))
                     Dim departs = b.Where(Function(x) x.Nom = "ELEM_DEPART").Select(Function(x) x.Attribut("NOM_DEPART")).ToArray()
                     ' R5 follows R4 even though it starts a new folio, and its light BAES5 comes
                     ' right after it.
                     Assert.Equal({"R1", "R2", "R3", "R4", "R5", "BAES5"}, departs.Where(Function(n) n.StartsWith("R") OrElse n.StartsWith("BAES")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub A19_the_start_up_choice_sets_what_its_caller_reads()
        Executer(Sub()
                     Dim choix As New Form_Choix_nouveau
                     ' Each choice uses a new dialog, so flags from an earlier choice cannot carry
                     ' over; the queued answer clicks one button.
                     Repondre(Sub(f) DirectCast(f, Form_Choix_nouveau).Button1.PerformClick())
                     choix.ShowDialog()
                     Assert.True(choix.Bool_Excel)
                     Assert.False(choix.Bool_Auto)
                     Dim auto As New Form_Choix_nouveau
                     Repondre(Sub(f) DirectCast(f, Form_Choix_nouveau).Button_conception_auto.PerformClick())
                     auto.ShowDialog()
                     Assert.True(auto.Bool_Auto)
                     Assert.False(auto.Bool_Excel)
                     Dim manuel As New Form_Choix_nouveau
                     Repondre(Sub(f) DirectCast(f, Form_Choix_nouveau).Button_manuel.PerformClick())
                     manuel.ShowDialog()
                     ' The manual choice sets neither flag.
                     Assert.False(manuel.Bool_Auto Or manuel.Bool_Excel)
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A20_the_multi_line_model_chosen_becomes_the_user_model()
        Executer(Sub()
                     Dim ini As New Class_Fichier_Ini
                     Dim logiciel As New Class_Logiciel_DRANERO_Brasanix
                     ' Single-line is stored beforehand, so the dialog opens with its radio button
                     ' ticked, which coche records.
                     ini.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE", "True")
                     Dim coche As Boolean
                     Dim d As New Dialog_Configurer
                     Repondre(Sub(f)
                                  Dim c = DirectCast(f, Dialog_Configurer)
                                  coche = c.RadioButton_Unifilaire.Checked
                                  c.RadioButton_multifilaire.Checked = True
                                  ' Bouton returns an action on the form, called here right after
                                  ' ticking multi-line.
                                  Bouton("OK")(f)
                              End Sub)
                     Assert.Equal(DialogResult.OK, d.ShowDialog())
                     Assert.True(coche)
                     ' The chosen model replaces the user's model, whose text now equals the
                     ' shipped Schema Elec.dwg.
                     Assert.Equal(File.ReadAllText(Path.Combine(Ressources, "Save DRANERO", "Schema Elec.dwg")), File.ReadAllText(logiciel.Path_Schema_Elec_Modele_Dwg))
                     ' The single-line setting is written back as False and read through a new
                     ' Class_Fichier_Ini.
                     Assert.Equal("False", New Class_Fichier_Ini().Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE"))
                     Assert.Empty(Sans_reponse)
                 End Sub)
    End Sub

#End Region

End Class
