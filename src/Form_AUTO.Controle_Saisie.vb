' Option Compare Text makes every = comparison of text in this file ignore case, so "mono", "Mono"
' and "MONO" all match in the checks below. Controle_saisie checks the departure, protection and
' BAES grids before generation, colouring each faulty cell LightCoral and showing all messages in
' one box. Cable-type combo columns accept typed values by adding them to the column list during
' validation. Opening the BAES tab keeps the circuit list in step with the departure names. Save
' and Open keep the current project path in SaveFileDialog_DRANERO.FileName, and Open reloads the
' controls and grids in a fixed order.
Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Resources
Imports System.Security.Cryptography.X509Certificates
Imports Unikey

Partial Public Class Form_AUTO
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds all error messages into one string. Each kind of error adds its message at most once,
    ''' through its own flag, while every offending cell is still coloured. Returns True only when
    ''' no message was built; otherwise it shows the messages and returns False.
    ''' </summary>
    Private Function Controle_saisie() As Boolean
        ' Assigning the function name sets the result for every path that ends without Return, so
        ' any run that builds a message returns False.
        Controle_saisie = False
        Dim string_message_erreur As String = ""
        '_________ Partie pour controle onglets 1
        If ComboBox_inter_type.Text = "" Then
            ' Each message is wrapped in line breaks so that several messages appended in one run
            ' show as separate paragraphs.
            string_message_erreur = string_message_erreur & vbCrLf & "Merci de renseigner le type d'interrupteur" & vbCrLf
        End If


        ' Called before any cell is read, so every check below sees the grid as this call leaves
        ' it.
        trie_avant_conception()
        ' First removes the red marks left by an earlier run. Each cell gets the colour of the
        ' DESCRIPTION cell in the same row, which keeps the row shading. This pass covers every
        ' row, including the last.
        For i = 0 To Me.DataGridView_Départs.RowCount - 1
            If Me.DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = Color.LightCoral Then
                Me.DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = Me.DataGridView_Départs.Item("DESCRIPTION", i).Style.BackColor
            End If
            If Me.DataGridView_Départs.Item("Column_JDB_du_depart", i).Style.BackColor = Color.LightCoral Then
                Me.DataGridView_Départs.Item("Column_JDB_du_depart", i).Style.BackColor = Me.DataGridView_Départs.Item("DESCRIPTION", i).Style.BackColor
            End If
        Next i

        ' Same reset for the Protection grid, but back to an empty colour (Nothing), so these
        ' cells fall back to the row or grid style.
        For i = 0 To Me.DataGridView_Protection.Rows.Count - 2 'conrole sur les JDB
            If Me.DataGridView_Protection.Item("Column_JDB_protection", i).Style.BackColor = Color.LightCoral Then
                Me.DataGridView_Protection.Item("Column_JDB_protection", i).Style.BackColor = Nothing
            End If
            If Me.DataGridView_Protection.Item("Column_type_protection", i).Style.BackColor = Color.LightCoral Then
                Me.DataGridView_Protection.Item("Column_type_protection", i).Style.BackColor = Nothing
            End If
        Next i

        Dim erreur_contole_JDB_départ As Boolean = False
        Dim erreur_contole_nom_JDB As Boolean = False
        ' The checks stop before the last row (Count - 2), so that row is never flagged. For
        ' example, with 5 rows only indices 0 to 3 are checked.
        For i = 0 To Me.DataGridView_Départs.Rows.Count - 2
            ' Value is an Object and the comparison is late-bound, so a cell holding Nothing
            ' counts as empty, the same as "".
            If DataGridView_Départs.Item("TYPE_PROTECTION", i).Value = "" Then
                ' A departure whose JDB is "(FOLIOS RELAYAGE)" (in any case) may have no
                ' protection type.
                If Not (DataGridView_Départs.Item("Column_JDB_du_depart", i).Value = "(FOLIOS RELAYAGE)") Then
                    DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = Color.LightCoral
                    ' The flag adds the message once however many rows fail, while every failing
                    ' cell still turns red.
                    If erreur_contole_JDB_départ = False Then
                        string_message_erreur = string_message_erreur & vbCrLf & "Départs : Merci de renseigner l'ensemble des types de protection, voir les céllules rouges de l'étape 2" & vbCrLf
                        erreur_contole_JDB_départ = True
                    End If
                End If
            End If
            If DataGridView_Départs.Item("Column_JDB_du_depart", i).Value = "" Then
                DataGridView_Départs.Item("Column_JDB_du_depart", i).Style.BackColor = Color.LightCoral
                If erreur_contole_nom_JDB = False Then
                    string_message_erreur = string_message_erreur & vbCrLf & " Départs Merci de définir un JDB à l'ensemble des départs, voir les céllules rouges de l'étape 2" & vbCrLf
                    erreur_contole_nom_JDB = True
                End If
            End If
        Next i

        For i = 0 To Me.DataGridView_Protection.Rows.Count - 2 'conrole sur les JDB
            ' Only rows without a row-level background colour are checked. A row given a
            ' DefaultCellStyle colour is skipped entirely.
            If Me.DataGridView_Protection.Rows(i).DefaultCellStyle.BackColor = Nothing Then
                If Me.DataGridView_Protection.Item("Column_JDB_protection", i).Value = "" Then
                    Me.DataGridView_Protection.Item("Column_JDB_protection", i).Style.BackColor = Color.LightCoral
                    ' This reuses the flag set by the Départs protection check. Across that check
                    ' and both checks in this loop, at most one of the three messages is added,
                    ' though every empty cell is still coloured.
                    If erreur_contole_JDB_départ = False Then
                        string_message_erreur = string_message_erreur & vbCrLf & "JDB : Merci de renseigner l'ensemble des types de protections, voir les céllules rouges de l'étape 2" & vbCrLf
                        erreur_contole_JDB_départ = True
                    End If
                End If
                If Me.DataGridView_Protection.Item("Column_type_protection", i).Value = "" Then
                    Me.DataGridView_Protection.Item("Column_type_protection", i).Style.BackColor = Color.LightCoral
                    If erreur_contole_JDB_départ = False Then
                        string_message_erreur = string_message_erreur & vbCrLf & "JDB : Merci de renseigner les protection, voir les céllules rouges de l'étape 2" & vbCrLf
                        erreur_contole_JDB_départ = True
                    End If
                End If
            End If
        Next i

        ' Reset for BAES: a red ECL cell takes the colour of the Column_BAES_Cable cell in the
        ' same row, on every row.
        For i2 = 0 To Me.DataGridView_BAES.RowCount - 1
            If Me.DataGridView_BAES.Item("Column_BAES_ECL", i2).Style.BackColor = Color.LightCoral Then
                Me.DataGridView_BAES.Item("Column_BAES_ECL", i2).Style.BackColor = Me.DataGridView_BAES.Item("Column_BAES_Cable", i2).Style.BackColor
            End If
        Next i2
        Dim erreur_controle_BAES As Boolean = False
        For i2 = 0 To Me.DataGridView_BAES.RowCount - 2
            ' Every BAES row except the last must name a lighting circuit.
            If DataGridView_BAES.Item("Column_BAES_ECL", i2).Value = "" Then
                DataGridView_BAES.Item("Column_BAES_ECL", i2).Style.BackColor = Color.LightCoral
                If erreur_controle_BAES = False Then
                    string_message_erreur = string_message_erreur & vbCrLf & "Merci d'associer un circuit éclairage à chaque câble BAeS - voir les céllules rouge de étape 3" & vbCrLf
                    erreur_controle_BAES = True
                End If
            End If
        Next i2

        For i2 = 0 To Me.DataGridView_BAES.RowCount - 1
            If Me.DataGridView_BAES.Item("Column_BAES_ECL", i2).Style.BackColor = Color.LightCoral AndAlso Not Me.DataGridView_BAES.Item("Column_BAES_ECL", i2).Value = "" Then
                Me.DataGridView_BAES.Item("Column_BAES_ECL", i2).Style.BackColor = Me.DataGridView_BAES.Item("Column_BAES_Cable", i2).Style.BackColor
            End If
        Next i2
        Dim erreur_nom_BAES As Boolean = False
        Dim string_nom_BAES As String
        ' Compares each row's circuit with every other row, skipping the row itself. Both rows of
        ' a pair get flagged, because each is visited as i3 for the other. Rows "ECL1", "ECL2",
        ' "ecl1" turn rows 0 and 2 red with one message. Two rows both left empty also match each
        ' other.
        For i2 = 0 To Me.DataGridView_BAES.RowCount - 2

            string_nom_BAES = DataGridView_BAES.Item("Column_BAES_ECL", i2).Value
            For i3 = 0 To Me.DataGridView_BAES.RowCount - 2
                If Not (i2 = i3) Then
                    If DataGridView_BAES.Item("Column_BAES_ECL", i3).Value = string_nom_BAES Then
                        DataGridView_BAES.Item("Column_BAES_ECL", i3).Style.BackColor = Color.LightCoral
                        If erreur_nom_BAES = False Then
                            string_message_erreur = string_message_erreur & vbCrLf & "Interdiction d'avoir deux BAES sur le meme circuit voir les céllules rouge de étape 3" & vbCrLf
                            erreur_nom_BAES = True
                        End If
                    End If
                End If
            Next i3
        Next i2


        ' This block runs only when the interrupter type reads "Mono". Every non-empty protection
        ' type other than "Mono", in both grids, is then flagged.
        If ComboBox_inter_type.Text = "Mono" Then
            Dim erreur_MONO_Départ As Boolean = False
            For i = 0 To Me.DataGridView_Départs.Rows.Count - 2 'conrole départ
                ' Cells without a value are skipped here; empty cells are reported by the earlier
                ' checks.
                If Not DataGridView_Départs.Item("TYPE_PROTECTION", i).Value = Nothing Then
                    If Not DataGridView_Départs.Item("TYPE_PROTECTION", i).Value = "Mono" Then
                        If Not DataGridView_Départs.Item("TYPE_PROTECTION", i).Value = "" Then
                            DataGridView_Départs.Item("TYPE_PROTECTION", i).Style.BackColor = Color.LightCoral
                            If erreur_MONO_Départ = False Then
                                string_message_erreur = string_message_erreur & vbCrLf & "DEPARTS : Votre armoire est un coffret MONO, vous ne pouvez pas insérer des disjoncteurs tétra. Voir les cellules rouge de l'étape 2" & vbCrLf
                                erreur_MONO_Départ = True
                            End If
                        End If
                    End If
                End If
            Next i
            Dim erreur_MONO_JDB As Boolean = False
            For i = 0 To Me.DataGridView_Protection.Rows.Count - 2 'conrole départ
                If Not DataGridView_Protection.Item("Column_type_protection", i).Value = Nothing Then
                    If Not DataGridView_Protection.Item("Column_type_protection", i).Value = "Mono" Then
                        If Not DataGridView_Protection.Item("Column_type_protection", i).Value = "" Then
                            DataGridView_Protection.Item("Column_type_protection", i).Style.BackColor = Color.LightCoral
                            If erreur_MONO_JDB = False Then
                                string_message_erreur = string_message_erreur & vbCrLf & "PROTECTIONS : Votre armoire est un coffret MONO, vous ne pouvez pas insérer des disjoncteurs tétra. Voir les cellules rouge de l'étape 2" & vbCrLf
                                erreur_MONO_JDB = True
                            End If
                        End If
                    End If
                End If
            Next i
        End If

        ' Runs whatever the interrupter type. Each Protection row typed "Mono" requires every
        ' departure whose JDB equals its Column_Nom_JDB to be Mono as well. With JDB "TD1" set to
        ' Mono and departures on TD1 typed "Mono" and "Tetra", only the "Tetra" cell turns red.
        Dim erreur_controle_MONO_TETRA As Boolean = False
        For i = 0 To Me.DataGridView_Protection.Rows.Count - 2 'conrole départ
            If DataGridView_Protection.Item("Column_type_protection", i).Value = "Mono" Then
                For j = 0 To Me.DataGridView_Départs.Rows.Count - 2 'conrole départ
                    If DataGridView_Protection.Item("Column_Nom_JDB", i).Value = DataGridView_Départs.Item("Column_JDB_du_depart", j).Value Then
                        'Rendre rouge
                        If Not DataGridView_Départs.Item("TYPE_PROTECTION", j).Value = "Mono" Then
                            If Not DataGridView_Départs.Item("TYPE_PROTECTION", j).Value = "" Then
                                DataGridView_Départs.Item("TYPE_PROTECTION", j).Style.BackColor = Color.LightCoral
                                If erreur_controle_MONO_TETRA = False Then
                                    string_message_erreur = string_message_erreur & vbCrLf & "Des départs TETRA sont raccordées sur des JDB MONO, voir les céllules rouges de l'étape 2" & vbCrLf
                                    erreur_controle_MONO_TETRA = True
                                End If
                            End If
                        End If
                    End If
                Next j
            End If
        Next i
        ' Called after all cells are coloured and before the message is shown, whether the checks
        ' passed or failed.
        Afficher_all_depart()

        ' A non-empty message means at least one check failed. The box lists them all, and the
        ' function returns the False set at the start.
        If Not string_message_erreur = "" Then
            MsgBox(string_message_erreur, MsgBoxStyle.Information, "DRANERO-BrasaNix")
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Switching the editing combo to DropDown lets the user type a cable type that is not in the
    ''' list. Only the TYPE_CABLE column is affected; CellValidating then adds the typed text.
    ''' </summary>
    Private Sub DataGridView_Départs_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_Départs.EditingControlShowing
        ' Test si la cellule éditée correspond à la colonne TYPE_CABLE
        If DataGridView_Départs.CurrentCellAddress.X = TYPE_CABLE.Index Then

            ' Met la cbo en "DropDown" dès que l'utilisateur est dans cette colonne
            Dim cbo As ComboBox = TryCast(e.Control, ComboBox)
            If cbo IsNot Nothing Then
                cbo.DropDownStyle = ComboBoxStyle.DropDown
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text not yet in the column list is added to Items and written as the cell value, so the
    ''' combo cell's value stays among its column's items. Items.Contains uses exact matching, so
    ''' "cu" is added even when "CU" is listed.
    ''' </summary>
    Private Sub DataGridView_Départs_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView_Départs.CellValidating
        ' Test si la cellule éditée correspond à la colonne TYPE_CABLE
        If e.ColumnIndex = TYPE_CABLE.Index Then

            ' Si le texte entré n'existe pas dans la liste de la cbo =>
            ' Ajoute le texte entré à la liste de la cbo
            If Not TYPE_CABLE.Items.Contains(e.FormattedValue) Then
                ' Mono remet la liste de la colonne dans la cbo en cours d'édition et échoue quand aucun de
                ' ses éléments n'est choisi : le texte entré y est donc ajouté et choisi d'abord.
                Dim cbo As ComboBox = TryCast(DataGridView_Départs.EditingControl, ComboBox)
                If cbo IsNot Nothing Then cbo.SelectedIndex = cbo.Items.Add(e.FormattedValue)
                TYPE_CABLE.Items.Add(e.FormattedValue)

                ' Affiche dans la cellule, la sélection du texte qui vient d'être rentré
                Me.DataGridView_Départs.Item(e.ColumnIndex, e.RowIndex).Value = e.FormattedValue
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_BAES.CellContentClick

    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing call and runs the next statement. RefreshEdit first
    ''' drops the value being typed in the current cell and restores the stored one.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView_BAES.KeyPress
        On Error Resume Next
        DataGridView_BAES.RefreshEdit()
        ' Key code 3 runs the copy of Class_Outils. The copy and paste calls receive the same
        ' nbre_de_copie_BAES and liste_copier_BAES.
        If Asc(e.KeyChar) = 3 Then
            Dim My_Copy_Cell_mono As New Class_Outils
            My_Copy_Cell_mono.Copier_Datagridview(Me.DataGridView_BAES, nbre_de_copie_BAES, liste_copier_BAES)
        End If
        If Asc(e.KeyChar) = 22 Then
            Dim My_Paste_Cell_uni As New Class_Outils
            My_Paste_Cell_uni.Coller_Datagridview(Me.DataGridView_BAES, nbre_de_copie_BAES, liste_copier_BAES, True)
        End If
        ' Key code 24 copies the selected cells and then clears their values, acting as a cut.
        If Asc(e.KeyChar) = 24 Then
            Dim My_Copy_Cell_uni As New Class_Outils
            My_Copy_Cell_uni.Copier_Datagridview(Me.DataGridView_BAES, nbre_de_copie_BAES, liste_copier_BAES)
            My_Copy_Cell_uni.Suppresion_valeur_cellule_Datagridview(Me.DataGridView_BAES)
        End If
        If Asc(e.KeyChar) = 24 Then
            Dim My_suppression_cell As New Class_Outils
            My_suppression_cell.Suppresion_valeur_cellule_Datagridview(Me.DataGridView_BAES)
        End If
    End Sub

    ''' <summary>
    ''' Same as the departure column, but only the column list and the cell value are updated; the
    ''' open editing combo is left as is.
    ''' </summary>
    Private Sub DataGridView_BAES_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView_BAES.CellValidating
        ' Test si la cellule éditée correspond à la colonne Column_BAES_Type_cable
        If e.ColumnIndex = Column_BAES_Type_cable.Index Then

            ' Si le texte entré n'existe pas dans la liste de la cbo =>
            ' Ajoute le texte entré à la liste de la cbo
            If Not Column_BAES_Type_cable.Items.Contains(e.FormattedValue) Then
                Column_BAES_Type_cable.Items.Add(e.FormattedValue)

                ' Affiche dans la cellule, la sélection du texte qui vient d'être rentré
                Me.DataGridView_BAES.Item(e.ColumnIndex, e.RowIndex).Value = e.FormattedValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the Column_BAES_Type_cable combo editable, in the same way as TYPE_CABLE on the
    ''' departure grid.
    ''' </summary>
    Private Sub DataGridView_BAES_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView_BAES.EditingControlShowing
        ' Test si la cellule éditée correspond à la colonne Column_BAES_Type_cable
        If DataGridView_BAES.CurrentCellAddress.X = Column_BAES_Type_cable.Index Then

            ' Met la cbo en "DropDown" dès que l'utilisateur est dans cette colonne
            Dim cbo As ComboBox = TryCast(e.Control, ComboBox)
            If cbo IsNot Nothing Then
                cbo.DropDownStyle = ComboBoxStyle.DropDown
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the BAES tab opens, three passes sync the circuit list with the departure names. They
    ''' clear cells whose circuit is gone, add new names, then drop obsolete list items. Clearing
    ''' comes first so that no cell keeps a value the column list no longer holds.
    ''' </summary>
    Private Sub TabControl_Etape_gen_Selected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabControl_Etape_gen.Selected
        If e.TabPage Is TabPage_BAES Then
            For i = 0 To Me.DataGridView_BAES.Rows.Count - 1
                Dim NOM_CIRCUIT_BAES As String = Me.DataGridView_BAES(Column_BAES_ECL.Index, i).Value
                Dim boole_trouve_dans_liste_depart As Boolean = False
                For j = 0 To Me.DataGridView_Départs.Rows.Count - 1
                    If DataGridView_Départs(NOM_DEPART.Index, j).Value = NOM_CIRCUIT_BAES Then
                        boole_trouve_dans_liste_depart = True
                    End If
                Next j
                ' A BAES circuit with no departure of the same name (ignoring case) is emptied,
                ' and Controle_saisie will then report it.
                If Not boole_trouve_dans_liste_depart Then
                    Me.DataGridView_BAES(Column_BAES_ECL.Index, i).Value = ""
                End If
            Next i

            ' Each non-empty departure name becomes a choice in the circuit column;
            ' Ajoute_cable_BAES skips names already listed.
            For i = 0 To Me.DataGridView_Départs.Rows.Count - 1

                If Not Me.DataGridView_Départs(NOM_DEPART.Index, i).Value = Nothing Then
                    Dim str_nom_depart As String = Me.DataGridView_Départs(NOM_DEPART.Index, i).Value.ToString
                    If Not str_nom_depart = "" Then
                        Ajoute_cable_BAES(Me.DataGridView_Départs(NOM_DEPART.Index, i).Value)
                    End If
                End If


            Next i

            ' The array has one slot per list item, holding the item to remove or Nothing. Removal
            ' waits until the scan ends so that item indices do not shift mid-loop. With no items
            ' the bound is -1, and both loops run zero times.
            Dim liste_ajouter_a_supprimer(Column_BAES_ECL.Items.Count - 1) As String
            Dim string_ajout_ECL_a_supprimer As String
            For i = 0 To Column_BAES_ECL.Items.Count - 1
                string_ajout_ECL_a_supprimer = Column_BAES_ECL.Items(i)
                Dim boole_trouve_dans_liste_depart As Boolean = False
                For j = 0 To Me.DataGridView_Départs.Rows.Count - 1
                    If Not Me.DataGridView_Départs(NOM_DEPART.Index, j).Value = Nothing Then
                        Dim str_nom_depart As String = Me.DataGridView_Départs(NOM_DEPART.Index, j).Value.ToString
                        If str_nom_depart = string_ajout_ECL_a_supprimer Then
                            boole_trouve_dans_liste_depart = True
                        End If
                    End If
                Next j
                ' For example, with items "ECL1" and "ECL2" and only departure "ECL1", the array
                ' becomes {Nothing, "ECL2"} and "ECL2" is removed.
                If Not boole_trouve_dans_liste_depart Then
                    liste_ajouter_a_supprimer(i) = string_ajout_ECL_a_supprimer

                End If
            Next i
            Dim int_ubound_liste_ajouter_a_supprimer As Integer = UBound(liste_ajouter_a_supprimer)
            For i = 0 To int_ubound_liste_ajouter_a_supprimer
                If Not liste_ajouter_a_supprimer(i) = Nothing Then
                    If Not liste_ajouter_a_supprimer(i) = "" Then
                        Column_BAES_ECL.Items.Remove(liste_ajouter_a_supprimer(i))
                    End If
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Linear search that adds the name only when no item matches. Under Option Compare Text,
    ''' "ecl1" is not added when "ECL1" is present.
    ''' </summary>
    Private Sub Ajoute_cable_BAES(Str_nom_ecl As String)
        For i = 0 To Column_BAES_ECL.Items.Count - 1 'ajout des circuits depart pour le BAES
            If Column_BAES_ECL.Items(i) = Str_nom_ecl Then
                Exit Sub
            End If
        Next i
        Column_BAES_ECL.Items.Add(Str_nom_ecl)
    End Sub

    ''' <summary>
    ''' Aux_2 is enabled only while Aux_1 is checked; Aux_2's own Checked value is not changed here.
    ''' </summary>
    Private Sub CheckBox_Auxiliaire_1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox_Auxiliaire_1.CheckedChanged
        If CheckBox_Auxiliaire_1.Checked = True Then
            CheckBox_Aux_2.Enabled = True
        Else
            CheckBox_Aux_2.Enabled = False
        End If

    End Sub

    Private Sub ToolStripButton_afficher_carnet_cables_Click(sender As Object, e As System.EventArgs) Handles ToolStripButton_afficher_carnet_cables.Click
        Form_Schema_Elec.My_Form_Carnet_cable.Show()
    End Sub

    ''' <summary>
    ''' With no argument (or False), the dialog appears only when no path is set yet, so repeated
    ''' saves overwrite the same file. True always shows the dialog. Cancelling leaves the title and
    ''' the file untouched.
    ''' </summary>
    Private Sub Save(Optional Bool_save As Boolean = False)
        If Bool_save = False Then
            If SaveFileDialog_DRANERO.FileName = "" Then
                If Not SaveFileDialog_DRANERO.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            End If

        Else
            If Not SaveFileDialog_DRANERO.ShowDialog = Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If

        ' The chosen path stays in SaveFileDialog_DRANERO.FileName, which Save and Open use as the
        ' current project file.
        Me.Text = "DRANERO-BrasaNix - Conception Automatique - " & SaveFileDialog_DRANERO.FileName
        Creer_fichier_sauvegarder(SaveFileDialog_DRANERO.FileName)
    End Sub

    ''' <summary>
    ''' Writes through Class_Fichier_Ini the form held in Form_Schema_Elec.My_Form_Conception_AUTO,
    ''' then shows a confirmation box.
    ''' </summary>
    Private Sub Creer_fichier_sauvegarder(Str_FilePath As String)
        Dim My_Fichier_ini As New Class_Fichier_Ini
        My_Fichier_ini.Creer_fichier_DRANERO_FORM_AUTO(Str_FilePath, Form_Schema_Elec.My_Form_Conception_AUTO)
        MsgBox("Fichier sauvegardé", MsgBoxStyle.Information, "DRANERO-BrasaNix")
    End Sub

    Private Sub EnregistrerToolStripButton_Click(sender As Object, e As System.EventArgs) Handles EnregistrerToolStripButton.Click
        Save()
    End Sub

    Private Sub Open()
        ' Offered only when a current path is set. Answering Yes runs Save, which writes to that
        ' path without a dialog.
        If Not SaveFileDialog_DRANERO.FileName = Nothing Then
            If Not SaveFileDialog_DRANERO.FileName = "" Then
                If MsgBox("Souhaitez vous sauvegarder votre fichier ?", vbYesNo, "DRANERO-BrasaNix") = vbYes Then
                    Save()
                End If
            End If
        End If

        If Not OpenFileDialog_DRANERO.ShowDialog = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The XML document is loaded only to test that the file parses. On failure, the message is
        ' shown and nothing in the form changes; the values below are read again from the path.
        Try
            Dim Fichier_projet As New System.Xml.XmlDocument
            Fichier_projet.Load(OpenFileDialog_DRANERO.FileName)
        Catch exc As Exception
            MsgBox(exc.Message)
            Exit Sub
        End Try

        ' From here on the opened file is the current file, so the next Save overwrites it.
        SaveFileDialog_DRANERO.FileName = OpenFileDialog_DRANERO.FileName

        Me.Text = "DRANERO-BrasaNix - Conception Automatique - " & OpenFileDialog_DRANERO.FileName
        ' The undo histories are cleared so undo cannot bring back rows from the previous project.
        Undo_Datagridview_PROTECTION.Reset()
        Undo_Datagridview_depart.Reset()
        Undo_Datagridview_BAES.Reset()
        Dim My_Class_Function_Fichier_Ini_Rescue_Txt As New Class_Fichier_Ini
        ' Each control is read with its own name as the key; the Checked properties below receive
        ' the returned value through implicit conversion.
        TextBox_numero_affaire.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_numero_affaire")
        TextBox_nom_client.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_nom_client")
        TextBox_titre_affaire.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_titre_affaire")
        TextBox_titre_plan.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_titre_plan")
        TextBox_Dessine_par.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_Dessine_par")
        TextBox_verifier_par.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_verifier_par")
        TextBox_approuvé_par.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_approuvé_par")
        TextBox_IK1.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_IK1")
        TextBox_IK2.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_IK2")
        TextBox_numero_plan.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_numero_plan")
        TextBox_inter_calibre.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_inter_calibre")
        ComboBox_inter_type.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "ComboBox_inter_type")
        ComboBox_regime_neutre.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "ComboBox_regime_neutre")
        TextBox_depuis.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_depuis")
        CheckBox_centrale_de_mesure.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_centrale_de_mesure")
        CheckBox_Voyant.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_Voyant")
        CheckBox_AU.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_AU")
        CheckBox_Auxiliaire_1.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_Auxiliaire_1")
        CheckBox_Aux_2.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_Aux_2")
        ListBox_compteurs.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "ListBox_compteurs")
        CheckBox_schema_elec.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_schema_elec")
        CheckBox_imprimer_elec.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_imprimer_elec")
        CheckBox_creer_carnet_cable.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_creer_carnet_cable")
        CheckBox_creer_fichier_caneco.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_creer_fichier_caneco")
        TextBox_nom_societe.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_nom_societe")
        TextBox_Adresse.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_Adresse")
        TextBox_Code_postal_et_ville.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_Code_postal_et_ville")
        TextBox_Contact.Text = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TextBox_Contact")
        CheckBox_Parafoudre.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_Parafoudre")
        Try
            ' Only this read is wrapped in Try, so any exception from it is ignored and the
            ' checkbox keeps its previous state.
            CheckBox_telecommande_BAES.Checked = My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Valeur_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "CheckBox_telecommande_BAES")
        Catch
        End Try
        'Lecture des compteurs
        Dim My_Class_Function_Fichier_Ini_Rescue As New Class_Fichier_Ini
        ' The counter list is filled before Maj_ALL_compteur runs.
        My_Class_Function_Fichier_Ini_Rescue_Txt.Function_Read_Listbox_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "LISTE-COMPTEUR", Me.ListBox_compteurs)
        Maj_ALL_compteur()


        ' The Protection grid is loaded and refreshed before the Départs and BAES grids are read.
        My_Class_Function_Fichier_Ini_Rescue.Function_Open_DATAGRDIVEIW_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TABLEAU-PROTECTION", Me.DataGridView_Protection)
        MAJ_ALL_JDB()
        Maj_couleur_protection()


        Afficher_all_depart()


        My_Class_Function_Fichier_Ini_Rescue.Function_Open_DATAGRDIVEIW_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TABLEAU-DEPARTS", Me.DataGridView_Départs)
        My_Class_Function_Fichier_Ini_Rescue.Function_Open_DATAGRDIVEIW_Fichier_DRANERO(OpenFileDialog_DRANERO.FileName, "TABLEAU-BAES", Me.DataGridView_BAES)
        ' Once the grids are loaded, cable types found in their cells are added to the combo
        ' lists, so every loaded value is among its column's items.
        Ajouter_BAES_Type_de_cable_decallage_quand_ouverture()
        Ajouter_DEPART_Type_de_cable_decallage_quand_ouverture()


        Maj_ALl_image()
    End Sub

    ''' <summary>
    ''' For each BAES row, a non-empty cable type missing from the column list is appended. Ignoring
    ''' case, "cu" is not added when "CU" is listed, and new items appear in the order they are
    ''' first found.
    ''' </summary>
    Private Sub Ajouter_BAES_Type_de_cable_decallage_quand_ouverture()
        For i = 0 To DataGridView_BAES.Rows.Count - 1
            Dim str_type_cable As String = Me.DataGridView_BAES(Column_BAES_Type_cable.Index, i).Value
            If str_type_cable = Nothing Then Continue For
            If str_type_cable = "" Then Continue For

            Dim bool_type_existe As Boolean = False
            For ii = 0 To Column_BAES_Type_cable.Items.Count - 1
                If Me.Column_BAES_Type_cable.Items(ii) = str_type_cable Then
                    bool_type_existe = True
                    Exit For
                End If
            Next ii
            If Not bool_type_existe Then
                Column_BAES_Type_cable.Items.Add(str_type_cable)
            End If
        Next i
    End Sub


End Class
