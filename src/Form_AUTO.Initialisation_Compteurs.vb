' Keeps three things in step: the meter list, the protection grid and the dropdown lists of the
' departures grid. It also handles the toolbar and keyboard actions of both grids. Initialiser
' empties everything, then preparer_form seeds three meters with their header and protection rows,
' and the dropdown items are rebuilt from those rows. Adding or removing a meter changes
' ListBox_compteurs and its "JDB SOUS COMPTEUR : " row together, then calls Maj_ALL_compteur. That
' method rebuilds Column_compteurs, blanks cells naming a vanished meter, and chains into
' MAJ_ALL_JDB, which does the same for Column_JDB_du_depart in the departures grid. Option Compare
' Text makes the = and <> string comparisons in this file ignore case.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Microsoft.Office.Interop.Excel
Imports System.Linq



Partial Public Class Form_AUTO
    Inherits System.Windows.Forms.Form


    Private Sub Button_Ajouter_Click(sender As Object, e As EventArgs) Handles Button_Ajouter.Click
        Dim my_Class_Fichier_Ini As Class_Fichier_Ini = New Class_Fichier_Ini
        ' The test Count > 9 refuses once 10 meters are listed: with 9 listed, a tenth is still
        ' accepted, and with 10 listed the message shows instead.
        If ListBox_compteurs.Items.Count > 9 Then
            MsgBox("Le nombre de compteur est limité à 10", MsgBoxStyle.Information)
        Else
            ' InputBox returns an empty string when the user cancels or leaves the box blank, and
            ' the <> "" test below then drops the request with no message.
            Dim nouveau_compteur As String = InputBox("Merci d'indiquer le nom du compteur", "DRANERO BrasaNix")
            'Test si null dans l'inputbox
            If nouveau_compteur <> "" Then
                Dim test_existee As Boolean = False

                ' The scan compares text without regard to case, so typing "pc" while "PC" is
                ' listed counts as a duplicate and is refused.
                For i As Integer = 0 To ListBox_compteurs.Items.Count - 1
                    Dim str_old_compteur As String = ListBox_compteurs.Items(i).ToString
                    If nouveau_compteur = str_old_compteur Then
                        test_existee = True
                        MsgBox("Compteur déja présent dans votre liste", MsgBoxStyle.Information)
                    End If
                Next
                If Not test_existee Then
                    ' The list entry and the grid row are added together, and the row name built
                    ' below must keep the same "JDB SOUS COMPTEUR : " prefix that
                    ' Button_supprimer_Click searches for, or removing the meter will not find its
                    ' row.
                    ListBox_compteurs.Items.Add(nouveau_compteur)
                    ' Rows.Add returns the index of the new row, which then addresses its cells.
                    Dim index_ajout As Integer = DataGridView_Protection.Rows.Add
                    DataGridView_Protection("Column_Nom_JDB", index_ajout).Value = "JDB SOUS COMPTEUR : " & nouveau_compteur
                    DataGridView_Protection("Column_compteurs", index_ajout).Value = nouveau_compteur
                    DataGridView_Protection("Column_Position", index_ajout).Value = My.Resources.SCH_COMPTEUR
                    ' Green read-only rows mark meter headers, so the user cannot edit their name
                    ' or meter cell in the grid.
                    DataGridView_Protection.Rows(index_ajout).DefaultCellStyle.BackColor = Color.LightGreen
                    DataGridView_Protection.Rows(index_ajout).ReadOnly = True
                    ' Rebuilds the meter dropdown so the new name can be chosen in
                    ' Column_compteurs, and through MAJ_ALL_JDB offers the new header row name to
                    ' the departures grid.
                    Maj_ALL_compteur()
                End If

            End If
        End If
    End Sub

    Private Sub Button_supprimer_Click(sender As Object, e As EventArgs) Handles Button_supprimer.Click
        Dim my_Class_Fichier_Ini As Class_Fichier_Ini = New Class_Fichier_Ini
        ' SelectedItem is Nothing when no meter is selected, and the test below then does nothing.
        Dim str_compteurs As String = ListBox_compteurs.SelectedItem
        If Not ListBox_compteurs.SelectedItem = Nothing Then
            If MsgBox("Etes vous sur de vouloir supprimé le compteur : " & str_compteurs, MsgBoxStyle.OkCancel, "DRANERO-BrasaNix") = MsgBoxResult.Ok Then
                ListBox_compteurs.Items.Remove(str_compteurs)
                ' Only the first row named "JDB SOUS COMPTEUR : " plus the meter is removed. Exit
                ' For is needed because RemoveAt shrinks the row collection while the loop bound
                ' stays at the starting count.
                For i As Integer = 0 To DataGridView_Protection.Rows.Count - 1
                    If DataGridView_Protection("Column_Nom_JDB", i).Value = "JDB SOUS COMPTEUR : " & str_compteurs Then
                        DataGridView_Protection.Rows.RemoveAt(i)
                        Exit For
                    End If
                Next
                ' Inside this rebuild, protection rows that still named the removed meter get
                ' their meter cell blanked, and departures that pointed at the removed header row
                ' lose their JDB value.
                Maj_ALL_compteur()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one meter to the meter dropdown, and adds a "JDB GENERAL - COMPTEUR " entry built from
    ''' it to the departures' JDB dropdown; neither addition is checked for duplicates.
    ''' </summary>
    Private Sub Maj_Ajout_Liste_compteur_dans_datagridview_JDB(ByVal Str_valeur As String)
        Column_compteurs.Items.Add(Str_valeur)
        Column_JDB_du_depart.Items.Add("JDB GENERAL - COMPTEUR " & Str_valeur)
    End Sub
    ''' <summary>
    ''' Blanks each protection cell holding the meter before removing the meter from the item list,
    ''' so no cell is left with a value the column no longer offers.
    ''' </summary>
    Private Sub Maj_SUPPRIMER_Liste_compteur_du_datadgriview_JDB(ByVal Str_valeur As String)
        For i As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            If DataGridView_Protection(Column_compteurs.Index, i).Value = Str_valeur Then DataGridView_Protection(Column_compteurs.Index, i).Value = ""
        Next
        Column_compteurs.Items.Remove(Str_valeur)
    End Sub

    ''' <summary>
    ''' Order matters here. The grids and the meter list are cleared first so preparer_form seeds
    ''' onto empty collections, and the two rebuilds that follow derive the dropdown items from the
    ''' seeded rows.
    ''' </summary>
    Public Sub Initialiser()
        DataGridView_Protection.Rows.Clear()
        DataGridView_Départs.Rows.Clear()
        DataGridView_BAES.Rows.Clear()
        ListBox_compteurs.Items.Clear()
        preparer_form()
        MAJ_ALL_JDB()
        Maj_ALL_compteur()
        ' Set after preparer_form, so this text replaces the "Tétra" that preparer_form wrote.
        ComboBox_inter_type.Text = "TETRA"
        ComboBox_regime_neutre.Text = "TT"
        Undo_Datagridview_PROTECTION.Reset()
        Undo_Datagridview_depart.Reset()
        Undo_Datagridview_BAES.Reset()
        ' Project and plan fields are emptied here, while the company fields were already refilled
        ' from settings inside preparer_form.
        TextBox_numero_affaire.Text = ""
        TextBox_nom_client.Text = ""
        TextBox_titre_affaire.Text = ""
        TextBox_titre_plan.Text = ""
        TextBox_Dessine_par.Text = ""
        TextBox_verifier_par.Text = ""
        TextBox_approuvé_par.Text = ""
        TextBox_IK1.Text = ""
        TextBox_IK2.Text = ""
        TextBox_numero_plan.Text = ""
        TextBox_inter_calibre.Text = ""
        TextBox_depuis.Text = ""
        CheckBox_centrale_de_mesure.Checked = False
        CheckBox_Voyant.Checked = False
        CheckBox_AU.Checked = True
        CheckBox_Auxiliaire_1.Checked = True
        CheckBox_Aux_2.Checked = False

        ' Clearing FileName makes the next save dialog open with no file name filled in.
        SaveFileDialog_DRANERO.FileName = ""
        ' Runs last, after the grids hold their default rows; the Using block disposes the reader
        ' once its read into DataGridView_Départs and DataGridView_Protection returns.
        Using my_Class_Read_Save_Schema As New Class_Read_Save_Schema
            With my_Class_Read_Save_Schema
                .Read_BD_Schema_pour_remplir_les_combobox_AUTO(Form_Schema_Elec.db, DataGridView_Départs, DataGridView_Protection)
            End With
        End Using

    End Sub

    ''' <summary>
    ''' A VB string compared with Nothing treats Nothing as "", so both a null and an empty value
    ''' are skipped and no blank entry is added.
    ''' </summary>
    Private Sub Ajouter_JDB_dans_le_datagriview_des_departs(ByVal Str_Valeur As String)
        If Str_Valeur <> Nothing Then Column_JDB_du_depart.Items.Add(Str_Valeur)
    End Sub

    ''' <summary>
    ''' Rebuilds the fixed head of the protection grid: two grey read-only rows, AMONT GENERAL then
    ''' JDB GENERAL, followed by one green read-only header row per listed meter in list order. The
    ''' header rows use the same name and meter cell format as Button_Ajouter_Click. It adds no
    ''' protection rows, clears nothing first, and refreshes no dropdown, so the new names reach
    ''' Column_JDB_du_depart only once MAJ_ALL_JDB runs.
    ''' </summary>
    Private Sub Valeur_par_defaut_JDB_protection()
        Dim nouveau_JDB As Integer
        nouveau_JDB = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouveau_JDB).Value = "AMONT GENERAL"
        DataGridView_Protection("Column_Position", nouveau_JDB).Value = My.Resources.SCH_AMONT
        DataGridView_Protection.Rows(nouveau_JDB).DefaultCellStyle.BackColor = Color.LightGray
        DataGridView_Protection.Rows(nouveau_JDB).ReadOnly = True

        nouveau_JDB = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouveau_JDB).Value = "JDB GENERAL"
        DataGridView_Protection("Column_Position", nouveau_JDB).Value = My.Resources.SCH_JDB_GENERAL
        DataGridView_Protection.Rows(nouveau_JDB).DefaultCellStyle.BackColor = Color.LightGray
        DataGridView_Protection.Rows(nouveau_JDB).ReadOnly = True

        For i As Integer = 0 To ListBox_compteurs.Items.Count - 1
            Dim compteur As String = ListBox_compteurs.Items(i)
            nouveau_JDB = DataGridView_Protection.Rows.Add
            DataGridView_Protection("Column_Nom_JDB", nouveau_JDB).Value = "JDB SOUS COMPTEUR : " & compteur
            DataGridView_Protection("Column_compteurs", nouveau_JDB).Value = compteur
            DataGridView_Protection("Column_Position", nouveau_JDB).Value = My.Resources.SCH_COMPTEUR
            DataGridView_Protection.Rows(nouveau_JDB).DefaultCellStyle.BackColor = Color.LightGreen
            DataGridView_Protection.Rows(nouveau_JDB).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Seeds the default layout. It puts three meters in the list and writes AMONT GENERAL and JDB
    ''' GENERAL to the grid, then each meter's green header row directly followed by its protection
    ''' rows. Each protection row names its meter in Column_compteurs, and the grid order written
    ''' here is the order the user sees.
    ''' </summary>
    Private Sub preparer_form()
        'Ajouté par defaut les compteurs
        ListBox_compteurs.Items.Add("Eclairages")
        ListBox_compteurs.Items.Add("PC")
        ListBox_compteurs.Items.Add("CVC")
        Dim nouvelle_ligne As Integer
        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "AMONT GENERAL"
        DataGridView_Protection("Column_Position", nouvelle_ligne).Value = My.Resources.SCH_AMONT
        DataGridView_Protection.Rows(nouvelle_ligne).DefaultCellStyle.BackColor = Color.LightGray
        DataGridView_Protection.Rows(nouvelle_ligne).ReadOnly = True

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "JDB GENERAL"
        DataGridView_Protection("Column_Position", nouvelle_ligne).Value = My.Resources.SCH_JDB_GENERAL
        DataGridView_Protection.Rows(nouvelle_ligne).DefaultCellStyle.BackColor = Color.LightGray
        DataGridView_Protection.Rows(nouvelle_ligne).ReadOnly = True

        'AJOUT PROTECTION ECLAIRAGE
        'Personaliser le JDB d'éclairage
        nouvelle_ligne = DataGridView_Protection.Rows.Add
        ' Uses the same "JDB SOUS COMPTEUR : " prefix as Button_Ajouter_Click, so seeded meters
        ' can be removed exactly like added ones.
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "JDB SOUS COMPTEUR : Eclairages"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "Eclairages"
        DataGridView_Protection("Column_Position", nouvelle_ligne).Value = My.Resources.SCH_COMPTEUR
        DataGridView_Protection.Rows(nouvelle_ligne).DefaultCellStyle.BackColor = Color.LightGreen
        DataGridView_Protection.Rows(nouvelle_ligne).ReadOnly = True

        'Personaliser les protections parml'Eclairage
        nouvelle_ligne = DataGridView_Protection.Rows.Add
        ' Protection rows stay editable and uncoloured, unlike the header rows.
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Eclairages 1 Public"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "25A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "Eclairages"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Eclairages 2 Public"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "25A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "Eclairages"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Eclairages 1 Privée"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "25A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "Eclairages"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Eclairages 2 Privée"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "25A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "Eclairages"

        'AJOUT PROTECTION PRISE DE COURRANT

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "JDB SOUS COMPTEUR : PC"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "PC"
        DataGridView_Protection("Column_Position", nouvelle_ligne).Value = My.Resources.SCH_COMPTEUR
        DataGridView_Protection.Rows(nouvelle_ligne).DefaultCellStyle.BackColor = Color.LightGreen
        DataGridView_Protection.Rows(nouvelle_ligne).ReadOnly = True

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Prise de courant 1 Public"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "32A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "PC"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Prise de courant 2 Public"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "32A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "PC"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Prise de courant 1 Privée"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "32A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "PC"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Prise de courant 2 Privée"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "32A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "PC"

        ' "Divers" gets no meter, so its Column_compteurs cell stays empty and Maj_ALL_compteur
        ' later sets it to "".
        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "Divers"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "32A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"

        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "JDB SOUS COMPTEUR : CVC"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "CVC"
        DataGridView_Protection("Column_Position", nouvelle_ligne).Value = My.Resources.SCH_COMPTEUR
        DataGridView_Protection.Rows(nouvelle_ligne).DefaultCellStyle.BackColor = Color.LightGreen
        DataGridView_Protection.Rows(nouvelle_ligne).ReadOnly = True
        nouvelle_ligne = DataGridView_Protection.Rows.Add
        DataGridView_Protection("Column_Nom_JDB", nouvelle_ligne).Value = "CVC"
        DataGridView_Protection("Column_type_protection", nouvelle_ligne).Value = "Tétra"
        DataGridView_Protection("Column_JDB_protection", nouvelle_ligne).Value = "Disjoncteur"
        DataGridView_Protection("Column_calibre", nouvelle_ligne).Value = "32A"
        DataGridView_Protection("Column_Différentiel", nouvelle_ligne).Value = "30mA"
        ' Addresses the column by its index instead of by name, which reaches the same cell.
        DataGridView_Protection(Column_Accessoire.Index, nouvelle_ligne).Value = "Bobine MX"
        DataGridView_Protection("Column_compteurs", nouvelle_ligne).Value = "CVC"

        ' When reached from Initialiser, this text is replaced by "TETRA" right after this method
        ' returns.
        ComboBox_inter_type.Text = "Tétra"



        ' Company name, address, town and contact come from the SOCIETE section read through
        ' Class_Fichier_Ini, with one key per text box.
        Dim My_Class_Fichier_Ini As New Class_Fichier_Ini
        TextBox_nom_societe.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        TextBox_Adresse.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        TextBox_Code_postal_et_ville.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        TextBox_Contact.Text = My_Class_Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")
    End Sub

    ''' <summary>
    ''' Rebuilds the meter dropdown from ListBox_compteurs, clears meter cells that no longer match
    ''' a listed meter, then rebuilds the JDB dropdown. This file calls it after each change to the
    ''' meter list.
    ''' </summary>
    Private Sub Maj_ALL_compteur()
        ' Empties the item list by removing the last item as many times as the list held items at
        ' the start, since the For bound is evaluated once: with 4 items it removes indexes 3, 2,
        ' 1, then 0.
        For i As Integer = 0 To Column_compteurs.Items.Count - 1
            Column_compteurs.Items.RemoveAt(Column_compteurs.Items.Count - 1)
        Next
        ' The empty item goes first so a protection row can hold no meter and still show a value
        ' the dropdown offers.
        Column_compteurs.Items.Add("")
        For i As Integer = 0 To ListBox_compteurs.Items.Count - 1
            Dim str_compteurs As String = ListBox_compteurs.Items(i)
            Column_compteurs.Items.Add(str_compteurs)
        Next
        'Maj de la cellule du datagridview si le compteur n'est plus présent
        For i As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            ' An empty cell reads as Nothing, which matches no listed meter, so it is set to ""
            ' below. A cell holding "pc" is kept while "PC" is listed, because the comparison
            ' ignores case.
            Dim valeur_actuel As String = DataGridView_Protection(Column_compteurs.Index, i).Value
            Dim Test_compteur_encore_present As Boolean = False
            For Z As Integer = 0 To ListBox_compteurs.Items.Count - 1
                Dim str_compteur As String = ListBox_compteurs.Items(Z)
                If str_compteur = valeur_actuel Then
                    Test_compteur_encore_present = True
                End If
            Next
            If Not Test_compteur_encore_present Then
                DataGridView_Protection(Column_compteurs.Index, i).Value = ""
            End If
        Next
        ' Runs last, so the JDB dropdown is rebuilt only after the meter cells are settled.
        MAJ_ALL_JDB()
    End Sub


    ''' <summary>
    ''' Rebuilds Column_JDB_du_depart from the current protection rows, clears departure cells whose
    ''' JDB is gone, and then calls Nombre_depart_sur_JDB once the list and cells agree.
    ''' </summary>
    Private Sub MAJ_ALL_JDB()
        ' Uses the same remove-the-last-item pattern as Maj_ALL_compteur, with the loop bound
        ' fixed at the starting item count.
        For i As Integer = 0 To Column_JDB_du_depart.Items.Count - 1
            Column_JDB_du_depart.Items.RemoveAt(Column_JDB_du_depart.Items.Count - 1)
        Next

        For i As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            ' Every named protection row is offered, in grid order: header rows and also
            ' protection rows such as "Eclairages 1 Public". Rows with no name are skipped.
            If Not DataGridView_Protection(Column_Nom_JDB.Index, i).Value = Nothing Then Column_JDB_du_depart.Items.Add(DataGridView_Protection(Column_Nom_JDB.Index, i).Value)
        Next
        ' A fixed entry is added after the grid names, so it stays offered whatever rows exist.
        Column_JDB_du_depart.Items.Add("(FOLIOS RELAYAGE)")
        'Maj de la cellule du datagridview si le JDB n'est plus présent
        For i As Integer = 0 To DataGridView_Départs.Rows.Count - 1
            ' Example: after the meter "CVC" is removed, the row "JDB SOUS COMPTEUR : CVC" is
            ' gone, so no item matches a departure that named it and that departure's cell is set
            ' to "".
            Dim valeur_actuel As String = DataGridView_Départs(Column_JDB_du_depart.Index, i).Value
            Dim Test_JDB_encore_present As Boolean = False
            For Z As Integer = 0 To Column_JDB_du_depart.Items.Count - 1
                Dim str_JDB As String = Column_JDB_du_depart.Items(Z)
                If str_JDB = valeur_actuel Then
                    Test_JDB_encore_present = True
                End If
            Next
            If Not Test_JDB_encore_present Then
                DataGridView_Départs(Column_JDB_du_depart.Index, i).Value = ""
            End If
        Next
        Nombre_depart_sur_JDB()

    End Sub

    ''' <summary>
    ''' A move is refused while any departure row is hidden. The first hidden row found shows one
    ''' message, and Exit Sub returns before Datagridview_UP_Click runs.
    ''' </summary>
    Private Sub ToolStripButton_ATTRIBUTS_UP_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ATTRIBUTS_UP.Click
        For i = 0 To DataGridView_Départs.Rows.Count - 1
            If DataGridView_Départs.Rows(i).Visible = False Then
                MsgBox("Impossible de déplacer une cellule lorsque l'ensemble des départs ne sont pas affichées", MsgBoxStyle.Information, "DRANERO-BrasaNix")
                Exit Sub
            End If
        Next

        Dim My_Class_Outils As New Class_Outils
        My_Class_Outils.Datagridview_UP_Click(DataGridView_Départs)
    End Sub

    ''' <summary>
    ''' Applies the same hidden-row guard as the up button before Datagridview_DOWN_Click runs.
    ''' </summary>
    Private Sub ToolStripButton_ATTRIBUTS_DOWN_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ATTRIBUTS_DOWN.Click
        For i = 0 To DataGridView_Départs.Rows.Count - 1
            If DataGridView_Départs.Rows(i).Visible = False Then
                MsgBox("Impossible de déplacer une cellule lorsque l'ensemble des départs ne sont pas affichées", MsgBoxStyle.Information, "DRANERO-BrasaNix")
                Exit Sub
            End If
        Next

        Dim My_Class_Outils As New Class_Outils
        My_Class_Outils.Datagridview_DOWN_Click(DataGridView_Départs)
    End Sub

    Private Sub ToolStripButton_effacer_tableau_depart_Click(sender As Object, e As EventArgs) Handles ToolStripButton_effacer_tableau_depart.Click
        ' Nothing is cleared unless the user answers OK.
        If MsgBox("Souhaitez vous effacer le tableau", MsgBoxStyle.OkCancel, "DRANERO-EldeTia") = MsgBoxResult.Ok Then
            DataGridView_Départs.Rows.Clear()
            DataGridView_Départs.Refresh()
        End If
    End Sub

    Private Sub DataGridView_Départs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView_Départs.KeyPress
        ' On Error Resume Next skips any failing statement, so a failed copy or paste does not
        ' stop the remaining key tests.
        On Error Resume Next
        ' RefreshEdit reloads the cell being edited from its stored value, dropping any
        ' uncommitted typing before the copy or paste. Only for those keys: Mono also raises this
        ' event for each key typed into the cell, and its RefreshEdit resets the editing control.
        If e.KeyChar = Chr(3) OrElse e.KeyChar = Chr(22) OrElse e.KeyChar = ChrW(24) Then DataGridView_Départs.RefreshEdit()
        ' Ctrl+C hands nbre_de_copie_depart and liste_copier_depart to Copier_Datagridview, and
        ' Coller_Datagridview reads the same pair on Ctrl+V. The protection grid uses its own
        ' pair, so departures and protections keep separate copy buffers.
        If e.KeyChar = Chr(3) Then
            Dim My_Class_Outils As New Class_Outils
            My_Class_Outils.Copier_Datagridview(DataGridView_Départs, nbre_de_copie_depart, liste_copier_depart)
        End If
        If e.KeyChar = Chr(22) Then
            Dim My_Class_Outils As New Class_Outils
            My_Class_Outils.Coller_Datagridview(DataGridView_Départs, nbre_de_copie_depart, liste_copier_depart, True)

        End If
        'CTRL + X = couper
        If e.KeyChar = ChrW(24) Then
            ' Cut copies into the same departure buffers first, then clears the cells through
            ' Suppresion_valeur_cellule_Datagridview, so a later Ctrl+V can restore them.
            Dim my_Class_Outil As New Class_Outils
            my_Class_Outil.Copier_Datagridview(DataGridView_Départs, nbre_de_copie_depart, liste_copier_depart)
            my_Class_Outil.Suppresion_valeur_cellule_Datagridview(DataGridView_Départs)
        End If
        If e.KeyChar = ChrW(24) Then
            Dim my_Class_Outil As New Class_Outils
            my_Class_Outil.Suppresion_valeur_cellule_Datagridview(DataGridView_Départs)
        End If
    End Sub

    Private Sub DataGridView_Protection_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView_Protection.KeyPress
        On Error Resume Next
        ' Here RefreshEdit runs on every key press before any key is tested, unlike the departures
        ' handler, which runs it only for Ctrl+C, Ctrl+V and Ctrl+X.
        DataGridView_Protection.RefreshEdit()
        If e.KeyChar = Chr(3) Then
            Dim My_Class_Outils As New Class_Outils
            ' Copies into nbre_de_copie_JDB and liste_copier_JDB, the buffers used only by this
            ' grid.
            My_Class_Outils.Copier_Datagridview(DataGridView_Protection, nbre_de_copie_JDB, liste_copier_JDB)
        End If
        If e.KeyChar = Chr(22) Then
            ' Paste is not done when the first selected cell lies in Column_Nom_JDB. Those names
            ' are what MAJ_ALL_JDB offers to departures and what Button_supprimer_Click searches
            ' for.
            If Not Column_Nom_JDB.Index = DataGridView_Protection.SelectedCells.Item(0).ColumnIndex Then
                Dim My_Class_outil As New Class_Outils
                My_Class_outil.Coller_Datagridview(DataGridView_Protection, nbre_de_copie_JDB, liste_copier_JDB, True)
            End If
        End If
        'CTRL + X = couper
        If e.KeyChar = ChrW(24) Then
            ' Cut follows the same copy-then-clear order as in the departures grid, using the
            ' protection buffers.
            Dim my_Class_Outil As New Class_Outils
            my_Class_Outil.Copier_Datagridview(DataGridView_Protection, nbre_de_copie_JDB, liste_copier_JDB)
            my_Class_Outil.Suppresion_valeur_cellule_Datagridview(DataGridView_Protection)
        End If
        If e.KeyChar = ChrW(24) Then
            Dim my_Class_Outil As New Class_Outils
            my_Class_Outil.Suppresion_valeur_cellule_Datagridview(DataGridView_Protection)
        End If
    End Sub


    Private Sub ToolStrip3_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip_undo_datagridview.ItemClicked

    End Sub

    ''' <summary>
    ''' AutoResizeColumns sizes each departures column to fit its content.
    ''' </summary>
    Private Sub ToolStripButton_Tailes_colonne_depart_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Tailes_colonne_depart.Click
        DataGridView_Départs.AutoResizeColumns()
    End Sub


    ''' <summary>
    ''' Acts on DataGridView_Carnet_Cables of the My_form_cable instance, not on a grid of this
    ''' form.
    ''' </summary>
    Private Sub ToolStripButton_taille_colonne_carnet_Click(sender As Object, e As EventArgs)
        My_form_cable.DataGridView_Carnet_Cables.AutoResizeColumns()
    End Sub

    Private Sub ToolStripButton_importer_texte_Click(sender As Object, e As EventArgs)
    End Sub


    Private Sub Button_Générer_Click(sender As Object, e As EventArgs) Handles Button_Générer.Click
        ' The departures are sorted by NOM_DEPART before validation, so their order changes even
        ' when Controle_saisie fails or the user cancels.
        DataGridView_Départs.Sort(NOM_DEPART, System.ComponentModel.ListSortDirection.Ascending)
        If Controle_saisie() Then
            If MsgBox("Confirmer la géneration du schéma ?" & Chr(13) & Chr(10) & "ATTENTION LE SCHEMA EN COURS D'UTILIATION SERA ENTIERREMENT SUPPRIME.", MsgBoxStyle.OkCancel, "DRANERO-BrasaNix") = MsgBoxResult.Ok Then
                ' With DialogResult set to OK, the code that opened the form can tell a confirmed
                ' generation from a plain close.
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub


End Class
