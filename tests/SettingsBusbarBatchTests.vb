Imports ClosedXML.Excel
Imports Teigha.DatabaseServices

' Jobs of the settings window (P), the busbar editor (B) and the Excel batch window (E), behind the licence gate
' (Ouvrir_modele) and through the program's own joined events. The tests that write the user's DRANERO.ini put it
' back as they found it, because the other tests read it.
Public Class SettingsBusbarBatchTests

#Region "Aides"

    ''' <summary>
    ''' Snapshots the settings file as raw bytes, runs corps, then writes the same bytes back in the
    ''' Finally block, so keys written by Ecrire_INI or by the program's own save buttons are undone
    ''' even when an assertion inside corps fails. ReadAllBytes throws if the file does not exist,
    ''' so the file must already be there before any test that uses this helper.
    ''' </summary>
    Private Shared Sub Avec_INI(corps As Action)
        ' The path comes from the program's own class rather than being built here, so the file
        ' restored is the one that class's Path_myplsbrasanix_ini property names.
        Dim chemin = New Class_Logiciel_DRANERO_Brasanix().Path_myplsbrasanix_ini
        Dim avant = File.ReadAllBytes(chemin)
        Try
            corps()
        Finally
            ' Restores the whole file, not key by key. Keys that corps added are gone again and
            ' keys it removed come back, with their original layout.
            File.WriteAllBytes(chemin, avant)
        End Try
    End Sub

    ''' <summary>
    ''' Reads through the program's own ini class, so a test sees a value exactly as the program
    ''' would read it back, not as raw text of the file.
    ''' </summary>
    Private Shared Function Lire_INI(section As String, cle As String) As String
        Return New Class_Fichier_Ini().Function_Read_Valeur_Fichier_INI_XML(section, cle)
    End Function

    ''' <summary>
    ''' Call is needed because a Visual Basic statement cannot start with New. A fresh
    ''' Class_Fichier_Ini is made for each write; nothing of it is kept between calls.
    ''' </summary>
    Private Shared Sub Ecrire_INI(section As String, cle As String, valeur As String)
        Call New Class_Fichier_Ini().Function_Save_Valeur_Fichier_INI_XML(section, cle, valeur)
    End Sub

    ''' <summary>The settings window as the user opens it, from the main window's menu, on its first tab.</summary>
    Private Shared Function Parametres() As Form_Parametre_Schema
        ' The window is reached through the main window's menu, as a user does, so every test
        ' works on the single instance that Fenetre keeps in My_Form_Parametre. The assertion that
        ' follows checks that the menu click really showed it.
        Fenetre.SchémaElectriqueToolStripMenuItem.PerformClick()
        Assert.True(Fenetre.My_Form_Parametre.Visible)
        ' Forces the first tab, because the instance is reused between tests and P4 leaves it on
        ' TabPage2.
        Fenetre.My_Form_Parametre.TabControl_DRANERO.SelectedTab = Fenetre.My_Form_Parametre.TabPage_Logo_Infos
        Return Fenetre.My_Form_Parametre
    End Function



    ''' <summary>
    ''' Opens a copy of the multi-line model, then the busbar editor of its folio as the user does (DESCRIPTION button
    ''' of the grey "Jeux de barres" row of the feeder grid); action runs in the open editor, which then closes. The
    ''' drawing is saved by the program and its path returned.
    ''' </summary>
    Private Shared Function Editer_jeux_de_barres(action As Action(Of Form_JDB_Schema_Elec), Optional attribut_en_plus As String = Nothing) As String
        ' Multi-line mode is written before the model is opened, since P4 shows the settings are
        ' taken into the window when a drawing is opened. Callers run inside Avec_INI, so this
        ' write is undone afterwards.
        Ecrire_INI("PARAMETRES-DIVERS", "UNIFILAIRE", "False")
        ' Uses the defaults: "Schema Elec.dwg" copied as Schema.dwg into a new temporary folder
        ' and opened in the main window.
        Dim chemin = Ouvrir_modele()
        If attribut_en_plus IsNot Nothing Then
            ' A user's model whose three-phase busbar block has one more attribute, opened as the schematic.
            Dim texte = File.ReadAllText(chemin)
            ' The copied model is read as text and the three-phase busbar block located by its
            ' opening tag. fin is searched from debut, so the closing tag found is the one that
            ' ends that block. If the tag is absent, debut is -1 and the second IndexOf throws,
            ' failing the test at once.
            Dim debut = texte.IndexOf("<block name=""DRANERO_JDB_AVAL_3""")
            Dim fin = texte.IndexOf("</block>", debut)
            ' The changed model goes into another new folder under the same file name, so the
            ' first copy stays as it was and the program sees a drawing named Schema.dwg again.
            chemin = Path.Combine(Nouveau_dossier(), "Schema.dwg")
            ' The extra attribute definition is spliced in just before that block's closing tag,
            ' indented like its siblings. With "INTENSITE-JDB" the inserted line is an attdef with
            ' tag INTENSITE-JDB at position 2,8, followed by a line feed and two spaces before the
            ' closing tag.
            File.WriteAllText(chemin, texte.Substring(0, fin) & "  <attdef tag=""" & attribut_en_plus & """ position=""2,8"" />" & vbLf & "  " & texte.Substring(fin))
            Dim ok As Boolean
            ' The edited model is opened the way Ouvrir_modele does, with the same path as both
            ' arguments. The one-time preparation of the main window already ran inside
            ' Ouvrir_modele above, so it is not repeated here.
            Fenetre.Lancement_application(ok, chemin, chemin)
            Assert.True(ok)
            ' Setting bool_open_dwg mirrors the last step of Ouvrir_modele, so the main window
            ' treats the replaced file as its open drawing.
            Fenetre.bool_open_dwg = True
        End If
        Dim g = Fenetre.DataGridView_Départs
        ' The busbar row is found by the grey background of its DESCRIPTION cell, the first such
        ' row from the top. If no row is grey, First throws InvalidOperationException and the test
        ' stops before any editor opens.
        Dim ligne = Enumerable.Range(0, g.Rows.Count).First(Function(i) g.Item("DESCRIPTION", i).Style.BackColor = Drawing.Color.Gray)
        ' A failure inside the editor is kept until the editor is closed, so that the next tests find no window open.
        Dim erreur As Exception = Nothing
        ' The handler is registered before the click that opens the editor. The action is wrapped
        ' so that an exception is only stored: the handler then returns normally and the editor
        ' goes through its usual closing.
        Repondre(Remplir(Of Form_JDB_Schema_Elec)(Sub(d)
                                                     Try
                                                         action(d)
                                                     Catch ex As Exception
                                                         erreur = ex
                                                     End Try
                                                 End Sub))
        ' OnCellClick is protected on DataGridView, so it is reached by reflection with the
        ' DESCRIPTION column index and the grey row. The editor opens inside this call and has
        ' closed by the time it returns.
        Appeler(g, "OnCellClick", New DataGridViewCellEventArgs(g.Columns("DESCRIPTION").Index, ligne))
        ' Rethrown through ExceptionDispatchInfo so the failure keeps the stack trace of the
        ' assertion that raised it inside the editor, and only once the editor is closed.
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
        Assert.Empty(Sans_reponse)
        ' The main window writes its drawing back to chemin, so Blocs can read the editor's
        ' results from the file rather than from memory.
        Fenetre.Save()
        Return chemin
    End Function

    ''' <summary>Row 0 on the arrival busbar, row 1 on a middle busbar named TGBT behind a circuit breaker.</summary>
    Private Shared Sub Deux_jeux_de_barres(j As DataGridView)
        ' Rows 0 and 1 must already exist in the editor's grid, since Item on a missing row
        ' throws. Row 0 becomes the three-phase arrival busbar; B1 finds it drawn as
        ' DRANERO_JDB_HAUT_3 at Y 260.
        j.Item("TYPE_PROTECTION", 0).Value = "Tri"
        j.Item("Column_Type_JDB", 0).Value = "Arrivée"
        ' Row 1 is set level, phase, busbar type, name and protection in this order, as a user
        ' would fill it. B1 expects it drawn at Y 210 with its circuit breaker 5 units below.
        j.Item("Column_Niveau", 1).Value = "Niveau Milieu"
        j.Item("TYPE_PROTECTION", 1).Value = "Tri"
        j.Item("Column_Type_JDB", 1).Value = "Protection et renvoi"
        j.Item("Column_Nom_JDB", 1).Value = "TGBT"
        j.Item("PROTECTION", 1).Value = "Disjoncteur"
    End Sub

    ''' <summary>
    ''' Each cell is given as "column@row": "TYPE_PROTECTION@1" splits into the column name
    ''' TYPE_PROTECTION and row 1. A text without "@" has no second part and throws, and a row that
    ''' is not a number makes CInt throw.
    ''' </summary>
    Private Shared Sub Selectionner(j As DataGridView, ParamArray cellules As String())
        ' The earlier selection is cleared first, so copy, cut and paste act only on the cells
        ' named in this call.
        j.ClearSelection()
        For Each c In cellules
            Dim morceaux = c.Split("@"c)
            j.Item(morceaux(0), CInt(morceaux(1))).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Runs corps and gives the main window back its message flags and check boxes: a generation leaves its messages
    ''' switched on and its numbering options set, which the other tests do not expect.
    ''' </summary>
    Private Shared Sub Garder_fenetre_principale(corps As Action)
        ' Fenetre is read once, so the same instance is restored that the snapshot was taken from.
        Dim f = Fenetre
        ' The two message flags are kept by value before corps runs; a generation can switch them
        ' on.
        Dim messages = f.Bool_afficher_message, mise_a_jour = f.Bool_mise_a_jour_dwg
        ' The snapshot maps each CheckBox instance that Tous returns to its current state.
        ' Restoring by instance means a box is set back even if corps changed its text or
        ' position.
        Dim cases = Tous(f).OfType(Of CheckBox)().ToDictionary(Function(c) c, Function(c) c.Checked)
        Try
            corps()
        Finally
            ' Restored in the Finally block, so a failed assertion in corps still leaves the main
            ' window as the next test expects.
            f.Bool_afficher_message = messages
            f.Bool_mise_a_jour_dwg = mise_a_jour
            For Each c In cases
                ' Setting Checked back raises CheckedChanged on each box whose state really
                ' differs, so the main window's handlers see the restored values too.
                c.Key.Checked = c.Value
            Next
        End Try
    End Sub

    ''' <summary>The Excel batch window as the program shows it, behind the gate on a copy of the Excel model.</summary>
    Private Shared Function Fenetre_Excel() As Dialog_Interface_jalrinia_concet
        ' Single-line mode is written before the Excel model is opened, for the same reason as the
        ' multi-line write in Editer_jeux_de_barres: opening the drawing takes the settings in.
        Ecrire_INI("PARAMETRES-DIVERS", "UNIFILAIRE", "True")
        Ouvrir_modele("MODEL-SCHEMA-EXCEL.dwg")
        ' The batch window is the instance the main window keeps, shared by all E tests, hence the
        ' reset steps that follow.
        Dim d = Fenetre.My_Form_JALRINIA
        d.Show()
        d.TabControl1.SelectedTab = d.TabPage1
        ' Rows left by an earlier test are dropped, so row counts and indexes in each test start
        ' from zero.
        d.DataGridView_Liste_fichier_excel.Rows.Clear()
        Return d
    End Function

    ''' <summary>
    ''' A workbook made from the shipped template and filled as a user does (connection numbers as text): an incomer,
    ''' a board arrival TGBT and two feeders on it. protection_D2 is the protection of the second feeder.
    ''' </summary>
    Private Shared Function Classeur(dossier As String, nom As String, Optional protection_D2 As String = "Disjoncteur différentiel") As String
        ' The shipped template is copied and not changed in place, so every workbook starts from
        ' the same cells and E4 can still compare the template byte for byte.
        Dim chemin = Path.Combine(dossier, nom)
        File.Copy(Path.Combine(Ressources, "Save DRANERO", "MODEL-DRANERO-BRASANIX-EXCEL.xlsx"), chemin)
        Using wb As New XLWorkbook(chemin)
            Dim f = wb.Worksheet(1)
            ' Header cells in column 3 of rows 3, 9 and 13. The client and cabinet texts include
            ' the file name, so E3 can tell which workbook each drawing came from: "Armoire
            ' A.xlsx" gives the client "Client Armoire A.xlsx".
            f.Cell(3, 3).SetValue("Elec Martin")
            f.Cell(9, 3).SetValue("Client " & nom)
            f.Cell(13, 3).SetValue("Armoire " & nom)
            ' Four lines of 13 columns each. The connection numbers nest: "1" is the incomer,
            ' "1.1" the TGBT board below it, "1.1.1" and "1.1.2" the two feeders on that board.
            ' The third column of the feeders holds D1 and D2, the names E3 finds as NOM_DEPART,
            ' and protection_D2 fills the eleventh column of the last line.
            Dim lignes = {({"1", "", "Q0", "Arrivée générale", "", "", "", "", "", "Tri", "Interrupteur", "Q0", "63A"}),
                          ({"1.1", "", "", "TGBT", "", "", "", "", "", "Tri", "Disjoncteur", "Q1", "40A"}),
                          ({"1.1.1", "", "D1", "Eclairage bureau", "U1000R2V", "3G1.5", "1kW", "20", "", "Mono", "Disjoncteur", "Q2", "10A"}),
                          ({"1.1.2", "", "D2", "Prises bureau etage un", "U1000R2V", "3G2.5", "3kW", "25", "", "Mono", protection_D2, "Q3", "16A"})}
            ' Lines go from sheet row 40 downwards: l = 0 writes row 40, l = 3 writes row 43.
            For l = 0 To lignes.Length - 1
                ' ClosedXML columns start at 1, hence c + 1: the first entry of a line lands in
                ' column A.
                For c = 0 To lignes(l).Length - 1
                    ' Empty entries are skipped, so those cells keep whatever the template holds.
                    ' SetValue with a String stores "1" as text, which E2 replaces with a number
                    ' to cover the other case.
                    If lignes(l)(c) <> "" Then f.Cell(40 + l, c + 1).SetValue(lignes(l)(c))
                Next
            Next
            ' Saves over the same file that was opened, so the returned path names the filled
            ' workbook.
            wb.Save()
        End Using
        Return chemin
    End Function

#End Region

#Region "P - Paramètres"

    <Fact>
    Public Sub P1_the_settings_are_loaded_into_the_window()
        ' The values are written before the model is opened, because the window is filled when a
        ' drawing is opened; Avec_INI puts the file back afterwards.
        Executer(Sub() Avec_INI(Sub()
                                     Ecrire_INI("SOCIETE", "INFO-SOCIETE-NOM", "Électricité Martin")
                                     Ecrire_INI("SOCIETE", "INFO-SOCIETE-VILLE", "69000 Lyon")
                                     Ecrire_INI("PARAMETRES-DIVERS", "AVIS", "False")
                                     Ecrire_INI("PARAMETRES-DIVERS", "SUP_ESPACE", "True")
                                     Ecrire_INI("PARAMETRES-DIVERS", "TRIE_CARNET_CABLE", "Repère")
                                     Ouvrir_modele()
                                     Dim p = Parametres()
                                     Try
                                         Assert.Equal("Électricité Martin", p.TextBox_Nom_Société.Text)
                                         Assert.Equal("69000 Lyon", p.TextBox_Ville.Text)
                                         Assert.False(p.CheckBox_AVIS.Checked)
                                         Assert.True(p.CheckBox_Supprimer_espace_borne.Checked)
                                         Assert.Equal("Repère", p.ComboBox_Trie_pour_carnet_cable.Text)
                                         ' The numbering grid of the shipped settings: 11 rows, the value column blanked.
                                         Assert.Equal(11, p.DataGridView_Repere.Rows.Count)
                                         ' Column 0 holds the block name and column 3 the meaning
                                         ' chosen for the row; both are checked on the first row
                                         ' only.
                                         Assert.Equal("FDP_PDG", p.DataGridView_Repere.Item(0, 0).Value)
                                         Assert.Equal("Repère - Page de garde", p.DataGridView_Repere.Item(3, 0).Value)
                                     Finally
                                         ' Hidden in Finally, so a failed assertion does not leave
                                         ' the shared settings window visible for later tests.
                                         p.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub P2_company_info_is_saved_to_the_ini()
        Executer(Sub() Avec_INI(Sub()
                                     Ouvrir_modele()
                                     Dim p = Parametres()
                                     Try
                                         ' The four fields are typed into the window; only
                                         ' Button_Save carries them to the file.
                                         p.TextBox_Nom_Société.Text = "Électricité Dupont"
                                         p.TextBox_Adresse.Text = "3 rue des Lilas"
                                         p.TextBox_Ville.Text = "75011 Paris"
                                         p.TextBox_Contact.Text = "01 23 45 67 89"
                                         ' The OK reply is prepared before the click that brings
                                         ' up the success message.
                                         Repondre(Bouton("OK"))
                                         p.Button_Save.PerformClick()
                                         Assert.Equal({"Enregistrement réussi"}, Messages)
                                         ' Each field is read back through the program's ini
                                         ' class, under the SOCIETE section.
                                         Assert.Equal("Électricité Dupont", Lire_INI("SOCIETE", "INFO-SOCIETE-NOM"))
                                         Assert.Equal("3 rue des Lilas", Lire_INI("SOCIETE", "INFO-SOCIETE-ADRESSE"))
                                         Assert.Equal("75011 Paris", Lire_INI("SOCIETE", "INFO-SOCIETE-VILLE"))
                                         Assert.Equal("01 23 45 67 89", Lire_INI("SOCIETE", "INFO-SOCIETE-CONTACT"))
                                     Finally
                                         p.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub P3_a_chosen_logo_is_shown_and_kept_and_deleting_it_goes_back_to_the_default_logo()
        Executer(Sub() Avec_INI(Sub()
                                     Ouvrir_modele()
                                     ' A 120 by 40 JPEG is made in a new temporary folder, so its
                                     ' size identifies it in the picture box afterwards.
                                     Dim logo = Path.Combine(Nouveau_dossier(), "logo.jpg")
                                     Using image As New Drawing.Bitmap(120, 40)
                                         image.Save(logo, Drawing.Imaging.ImageFormat.Jpeg)
                                     End Using
                                     Dim p = Parametres()
                                     Try
                                         ' The file dialog opened by Button_ouvrir receives the
                                         ' new logo's path.
                                         Repondre(Fichier(logo))
                                         p.Button_ouvrir.PerformClick()
                                         ' The chosen logo is written to the file at once, without
                                         ' any save button.
                                         Assert.Equal(logo, Lire_INI("SOCIETE", "INFO-LOGO"))
                                         Assert.Equal(logo, p.TextBox_Path_Logo.Text)
                                         ' The size is compared rather than the pixels, since JPEG
                                         ' does not keep pixels exactly.
                                         Assert.Equal(New Drawing.Size(120, 40), p.PictureBox_Logo.Image.Size)
                                         ' The OK reply answers the confirmation shown when the
                                         ' logo is deleted.
                                         Repondre(Bouton("OK"))
                                         p.Button_supprimer.PerformClick()
                                         ' The default logo path comes from the program's own
                                         ' class, so the test follows wherever the program keeps
                                         ' it.
                                         Dim defaut = New Class_Logiciel_DRANERO_Brasanix().Path_Logo_Modele_DRANERO()
                                         Assert.Equal(defaut, Lire_INI("SOCIETE", "INFO-LOGO"))
                                         Assert.Equal(defaut, p.TextBox_Path_Logo.Text)
                                         ' The default logo's size is compared with the shown
                                         ' image, checking that the picture box was reloaded and
                                         ' not only the text box.
                                         Assert.Equal(Drawing.Image.FromFile(defaut).Size, p.PictureBox_Logo.Image.Size)
                                         Assert.Empty(Sans_reponse)
                                     Finally
                                         p.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub P4_general_options_are_saved_and_read_back_at_the_next_opening()
        Executer(Sub() Avec_INI(Sub()
                                     Ouvrir_modele()
                                     Dim p = Parametres()
                                     Try
                                         ' The general options live on the second tab; it is
                                         ' selected as a user would before changing them.
                                         p.TabControl_DRANERO.SelectedTab = p.TabPage2
                                         ' 0 is written to the start of numbering; the file is
                                         ' expected to hold the text "0" afterwards.
                                         p.NumericUpDown_debut_Reperage.Value = 0
                                         p.CheckBox_AVIS.Checked = False
                                         p.CheckBox_BD_Unifiliare.Checked = True
                                         p.ComboBox_Trie_pour_carnet_cable.Text = "Description"
                                         p.CheckBox_Supprimer_espace_borne.Checked = True
                                         p.ComboBox_trier_bornes.Text = "REPERE"
                                         Repondre(Bouton("OK"))
                                         ' Button_Save_MON_model writes all six options; the
                                         ' checks below read each key back.
                                         p.Button_Save_MON_model.PerformClick()
                                         Assert.Equal({"Sauvegarde éfectuée"}, Messages)
                                         Assert.Equal("0", Lire_INI("PARAMETRES-DIVERS", "DEBUT_REPERAGE"))
                                         Assert.Equal("False", Lire_INI("PARAMETRES-DIVERS", "AVIS"))
                                         Assert.Equal("True", Lire_INI("PARAMETRES-DIVERS", "UNIFILAIRE"))
                                         Assert.Equal("Description", Lire_INI("PARAMETRES-DIVERS", "TRIE_CARNET_CABLE"))
                                         Assert.Equal("True", Lire_INI("PARAMETRES-DIVERS", "SUP_ESPACE"))
                                         Assert.Equal("REPERE", Lire_INI("PARAMETRES-DIVERS", "TRIE_BORNIERS"))
                                         ' The window shows them again when the next drawing is opened.
                                         p.NumericUpDown_debut_Reperage.Value = 1
                                         p.CheckBox_AVIS.Checked = True
                                         p.ComboBox_Trie_pour_carnet_cable.Text = ""
                                         ' A second model is opened in the main window. The
                                         ' one-time preparation already ran, so only the opening
                                         ' itself takes the saved settings back into the window.
                                         Ouvrir_modele("Unifilaire.dwg")
                                         ' 0D because NumericUpDown.Value is a Decimal and
                                         ' Assert.Equal compares both arguments as one type.
                                         Assert.Equal(0D, p.NumericUpDown_debut_Reperage.Value)
                                         Assert.False(p.CheckBox_AVIS.Checked)
                                         Assert.True(p.CheckBox_BD_Unifiliare.Checked)
                                         Assert.Equal("Description", p.ComboBox_Trie_pour_carnet_cable.Text)
                                     Finally
                                         p.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub P5_attribute_mapping_grids_are_imported_from_a_drawing_block_saved_and_read_back()
        Executer(Sub()
                     ' p is declared outside Avec_INI so the window can be reset after the file
                     ' has been put back, from the restored settings.
                     Dim p As Form_Parametre_Schema = Nothing
                     Avec_INI(Sub()
                                  Dim dessin = Ouvrir_modele()
                                  p = Parametres()
                                  ' The three mapping tabs are taken off the window at every opening (Intialiser_informations);
                                  ' their buttons' handlers are called directly.
                                  For Each cas In {({"Button_Importer_mes_blocs_Cartouche_Click", "Button_Save_datagridview_cartouche_Click", "SHEMA-ELEC-CARTOUCHE"}),
                                                   ({"Button_importer_indice_revision_Click", "Button_Enregistrer_indice_Click", "SHEMA-ELEC-INDICE"}),
                                                   ({"Button_Blocs_reperer_Click", "Button_save_repere_Click", "SHEMA-ELEC-REPERE-ELEMENTS"})}
                                      ' The grid is chosen from the section name of the case:
                                      ' cartouche, index, or element numbering.
                                      Dim grille As DataGridView = If(cas(2) = "SHEMA-ELEC-CARTOUCHE", p.DataGridView_Cartouche, If(cas(2) = "SHEMA-ELEC-INDICE", p.DataGridView_Indice, p.DataGridView_Repere))
                                      ' Cleared first, so the 13 rows counted next come only from
                                      ' the import.
                                      grille.Rows.Clear()
                                      Oublier_fenetres_fermees()
                                      ' Two replies in order: the file dialog gets the opened
                                      ' drawing, then the block list dialog must offer
                                      ' ELEM_DEPART, which is chosen and confirmed.
                                      Repondre(Fichier(dessin), Remplir(Of Dialog_Liste_bloc)(Sub(d)
                                                                                                  Assert.Contains("ELEM_DEPART", d.ComboBox1.Items.Cast(Of String)())
                                                                                                  d.ComboBox1.Text = "ELEM_DEPART"
                                                                                                  d.OK_Button.PerformClick()
                                                                                              End Sub))
                                      ' The handler is invoked by reflection with Nothing as
                                      ' sender and EventArgs.Empty, the arguments a click would
                                      ' otherwise supply.
                                      Appeler(p, cas(0), Nothing, EventArgs.Empty)
                                      Assert.Empty(Sans_reponse)
                                      ' One row per attribute of the block: block name, tag, prompt.
                                      Assert.Equal(13, grille.Rows.Count)
                                      Assert.Equal("ELEM_DEPART", grille.Item(0, 0).Value)
                                      ' Row 0 shows the block name in column 0 and its first
                                      ' attribute tag in column 1.
                                      Assert.Equal("NOM_DEPART", grille.Item(1, 0).Value)
                                      ' The user gives each row its meaning from the fixed list of the last column.
                                      Dim sens = CType(grille.Columns(3), DataGridViewComboBoxColumn).Items(1)
                                      grille.Item(3, 0).Value = sens
                                      Repondre(Bouton("OK"))
                                      ' Saves the grid under the section of the case; the last
                                      ' message must be the success box answered by the OK reply
                                      ' above.
                                      Appeler(p, cas(1), Nothing, EventArgs.Empty)
                                      Assert.Equal("Enregistrement réussi", Messages.Last())
                                      ' Read back into the window as at the next opening.
                                      grille.Rows.Clear()
                                      ' Rereads all three grids from the settings file, as the
                                      ' window does at each opening, so the row count and the
                                      ' chosen meaning must survive a save and a reload.
                                      p.Intialiser_informations()
                                      Assert.Equal(13, grille.Rows.Count)
                                      Assert.Equal("NOM_DEPART", grille.Item(1, 0).Value)
                                      ' The second row holds the block's second attribute tag, so
                                      ' the import keeps the attribute order.
                                      Assert.Equal("DESCRIPTION1", grille.Item(1, 1).Value)
                                      Assert.Equal(sens, grille.Item(3, 0).Value)
                                  Next
                              End Sub)
                     ' The other tests find the window as the shipped settings leave it.
                     p.DataGridView_Cartouche.Rows.Clear()
                     p.DataGridView_Indice.Rows.Clear()
                     p.DataGridView_Repere.Rows.Clear()
                     ' The file has been restored by now, so this reload puts the shipped grids
                     ' back into the shared window.
                     p.Intialiser_informations()
                     p.Hide()
                 End Sub)
    End Sub

    <Fact>
    Public Sub P6_closing_the_settings_window_hides_it_so_it_can_be_shown_again()
        Executer(Sub()
                     Ouvrir_modele()
                     Dim p = Parametres()
                     ' A field is changed without saving, to see whether closing keeps it.
                     p.TextBox_Contact.Text = "06 00 00 00 00"
                     Repondre(Bouton("OK"))
                     ' Closing shows the restart message, answered by the OK reply above.
                     p.Close()
                     Assert.Equal({"Merci de rédemarrer l'application pour prise en compte"}, Messages)
                     ' The window is hidden instead of disposed, so the next menu click returns
                     ' the same instance with the typed contact still in it.
                     Assert.False(p.IsDisposed)
                     Assert.False(p.Visible)
                     Assert.Same(p, Parametres())
                     Assert.Equal("06 00 00 00 00", p.TextBox_Contact.Text)
                     p.Hide()
                 End Sub)
    End Sub

#End Region

#Region "B - Jeux de barres"

    <Fact>
    Public Sub B1_busbar_rows_edited_in_the_editor_draw_their_blocks_in_the_drawing()
        Executer(Sub() Avec_INI(Sub()
                                     Dim chemin = Editer_jeux_de_barres(Sub(d) Deux_jeux_de_barres(d.DataGridView_JDB))
                                     Dim b = Blocs(chemin)
                                     ' Single fails if the editor drew none or several arrival
                                     ' busbars.
                                     Dim haut = b.Single(Function(x) x.Nom = "DRANERO_JDB_HAUT_3")
                                     ' The arrival busbar sits at X 462, Y 260; the middle one is
                                     ' expected 50 units lower at Y 210.
                                     Assert.Equal(New Teigha.Geometry.Point3d(462, 260, 0), haut.Position)
                                     Assert.Equal("Arrivée", haut.Proprietes("Visibilité"))
                                     ' The busbar's visibility state is read from its dynamic
                                     ' property "Visibilité" and follows the busbar type chosen in
                                     ' the grid.
                                     Dim milieu = b.Single(Function(x) x.Nom = "DRANERO_JDB_AVAL_3")
                                     Assert.Equal(New Teigha.Geometry.Point3d(462, 210, 0), milieu.Position)
                                     Assert.Equal("Protection et renvoi", milieu.Proprietes("Visibilité"))
                                     Assert.Equal("TGBT", milieu.Attributs("REPERE-JDB"))
                                     Dim protection = b.Single(Function(x) x.Nom = "DRANERO_PROTECTION_3")
                                     Assert.Equal("Disjoncteur", protection.Proprietes("Visibilité"))
                                     ' The circuit breaker hangs 5 units under its busbar: 210 - 5
                                     ' gives Y 205.
                                     Assert.Equal(210 - 5, protection.Position.Y)
                                 End Sub))
    End Sub

    <Fact>
    Public Sub B2_the_plus_buttons_move_a_busbar_row_and_lengthen_its_busbar()
        Executer(Sub() Avec_INI(Sub()
                                     Dim chemin = Editer_jeux_de_barres(Sub(d)
                                                                            Dim j = d.DataGridView_JDB
                                                                            Deux_jeux_de_barres(j)
                                                                            ' Two clicks on row 1: Column_Position_Plus moves
                                                                            ' the row, then Column_Long_plus lengthens its
                                                                            ' busbar.
                                                                            Appeler(j, "OnCellClick", New DataGridViewCellEventArgs(d.Column_Position_Plus.Index, 1))
                                                                            Appeler(j, "OnCellClick", New DataGridViewCellEventArgs(d.Column_Long_plus.Index, 1))
                                                                        End Sub)
                                     Dim b = Blocs(chemin)
                                     ' One label width (40) to the right for the whole row, and 40 longer for its busbar.
                                     Dim milieu = b.Single(Function(x) x.Nom = "DRANERO_JDB_AVAL_3")
                                     ' 462 + 40 = 502 on X, with Y unchanged at 210.
                                     Assert.Equal(New Teigha.Geometry.Point3d(502, 210, 0), milieu.Position)
                                     ' The busbar length goes from 400, kept by the arrival
                                     ' busbar, to 400 + 40 = 440.
                                     Assert.Equal(440.0, CDbl(milieu.Proprietes("Longueur")))
                                     ' The protection moves with its row: X 522 stays 20 beyond
                                     ' the busbar's new X of 502.
                                     Assert.Equal(522.0, b.Single(Function(x) x.Nom = "DRANERO_PROTECTION_3").Position.X)
                                     Dim haut = b.Single(Function(x) x.Nom = "DRANERO_JDB_HAUT_3")
                                     ' Row 0 keeps X 462 and length 400, so the buttons act only
                                     ' on the clicked row.
                                     Assert.Equal(462.0, haut.Position.X)
                                     Assert.Equal(400.0, CDbl(haut.Proprietes("Longueur")))
                                 End Sub))
    End Sub

    <Fact>
    Public Sub B3_the_attributes_of_the_clicked_busbar_are_listed_and_edited_in_the_drawing()
        Executer(Sub() Avec_INI(Sub()
                                     Dim listes As New List(Of String)
                                     Dim chemin = Editer_jeux_de_barres(Sub(d)
                                                                            Dim j = d.DataGridView_JDB
                                                                            Deux_jeux_de_barres(j)
                                                                            ' A left click in the name column of row 1, at 5,5
                                                                            ' inside the cell, fills the attribute grid with
                                                                            ' that busbar's attributes.
                                                                            Appeler(j, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(d.Column_Nom_JDB.Index, 1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                                                                            ' Read inside the action because the editor closes
                                                                            ' once it returns.
                                                                            Dim a = d.DataGridView_attributs
                                                                            For i = 0 To a.Rows.Count - 1
                                                                                listes.Add(a.Item("Column_attributs", i).Value)
                                                                            Next
                                                                            ' The value typed in the attribute grid must reach
                                                                            ' the drawing when the editor closes.
                                                                            a.Item("Column_Valeur", 0).Value = "250A"
                                                                        End Sub, "INTENSITE-JDB")
                                     ' The busbar's name (REPERE-JDB) has its own column; the other attributes are listed.
                                     Assert.Equal({"INTENSITE-JDB"}, listes)
                                     Dim barre = Blocs(chemin).Single(Function(x) x.Nom = "DRANERO_JDB_AVAL_3")
                                     Assert.Equal("250A", barre.Attributs("INTENSITE-JDB"))
                                     Assert.Equal("TGBT", barre.Attributs("REPERE-JDB"))
                                 End Sub))
    End Sub

    <Fact>
    Public Sub B4_cells_are_copied_pasted_cut_and_cleared_into_the_drawing()
        Executer(Sub() Avec_INI(Sub()
                                     Dim chemin = Editer_jeux_de_barres(Sub(d)
                                                                            Dim j = d.DataGridView_JDB
                                                                            Deux_jeux_de_barres(j)
                                                                            ' A third row is given a lower level so it has its
                                                                            ' own busbar, drawn 40 units below row 1.
                                                                            j.Item("Column_Niveau", 2).Value = "Niveau Bas"
                                                                            ' Copy the type of row 1 (menu), paste it on row 2 (menu).
                                                                            Selectionner(j, "TYPE_PROTECTION@1", "Column_Type_JDB@1")
                                                                            d.CopierToolStripMenuItem.PerformClick()
                                                                            Selectionner(j, "TYPE_PROTECTION@2")
                                                                            d.CollerToolStripMenuItem.PerformClick()
                                                                            ' Cut the name of row 1 (Ctrl+X), paste it on row 2 (Ctrl+V).
                                                                            Selectionner(j, "Column_Nom_JDB@1")
                                                                            ' ChrW(24) is the character Ctrl+X produces and
                                                                            ' ChrW(22) the one Ctrl+V produces, sent to the
                                                                            ' grid's KeyPress handler.
                                                                            Appeler(j, "OnKeyPress", New KeyPressEventArgs(ChrW(24)))
                                                                            Selectionner(j, "Column_Nom_JDB@2")
                                                                            Appeler(j, "OnKeyPress", New KeyPressEventArgs(ChrW(22)))
                                                                            ' Clear the protection of row 1 (menu).
                                                                            Selectionner(j, "PROTECTION@1")
                                                                            ' Clearing the protection cell of row 1 must remove
                                                                            ' its circuit breaker from the drawing.
                                                                            d.SupprimerCelluleToolStripMenuItem.PerformClick()
                                                                        End Sub)
                                     Dim b = Blocs(chemin)
                                     ' The busbars are ordered by Y, top first: row 1 at 210, row
                                     ' 2 at 170.
                                     Dim barres = b.Where(Function(x) x.Nom = "DRANERO_JDB_AVAL_3").OrderByDescending(Function(x) x.Position.Y).ToList()
                                     Assert.Equal(2, barres.Count)
                                     Assert.Equal(210.0, barres(0).Position.Y)
                                     ' After the cut, row 1's busbar is drawn with an empty
                                     ' REPERE-JDB.
                                     Assert.Equal("", barres(0).Attributs("REPERE-JDB"))
                                     Assert.Equal(170.0, barres(1).Position.Y)
                                     Assert.Equal("Protection et renvoi", barres(1).Proprietes("Visibilité"))
                                     Assert.Equal("TGBT", barres(1).Attributs("REPERE-JDB"))
                                     ' Row 1 lost its circuit breaker; row 2 has the one its busbar type brings by default.
                                     Assert.Equal(165.0, b.Single(Function(x) x.Nom = "DRANERO_PROTECTION_3").Position.Y)
                                 End Sub))
    End Sub

    <Fact>
    Public Sub B5_the_folio_preview_pans_with_the_mouse_and_zooms_with_the_wheel()
        Executer(Sub() Avec_INI(Sub()
                                     Dim vu As New List(Of Double)
                                     Editer_jeux_de_barres(Sub(d)
                                                               ' hDevice is a private field of the editor, read by
                                                               ' reflection to reach the active view of the
                                                               ' preview.
                                                               Dim vue = CType(Champ(d, "hDevice"), Teigha.GraphicsSystem.LayoutHelperDevice).ActiveView
                                                               ' The model origin projected through the current
                                                               ' viewing matrix; its movement between two calls
                                                               ' measures the pan.
                                                               Dim centre = Function() New Teigha.Geometry.Point3d(0, 0, 0).TransformBy(vue.ViewingMatrix)
                                                               Dim avant = centre()
                                                               ' The field size in drawing units, taken before any
                                                               ' pan or zoom, converts pixels to drawing units.
                                                               Dim largeur = vue.FieldWidth, hauteur = vue.FieldHeight
                                                               ' The panel is searched in nested containers too,
                                                               ' and Single fails if the name is missing or not
                                                               ' unique.
                                                               Dim panneau = d.Controls.Find("panel1", True).Single()
                                                               ' Drag 50 pixels right and 30 down: the drawing follows the mouse.
                                                               Appeler(panneau, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
                                                               Appeler(panneau, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 150, 130, 0))
                                                               Appeler(panneau, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 150, 130, 0))
                                                               ' A move with no button pressed after the release
                                                               ' must not pan, so the origin's shift comes from the
                                                               ' drag alone.
                                                               Appeler(panneau, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 300, 300, 0))
                                                               Dim apres = centre()
                                                               ' The shift in drawing units is divided by 50 pixels
                                                               ' times the drawing width per pixel: 1.0 means the
                                                               ' drawing moved exactly as far as the mouse.
                                                               vu.Add((apres.X - avant.X) / (50 * largeur / panneau.ClientSize.Width))
                                                               ' The screen Y axis points down while the drawing's
                                                               ' points up, so a faithful drag of 30 pixels down
                                                               ' gives -1.0.
                                                               vu.Add((apres.Y - avant.Y) / (30 * hauteur / panneau.ClientSize.Height))
                                                               ' One wheel notch forward over the preview zooms in.
                                                               Cursor.Position = panneau.PointToScreen(New Drawing.Point(panneau.Width \ 2, panneau.Height \ 2))
                                                               ' A delta of 120 is one wheel notch.
                                                               Appeler(d, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                                                               ' Width before divided by width after: 1.1 means the
                                                               ' view shows 1.1 times less, so it zoomed in.
                                                               vu.Add(largeur / vue.FieldWidth)
                                                           End Sub)
                                     ' Compared to six decimal places, which absorbs rounding in
                                     ' the matrix products.
                                     Assert.Equal(1.0, vu(0), 6)
                                     Assert.Equal(-1.0, vu(1), 6)
                                     Assert.Equal(1.1, vu(2), 6)
                                 End Sub))
    End Sub

#End Region

#Region "E - Fenêtre Excel"

    <Fact>
    Public Sub E1_workbooks_are_added_with_the_button_and_by_dropping_a_folder()
        Executer(Sub() Avec_INI(Sub()
                                     Dim d = Fenetre_Excel()
                                     Try
                                         Dim dossier = Nouveau_dossier()
                                         Dim a = Classeur(dossier, "Armoire A.xlsx")
                                         ' Button4 opens a file dialog, which gets the first
                                         ' workbook.
                                         Repondre(Fichier(a))
                                         d.Button4.PerformClick()
                                         ' A dropped folder gives its workbooks; the ._ copies made by macOS are refused.
                                         Dim lot = Directory.CreateDirectory(Path.Combine(dossier, "Lot")).FullName
                                         Dim b = Classeur(lot, "Armoire B.xlsx")
                                         ' An empty file whose name starts with "._" sits beside
                                         ' the workbook and must be refused with a message.
                                         File.WriteAllText(Path.Combine(lot, "._Armoire B.xlsx"), "")
                                         ' A text file in the folder is left out without any
                                         ' message, as the message list checked next shows.
                                         File.WriteAllText(Path.Combine(lot, "Notes.txt"), "")
                                         Repondre(Bouton("OK"))
                                         Dim g = d.DataGridView_Liste_fichier_excel
                                         ' The drop is built as a file-drop DataObject naming the
                                         ' folder and handed to the grid's protected OnDragDrop by
                                         ' reflection.
                                         Appeler(g, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {lot}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                                         Assert.Equal({"Impossible d'importer un fichier EXCEL MACOS, merci de sélectionner le fichier WINDOWS"}, Messages)
                                         ' Two rows: the workbook added with the button, then the
                                         ' one found in the dropped folder.
                                         Assert.Equal(2, g.Rows.Count)
                                         Assert.Equal({a, b}, Enumerable.Range(0, 2).Select(Function(i) CStr(g.Item("Column_Path_Excel", i).Value)))
                                         Assert.Equal("Armoire B.xlsx", g.Item("Column_Nom_fichier_excel", 1).Value)
                                         ' The drawing to generate takes the workbook's name with
                                         ' a .dwg extension and is placed in the workbook's
                                         ' folder.
                                         Assert.Equal("Armoire B.dwg", g.Item("Column_Nom_fichier_Génerer", 1).Value)
                                         Assert.Equal(Path.Combine(lot, "Armoire B.dwg"), g.Item("Column_Path_DWG", 1).Value)
                                         ' A workbook named in capitals: its drawing beside it, never the workbook itself.
                                         Dim c = Classeur(dossier, "Armoire C.XLSX")
                                         Appeler(g, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {c}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                                         ' The workbook with a capitalised extension gets a
                                         ' drawing path ending in .dwg beside it.
                                         Assert.Equal(Path.Combine(dossier, "Armoire C.dwg"), g.Item("Column_Path_DWG", 2).Value)
                                     Finally
                                         d.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub E2_a_listed_workbook_is_analysed_with_its_errors_marked_and_removed()
        Executer(Sub() Avec_INI(Sub()
                                     Dim d = Fenetre_Excel()
                                     Try
                                         Dim dossier = Nouveau_dossier()
                                         Dim bon = Classeur(dossier, "Armoire A.xlsx")
                                         Dim faux = Classeur(dossier, "Armoire B.xlsx", protection_D2:="Fusible")
                                         ' The incomer's connection typed as a number, as Excel keeps it.
                                         Using wb As New XLWorkbook(bon)
                                             ' Cell A40 holds the incomer's connection; it is
                                             ' replaced by the number 1 instead of the text "1".
                                             wb.Worksheet(1).Cell(40, 1).SetValue(1)
                                             wb.Save()
                                         End Using
                                         Dim g = d.DataGridView_Liste_fichier_excel
                                         ' Both workbooks are dropped at once and listed in the
                                         ' order given.
                                         Appeler(g, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {bon, faux}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                                         Dim t = d.DataGridView_jalrinia
                                         ' Analyse: the sheet's lines, typed from their connection numbers and placed on folios.
                                         Appeler(g, "OnCellContentClick", New DataGridViewCellEventArgs(d.Column_Anlayser.Index, 0))
                                         Assert.Empty(Messages)
                                         Assert.Equal("Elec Martin", d.TextBox_nom_societe.Text)
                                         ' One table row per sheet line: the incomer, the board
                                         ' arrival and the two feeders.
                                         Assert.Equal(4, t.Rows.Count)
                                         Assert.Equal({d.Var_EXCEL_AMONT_ARRIVEE, d.Var_EXCEL_JBD_ARRIVEE, d.Var_EXCEL_DEPART_AMONT, d.Var_EXCEL_DEPART_AMONT},
                                                      Enumerable.Range(0, 4).Select(Function(i) CStr(t.Item("Column_JALRINIA_Type_Ligne", i).Value)))
                                         ' Folio and position joined with a dash: the incomer on
                                         ' folio 0 position 1, the board on folio 1 position 1,
                                         ' the feeders on folio 1 positions 4 and 5.
                                         Assert.Equal({"0-1", "1-1", "1-4", "1-5"}, Enumerable.Range(0, 4).Select(Function(i) t.Item("Column_JALRINIA_FOLIO", i).Value & "-" & t.Item("Column_JALRINIA_POSITION", i).Value))
                                         ' The second one names a protection the program does not know: refused, the cell in red.
                                         Repondre(Bouton("OK"))
                                         ' Analysing the second workbook replaces the table with
                                         ' its lines; the OK reply answers its error message.
                                         Appeler(g, "OnCellContentClick", New DataGridViewCellEventArgs(d.Column_Anlayser.Index, 1))
                                         Assert.Equal({"Fichier excel : " & faux & " non conforme, voir l'onglet tableau excel et les cellules en rouges"}, Messages)
                                         ' Row 3 is feeder D2, whose protection is unknown, and
                                         ' only that cell turns red; D1's cell in row 2 keeps no
                                         ' colour.
                                         Assert.Equal(Drawing.Color.LightCoral, t.Item("Column_JALRINIA_Protection", 3).Style.BackColor)
                                         Assert.Equal(Drawing.Color.Empty, t.Item("Column_JALRINIA_Protection", 2).Style.BackColor)
                                         ' Open: the log names the workbook handed to the program registered for .xlsx (this Mono has none and refuses).
                                         Dim refus = Record.Exception(Sub() Appeler(g, "OnCellContentClick", New DataGridViewCellEventArgs(d.Column_Ouvrir.Index, 0)))
                                         Assert.IsType(Of ComponentModel.Win32Exception)(refus)
                                         ' The log line is written before the workbook is handed
                                         ' on, so it is there although the open failed.
                                         Assert.EndsWith("OUVERTURE : " & bon, d.RichTextBox_Info_Commande_1.Text.TrimEnd())
                                         ' Remove the first one.
                                         Appeler(g, "OnCellContentClick", New DataGridViewCellEventArgs(d.Column_Sup.Index, 0))
                                         Assert.Equal(1, g.Rows.Count)
                                         Assert.Equal(faux, g.Item("Column_Path_Excel", 0).Value)
                                     Finally
                                         d.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub E3_generate_makes_a_dwg_and_a_pdf_beside_each_workbook()
        ' Avec_INI wraps Garder_fenetre_principale, so the main window is restored first and the
        ' settings file last.
        Executer(Sub() Avec_INI(Sub() Garder_fenetre_principale(Sub()
                                         Dim d = Fenetre_Excel()
                                         Try
                                             ' Workbooks in a long folder, as users keep them: the log's lines naming them wrap in the information box. The
                                             ' line naming the PDF wraps before "forts/…/Armoire A.pdf", one character shorter than the line that follows it.
                                             Dim dossier = Directory.CreateDirectory(Path.Combine(Nouveau_dossier(), "Bureau d'études électricité et automatismes",
                                                 "Affaires 2024 - Lyon 3e - Part-Dieu - Tour Incity - Lot 12 Courants forts", "Schémas_tableaux_électriques_TGBT_et_divisionnaires_DOE")).FullName
                                             Dim classeurs = {Classeur(dossier, "Armoire A.xlsx"), Classeur(dossier, "Armoire B.xlsx")}
                                             Dim faux = Classeur(dossier, "Armoire C.xlsx", protection_D2:="Fusible")
                                             Dim g = d.DataGridView_Liste_fichier_excel
                                             ' The two good workbooks are dropped first and the
                                             ' wrong one last, in one drop.
                                             Appeler(g, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, classeurs.Concat({faux}).ToArray()), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                                             ' Two OK replies, one for the non-conforming message
                                             ' and one for the end message.
                                             Repondre(Bouton("OK"), Bouton("OK"))
                                             ' Button2 runs the generation over every listed
                                             ' workbook.
                                             d.Button2.PerformClick()
                                             ' The wrong workbook is reported and stays in the list; the good ones are generated and gone from it.
                                             Assert.Equal({"Fichier excel : " & faux & " non conforme", "FIN DU TRAITEMENT"}, Messages)
                                             Assert.Empty(Sans_reponse)
                                             Assert.Equal({faux}, Enumerable.Range(0, g.Rows.Count).Select(Function(i) CStr(g.Item("Column_Path_Excel", i).Value)))
                                             ' No drawing is written for the refused workbook.
                                             Assert.False(File.Exists(Path.ChangeExtension(faux, ".dwg")))
                                             ' The main window is enabled again once the
                                             ' generation ends.
                                             Assert.True(Fenetre.Enabled)
                                             For Each xlsx In classeurs
                                                 ' Each PDF is written beside its workbook and must
                                                 ' not be empty.
                                                 Assert.True(New FileInfo(Path.ChangeExtension(xlsx, ".pdf")).Length > 0)
                                                 Dim b = Blocs(Path.ChangeExtension(xlsx, ".dwg"))
                                                 ' Each drawing holds its own workbook: title block, busbars and feeders.
                                                 Assert.Equal("Client " & Path.GetFileName(xlsx), b.First(Function(x) x.Nom = "FDP_FOLIO").Attributs("NOMCLIENT"))
                                                 ' The TGBT line of the workbook becomes a busbar
                                                 ' block whose REPERE-JDB attribute holds that name.
                                                 Assert.Contains(b, Function(x) x.Nom = "DRANERO_JDB_AVAL_0" AndAlso x.Attributs("REPERE-JDB") = "TGBT")
                                                 Dim departs = b.Where(Function(x) x.Nom = "ELEM_DEPART").Select(Function(x) x.Attributs("NOM_DEPART")).ToList()
                                                 Assert.Contains("D1", departs)
                                                 Assert.Contains("D2", departs)
                                                 ' A long description is shared out over the feeder's three description lines.
                                                 Dim d2 = b.First(Function(x) x.Nom = "ELEM_DEPART" AndAlso x.Attributs("NOM_DEPART") = "D2")
                                                 ' "Prises bureau etage un" is shared out as
                                                 ' "Prises", "bureau", then the remaining two words
                                                 ' together on the third line.
                                                 Assert.Equal({"Prises", "bureau", "etage un"}, {d2.Attribut("DESCRIPTION1"), d2.Attribut("DESCRIPTION2"), d2.Attribut("DESCRIPTION3")})
                                             Next
                                         Finally
                                             d.Hide()
                                         End Try
                                     End Sub)))
    End Sub

    <Fact>
    Public Sub E4_the_excel_template_is_created_where_the_user_chooses()
        Executer(Sub() Avec_INI(Sub()
                                     Dim d = Fenetre_Excel()
                                     Try
                                         ' The template is to be created under a name the user
                                         ' chooses in a new folder.
                                         Dim chemin = Path.Combine(Nouveau_dossier(), "Mon armoire.xlsx")
                                         ' The save dialog receives that path.
                                         Repondre(Fichier(chemin))
                                         ' The copy is then opened for the user: this Mono has no program for .xlsx and refuses.
                                         Dim refus = Record.Exception(Sub() d.Button_ouvrir_excel.PerformClick())
                                         Assert.IsType(Of ComponentModel.Win32Exception)(refus)
                                         ' Byte equality with the shipped template shows the file
                                         ' is a plain copy, unchanged.
                                         Assert.Equal(File.ReadAllBytes(Path.Combine(Ressources, "Save DRANERO", "MODEL-DRANERO-BRASANIX-EXCEL.xlsx")), File.ReadAllBytes(chemin))
                                     Finally
                                         d.Hide()
                                     End Try
                                 End Sub))
    End Sub

    <Fact>
    Public Sub E5_the_model_drawing_is_chosen_and_reset_in_the_ini()
        Executer(Sub() Avec_INI(Sub()
                                     Dim d = Fenetre_Excel()
                                     Try
                                         Dim modele = Path.Combine(Nouveau_dossier(), "Mon modèle.dwg")
                                         ' A copy of the Excel model under a name with an accent
                                         ' stands as the user's own model.
                                         File.Copy(Path.Combine(Ressources, "Save DRANERO", "MODEL-SCHEMA-EXCEL.dwg"), modele)
                                         ' Multi-line mode is set first, so the check below shows
                                         ' that choosing a model switches to single-line.
                                         Ecrire_INI("PARAMETRES-DIVERS", "UNIFILAIRE", "False")
                                         d.TabControl1.SelectedTab = d.TabPage4
                                         ' The dialog gets the model, then OK answers the restart
                                         ' message.
                                         Repondre(Fichier(modele), Bouton("OK"))
                                         d.Button_definir_path.PerformClick()
                                         ' The chosen path is stored under MON-MODEL-LIGHT and
                                         ' also shown in the label.
                                         Assert.Equal(modele, Lire_INI("PARAMETRES-DIVERS", "MON-MODEL-LIGHT"))
                                         Assert.Equal("True", Lire_INI("PARAMETRES-DIVERS", "UNIFILAIRE"))
                                         Assert.Equal(modele, d.Label_mon_fichier_DWG.Text)
                                         ' Open: a model that is no longer there is reported.
                                         File.Delete(modele)
                                         Repondre(Bouton("OK"))
                                         d.Button1.PerformClick()
                                         Assert.Equal("Fichier inexistant", Messages.Last())
                                         ' Reset: back to the shipped Excel model.
                                         Repondre(Bouton("OK"))
                                         ' Button3 goes back to the shipped Excel model, whose
                                         ' path comes from the program's class.
                                         d.Button3.PerformClick()
                                         Dim defaut = New Class_Logiciel_DRANERO_Brasanix().Path_Schema_Elec_SAVE_DRANERO_DWG_EXCEL
                                         Assert.Equal(defaut, Lire_INI("PARAMETRES-DIVERS", "MON-MODEL-LIGHT"))
                                         Assert.Equal(defaut, d.Label_mon_fichier_DWG.Text)
                                         Dim redemarrer = "Merci de remédammarer l'application pour prendre en compte les modifications"
                                         ' All three messages of the test in order: the restart
                                         ' request, the missing file, then the restart request
                                         ' again after the reset.
                                         Assert.Equal({redemarrer, "Fichier inexistant", redemarrer}, Messages)
                                         Assert.Empty(Sans_reponse)
                                     Finally
                                         d.Hide()
                                     End Try
                                 End Sub))
    End Sub

#End Region

End Class
