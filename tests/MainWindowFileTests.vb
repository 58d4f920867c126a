Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem

' Jobs M1-M14 of the main window (Form_Schema_Elec): files, print, settings, help, licence key, preview.
' Menu items are clicked with PerformClick. The window is never shown (showing it would run the licence
' gate), and Mono's Button.PerformClick does nothing on a hidden button, so buttons are clicked through
' their own OnClick, which raises the same joined Click event.
Public Class MainWindowFileTests

    ''' <summary>
    ''' Controls.Find with True also searches nested containers, and the first control with that
    ''' name is taken. When nothing matches, indexing the empty array throws. When the control has
    ''' another type, DirectCast throws.
    ''' </summary>
    Private Shared Function Controle(Of T As Control)(f As Form, nom As String) As T
        Return DirectCast(f.Controls.Find(nom, True)(0), T)
    End Function

    ''' <summary>Opens a copy of a model as Ouvrir_modele does, with no change pending from an earlier test.</summary>
    Private Shared Function Ouvrir(Optional f As Form_Schema_Elec = Nothing) As String
        ' Modifie is called only when no window was given, and then on the shared Fenetre. A
        ' window passed in, as in M7, is left as Ouvrir_modele returned it.
        Dim chemin = Ouvrir_modele(f:=f)
        If f Is Nothing Then Modifie(Fenetre, False)
        Return chemin
    End Function

    ''' <summary>Writes a project number into the title blocks with the project tab's button (a change to save).</summary>
    Private Shared Sub Changer_affaire(f As Form_Schema_Elec, numero As String)
        ' The number is typed before the click so that the button's handler reads it. The OK is
        ' queued first because the message box is modal and blocks the click. Dialogues' timer
        ' answers that box from inside its loop, taking answers in queue order.
        f.TextBox_numero_affaire.Text = numero
        Repondre(Bouton("OK"))
        Cliquer(f.Button_Valider_Info_Affaire)
    End Sub

    ''' <summary>
    ''' With False as its first argument the database starts empty, and ReadDwgFile then fills it.
    ''' The file is opened with read and all sharing, and the password is empty. The caller owns the
    ''' database and disposes it, as Affaire and M1 do with Using.
    ''' </summary>
    Private Shared Function Lire(chemin As String) As Database
        Dim db As New Database(False, False)
        db.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
        Return db
    End Function

    ''' <summary>Project number of a saved drawing, read back with the program's own title-block reader.</summary>
    Private Shared Function Affaire(chemin As String) As String
        ' The program's reader takes all eight title-block fields as arguments, so all eight are
        ' declared. Only the project number is returned, and each field starts as "". The Using
        ' block disposes the database and the tool object.
        Dim numero = "", client = "", service = "", titre = "", ss_titre = "", titre_plan = "", ss_titre_plan = "", numero_plan = ""
        Using db = Lire(chemin), outils As New Class_Outils_Schema
            outils.Importations_informations_affaire(db, numero, client, service, titre, ss_titre, titre_plan, ss_titre_plan, numero_plan)
        End Using
        Return numero
    End Function

    Private Shared Function Pages_pdf(chemin As String) As Integer
        ' Reading as ISO-8859-1 maps each byte to one character, so binary streams in the PDF
        ' cannot break decoding. The regex counts page objects, and (?!s) leaves out "/Type
        ' /Pages", the page-tree node. For example, a file with two "/Type /Page" entries and one
        ' "/Type /Pages" entry gives 2.
        Return Regex.Matches(File.ReadAllText(chemin, Text.Encoding.GetEncoding("ISO-8859-1")), "/Type\s*/Page(?!s)").Count
    End Function

    Private Shared Function Vue(f As Form_Schema_Elec) As Teigha.GraphicsSystem.View
        ' The value of the form's hDevice field, as returned by Champ, is cast to
        ' LayoutHelperDevice, and its active view is returned. M14 replaces this device when the
        ' layout changes, so it is read again on every call.
        Return DirectCast(Champ(f, "hDevice"), LayoutHelperDevice).ActiveView
    End Function

    ''' <summary>Centre and field of the preview's view: (x, y, field height).</summary>
    Private Shared Function Cadre(f As Form_Schema_Elec) As Double()
        Dim v = Vue(f)
        ' The viewing matrix moves the centre to the origin.
        Dim origine = New Teigha.Geometry.Point3d(0, 0, 0).TransformBy(v.ViewingMatrix)
        ' For example, if the viewing matrix maps the world origin to (-210, -148), the centre is
        ' (210, 148). The result is then {210, 148, FieldHeight}, and callers index it 0 to 2.
        Return {-origine.X, -origine.Y, v.FieldHeight}
    End Function

    Private Shared Sub Sur_le_vide(f As Form_Schema_Elec)
        ' These checks describe the window back on the blank drawing: the blank DWG path, the
        ' plain title, no drawing open, no feeder rows and no folio nodes. M5, M6, M9 and M11 end
        ' with this state.
        Dim vide = New Class_Logiciel_DRANERO_Brasanix().Path_fichier_vide_dwg()
        Assert.Equal(vide, f.OpenFileDialog_DWG.FileName)
        Assert.Equal(DordeZa.My.Resources.DRANERO_BrasaNix_Schéma_Electrique, f.Text)
        Assert.False(f.bool_open_dwg)
        Assert.Equal(0, f.DataGridView_Départs.Rows.Count)
        ' Nodes("Noeud_Folios") looks the node up by key. If that root node is missing, the lookup
        ' gives Nothing and the following .Nodes throws.
        Assert.Equal(0, f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count)
    End Sub

    <Fact>
    Public Sub M1_new_schematic_is_a_copy_of_the_model_with_the_company_of_the_settings()
        ' Executer runs the body on the single STA interface thread and rethrows any exception
        ' with its original stack. Answers, Messages and Sans_reponse are cleared before each
        ' body.
        Executer(Sub()
                     Dim f = Fenetre
                     Dim modele = New Class_Logiciel_DRANERO_Brasanix().Path_Schema_Elec_Modele_Dwg()
                     ' The model is copied from the resources only when it is absent, so a model
                     ' already in place is kept.
                     If Not File.Exists(modele) Then
                         Directory.CreateDirectory(Path.GetDirectoryName(modele))
                         File.Copy(Path.Combine(Ressources, "Save DRANERO", "Schema Elec.dwg"), modele)
                     End If
                     Dim ini As New Class_Fichier_Ini
                     ini.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM", "Elec M1")
                     ' The company's logo of the settings is copied beside the new drawing.
                     Dim logo = Path.Combine(Nouveau_dossier(), "societe.png")
                     ' A blank 698x120 bitmap serves as the logo. Only the presence of Logo.jpg
                     ' beside the new drawing is checked, not its content.
                     Using image As New Drawing.Bitmap(698, 120)
                         image.Save(logo, Drawing.Imaging.ImageFormat.Png)
                     End Using
                     ini.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", logo)
                     Modifie(f, False)
                     Dim chemin = Path.Combine(Nouveau_dossier(), "Nouveau.dwg")
                     ' Fichier types the path into the dialog's editable combo box, then clicks
                     ' its Open or Save button.
                     Repondre(Fichier(chemin))
                     Try
                         f.NouveauToolStripMenuItem.PerformClick()
                     Finally
                         ' The logo setting is emptied even when the click throws, so later tests
                         ' do not start with this logo in their settings.
                         ini.Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO", "")
                     End Try
                     ' An empty list shows that every modal window that opened had a queued
                     ' answer. Tic cancels a window with no answer left and records it here.
                     Assert.Empty(Sans_reponse)
                     Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(chemin), "Logo.jpg")))
                     Assert.Equal(chemin, f.OpenFileDialog_DWG.FileName)
                     Assert.True(f.bool_open_dwg)
                     Assert.True(f.DataGridView_Départs.Rows.Count > 0)
                     Assert.Equal("Elec M1", f.TextBox_nom_societe.Text)
                     ' The new drawing counts as changed: saving it writes the company into its title block.
                     Assert.True(Champ(f, "Bool_modification_du_dwg"))
                     ' Saving, then reading the file back through a separate Database, shows that
                     ' the company went into the title block on disk and not only on screen.
                     f.EnregistrerToolStripMenuItem1.PerformClick()
                     Dim nom = "", rue = "", ville = "", contact = ""
                     Using db = Lire(chemin), outils As New Class_Outils_Schema
                         outils.Importations_informations_societe(db, nom, rue, ville, contact)
                     End Using
                     Assert.Equal("Elec M1", nom)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M2_open_menu_opens_the_chosen_drawing_and_writes_its_backup()
        Executer(Sub()
                     Dim f = Fenetre
                     Modifie(f, False)
                     Dim chemin = Path.Combine(Nouveau_dossier(), "Ouvert.dwg")
                     ' A copy in a fresh folder is opened, so the test never writes to the
                     ' resource file.
                     File.Copy(Path.Combine(Ressources, "Save DRANERO", "Schema Elec.dwg"), chemin)
                     Repondre(Fichier(chemin))
                     f.OuvrirToolStripMenuItem.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.True(f.bool_open_dwg)
                     Assert.Equal("DRANERO-BrasaNix - " & chemin, f.Text)
                     ' The resource drawing holds two folios, and M8 likewise counts two layouts
                     ' besides Model.
                     Assert.Equal(2, f.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count)
                     Assert.True(f.DataGridView_Départs.Rows.Count > 0)
                     Assert.Equal("Model", f.ToolStripComboBox_Liste_presentation.Text)
                     ' The backup keeps the drawing's path with the extension changed, for example
                     ' ...\Ouvert.dwg gives ...\Ouvert.plsbak.
                     Assert.True(File.Exists(Path.ChangeExtension(chemin, ".plsbak")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub M3_save_writes_the_change_into_the_open_file()
        Executer(Sub()
                     Dim f = Fenetre
                     Dim chemin = Ouvrir()
                     Dim Poignees = Function() f.DataGridView_Départs.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("HANDLE_DEPART").Value)).ToList()
                     Dim avant = Poignees()
                     Changer_affaire(f, "AFF-M3")
                     Assert.True(Champ(f, "Bool_modification_du_dwg"))
                     ' The preview panned before the save: the file keeps that view.
                     Dim panneau = Controle(Of Panel)(f, "panel1")
                     ' The drag is down, move by (50, 30) pixels, then up, with the same argument
                     ' types the panel receives from the mouse.
                     Appeler(panneau, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
                     Appeler(panneau, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 150, 130, 0))
                     Appeler(panneau, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 150, 130, 0))
                     ' The view is read after the pan and before the save, so that it can be
                     ' compared with the centre written into the file.
                     Dim vue = Cadre(f)
                     f.EnregistrerToolStripMenuItem1.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.False(Champ(f, "Bool_modification_du_dwg"))
                     Assert.Equal("AFF-M3", Affaire(chemin))
                     ' The regex finds the first "<view center=", skips one character (the quote),
                     ' then captures two comma-separated numbers. They are parsed with the
                     ' invariant culture, so "." is always the decimal point, and compared to 6
                     ' decimal places.
                     Dim centre = Regex.Match(File.ReadAllText(chemin), "<view center=.([-0-9.E+]+),([-0-9.E+]+)").Groups
                     Assert.Equal(vue(0), Double.Parse(centre(1).Value, Globalization.CultureInfo.InvariantCulture), 6)
                     Assert.Equal(vue(1), Double.Parse(centre(2).Value, Globalization.CultureInfo.InvariantCulture), 6)
                     ' Opened again, the saved drawing gives the feeders the same handles.
                     Dim ok As Boolean
                     ' The saved path is passed twice, and the Boolean filled in by the call must
                     ' come back True before the feeder handles are compared again.
                     f.Lancement_application(ok, chemin, chemin)
                     Assert.True(ok)
                     Assert.Equal(avant, Poignees())
                 End Sub)
    End Sub

    <Fact>
    Public Sub M4_save_as_writes_a_new_file_and_works_on_it_from_then_on()
        Executer(Sub()
                     Dim f = Fenetre
                     Dim chemin = Ouvrir()
                     Changer_affaire(f, "AFF-M4")
                     Dim copie = Path.Combine(Nouveau_dossier(), "Copie.dwg")
                     ' There are two answers in opening order. The save dialog gets the new path,
                     ' then OK closes the message that follows it. Tic gives the head of the queue
                     ' to the topmost unanswered modal window.
                     Repondre(Fichier(copie), Bouton("OK"))
                     f.EnregistrerSousToolStripMenuItem.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal("AFF-M4", Affaire(copie))
                     ' The original file must not hold the new number: Save As writes the change
                     ' only to the copy.
                     Assert.NotEqual("AFF-M4", Affaire(chemin))
                     Assert.Equal(copie, f.OpenFileDialog_DWG.FileName)
                     Assert.Equal("DRANERO-BrasaNix - " & copie, f.Text)
                     Assert.False(Champ(f, "Bool_modification_du_dwg"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub M5_close_drawing_drops_the_refused_change_and_keeps_the_window_on_the_blank_drawing()
        Executer(Sub()
                     Dim f = Fenetre
                     Dim chemin = Ouvrir()
                     Changer_affaire(f, "AFF-M5")
                     ' No refuses the "save your drawing?" question. Its text reaches Messages
                     ' through the message box's private msgbox_text field, which Texte_du_message
                     ' reads.
                     Repondre(Bouton("No"))
                     f.ToolStripButton_close_dwg.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Contains(DordeZa.My.Resources.Souhaitez_vous_enregistrer_vot, Messages)
                     Sur_le_vide(f)
                     Assert.False(Champ(f, "Bool_modification_du_dwg"))
                     Assert.NotEqual("AFF-M5", Affaire(chemin))
                 End Sub)
    End Sub

    <Fact>
    Public Sub M6_open_in_own_CAD_program_hands_the_file_over_and_releases_it()
        Executer(Sub()
                     Dim f = Fenetre
                     Ouvrir()
                     ' Yes to "open in your CAD program"; no program is associated with .dwg here, which is reported.
                     Repondre(Bouton("Yes"), Bouton("OK"))
                     f.ToolStripMenuItem_opendwg.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal(2, Messages.Count)
                     Sur_le_vide(f)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M7_quit_asks_to_save_cancel_keeps_the_window_yes_saves_and_closes()
        Executer(Sub()
                     ' A window of its own: closing ends it, and the other tests share the default one.
                     Dim f As New Form_Schema_Elec
                     Dim h = f.Handle
                     ' A window is passed, so Ouvrir does not call Modifie for it.
                     Dim chemin = Ouvrir(f)
                     Changer_affaire(f, "AFF-M7")
                     Repondre(Bouton("Cancel"))
                     f.QuitterToolStripMenuItem.PerformClick()
                     Assert.False(f.IsDisposed)
                     Repondre(Bouton("Yes"))
                     f.QuitterToolStripMenuItem.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal(2, Messages.FindAll(Function(m) m = DordeZa.My.Resources.Souhaitez_vous_enregistrer_vot).Count)
                     Assert.True(f.IsDisposed)
                     Assert.Equal("AFF-M7", Affaire(chemin))
                 End Sub)
    End Sub

    <Fact>
    Public Sub M8_print_writes_one_pdf_page_per_layout()
        Executer(Sub()
                     Dim f = Fenetre
                     Dim chemin = Ouvrir()
                     Dim pdf = Path.Combine(Nouveau_dossier(), "Schema.pdf")
                     ' The PDF path goes to the file dialog, then No answers the question that
                     ' follows the print.
                     Repondre(Fichier(pdf), Bouton("No"))
                     f.ImpressionToolStripMenuItem.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Dim presentations = f.ToolStripComboBox_Liste_presentation.Items.Cast(Of Object)().Count(Function(o) CStr(o) <> "Model")
                     Assert.Equal(2, presentations)
                     Assert.Equal(presentations, Pages_pdf(pdf))
                 End Sub)
    End Sub

    <Fact>
    Public Sub M9_several_schematics_get_the_project_number_a_pdf_and_are_saved()
        Executer(Sub()
                     Dim f = Fenetre
                     Ouvrir()
                     Dim dossier = Nouveau_dossier()
                     ' B's extension in capitals: its PDF is still written beside it, not over it.
                     Dim dessins = {Path.Combine(dossier, "A.dwg"), Path.Combine(dossier, "B.DWG")}
                     For Each dessin In dessins
                         File.Copy(Path.Combine(Ressources, "Save DRANERO", "Schema Elec.dwg"), dessin)
                     Next
                     ' Remplir casts the first modal window to the batch dialog, so another window
                     ' opening first would make the cast throw. It fills the dialog, then sets
                     ' DialogResult to OK, which closes it. The second answer, OK, closes the
                     ' completion message.
                     Repondre(Remplir(Of Dialog_Imprimer_plusieurs_schémas)(Sub(d)
                                                                               For Each dessin In dessins
                                                                                   d.Ajouter_fichier(dessin)
                                                                               Next
                                                                               d.CheckBox_maj_info_affaire.Checked = True
                                                                               d.TextBox_numero_affaire.Text = "AFF-M9"
                                                                               d.CheckBox_imprimer.Checked = True
                                                                               d.CheckBox_Save.Checked = True
                                                                           End Sub), Bouton("OK"))
                     f.ImprimerPlusieursSchémasToolStripMenuItem.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' The message text must match this literal exactly, accents included.
                     Assert.Contains("Impressions éffectuées", Messages)
                     For Each dessin In dessins
                         Assert.Equal("AFF-M9", Affaire(dessin))
                         Assert.Equal(2, Pages_pdf(Path.ChangeExtension(dessin, ".pdf")))
                     Next
                     Sur_le_vide(f)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M10_settings_menu_shows_the_settings_window_filled_from_the_settings_file()
        Executer(Sub()
                     Dim f = Fenetre
                     ' The company name is written before the drawing is opened, so the settings
                     ' window shows it.
                     Call New Class_Fichier_Ini().Function_Save_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM", "Elec M10")
                     Ouvrir()
                     f.SchémaElectriqueToolStripMenuItem.PerformClick()
                     Try
                         ' The settings window is not modal, so no answer is queued for it. It is
                         ' hidden even when an assertion fails, so that it does not stay open for
                         ' the later tests that share this window.
                         Assert.True(f.My_Form_Parametre.Visible)
                         Assert.Equal("Elec M10", f.My_Form_Parametre.TextBox_Nom_Société.Text)
                         Assert.True(f.My_Form_Parametre.DataGridView_Repere.Rows.Count > 0)
                     Finally
                         f.My_Form_Parametre.Hide()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub M11_switching_to_the_multi_line_model_replaces_the_user_model()
        Executer(Sub()
                     Dim f = Fenetre
                     Ouvrir()
                     Dim modele = New Class_Logiciel_DRANERO_Brasanix().Path_Schema_Elec_Modele_Dwg()
                     ' The lambda checks the multi-line option and clicks OK itself. Remplir then
                     ' also sets DialogResult to OK.
                     Repondre(Remplir(Of Dialog_Configurer)(Sub(d)
                                                                d.RadioButton_multifilaire.Checked = True
                                                                d.OK_Button.PerformClick()
                                                            End Sub))
                     f.UnifilaireOuMultifilaireToolStripMenuItem1.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' Equal file texts show that the user model was replaced by the resource
                     ' drawing.
                     Assert.Equal(File.ReadAllText(Path.Combine(Ressources, "Save DRANERO", "Schema Elec.dwg")), File.ReadAllText(modele))
                     Assert.Equal("False", New Class_Fichier_Ini().Function_Read_Valeur_Fichier_INI_XML("PARAMETRES-DIVERS", "UNIFILAIRE"))
                     Sur_le_vide(f)
                 End Sub)
    End Sub

    <Fact>
    Public Sub M12_help_menu_shows_the_help_tab_whose_tutorial_buttons_hold_their_links()
        Executer(Sub()
                     Dim f = Fenetre
                     f.AideToolStripMenuItem.PerformClick()
                     ' Help only changes the selected tab and opens no modal window, so no answer
                     ' is queued.
                     Assert.Same(f.TabPage_Aide, f.TabControl_Schema.SelectedTab)
                     ' Button4..Button16 each start the link in their Tag (not clicked: that would open a browser).
                     For n = 4 To 16
                         Dim lien = CStr(Controle(Of Button)(f, "Button" & n).Tag)
                         Assert.True(Uri.IsWellFormedUriString(lien, UriKind.Absolute) AndAlso lien.StartsWith("http"), "Button" & n & ": " & lien)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub M13_copy_button_puts_the_licence_key_on_the_clipboard()
        Executer(Sub()
                     Dim f = Fenetre
                     ' The clipboard calls need an STA thread, which Executer's interface thread
                     ' is.
                     f.TextBox_Key.Text = "S152134567890"
                     Clipboard.Clear()
                     Cliquer(f.Button_copier)
                     Assert.Equal("S152134567890", Clipboard.GetText())
                 End Sub)
    End Sub

    <Fact>
    Public Sub M14_preview_pans_zooms_repaints_switches_layout_and_zooms_to_a_folio_or_a_feeder()
        Executer(Sub()
                     Dim f = Fenetre
                     Ouvrir()
                     Dim panneau = Controle(Of Panel)(f, "panel1")
                     ' Pan: press, move 50 pixels right, release; the view moves left by 50 pixels of drawing units.
                     Dim avant = Cadre(f)
                     ' This is the number of drawing units per pixel. For example, a field 420
                     ' units wide on an 840-pixel panel gives 0.5, so the 50-pixel drag moves the
                     ' centre's x by 25 units.
                     Dim unites = Vue(f).FieldWidth / panneau.ClientSize.Width
                     Appeler(panneau, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
                     Appeler(panneau, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 150, 100, 0))
                     Appeler(panneau, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 150, 100, 0))
                     Assert.Equal(avant(0) - 50 * unites, Cadre(f)(0), 6)
                     ' A move with no button after the release must not pan, so x stays where the
                     ' drag left it.
                     Appeler(panneau, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 200, 100, 0))
                     Assert.Equal(avant(0) - 50 * unites, Cadre(f)(0), 6)
                     ' Click: meant to take the focus from the grid so that the wheel reaches the window; Mono ignores
                     ' ActiveControl = Nothing, so only "the click leaves the view alone" is checked here.
                     Dim apres_pan = Cadre(f)
                     Appeler(panneau, "OnClick", EventArgs.Empty)
                     ' Assert.Equal compares the two arrays element by element, here with no
                     ' tolerance.
                     Assert.Equal(apres_pan, Cadre(f))
                     ' Wheel over the preview: one notch forward enlarges by 1.1.
                     Cursor.Position = panneau.PointToScreen(New Drawing.Point(panneau.Width \ 2, panneau.Height \ 2))
                     Dim hauteur = Cadre(f)(2)
                     ' A delta of 120 is one notch. For example, a field height of 297 should
                     ' become 297 / 1.1 = 270.
                     Appeler(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                     Assert.Equal(hauteur / 1.1, Cadre(f)(2), 6)
                     ' Repaint: the view takes the panel's proportions again.
                     panneau.Height = panneau.Height \ 2
                     Appeler(f, "OnPaint", New PaintEventArgs(Drawing.Graphics.FromImage(New Drawing.Bitmap(1, 1)), f.ClientRectangle))
                     Assert.Equal(Vue(f).FieldHeight * panneau.Width / panneau.Height, Vue(f).FieldWidth, 6)
                     ' Layout: choosing "Folio 1" makes it current and shows it on a new device.
                     Dim appareil = Champ(f, "hDevice")
                     f.ToolStripComboBox_Liste_presentation.SelectedItem = "Folio 1"
                     Assert.Equal("Folio 1", LayoutManager.Current.CurrentLayout)
                     Assert.NotSame(appareil, Champ(f, "hDevice"))
                     ' Double-click on a folio: back to Model, zoomed on that folio's frame.
                     Dim noeud = f.TreeView_Folio.Nodes("Noeud_Folios").Nodes(1)
                     Appeler(f.TreeView_Folio, "OnNodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(noeud, MouseButtons.Left, 2, 0, 0))
                     Assert.Equal("Model", LayoutManager.Current.CurrentLayout)
                     Assert.True(Dans(f, noeud.Name))
                     ' Double-click on a feeder's name: zoomed on that feeder's block.
                     Dim ligne = Enumerable.Range(0, f.DataGridView_Départs.Rows.Count).First(Function(i) CStr(f.DataGridView_Départs("HANDLE_DEPART", i).Value) <> "" AndAlso f.DataGridView_Départs("NOM_DEPART", i).Style.BackColor <> Drawing.Color.Gray)
                     Appeler(f.DataGridView_Départs, "OnCellDoubleClick", New DataGridViewCellEventArgs(f.DataGridView_Départs.Columns("NOM_DEPART").Index, ligne))
                     Assert.True(Dans(f, CStr(f.DataGridView_Départs("HANDLE_DEPART", ligne).Value)))
                     ' A DWG dropped on the preview is opened.
                     Dim depose = Path.Combine(Nouveau_dossier(), "Depose.dwg")
                     File.Copy(Path.Combine(Ressources, "Save DRANERO", "Unifilaire.dwg"), depose)
                     ' The drop data holds the path array in the FileDrop format, which is the
                     ' form a file dropped from a file manager takes.
                     Appeler(panneau, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {depose}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                     Assert.Equal(depose, f.OpenFileDialog_DWG.FileName)
                     Assert.Contains("Depose.dwg", f.Text)
                 End Sub)
    End Sub

    ''' <summary>True when the preview is centred on the block of that handle and shows no more than twice its height.</summary>
    Private Shared Function Dans(f As Form_Schema_Elec, handle As String) As Boolean
        ' For example, block extents (100, 50) to (140, 90) give a centre of (120, 70) and a
        ' height of 40. The preview's centre must then lie within 0.001 of (120, 70), and its
        ' field height must be at most 80.001.
        Dim c = Cadre(f)
        Using tr = f.db.TransactionManager.StartTransaction()
            Dim espace = DirectCast(tr.GetObject(f.db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
            ' Every entity in the current space is scanned for the one whose handle string
            ' matches. First throws when the handle is absent.
            Dim id = espace.Cast(Of ObjectId)().First(Function(i) i.Handle.ToString() = handle)
            Dim e = DirectCast(tr.GetObject(id, OpenMode.ForRead), Entity).GeometricExtents
            Dim cx = (e.MinPoint.X + e.MaxPoint.X) / 2, cy = (e.MinPoint.Y + e.MaxPoint.Y) / 2
            Return Math.Abs(c(0) - cx) < 0.001 AndAlso Math.Abs(c(1) - cy) < 0.001 AndAlso c(2) <= 2 * (e.MaxPoint.Y - e.MinPoint.Y) + 0.001
        End Using
    End Function

End Class
