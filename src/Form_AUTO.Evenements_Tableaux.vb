' Handles the menus, toolbar buttons and grid events of Form_AUTO for three grids: departures
' (DataGridView_Départs), protections/JDB (DataGridView_Protection) and BAES. Protection rows
' whose name contains one of four fixed labels are colored, made read-only and cannot be deleted
' by the user, and each row's Column_Position image is chosen from its name and its
' Column_compteurs value. The Column_Check_affichage ticks in the protection grid decide which
' departure rows are visible, matched through Column_JDB_du_depart. Shared form state ties the
' handlers together: bool_up_or_down mutes the protection CellValueChanged handler while rows
' move, the int_Tag_row_* counters give each new row a rising Tag, and the Undo_Datagridview_*
' objects store a cell's value when editing starts and restore it on undo. Option Compare Text
' makes every = string comparison here case-insensitive, while String.Contains and Replace stay
' case-sensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Autodesk.AutoCAD.Windows
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports System.Windows

Partial Public Class Form_AUTO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds to the TYPE_CABLE combo column's Items each cable type found in a departure row that is
    ''' not yet listed. A combo-box cell whose value is missing from Items raises DataError, so this
    ''' makes loaded values valid choices. Empty cells are skipped. Under Option Compare Text, "CU"
    ''' and "cu" count as the same entry, so only the first spelling is added.
    ''' </summary>
    Private Sub Ajouter_DEPART_Type_de_cable_decallage_quand_ouverture()
        For ligne = 0 To DataGridView_Départs.Rows.Count - 1
            Dim Type_de_cable_decallage As String = DataGridView_Départs.Item(TYPE_CABLE.Index, ligne).Value
            If Type_de_cable_decallage = Nothing Then Continue For
            If Type_de_cable_decallage = "" Then Continue For
            Dim Type_existe As Boolean = False
            For i = 0 To TYPE_CABLE.Items.Count - 1
                If TYPE_CABLE.Items(i) = Type_de_cable_decallage Then
                    Type_existe = True
                    Exit For
                End If
            Next
            If Not Type_existe Then TYPE_CABLE.Items.Add(Type_de_cable_decallage)
        Next
    End Sub

    ''' <summary>
    ''' Both this button and ToolStripMenuItem1 route to the same Open routine.
    ''' </summary>
    Private Sub OuvrirToolStripButton1_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripButton1.Click
        Open()
    End Sub

    Private Sub DataGridView_Départs_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Départs.CellContentClick

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Open()
    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so the grids keep their contents and the FormClosing
    ''' save prompt is not raised.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This item and ToolStripMenuItem4 both call Save and differ only in the Boolean they pass.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Save(False)
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Save(True)
    End Sub


    ''' <summary>
    ''' The flag is raised before the move so DataGridView_Protection_CellValueChanged returns at
    ''' once while the rows are rewritten. It is cleared only after the colors are recomputed for
    ''' the new row order.
    ''' </summary>
    Private Sub ToolStripButton_UP_JDB_Click(sender As Object, e As EventArgs) Handles ToolStripButton_UP_JDB.Click
        bool_up_or_down = True
        Dim Class_outils1 As New Class_Outils
        Class_outils1.Datagridview_UP_Click(DataGridView_Protection)
        Maj_couleur_protection()
        bool_up_or_down = False
    End Sub
    ''' <summary>
    ''' Styles each protection row from its name. A name containing "JDB GENERAL", "FOLIOS RELAYAGE"
    ''' or "AMONT GENERAL" gives a light gray, read-only row. A name containing "JDB SOUS COMPTEUR"
    ''' gives a light green, read-only row. Any other name resets the row to the default color and
    ''' makes it editable. Rows with an empty name keep their current style. The match is a
    ''' case-sensitive substring, so "SOUS JDB GENERAL 2" also counts as locked.
    ''' </summary>
    Private Sub Maj_couleur_protection()
        For x = 0 To DataGridView_Protection.Rows.Count - 1
            If Not DataGridView_Protection.Item("Column_Nom_JDB", x).Value = Nothing Then
                If DataGridView_Protection.Item("Column_Nom_JDB", x).Value.ToString.Contains("JDB GENERAL") Then
                    DataGridView_Protection.Rows(x).DefaultCellStyle.BackColor = Color.LightGray
                    DataGridView_Protection.Rows(x).ReadOnly = True
                ElseIf DataGridView_Protection.Item("Column_Nom_JDB", x).Value.ToString.Contains("FOLIOS RELAYAGE") Then
                    DataGridView_Protection.Rows(x).DefaultCellStyle.BackColor = Color.LightGray
                    DataGridView_Protection.Rows(x).ReadOnly = True
                ElseIf DataGridView_Protection.Item("Column_Nom_JDB", x).Value.ToString.Contains("AMONT GENERAL") Then
                    DataGridView_Protection.Rows(x).DefaultCellStyle.BackColor = Color.LightGray
                    DataGridView_Protection.Rows(x).ReadOnly = True
                ElseIf DataGridView_Protection.Item("Column_Nom_JDB", x).Value.ToString.Contains("JDB SOUS COMPTEUR") Then
                    DataGridView_Protection.Rows(x).DefaultCellStyle.BackColor = Color.LightGreen
                    DataGridView_Protection.Rows(x).ReadOnly = True
                Else
                    ' Color is a structure, so Nothing is Color.Empty and the row falls back to
                    ' the grid's inherited style.
                    DataGridView_Protection.Rows(x).DefaultCellStyle.BackColor = Nothing
                    DataGridView_Protection.Rows(x).ReadOnly = False
                End If

            End If
        Next

    End Sub
    Private Sub ToolStripButton_UP_BAES_Click(sender As Object, e As EventArgs) Handles ToolStripButton_UP_BAES.Click
        Dim Class_outils1 As New Class_Outils
        Class_outils1.Datagridview_UP_Click(DataGridView_BAES)
    End Sub

    Private Sub ToolStripButton_Down_JDB_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Down_JDB.Click
        bool_up_or_down = True
        Dim Class_outils1 As New Class_Outils
        Class_outils1.Datagridview_DOWN_Click(DataGridView_Protection)
        Maj_couleur_protection()
        bool_up_or_down = False

    End Sub

    Private Sub ToolStripButton_Down_BAES_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Down_BAES.Click
        Dim Class_outils1 As New Class_Outils
        Class_outils1.Datagridview_DOWN_Click(DataGridView_BAES)
    End Sub

    ''' <summary>
    ''' Afficher_all_depart runs while the protection grid is empty. Its tick loop therefore reaches
    ''' no row, and departures that name a JDB keep their current visibility.
    ''' Valeur_par_defaut_JDB_protection runs only after that.
    ''' </summary>
    Private Sub ToolStripButton_Clear_Tableau_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Clear_Tableau.Click
        If MsgBox("Souhaitez vous effacer le tableau", vbOKCancel, "DRANERO-AoppliCAD") = vbOK Then
            DataGridView_Protection.Rows.Clear()
            DataGridView_Protection.Refresh()
            Afficher_all_depart()
            Valeur_par_defaut_JDB_protection()
        End If
    End Sub
    Private Sub ToolStripButton_Clear_BAES_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Clear_BAES.Click
        If MsgBox("Souhaitez vous effacer le tableau", vbOKCancel, "DRANERO-AoppliCAD") = vbOK Then
            DataGridView_BAES.Rows.Clear()
            DataGridView_BAES.Refresh()
        End If
    End Sub


    Private Sub ToolStripButton_taille_colonne_BAES_Click(sender As Object, e As EventArgs) Handles ToolStripButton_taille_colonne_BAES.Click
        DataGridView_BAES.AutoResizeColumns()
    End Sub

    Private Sub ToolStripButton_taille_colonne_Click(sender As Object, e As EventArgs) Handles ToolStripButton_taille_colonne.Click
        DataGridView_Protection.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Because a handler exists, the grid's default error dialog is not shown. Setting Cancel
    ''' abandons the operation that failed, for example a value that is not in a combo list.
    ''' </summary>
    Private Sub DataGridView_Départs_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_Départs.DataError
        e.Cancel = True
    End Sub

    Private Sub DataGridView_BAES_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_BAES.DataError
        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Sets the schematic image of every protection row, testing the cases in order. The three
    ''' fixed names match the whole value exactly, without letter case, and the folios name includes
    ''' its parentheses. An empty Column_compteurs value gives SCH_SOUS_GENERAL. A name containing
    ''' "JDB SOUS COMPTEUR" reaches SCH_COMPTEUR only when its counter is filled in. Example: "JDB
    ''' SOUS COMPTEUR 1" with counter "C1" gets SCH_COMPTEUR, and with an empty counter it gets
    ''' SCH_SOUS_GENERAL.
    ''' </summary>
    Private Sub Maj_ALl_image()
        For j As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            If DataGridView_Protection.Item("Column_Nom_JDB", j).Value = "AMONT GENERAL" Then
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_AMONT
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", j).Value = "JDB GENERAL" Then
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_JDB_GENERAL
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", j).Value = "(FOLIOS RELAYAGE)" Then
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_FOLIOS
            ElseIf DataGridView_Protection.Item(Column_compteurs.Index, j).Value = Nothing Then
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_SOUS_GENERAL
            ElseIf DataGridView_Protection.Item(Column_compteurs.Index, j).Value = "" Then
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_SOUS_GENERAL
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", j).Value IsNot Nothing AndAlso DataGridView_Protection.Item("Column_Nom_JDB", j).Value.ToString.Contains("JDB SOUS COMPTEUR") Then
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_COMPTEUR
            Else
                DataGridView_Protection.Item("Column_Position", j).Value = My.Resources.SCH_SOUS_COMPTEUR
            End If
        Next

    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing line and continues with the next. MAJ_ALL_JDB runs
    ''' for every edited column before the image is updated. This branch has no "JDB SOUS COMPTEUR"
    ''' case, so such a row with a counter gets SCH_SOUS_COMPTEUR here, unlike in Maj_ALl_image.
    ''' Writing Column_Position raises this event again for that column, which repeats MAJ_ALL_JDB
    ''' but skips the image branch.
    ''' </summary>
    Private Sub DataGridView_Protection_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Protection.CellValueChanged
        On Error Resume Next
        If bool_up_or_down = True Then Exit Sub
        MAJ_ALL_JDB()
        If e.ColumnIndex = Column_compteurs.Index Then
            If DataGridView_Protection.Item("Column_Nom_JDB", e.RowIndex).Value = "AMONT GENERAL" Then
                DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_AMONT
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", e.RowIndex).Value = "JDB GENERAL" Then
                DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_JDB_GENERAL
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", e.RowIndex).Value = "(FOLIOS RELAYAGE)" Then
                DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_FOLIOS
            ElseIf DataGridView_Protection.Item(Column_compteurs.Index, e.RowIndex).Value = Nothing Then
                DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_SOUS_GENERAL
            ElseIf DataGridView_Protection.Item(Column_compteurs.Index, e.RowIndex).Value = "" Then
                DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_SOUS_GENERAL
            Else
                DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_SOUS_COMPTEUR
            End If
        End If

    End Sub

    Private Sub DataGridView_Protection_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView_Protection.RowsRemoved
        MAJ_ALL_JDB()
    End Sub

    ''' <summary>
    ''' Needs exactly one selected cell and refuses the uncommitted new row. Only the name, cable
    ''' and description are copied into a new BAES row; every other departure column is lost when
    ''' the source row is removed. The added row gets its Tag through DataGridView_BAES_RowsAdded.
    ''' </summary>
    Private Sub DéplacerVersTableauBAESToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DéplacerVersTableauBAESToolStripMenuItem.Click
        If DataGridView_Départs.SelectedCells.Count = 1 Then
            If MsgBox("Confirmer le déplacement de cette ligne vers le tableau BAES", vbOKCancel, "DRANERO-BrasaNix") = vbOK Then
                Dim Index_remove As Integer = DataGridView_Départs.SelectedCells(0).RowIndex
                If DataGridView_Départs.Rows(Index_remove).IsNewRow Then Exit Sub
                Dim nr As Integer = DataGridView_BAES.Rows.Add()
                DataGridView_BAES.Item(Column_BAES_Nom.Index, nr).Value = DataGridView_Départs.Item("NOM_DEPART", Index_remove).Value
                DataGridView_BAES.Item(Column_BAES_Cable.Index, nr).Value = DataGridView_Départs.Item("CABLE", Index_remove).Value
                DataGridView_BAES.Item(Column_BAES_Description.Index, nr).Value = DataGridView_Départs.Item("DESCRIPTION", Index_remove).Value
                DataGridView_Départs.Rows.RemoveAt(Index_remove)
            End If
        Else
            MsgBox("Merci de sélectionner une seul celleule")
        End If
    End Sub

    ''' <summary>
    ''' Works on either the selected cells or every cell of the departure grid, replacing all
    ''' occurrences inside a cell. Contains and Replace are case-sensitive, and an empty search text
    ''' changes nothing. Each changed cell is written back as a string. Example: searching "JDB" and
    ''' replacing with "TD" turns "JDB1" into "TD1".
    ''' </summary>
    Private Sub RechercherRemplacerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RechercherRemplacerToolStripMenuItem.Click
        Dim form As New Dialog_recherch_remplace
        Dim res = form.ShowDialog()
        If res = DialogResult.OK Then
            If form.RadioButton_cellule_select.Checked = True Then
                For n = 0 To DataGridView_Départs.SelectedCells.Count - 1
                    If Not DataGridView_Départs.SelectedCells(n).Value = Nothing Then
                        If form.TextBox_rechercher.Text.Length > 0 AndAlso DataGridView_Départs.SelectedCells(n).Value.ToString.Contains(form.TextBox_rechercher.Text) Then
                            DataGridView_Départs.SelectedCells(n).Value = DataGridView_Départs.SelectedCells(n).Value.ToString.Replace(form.TextBox_rechercher.Text, form.TextBox_remplacer.Text)
                        End If
                    End If
                Next
            Else
                For y = 0 To DataGridView_Départs.Rows.Count - 1
                    For x = 0 To DataGridView_Départs.Columns.Count - 1
                        ' The grid's default indexer takes the column first and the row second.
                        If Not DataGridView_Départs(x, y).Value = Nothing Then
                            If form.TextBox_rechercher.Text.Length > 0 AndAlso DataGridView_Départs(x, y).Value.ToString.Contains(form.TextBox_rechercher.Text) Then
                                DataGridView_Départs(x, y).Value = DataGridView_Départs(x, y).Value.ToString.Replace(form.TextBox_rechercher.Text, form.TextBox_remplacer.Text)
                            End If
                        End If
                    Next
                Next
            End If
            ' Resets every display tick so that row visibility is recomputed against the edited
            ' JDB names.
            Afficher_all_depart()
        End If
    End Sub
    ''' <summary>
    ''' Exports only when Class_Outils reports that the chosen file is not in use. After the Using
    ''' block has disposed the Excel helper, Process.Start opens the file with the application
    ''' associated with its extension.
    ''' </summary>
    Private Sub ToolStripButton_ATTRIBUTS_Exporter_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ATTRIBUTS_Exporter.Click
        If SaveFileDialog_Excel_XLSX.ShowDialog = DialogResult.OK Then
            Dim Class_outils2 As New Class_Outils
            If Class_outils2.FileInUse(SaveFileDialog_Excel_XLSX.FileName) = False Then
                Using excel As New Class_DRANERO_Excel
                    excel.export_tableau_dans_excel(DataGridView_Départs, SaveFileDialog_Excel_XLSX.FileName)
                End Using
                Process.Start(SaveFileDialog_Excel_XLSX.FileName)
            Else
                MsgBox("Fichier en cours d'utilisation", vbInformation, "DRANERO-BrasaNix")
            End If
        End If
    End Sub
    ''' <summary>
    ''' After the import, MAJ_ALL_JDB and Afficher_all_depart run in that order, so the rows are
    ''' refreshed before every departure is shown again.
    ''' </summary>
    Private Sub ToolStripButton_ATTRIBUTS_Importer_Excel_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ATTRIBUTS_Importer_Excel.Click
        If OpenFileDialog_Excel_XLSX.ShowDialog() = DialogResult.OK Then
            If MsgBox("Avant l'importation le tableau sera supprimé, souhaitez vous continuer ?", vbOKCancel, "DRANERO-BrasaNix") = vbOK Then
                Using excel As New Class_DRANERO_Excel
                    excel.Importer_tableau_depuis_excel_SCHEMA_ELEC(DataGridView_Départs, OpenFileDialog_Excel_XLSX.FileName, False)
                End Using
                MAJ_ALL_JDB()
                Afficher_all_depart()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A departure with no JDB name is always shown. Otherwise its visibility follows the display
    ''' tick of the protection row with the same name. If several rows match, the last one wins; if
    ''' none match, the visibility is left unchanged. A tick that is still Nothing compares unequal
    ''' to True, so the row is hidden. The loop stops one row early, skipping the new-row
    ''' placeholder, which the grid does not allow to be hidden.
    ''' </summary>
    Private Sub Afficher_les_departs_en_fonction_check()
        DataGridView_Protection.ClearSelection()
        For y = 0 To DataGridView_Départs.RowCount - 2
            Dim Nom_jdb As String = DataGridView_Départs.Item("Column_JDB_du_depart", y).Value
            If Nom_jdb = Nothing Then
                DataGridView_Départs.Rows(y).Visible = True
                Continue For
            End If
            If Nom_jdb = "" Then
                DataGridView_Départs.Rows(y).Visible = True
                Continue For
            End If
            For x = 0 To DataGridView_Protection.Rows.Count - 1
                If DataGridView_Protection.Item("Column_Nom_JDB", x).Value = Nom_jdb Then
                    If DataGridView_Protection.Item("Column_Check_affichage", x).Value = True Then
                        DataGridView_Départs.Rows(y).Visible = True
                    Else
                        DataGridView_Départs.Rows(y).Visible = False
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' The button's Checked state records whether every row is ticked. Each click flips all ticks
    ''' to the opposite state, updates the button image to match, and then recomputes which
    ''' departures are visible.
    ''' </summary>
    Private Sub ToolStripButton_cocher_lensemble_des_departs_Click(sender As Object, e As EventArgs) Handles ToolStripButton_cocher_lensemble_des_departs.Click
        If ToolStripButton_cocher_lensemble_des_departs.Checked = False Then
            For c = 0 To DataGridView_Protection.Rows.Count - 1
                DataGridView_Protection.Item("Column_Check_affichage", c).Value = True
            Next
            ToolStripButton_cocher_lensemble_des_departs.Checked = True
            ToolStripButton_cocher_lensemble_des_departs.Image = My.Resources.check1
        Else
            For c = 0 To DataGridView_Protection.Rows.Count - 1
                DataGridView_Protection.Item("Column_Check_affichage", c).Value = False
            Next
            ToolStripButton_cocher_lensemble_des_departs.Checked = False
            ToolStripButton_cocher_lensemble_des_departs.Image = Nothing
        End If
        Afficher_les_departs_en_fonction_check()
    End Sub
    ''' <summary>
    ''' Unlike the toggle above, this always ticks every protection row, so each departure linked to
    ''' an existing JDB becomes visible.
    ''' </summary>
    Sub Afficher_all_depart()
        For c = 0 To DataGridView_Protection.Rows.Count - 1
            DataGridView_Protection.Item("Column_Check_affichage", c).Value = True
        Next
        ToolStripButton_cocher_lensemble_des_departs.Checked = True
        ToolStripButton_cocher_lensemble_des_departs.Image = My.Resources.check1
        Afficher_les_departs_en_fonction_check()
    End Sub

    ''' <summary>
    ''' Each new protection row starts with the SCH_SOUS_GENERAL image and takes the next value of
    ''' int_Tag_row_PROTECTION as its Tag. On Error Resume Next ignores any failure on these lines.
    ''' </summary>
    Private Sub DataGridView_Protection_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView_Protection.RowsAdded
        On Error Resume Next
        DataGridView_Protection.Item("Column_Position", e.RowIndex).Value = My.Resources.SCH_SOUS_GENERAL
        DataGridView_Protection.Rows(e.RowIndex).Tag = int_Tag_row_PROTECTION
        int_Tag_row_PROTECTION = int_Tag_row_PROTECTION + 1
    End Sub

    ''' <summary>
    ''' Refuses deletion by the user of the same rows that Maj_couleur_protection locks, again by
    ''' substring. Rows.Clear and RemoveAt in code do not raise this event, so they still remove
    ''' such rows.
    ''' </summary>
    Private Sub DataGridView_Protection_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView_Protection.UserDeletingRow
        If Not DataGridView_Protection.Item("Column_Nom_JDB", e.Row.Index).Value = Nothing Then
            If DataGridView_Protection.Item("Column_Nom_JDB", e.Row.Index).Value.ToString.Contains("JDB GENERAL") Then
                e.Cancel = True
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", e.Row.Index).Value.ToString.Contains("FOLIOS RELAYAGE") Then
                e.Cancel = True
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", e.Row.Index).Value.ToString.Contains("AMONT GENERAL") Then
                e.Cancel = True
            ElseIf DataGridView_Protection.Item("Column_Nom_JDB", e.Row.Index).Value.ToString.Contains("JDB SOUS COMPTEUR") Then
                e.Cancel = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Flips the tick on a content click and reapplies the visibility at once. The tick is not left
    ''' to the grid's own commit. An unset cell converts to False, so its first click sets it to
    ''' True.
    ''' </summary>
    Private Sub DataGridView_Protection_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Protection.CellContentClick
        If e.ColumnIndex = Column_Check_affichage.Index Then
            If DataGridView_Protection.Item(e.ColumnIndex, e.RowIndex).Value = False Then
                DataGridView_Protection.Item(e.ColumnIndex, e.RowIndex).Value = True
            Else
                DataGridView_Protection.Item(e.ColumnIndex, e.RowIndex).Value = False
            End If
            Afficher_les_departs_en_fonction_check()
        End If
    End Sub

    Private Sub ToolStripButton_undo_datagridview_Click(sender As Object, e As EventArgs) Handles ToolStripButton_undo_datagridview.Click
        Undo_Datagridview_depart.Undo_Datagriview(DataGridView_Départs)
    End Sub

    ''' <summary>
    ''' Every departure row gets a unique, increasing Tag from a counter shared for the whole life
    ''' of the form. The counter is never reset when rows are cleared.
    ''' </summary>
    Private Sub DataGridView_Départs_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView_Départs.RowsAdded
        DataGridView_Départs.Rows(e.RowIndex).Tag = int_Tag_row_depart
        int_Tag_row_depart = int_Tag_row_depart + 1
    End Sub

    ''' <summary>
    ''' The header row (index -1) is ignored. For any other cell, the undo object records the value
    ''' before the edit starts, which is what Undo_Datagriview restores.
    ''' </summary>
    Private Sub DataGridView_Départs_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_Départs.CellBeginEdit
        If e.RowIndex = -1 Then Exit Sub
        Undo_Datagridview_depart.Sauvegarder_valeur_datagridview(DataGridView_Départs, e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub ToolStripButton_undo_protection_Click(sender As Object, e As EventArgs) Handles ToolStripButton_undo_protection.Click
        Undo_Datagridview_PROTECTION.Undo_Datagriview(DataGridView_Protection)
    End Sub

    Private Sub DataGridView_Protection_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_Protection.CellBeginEdit
        If e.RowIndex = -1 Then Exit Sub
        Undo_Datagridview_PROTECTION.Sauvegarder_valeur_datagridview(DataGridView_Protection, e.RowIndex, e.ColumnIndex)
    End Sub


    Private Sub ToolStripButton_undo_BAES_Click(sender As Object, e As EventArgs) Handles ToolStripButton_undo_BAES.Click
        Undo_Datagridview_BAES.Undo_Datagriview(DataGridView_BAES)
    End Sub

    Private Sub DataGridView_BAES_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView_BAES.RowsAdded
        DataGridView_BAES.Rows(e.RowIndex).Tag = int_Tag_row_BAES
        int_Tag_row_BAES = int_Tag_row_BAES + 1
    End Sub

    Private Sub DataGridView_BAES_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView_BAES.CellBeginEdit
        If e.RowIndex = -1 Then Exit Sub
        Undo_Datagridview_BAES.Sauvegarder_valeur_datagridview(DataGridView_BAES, e.RowIndex, e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' Only a change of a departure's JDB changes the per-JDB counts, so only that column triggers
    ''' a recount.
    ''' </summary>
    Private Sub DataGridView_Départs_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Départs.CellValueChanged
        If e.ColumnIndex = Column_JDB_du_depart.Index Then
            Nombre_depart_sur_JDB()
        End If
    End Sub
    ''' <summary>
    ''' For each protection row except the last, counts the departures, also skipping the last row,
    ''' whose JDB name equals the row's name without letter case. Example: three departures set to
    ''' "td1" give a count of 3 on the "TD1" row.
    ''' </summary>
    Private Sub Nombre_depart_sur_JDB()
        For y = 0 To DataGridView_Protection.Rows.Count - 2
            Dim int_compteur_depart As Integer = 0
            For D = 0 To DataGridView_Départs.Rows.Count - 2
                If DataGridView_Protection.Item("Column_Nom_JDB", y).Value = DataGridView_Départs.Item("Column_JDB_du_depart", D).Value Then
                    int_compteur_depart = int_compteur_depart + 1
                End If
            Next
            ' Written only when it changes: Mono raises CellValueChanged even for an equal value, which
            ' would call MAJ_ALL_JDB again without end.
            If Not Equals(DataGridView_Protection.Item("Column_Nbr_depart", y).Value, int_compteur_depart) Then DataGridView_Protection.Item("Column_Nbr_depart", y).Value = int_compteur_depart
        Next
    End Sub
    ''' <summary>
    ''' The reset prompt is shown whatever the answer to the save prompt was, so answering No to
    ''' saving still allows Initialiser to discard the current schema.
    ''' </summary>
    Private Sub ToolStripButton_close_dwg_Click(sender As Object, e As EventArgs) Handles ToolStripButton_close_dwg.Click
        If MsgBox("Souhaitez vous sauvegarder votre fichier ?", vbYesNo, "DRANERO-BrasaNix") = vbYes Then Save(False)

        If MsgBox("Confirmer la création d'un nouveau schéma électrique automatiquement.", vbOKCancel, "DRANERO-BrasaNix") = vbOK Then
            Initialiser()
        End If
    End Sub

    ''' <summary>
    ''' Answering No only skips saving. The handler never sets e.Cancel, so the form closes in both
    ''' cases.
    ''' </summary>
    Private Sub Form_AUTO_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("Souhaitez vous sauvegarder votre fichier .DRANERO ?", vbYesNo, "DRANERO-BrasaNix") = vbYes Then Save(False)

    End Sub

    ''' <summary>
    ''' Fills the combo boxes of both grids from Form_Schema_Elec.db. The reader is disposed as soon
    ''' as it has finished.
    ''' </summary>
    Private Sub Form_AUTO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using read_db As New Class_Read_Save_Schema
            read_db.Read_BD_Schema_pour_remplir_les_combobox_AUTO(Form_Schema_Elec.db, DataGridView_Départs, DataGridView_Protection)
        End Using
    End Sub

    Private Sub SupprimerLesDoublonsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesDoublonsToolStripMenuItem.Click
        If MsgBox("Confirmer la suppresion des doublons ?", vbOKCancel, "DRANERO-BrasaNix") = vbOK Then
            ' VB evaluates the For upper bound only once. After a removal, indexes past the new
            ' end raise errors that the empty Catch swallows. Setting y to 0 makes Next continue
            ' at 1. The row removed is the other match x, whether it comes before or after y.
            ' Example: with rows A, B, A, the pass for row 0 removes row 2.
            For y = 0 To DataGridView_Départs.Rows.Count - 1
                Try
                    Dim nom As String = DataGridView_Départs.Item("NOM_DEPART", y).Value
                    If nom = Nothing Then Continue For
                    If nom = "" Then Continue For
                    For x = 0 To DataGridView_Départs.Rows.Count - 1
                        If x = y Then Continue For
                        If nom = DataGridView_Départs.Item("NOM_DEPART", x).Value Then
                            DataGridView_Départs.Rows.RemoveAt(x)
                            y = 0 'Ligne importante sinon il risque d'avoir une erreur hors tableau car j'imagine qu'il garde en mémoire le nombre de ligne et qui essaye de faire les lignes de plus s'il a des doublons à la suite
                            Exit For
                        End If

                    Next
                Catch
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes the order code of each departure fed by Str_Nom_JDB, in grid order. The code is the
    ''' two-digit JDB number followed by the departure index padded to three digits, starting at
    ''' 000. Example: Int_tenant 3 and the twelfth matching departure (Int_depart 11) give "03"
    ''' &amp; "0" &amp; 11, which is "03011". Values of 100 or more for the JDB number, or 1000 or
    ''' more for the index, make the code longer.
    ''' </summary>
    Private Sub Reperer_ORDRE_DATAGRIDVIEW_DEPART(Int_tenant As Integer, Str_Nom_JDB As String)
        Dim S As String = ""
        If Int_tenant < 10 Then
            S = "0" & Int_tenant
        Else
            S = CStr(Int_tenant)
        End If
        Dim Int_depart As Integer = 0
        For x = 0 To DataGridView_Départs.Rows.Count - 2
            If Str_Nom_JDB = DataGridView_Départs.Item("Column_JDB_du_depart", x).Value Then
                If Int_depart < 10 Then
                    DataGridView_Départs.Item(Column_Ordre.Index, x).Value = S & "00" & Int_depart
                    Int_depart = Int_depart + 1
                ElseIf Int_depart < 100 Then
                    DataGridView_Départs.Item(Column_Ordre.Index, x).Value = S & "0" & Int_depart
                    Int_depart = Int_depart + 1
                Else
                    DataGridView_Départs.Item(Column_Ordre.Index, x).Value = S & Int_depart
                    Int_depart = Int_depart + 1
                End If
            End If
        Next

    End Sub

End Class
