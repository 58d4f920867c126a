Imports System.Drawing

' Jobs of the cable book (K: Form_Carnet_cables and its settings and label windows) and of the
' layout-plan import (I: Form_Import_Depuis_Plan_Dimplantations), run through the windows' own events.
Public Class CableBookTests

    ''' <summary>The cable book as the automatic design's toolbar shows it, emptied (the window lives as long as the main window).</summary>
    Private Function Carnet() As Form_Carnet_cables
        ' Each cable-book test starts here, so the schematic model is opened before the toolbar
        ' button is clicked and the window is shown.
        Ouvrir_modele()
        ' The window is reached through the main window's field after the click. The same instance
        ' is reused across tests, so what the previous test put in it must be removed below.
        Fenetre.My_Form_Conception_AUTO.ToolStripButton_afficher_carnet_cables.PerformClick()
        Dim c = Fenetre.My_Form_Carnet_cable
        Assert.True(c.Visible)
        ' Both rows and columns are removed, so the next import decides the whole column set. K6
        ' relies on this: it expects exactly one column after adding one by hand.
        c.DataGridView_Carnet_Cables.Rows.Clear()
        c.DataGridView_Carnet_Cables.Columns.Clear()
        Return c
    End Function

    ''' <summary>Writes a drawing in the Teigha stand-in's format.</summary>
    Private Function Dessin(contenu As XElement) As String
        ' Each drawing goes into a fresh folder, so tests that write several plans never overwrite
        ' one another.
        Dim chemin = Path.Combine(Nouveau_dossier(), "Plan.dwg")
        ' The header line comes first, then the XML of the drawing on the following lines. The
        ' drawing reader used by the forms takes this text file as the drawing.
        File.WriteAllText(chemin, "TEIGHA-STANDIN-DWG 1" & vbLf & contenu.ToString())
        Return chemin
    End Function

    ''' <summary>A layout plan: one DRANERO cable label per cable {repère, tenant, type, section, description}.</summary>
    Private Function Plan(ParamArray cables As String()()) As String
        ' The block declares eight attributes. Index 2 of each cable array feeds TYPE and index 3
        ' feeds CABLE, which the book shows as the section. PUISSANCE is always "2 kW" and
        ' COMMENTAIRE always "Goulotte". Cable i sits at x = 100 + 40·i and gets a length of 20 +
        ' i metres, so within one plan the cables read "20 m", "21 m", and so on.
        Return Dessin(<drawing>
                          <layer name="CABLES"/>
                          <block name="DRANERO_Repere_cable_T1" size="0,0,20,10">
                              <attdef tag="REPERE"/><attdef tag="ARMOIRE"/><attdef tag="TYPE"/><attdef tag="CABLE"/>
                              <attdef tag="DESCRIPTION"/><attdef tag="PUISSANCE"/><attdef tag="LONGUEUR"/><attdef tag="COMMENTAIRE"/>
                          </block>
                          <modelspace>
                              <%= cables.Select(Function(k, i) <insert block="DRANERO_Repere_cable_T1" position=<%= (100 + 40 * i) & ",50,0" %> layer="CABLES">
                                                                   <attrib tag="REPERE" text=<%= k(0) %>/>
                                                                   <attrib tag="ARMOIRE" text=<%= k(1) %>/>
                                                                   <attrib tag="TYPE" text=<%= k(2) %>/>
                                                                   <attrib tag="CABLE" text=<%= k(3) %>/>
                                                                   <attrib tag="DESCRIPTION" text=<%= k(4) %>/>
                                                                   <attrib tag="PUISSANCE" text="2 kW"/>
                                                                   <attrib tag="LONGUEUR" text=<%= (20 + i) & " m" %>/>
                                                                   <attrib tag="COMMENTAIRE" text="Goulotte"/>
                                                               </insert>) %>
                          </modelspace>
                      </drawing>)
    End Function

    ''' <summary>Builds the cable book from a layout plan through the "Ouvrir" button (K3).</summary>
    Private Sub Importer_plan(c As Form_Carnet_cables, plan_dwg As String)
        Oublier_fenetres_fermees()
        ' The answers are given in the order the windows appear. First the import dialog picks the
        ' DRANERO cable-book mode, then the file dialog receives the plan.
        Repondre(Remplir(Of Dialog_Importer)(Sub(d) d.RadioButton_carnet_cable_dranero.Checked = True), Fichier(plan_dwg))
        ' The button's click handler reads the plan and adds its labels to the grid. K3 calls this
        ' twice on the same window to check that rows are appended.
        c.OuvrirToolStripButton.PerformClick()
        Assert.Empty(Sans_reponse)
    End Sub

    <Fact>
    Public Sub K1_the_instances_of_a_chosen_block_become_rows_with_a_column_per_attribute()
        ' The drawing has two LUMINAIRE inserts and one PRISE insert. Only the chosen block
        ' becomes rows, so two rows are expected.
        Executer(Sub()
                     Dim c = Carnet()
                     Dim dwg = Dessin(<drawing>
                                          <layer name="ECLAIRAGE" color="2"/>
                                          <block name="LUMINAIRE" size="0,0,10,10"><attdef tag="REPERE"/><attdef tag="PUISSANCE"/></block>
                                          <block name="PRISE" size="0,0,10,10"><attdef tag="REPERE"/></block>
                                          <modelspace>
                                              <insert block="LUMINAIRE" position="100,20,0" layer="ECLAIRAGE" color="1">
                                                  <attrib tag="REPERE" text="L1"/><attrib tag="PUISSANCE" text="36W"/>
                                              </insert>
                                              <insert block="PRISE" position="120,20,0"><attrib tag="REPERE" text="P1"/></insert>
                                              <insert block="LUMINAIRE" position="140,25,0" layer="ECLAIRAGE"><attrib tag="REPERE" text="L2"/></insert>
                                          </modelspace>
                                      </drawing>)
                     ' The block list is captured from inside the dialog filler, because the
                     ' dialog is gone by the time the asserts run.
                     Dim blocs As String() = Nothing
                     Oublier_fenetres_fermees()
                     ' Three answers are queued: block mode in the import dialog, the drawing in
                     ' the file dialog, and in the block list the choice of LUMINAIRE after its
                     ' items are recorded.
                     Repondre(Remplir(Of Dialog_Importer)(Sub(d) d.RadioButton_Bloc.Checked = True),
                              Fichier(dwg),
                              Remplir(Of Dialog_Liste_bloc)(Sub(d)
                                                                blocs = d.ComboBox1.Items.Cast(Of String)().ToArray()
                                                                d.ComboBox1.Text = "LUMINAIRE"
                                                            End Sub))
                     c.OuvrirToolStripButton.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' Both block names of the drawing are offered. They are sorted before
                     ' comparing, so the order the dialog lists them in does not matter.
                     Assert.Equal({"LUMINAIRE", "PRISE"}, blocs.OrderBy(Function(b) b))
                     Dim g = c.DataGridView_Carnet_Cables
                     ' Four fixed columns come first: colour, layer and the two coordinates. The
                     ' block's attribute tags follow in declaration order: REPERE, then PUISSANCE.
                     Assert.Equal({"COULEUR", "LAYER", "POSITION_X", "POSITION_Y", "REPERE", "PUISSANCE"}, g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) k.Name))
                     Assert.Equal({"L1", "L2"}, Valeurs(g, "REPERE"))
                     ' L1 carries colour 1 and is expected as "ROUGE". L2 has no colour of its own
                     ' and is expected as "DUCALQUE", while both still report their layer
                     ' "ECLAIRAGE".
                     Assert.Equal({"ROUGE", "DUCALQUE"}, Valeurs(g, "COULEUR"))
                     Assert.Equal({"ECLAIRAGE", "ECLAIRAGE"}, Valeurs(g, "LAYER"))
                     Assert.Equal({"100", "140"}, Valeurs(g, "POSITION_X"))
                     ' The x coordinates 100 and 140 come straight from the insert positions. L2
                     ' declares no PUISSANCE attribute, so its cell is an empty string rather than
                     ' a missing column.
                     Assert.Equal({"36W", ""}, Valeurs(g, "PUISSANCE"))
                     ' L2 has no PUISSANCE: its cell stays grey.
                     Assert.Equal(SystemColors.ControlLight, g.Item("PUISSANCE", 1).InheritedStyle.BackColor)
                 End Sub)
    End Sub

    <Fact>
    Public Sub K2_texts_of_the_checked_layers_become_rows_split_on_their_lines()
        Executer(Sub()
                     Dim c = Carnet()
                     ' Three layers are declared, but no text lies on XREF_FOND. The text "C1
                     ' 3G2.5" appears twice on CABLES, which exercises the duplicate option.
                     Dim dwg = Dessin(<drawing>
                                          <layer name="CABLES"/><layer name="COTES"/><layer name="XREF_FOND"/>
                                          <modelspace>
                                              <text text="C1 3G2.5" layer="CABLES" position="10,10,0"/>
                                              <mtext text="C2\PTGBT" layer="CABLES" position="10,20,0"/>
                                              <text text="1250" layer="COTES" position="10,30,0"/>
                                              <text text="C1 3G2.5" layer="CABLES" position="10,40,0"/>
                                              <text text="MUR" layer="XREF_FOND" position="10,50,0"/>
                                          </modelspace>
                                      </drawing>)
                     Dim calques As String() = Nothing
                     Oublier_fenetres_fermees()
                     Repondre(Remplir(Of Dialog_Importer)(Sub(d) d.RadioButton_texte.Checked = True),
                              Fichier(dwg),
                              Remplir(Of Dialog_Importer_texte)(Sub(d)
                                                                    ' The offered layer names are recorded before COTES
                                                                    ' is unchecked. With COTES unchecked, only CABLES
                                                                    ' texts are imported.
                                                                    calques = d.CheckedListBox_liste_cable.Items.Cast(Of String)().ToArray()
                                                                    d.CheckedListBox_liste_cable.SetItemChecked(d.CheckedListBox_liste_cable.Items.IndexOf("COTES"), False)
                                                                    ' With the duplicate box checked, the two identical
                                                                    ' "C1 3G2.5" texts give a single row, as the two-row
                                                                    ' assert shows.
                                                                    d.CheckBox_doublon.Checked = True
                                                                    d.CheckBox1.Checked = True
                                                                End Sub))
                     c.OuvrirToolStripButton.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' CABLES and COTES are listed, but XREF_FOND is not, even though it is
                     ' declared in the drawing.
                     Assert.Contains("CABLES", calques)
                     Assert.Contains("COTES", calques)
                     Assert.DoesNotContain("XREF_FOND", calques)
                     Dim g = c.DataGridView_Carnet_Cables
                     ' The mtext "C2\PTGBT" holds a paragraph break. It is expected with "#" in
                     ' place of the break, and the single-line text keeps its space.
                     Assert.Equal({"C1 3G2.5", "C2#TGBT"}, Valeurs(g, "Column_IMPORTER_TEXTE"))
                     Assert.Equal({"CABLES", "CABLES"}, Valeurs(g, "Column_CALQUE_TEXTE"))
                     ' Only the multi-line text is split: "C2" and "TGBT" land in the numbered
                     ' columns. The single-line row leaves both empty.
                     Assert.Equal({"", "C2"}, Valeurs(g, "Column_IMPORTER_TEXTE_0"))
                     Assert.Equal({"", "TGBT"}, Valeurs(g, "Column_IMPORTER_TEXTE_1"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub K3_the_cable_labels_of_layout_plans_are_appended_to_the_cable_book()
        Executer(Sub()
                     Dim c = Carnet()
                     ' A plan with a single cable, then one with two.
                     Importer_plan(c, Plan({"C1", "TGBT", "U1000 R2V", "3G2.5", "Prises bureau"}))
                     ' The second plan restarts its index at 0, so its first cable gets "20 m"
                     ' again and its second gets "21 m". The book therefore reads 20, 20, 21
                     ' metres.
                     Importer_plan(c, Plan({"C2", "TD1", "H07RNF", "5G6", "Moteur"}, {"C3", "TD1", "U1000 R2V", "3G1.5", "Eclairage"}))
                     Dim g = c.DataGridView_Carnet_Cables
                     ' The fixed cable-book columns put Section before Type, the reverse of the
                     ' TYPE/CABLE order of the label attributes.
                     Assert.Equal({"Column_Reperer", "Column_Armoire", "Column_Section", "Column_Type", "Column_Description", "Column_Puissance", "Column_Longueur", "Column_Commentaire"},
                                  g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) k.Name))
                     Assert.Equal({"C1", "C2", "C3"}, Valeurs(g, "Column_Reperer"))
                     Assert.Equal({"TGBT", "TD1", "TD1"}, Valeurs(g, "Column_Armoire"))
                     Assert.Equal({"3G2.5", "5G6", "3G1.5"}, Valeurs(g, "Column_Section"))
                     Assert.Equal({"U1000 R2V", "H07RNF", "U1000 R2V"}, Valeurs(g, "Column_Type"))
                     Assert.Equal({"Prises bureau", "Moteur", "Eclairage"}, Valeurs(g, "Column_Description"))
                     ' The metres column holds the expected 20, 20, 21 sequence described at the
                     ' second import.
                     Assert.Equal({"20 m", "20 m", "21 m"}, Valeurs(g, "Column_Longueur"))
                     Assert.Equal({"Goulotte", "Goulotte", "Goulotte"}, Valeurs(g, "Column_Commentaire"))
                 End Sub)
    End Sub

    ''' <summary>Exports the grid through its button. No program opens a workbook under Mono, so the Process.Start that
    ''' follows the save fails; the file is written before it.</summary>
    Private Function Exporter(c As Form_Carnet_cables) As String
        Dim xlsx = Path.Combine(Nouveau_dossier(), "Carnet.xlsx")
        Oublier_fenetres_fermees()
        Repondre(Fichier(xlsx))
        ' The click throws after saving when no program can open the workbook. Only that exception
        ' is swallowed, so any other failure still fails the test.
        Try
            c.ToolStripButton_exporter_excel.PerformClick()
        Catch ex As System.ComponentModel.Win32Exception
        End Try
        Assert.Empty(Sans_reponse)
        ' The path is returned whatever the click did, and the callers then read it or import it
        ' back.
        Return xlsx
    End Function

    <Fact>
    Public Sub K4_a_workbook_exported_by_the_cable_book_is_imported_back_into_the_same_table()
        Executer(Sub()
                     Dim c = Carnet()
                     Importer_plan(c, Plan({"C1", "TGBT", "U1000 R2V", "3G2.5", "Prises bureau"}, {"C2", "TD1", "H07RNF", "5G6", "Moteur"}))
                     Dim g = c.DataGridView_Carnet_Cables
                     Dim entetes = g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) k.HeaderText).ToArray()
                     ' Every column's values are captured in column order, so the round trip below
                     ' can be compared value by value.
                     Dim avant = g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) Valeurs(g, k.Name)).ToArray()
                     Dim xlsx = Exporter(c)
                     ' One cell is changed after export, so a restored "C1" proves the table was
                     ' really replaced from the file.
                     g.Item("Column_Reperer", 0).Value = "modifié"
                     Oublier_fenetres_fermees()
                     ' The file, the warning that the table is replaced, then "import done".
                     Repondre(Fichier(xlsx), Bouton("OK"), Bouton("OK"))
                     ' The queued answers are the file, OK on the replace warning, and OK on the
                     ' success message.
                     c.ToolStripButton_importer_excel.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal(entetes, g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) k.HeaderText))
                     ' Both the headers and all cell values match the grid as it was before the
                     ' edit.
                     Assert.Equal(avant, g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) Valeurs(g, k.Name)))
                     ' A file that is not a workbook: its error is shown instead of "import done".
                     Dim faux = Path.Combine(Nouveau_dossier(), "Faux.xlsx")
                     File.WriteAllText(faux, "pas un classeur")
                     ' Messages is emptied first, so the count below covers only this failed
                     ' import.
                     Messages.Clear()
                     Oublier_fenetres_fermees()
                     Repondre(Fichier(faux), Bouton("OK"), Bouton("OK"))
                     c.ToolStripButton_importer_excel.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' Two messages are expected, the replace warning and the error. Neither is
                     ' the "import done" text.
                     Assert.Equal(2, Messages.Count)
                     Assert.DoesNotContain(DordeZa.My.Resources.Importation_éffectué, Messages)
                 End Sub)
    End Sub

    <Fact>
    Public Sub K5_the_grid_is_exported_to_a_workbook_with_its_headers()
        Executer(Sub()
                     Dim c = Carnet()
                     Importer_plan(c, Plan({"C1", "TGBT", "U1000 R2V", "3G2.5", "Prises bureau"}, {"C2", "TD1", "H07RNF", "5G6", "Moteur"}))
                     Dim xlsx = Exporter(c)
                     ' The saved file is read back with ClosedXML, independently of the form's own
                     ' import.
                     Using classeur As New ClosedXML.Excel.XLWorkbook(xlsx)
                         Dim feuille = classeur.Worksheet(1)
                         ' The header row uses the columns' header texts, not their internal
                         ' names, in the grid's order.
                         Assert.Equal({"Repère câble", "Tenant", "Section câble", "Type de câble", "Description", "Puissance", "Longueur", "Commentaire"},
                                      Enumerable.Range(1, 8).Select(Function(k) feuille.Cell(1, k).GetString()))
                         ' Row 2 holds the first cable and row 3 the second. The second cable's
                         ' length "21 m" shows the per-plan index at work.
                         Assert.Equal({"C1", "TGBT", "3G2.5", "U1000 R2V", "Prises bureau", "2 kW", "20 m", "Goulotte"}, Enumerable.Range(1, 8).Select(Function(k) feuille.Cell(2, k).GetString()))
                         Assert.Equal({"C2", "TD1", "5G6", "H07RNF", "Moteur", "2 kW", "21 m", "Goulotte"}, Enumerable.Range(1, 8).Select(Function(k) feuille.Cell(3, k).GetString()))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub K6_a_column_is_added_once_the_columns_are_autosized_and_the_table_is_cleared()
        Executer(Sub()
                     Dim c = Carnet()
                     Dim g = c.DataGridView_Carnet_Cables
                     ' The grid starts with no columns. The first name is accepted with no further
                     ' prompt.
                     Repondre(Saisie("Repère local"))
                     c.ToolStripButton_creer_colonne.PerformClick()
                     ' The same name in lower case is refused with a message, so the duplicate
                     ' check ignores case. OK closes that message.
                     Repondre(Saisie("repère local"), Bouton("OK"))
                     c.ToolStripButton_creer_colonne.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Contains("Colonne déja présente dans votre tableau", Messages)
                     ' A single column remains. Its name is upper case with the space replaced by
                     ' an underscore, while the header keeps the typed text.
                     Assert.Equal({"REPÈRE_LOCAL"}, g.Columns.Cast(Of DataGridViewColumn)().Select(Function(k) k.Name))
                     Assert.Equal("Repère local", g.Columns(0).HeaderText)
                     ' The value is longer than the header, so autosizing must widen the column
                     ' beyond its starting width.
                     g.Rows.Add("Un repère bien plus long que le titre de sa colonne")
                     Dim largeur = g.Columns(0).Width
                     c.ToolStripButton_taille_colonne_carnet.PerformClick()
                     Assert.True(g.Columns(0).Width > largeur)
                     ' Clearing asks for confirmation, answered with OK.
                     Repondre(Bouton("OK"))
                     c.ToolStripButton_effacer_carnet.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal(0, g.Columns.Count)
                     ' Clearing removes the columns as well as the rows, leaving zero of each.
                     Assert.Equal(0, g.Rows.Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub K7_rows_are_filtered_on_a_value_of_the_chosen_column_until_the_filter_stops()
        Executer(Sub()
                     Dim c = Carnet()
                     Importer_plan(c, Plan({"C1", "TGBT", "U1000 R2V", "3G2.5", "Prises"}, {"C2", "TD1", "H07RNF", "5G6", "Moteur"}, {"C3", "TGBT", "U1000 R2V", "3G1.5", "Eclairage"}))
                     Dim g = c.DataGridView_Carnet_Cables
                     ' The grid's new-row placeholder is excluded, so only the cable rows count.
                     Dim visibles = Function() g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Column_Reperer").Value)).ToArray()
                     ' Opening and closing the drop-down goes through the combo's own events,
                     ' which are expected to fill its list of columns.
                     c.ToolStripComboBox_colonne.ComboBox.DroppedDown = True
                     c.ToolStripComboBox_colonne.ComboBox.DroppedDown = False
                     ' Selecting "Tenant" by its header text picks the column the value combo will
                     ' list.
                     c.ToolStripComboBox_colonne.SelectedIndex = c.ToolStripComboBox_colonne.Items.IndexOf("Tenant")
                     c.ToolStripComboBox_tenant.ComboBox.DroppedDown = True
                     c.ToolStripComboBox_tenant.ComboBox.DroppedDown = False
                     ' Each tenant is listed once, in the order of first appearance: TGBT from C1,
                     ' then TD1 from C2. The second TGBT, from C3, adds no entry.
                     Assert.Equal({"TGBT", "TD1"}, c.ToolStripComboBox_tenant.Items.Cast(Of String)())
                     c.ToolStripComboBox_tenant.SelectedIndex = 0
                     ' TGBT leaves C1 and C3 visible. Switching to TD1 below leaves only C2, so a
                     ' new value replaces the previous filter rather than narrowing it.
                     Assert.Equal({"C1", "C3"}, visibles())
                     c.ToolStripComboBox_tenant.SelectedIndex = 1
                     Assert.Equal({"C2"}, visibles())
                     ' Stopping the filter shows every row again and empties the column combo, so
                     ' filtering must be set up again from the start.
                     c.ToolStripButton_filtrer_arret.PerformClick()
                     Assert.Equal({"C1", "C2", "C3"}, visibles())
                     Assert.Equal(0, c.ToolStripComboBox_colonne.Items.Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub K8_the_cables_go_to_the_departures_of_the_automatic_design_and_those_sent_are_marked()
        Executer(Sub()
                     Dim c = Carnet()
                     Importer_plan(c, Plan({"K8-C1", "TGBT", "U1000 R2V", "3G2.5", "Prises"}, {"K8-C2", "TD1", "H07RNF K8", "5G6", "Moteur"}))
                     Dim auto = Fenetre.My_Form_Conception_AUTO
                     ' The departures grid may already hold rows from earlier tests, so only the
                     ' growth of two rows is checked.
                     Dim avant = auto.DataGridView_Départs.Rows.Count
                     ' The keys are labels of the departures grid and the values are cable-book
                     ' headers. A departure label missing here is left unmapped.
                     Dim choix As New Dictionary(Of String, String) From {{"Nom du départ", "Repère câble"}, {"Description", "Description"}, {"Type de câble", "Type de câble"},
                                                                          {"Câble", "Section câble"}, {"Puissance", "Puissance"}, {"Longueur", "Longueur"}, {"Commentaire", "Commentaire"}}
                     ' "Import all the cables?", then the column mapping, confirmed with its OK button (which keeps it).
                     Repondre(Bouton("OK"), Sub(f)
                                                ' Each row of the mapping dialog names one departure
                                                ' column in Column_texte_Departs.
                                                For Each r As DataGridViewRow In DirectCast(f, Dialog_correspondance_tableau).DataGridView_correspondance.Rows
                                                    Dim colonne As String = Nothing
                                                    ' TryGetValue leaves colonne as Nothing for an
                                                    ' unknown label, and the If below turns that into an
                                                    ' empty choice.
                                                    choix.TryGetValue(CStr(r.Cells("Column_texte_Departs").Value), colonne)
                                                    r.Cells("Column_texte_Import").Value = If(colonne, "")
                                                Next
                                                Bouton("OK")(f)
                                            End Sub)
                     c.ToolStripButton_importer_lensemble_des_departs.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' Exactly two departures are added, one per cable in the book.
                     Assert.Equal(avant + 2, auto.DataGridView_Départs.Rows.Count)
                     Dim envoyes = auto.DataGridView_Départs.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Convert.ToString(r.Cells("NOM_DEPART").Value).StartsWith("K8-")).ToArray()
                     Assert.Equal({"K8-C1", "K8-C2"}, envoyes.Select(Function(r) CStr(r.Cells("NOM_DEPART").Value)))
                     Assert.Equal({"Prises", "Moteur"}, envoyes.Select(Function(r) CStr(r.Cells("DESCRIPTION").Value)))
                     Assert.Equal({"U1000 R2V", "H07RNF K8"}, envoyes.Select(Function(r) CStr(r.Cells("TYPE_CABLE").Value)))
                     Assert.Equal({"3G2.5", "5G6"}, envoyes.Select(Function(r) CStr(r.Cells("CABLE").Value)))
                     Assert.Equal({"20 m", "21 m"}, envoyes.Select(Function(r) CStr(r.Cells("LONGUEUR").Value)))
                     ' A cable type that is not yet known is added to the departures' type choice
                     ' list.
                     Assert.True(auto.TYPE_CABLE.Items.Contains("H07RNF K8"))
                     ' A cable of another plan joins the book; the check marks only the two already sent,
                     ' with the mapping kept from the import.
                     Importer_plan(c, Plan({"K8-C3", "TD2", "U1000 R2V", "3G1.5", "Eclairage"}))
                     ' The first mapping row's import column is read inside the dialog, before OK
                     ' closes it.
                     Dim garde As String = Nothing
                     Repondre(Sub(f)
                                  Dim d = DirectCast(f, Dialog_correspondance_tableau)
                                  garde = CStr(d.DataGridView_correspondance.Item("Column_texte_Import", 0).Value)
                                  Bouton("OK")(f)
                              End Sub)
                     c.ToolStripButton_verifier_depart_importer.PerformClick()
                     Assert.Empty(Sans_reponse)
                     ' The mapping set during the import is shown again, so "Nom du départ" still
                     ' maps to "Repère câble".
                     Assert.Equal("Repère câble", garde)
                     Dim g = c.DataGridView_Carnet_Cables
                     ' The two sent cables turn LightGreen. K8-C3 was never sent and keeps no
                     ' colour of its own.
                     Assert.Equal({Color.LightGreen, Color.LightGreen, Color.Empty}, Enumerable.Range(0, 3).Select(Function(i) g.Item("Column_Reperer", i).Style.BackColor))
                     Assert.Equal(My.Resources.Déja_présent_dans_votre_schéma, g.Item("Column_Reperer", 0).ToolTipText)
                 End Sub)
    End Sub

    <Fact>
    Public Sub K9_company_logo_and_block_attribute_mapping_are_saved_in_the_settings()
        Executer(Sub()
                     Ouvrir_modele()
                     Dim dwg = Dessin(<drawing>
                                          <block name="MON_ETIQUETTE_CABLE" size="0,0,20,10"><attdef tag="NUM" prompt="Numéro"/><attdef tag="SECT" prompt="Section"/></block>
                                          <block name="CARTOUCHE" size="0,0,100,50"/>
                                          <modelspace>
                                              <insert block="MON_ETIQUETTE_CABLE" position="10,10,0"><attrib tag="NUM" text="K9-C1"/><attrib tag="SECT" text="3G4"/></insert>
                                          </modelspace>
                                      </drawing>)
                     ' A real JPEG is written so the settings window can load it into its picture
                     ' box.
                     Dim logo = Path.Combine(Nouveau_dossier(), "Logo.jpg")
                     Using image As New Bitmap(40, 20)
                         image.Save(logo, Imaging.ImageFormat.Jpeg)
                     End Using
                     ' Opened from the cable book's toolbar.
                     Dim c = Carnet()
                     ' The settings window is opened from the cable book and found among the open
                     ' forms. There must be exactly one.
                     c.ToolStripButton_parametre_carnet.PerformClick()
                     Dim p = Application.OpenForms.OfType(Of Form_Parametre_Carnet_cables)().Single()
                     p.TextBox_Nom_Société.Text = "Elec K9"
                     p.TextBox_Ville.Text = "Lyon"
                     Repondre(Bouton("OK"))
                     ' Saving shows a message, answered with OK.
                     p.Button_Save.PerformClick()
                     ' Closed ("changes taken into account") and opened again: it shows what was saved, no logo chosen yet.
                     Repondre(Bouton("OK"))
                     ' Cancel closes with a message and disposes the window, so reopening it
                     ' creates a new instance read from the saved settings.
                     p.Button_Annuler.PerformClick()
                     Assert.True(p.IsDisposed)
                     c.ToolStripButton_parametre_carnet.PerformClick()
                     p = Application.OpenForms.OfType(Of Form_Parametre_Carnet_cables)().Single()
                     Assert.Equal("Elec K9", p.TextBox_Nom_Société.Text)
                     Assert.Equal("Lyon", p.TextBox_Ville.Text)
                     Repondre(Fichier(logo))
                     ' The chosen logo is both displayed and recorded with its full path.
                     p.Button_ouvrir.PerformClick()
                     Assert.NotNull(p.PictureBox_Logo.Image)
                     Assert.Equal(logo, p.TextBox_Path_Logo.Text)
                     ' The drawing holds two blocks. Only MON_ETIQUETTE_CABLE is chosen, so only
                     ' its attributes are listed.
                     Repondre(Fichier(dwg), Remplir(Of Dialog_Liste_bloc)(Sub(d) d.ComboBox1.Text = "MON_ETIQUETTE_CABLE"))
                     ' The nomenclature tab is shown first, because its grid receives the imported
                     ' attributes.
                     p.TabControl_DRANERO.SelectedTab = p.TabPage_Nomenclature
                     p.Button_Importer_mes_blocs.PerformClick()
                     ' The rows are filtered on the block name, because the grid can also hold
                     ' other blocks' rows.
                     Dim lignes = p.DataGridView_Liste_variable.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells("Column_Name").Value) = "MON_ETIQUETTE_CABLE").ToArray()
                     Assert.Equal({"NUM", "SECT"}, lignes.Select(Function(r) CStr(r.Cells("Column_Attribut").Value)))
                     Assert.Equal({"Numéro", "Section"}, lignes.Select(Function(r) CStr(r.Cells("Column_Description").Value)))
                     ' NUM is mapped to the book's repère and SECT to its section, which is what
                     ' the later import must follow.
                     lignes(0).Cells("Column_Liste").Value = "Repère câble"
                     lignes(1).Cells("Column_Liste").Value = "Section câble"
                     ' "Saved", then the message shown when the window closes.
                     Repondre(Bouton("OK"), Bouton("OK"))
                     ' Saving the mapping shows a message and another on closing. Both are
                     ' answered, and the window ends up disposed.
                     p.Button_Save_datagridview_variable.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.True(p.IsDisposed)
                     Dim ini As New Class_Fichier_Ini
                     ' A fresh settings reader checks that the values really reached the settings
                     ' file.
                     Assert.Equal("Elec K9", ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM"))
                     Assert.Equal("Lyon", ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE"))
                     Assert.Equal(logo, ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO"))
                     Dim r0 = lignes(0).Index
                     ' Mapping rows are stored under keys "ROW<index>-<column>". For example, row
                     ' index 4 gives ROW4-0 for the block name, ROW4-1 for the attribute and
                     ' ROW4-3 for the mapped header.
                     Assert.Equal({"MON_ETIQUETTE_CABLE", "NUM", "Repère câble"}, {0, 1, 3}.Select(Function(k) ini.Function_Read_Valeur_Fichier_INI_XML("CARNET-CABLES-MYBLOC", "ROW" & r0 & "-" & k)))
                     ' The cable book built from a drawing of these blocks now follows the mapping.
                     c = Carnet()
                     ' The import goes through the DRANERO mode, yet reads the custom block: K9-C1
                     ' becomes the repère and 3G4 the section.
                     Importer_plan(c, dwg)
                     Assert.Equal({"K9-C1"}, Valeurs(c.DataGridView_Carnet_Cables, "Column_Reperer"))
                     Assert.Equal({"3G4"}, Valeurs(c.DataGridView_Carnet_Cables, "Column_Section"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub K10_the_label_style_and_the_label_block_are_chosen_for_the_export()
        Executer(Sub()
                     Ouvrir_modele()
                     Dim dwg = Dessin(<drawing>
                                          <block name="DRANERO_Repere_cable_T3" size="0,0,20,10"><attdef tag="REPERE"/></block>
                                          <block name="CARTOUCHE" size="0,0,100,50"/>
                                      </drawing>)
                     ' The export form is shown directly and already displays a label-style image
                     ' on opening.
                     Dim f As New Form_Export_Carnet_cable
                     f.Show()
                     Assert.NotNull(f.PictureBox_carnet_cable.Image)
                     ' Ten clicks are more than the available styles. The asserts expect the image
                     ' index to stop at 8, and one click back gives 7.
                     For i = 1 To 10
                         f.Button_suivant.PerformClick()
                     Next
                     Assert.Equal(8, f.int_image)
                     f.Button_precedent.PerformClick()
                     Assert.Equal(7, f.int_image)
                     Dim blocs As String() = Nothing
                     Repondre(Fichier(dwg), Remplir(Of Dialog_Liste_bloc)(Sub(d)
                                                                              blocs = d.ComboBox1.Items.Cast(Of String)().ToArray()
                                                                              d.ComboBox1.Text = "DRANERO_Repere_cable_T3"
                                                                          End Sub))
                     ' Both blocks of the drawing are offered. The chosen name is kept in
                     ' str_Nom_bloc.
                     f.Button_ouvrir.PerformClick()
                     Assert.Empty(Sans_reponse)
                     Assert.Equal({"CARTOUCHE", "DRANERO_Repere_cable_T3"}, blocs.OrderBy(Function(b) b))
                     Assert.Equal("DRANERO_Repere_cable_T3", f.str_Nom_bloc)
                     ' Creating the book closes the form with OK and disposes it.
                     f.Button_créer_carnet_cable.PerformClick()
                     Assert.Equal(DialogResult.OK, f.DialogResult)
                     Assert.True(f.IsDisposed)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Opens the model, gives a feeder of the schematic a name, and loads a layout plan through the
    ''' departures toolbar's menu (I1). Returns the plan window, emptied first (it lives as long as the main window).
    ''' </summary>
    Private Function Verifier_plan(nom_depart As String, plan_dwg As String) As Form_Import_Depuis_Plan_Dimplantations
        Ouvrir_modele()
        ' The plan window is read from a field of the main window. Its grid and tenant list are
        ' emptied, because the instance is reused across tests.
        Dim v = DirectCast(Champ(Fenetre, "My_Form_Import_depuis_plan"), Form_Import_Depuis_Plan_Dimplantations)
        v.DataGridView_Carnet_Cables.Rows.Clear()
        v.ComboBox_Liste_tenant.Items.Clear()
        ' Departure row 1 gets the given name, so a plan cable with the same repère counts as
        ' already in the schematic.
        Fenetre.DataGridView_Départs.Item("NOM_DEPART", 1).Value = nom_depart
        Oublier_fenetres_fermees()
        ' The only answer is the plan file. The menu item loads it and shows the window.
        Repondre(Fichier(plan_dwg))
        Fenetre.ToolStripMenuItem_open_verif.PerformClick()
        Assert.Empty(Sans_reponse)
        Assert.True(v.Visible)
        Return v
    End Function

    <Fact>
    Public Sub I1_the_cables_of_a_layout_plan_already_in_the_schematic_are_flagged()
        Executer(Sub()
                     Dim v = Verifier_plan("I1-C2", Plan({"I1-C1", "TGBT", "U1000 R2V", "3G2.5", "Prises"}, {"I1-C2", "TD1", "H07RNF", "5G6", "Moteur"}))
                     Dim g = v.DataGridView_Carnet_Cables
                     ' Each label of the plan gives one row, in drawing order.
                     Assert.Equal({"I1-C1", "I1-C2"}, Valeurs(g, "Column_Reperer"))
                     Assert.Equal({"3G2.5", "5G6"}, Valeurs(g, "Column_Section"))
                     ' The x column comes from the insert positions, 100 + 40·i.
                     Assert.Equal({"100", "140"}, Valeurs(g, "Column_X"))
                     ' Every row carries a non-empty handle of its insert in the drawing.
                     Assert.All(Valeurs(g, "Column_Handel"), Sub(h) Assert.False(String.IsNullOrEmpty(h)))
                     Assert.NotEqual(Color.LightCoral, g.Item("Column_Reperer", 0).Style.BackColor)
                     ' Only I1-C2 matches the departure named in row 1, so only its row turns
                     ' LightCoral and gets the tooltip.
                     Assert.Equal(Color.LightCoral, g.Item("Column_Reperer", 1).Style.BackColor)
                     Assert.Equal("Déja présent dans votre schéma", g.Item("Column_Reperer", 1).ToolTipText)
                     ' Tenants are listed once each, in order of first appearance.
                     Assert.Equal({"TGBT", "TD1"}, v.ComboBox_Liste_tenant.Items.Cast(Of String)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub I2_the_plan_is_checked_again_filtered_by_tenant_shown_whole_and_autosized()
        Executer(Sub()
                     Dim v = Verifier_plan("I2-C9", Plan({"I2-C1", "TGBT", "U1000 R2V", "3G2.5", "Prises"}, {"I2-C2", "TD1", "H07RNF", "5G6", "Moteur"}, {"I2-C3", "TGBT", "U1000 R2V", "3G1.5", "Eclairage"}))
                     Dim g = v.DataGridView_Carnet_Cables
                     ' The red rows are given by their indexes, so {2} below means the third
                     ' cable.
                     Dim rouges = Function() Enumerable.Range(0, g.RowCount).Where(Function(i) g.Item("Column_Reperer", i).Style.BackColor = Color.LightCoral).ToArray()
                     Dim visibles = Function() g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("Column_Reperer").Value)).ToArray()
                     ' The departure is named I2-C9, which no plan cable uses, so nothing is red
                     ' after the load.
                     Assert.Empty(rouges())
                     ' The schematic's feeder is renamed after the load: the check is run again.
                     Fenetre.DataGridView_Départs.Item("NOM_DEPART", 1).Value = "I2-C3"
                     ' The check runs again against the renamed departure. I2-C3, at row index 2,
                     ' is now red.
                     v.Button1.PerformClick()
                     Assert.Equal({2}, rouges())
                     ' Choosing TGBT and clicking the hide button leaves I2-C1 and I2-C3, the TGBT
                     ' cables.
                     v.ComboBox_Liste_tenant.SelectedItem = "TGBT"
                     v.Button_Masquer_texte.PerformClick()
                     Assert.Equal({"I2-C1", "I2-C3"}, visibles())
                     ' This button shows every row again.
                     v.Button2.PerformClick()
                     Assert.Equal({"I2-C1", "I2-C2", "I2-C3"}, visibles())
                     ' A width of 5 is narrower than any description, so autosizing must widen it.
                     g.Columns("Column_Description").Width = 5
                     v.Button_actualiser_colonne.PerformClick()
                     Assert.True(g.Columns("Column_Description").Width > 5)
                 End Sub)
    End Sub

    <Fact>
    Public Sub I3_a_cable_row_dragged_from_the_plan_ends_its_drag_and_fills_the_feeder_it_is_dropped_on()
        Executer(Sub()
                     Dim v = Verifier_plan("I3-C9", Plan({"I3-C1", "TGBT", "U1000 R2V", "3G2.5", "Prises"}, {"I3-C2", "TD1", "H07RNF I3", "5G6", "Moteur"}))
                     Dim g = v.DataGridView_Carnet_Cables
                     ' The plan grid's own mouse events: over the second row, button down, then out of the cell, which starts
                     ' the drag. Mono's drag loop hands the next mouse move back to the grid, then the button is released
                     ' (&H202, posted to Mono's queue). Were that move to start a drag of its own, it would wait for a release
                     ' the user never makes: the timer's release ends it, and is counted.
                     Dim colonne = g.Columns("Column_Reperer").Index
                     ' The points lie 5 pixels inside the repère cells of row 1 (the row that is
                     ' dragged) and row 0 (where the pointer leaves the dragged cell).
                     Dim sur = g.GetCellDisplayRectangle(colonne, 1, False).Location + New Size(5, 5)
                     Dim hors = g.GetCellDisplayRectangle(colonne, 0, False).Location + New Size(5, 5)
                     ' Reflection finds the platform layer's non-public static PostMessage, taking
                     ' the overload whose first parameter is a window handle.
                     Dim poster = Type.GetType("System.Windows.Forms.XplatUI, System.Windows.Forms").GetMethods(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).First(Function(m) m.Name = "PostMessage" AndAlso m.GetParameters()(0).ParameterType Is GetType(IntPtr))
                     ' The message-number argument is converted to that overload's parameter type
                     ' before the button release &H202 is posted to the grid.
                     Dim relacher = Sub() poster.Invoke(Nothing, {g.Handle, [Enum].ToObject(poster.GetParameters()(1).ParameterType, &H202), IntPtr.Zero, IntPtr.Zero})
                     ' Counts releases posted by the timer. It is non-zero only if a second drag
                     ' waited for one.
                     Dim relances = 0
                     ' A move without buttons, then a left press over row 1, selects that row and
                     ' arms the drag.
                     Appeler(g, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, sur.X, sur.Y, 0))
                     Appeler(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, sur.X, sur.Y, 0))
                     ' The timer fires every 2 seconds while a drag loop is waiting. Each tick
                     ' posts a release and is counted. The Using stops it once the drag returns.
                     Using encore As New System.Windows.Forms.Timer With {.Interval = 2000}
                         AddHandler encore.Tick, Sub()
                                                     relances += 1
                                                     relacher()
                                                 End Sub
                         ' BeginInvoke queues this work to run when messages are next pumped. That
                         ' happens inside the drag loop started by the move below, which replays
                         ' the follow-up move and then releases the button.
                         g.BeginInvoke(New MethodInvoker(Sub()
                                                             encore.Start()
                                                             Appeler(g, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, hors.X, hors.Y, 0))
                                                             relacher()
                                                         End Sub))
                         ' Leaving the cell with the left button held starts the drag. This call
                         ' returns only after the drag loop ends.
                         Appeler(g, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, hors.X, hors.Y, 0))
                     End Using
                     ' Zero ticks means the queued release ended the drag and the replayed move
                     ' started no second drag.
                     Assert.Equal(0, relances)
                     ' The drop: what the drag carries under FileDrop for the selected row, as the feeder grid receives it
                     ' through the X server's drag protocol (which takes the real pointer over that grid).
                     Dim lig = g.SelectedCells(0).RowIndex
                     ' The seven values are taken in the order the departures grid expects, not in
                     ' the plan grid's column order.
                     Dim cable As Object() = {"Column_Reperer", "Column_Section", "Column_Type", "Column_Description", "Column_Puissance", "Column_Longueur", "Column_Commentaire"}.Select(Function(k) g.Item(k, lig).Value).ToArray()
                     Dim donnees As New DataObject()
                     ' The values travel under FileDrop as an object array, the same shape the
                     ' drag carries.
                     donnees.SetData(DataFormats.FileDrop, cable)
                     ' Dropped on the schematic's feeder row 2.
                     Dim departs = Fenetre.DataGridView_Départs
                     ' Departure row 2 is targeted through its NOM_DEPART cell, 5 pixels inside.
                     Dim cellule = departs.GetCellDisplayRectangle(departs.Columns("NOM_DEPART").Index, 2, False)
                     ' Drop events carry screen coordinates, so the cell point is converted from
                     ' the grid's own coordinates.
                     Dim point = departs.PointToScreen(New Point(cellule.X + 5, cellule.Y + 5))
                     ' Calling the grid's drop handler directly delivers what the drag protocol
                     ' would deliver over that cell.
                     Appeler(departs, "OnDragDrop", New DragEventArgs(donnees, 0, point.X, point.Y, DragDropEffects.Copy, DragDropEffects.Copy))
                     ' Every value of I3-C2 lands in row 2 in the matching departure column,
                     ' including the fixed "2 kW" and "Goulotte" and its length "21 m".
                     Assert.Equal({"I3-C2", "5G6", "H07RNF I3", "Moteur", "2 kW", "21 m", "Goulotte"},
                                  {"NOM_DEPART", "CABLE", "TYPE_CABLE", "DESCRIPTION", "PUISSANCE", "LONGUEUR", "COMMENTAIRE"}.Select(Function(k) CStr(departs.Item(k, 2).Value)))
                     ' The new cable type joins the departures' type choice list.
                     Assert.True(Fenetre.TYPE_CABLE.Items.Contains("H07RNF I3"))
                     ' The plan window marks the cable now in the schematic.
                     Assert.Equal(Color.LightCoral, g.Item("Column_Reperer", 1).Style.BackColor)
                 End Sub)
    End Sub

End Class
