' Imports a cable register from a layout drawing and lets the user pick cable rows to carry into
' the electrical diagram. Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec reads a
' chosen DWG through Teigha, fills DataGridView_Carnet_Cables and then runs
' Verification_départ_importe to flag rows already present in the diagram. The enclosure combo
' box, filled during import, drives the row filter. Pressing on a cell and leaving it starts a
' drag that carries seven column values to the drop target. Option Compare Text makes every string
' "=" and "<>" below case-insensitive.
Option Compare Text

Imports System.ComponentModel

Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem


Imports System.Windows
Public Class Form_Import_Depuis_Plan_Dimplantations

    ''' <summary>
    ''' Set on cell mouse down and cleared on mouse up or when a drag starts, so a cell leave only
    ''' starts a drag while the button is held.
    ''' </summary>
    Private bool_click_bouton_down As Boolean = False

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OK_Button_Click_1(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the target grid, then copies each cell's value and back colour by row and column
    ''' index, which keeps the duplicate highlighting. The target needs at least as many columns as
    ''' DataGridView_Carnet_Cables.
    ''' </summary>
    Public Sub Exporter_du_form_verif_datagridview(ByRef Datagridview_modele As DataGridView)

        Dim int_i As Integer
        Dim int_j As Integer
        Datagridview_modele.Rows.Clear()

        For int_i = 0 To DataGridView_Carnet_Cables.RowCount - 1
            Datagridview_modele.Rows.Add()

            For int_j = 0 To DataGridView_Carnet_Cables.ColumnCount - 1
                Datagridview_modele.Item(int_j, int_i).Value = DataGridView_Carnet_Cables.Item(int_j, int_i).Value
                Datagridview_modele.Item(int_j, int_i).Style.BackColor = DataGridView_Carnet_Cables.Item(int_j, int_i).Style.BackColor

            Next int_j
        Next int_i
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms the file dialog. A cancelled dialog leaves the grid
    ''' and combo box unchanged and returns False.
    ''' </summary>
    Public Function Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec(My_datagridview_Depart As DataGridView) As Boolean

        Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec = False



        If OpenFileDialog_DWG.ShowDialog() = Windows.Forms.DialogResult.OK Then


            ' Filled by Open_Lite_DWG_Database and read by Creation_Carnet_cable. It is passed to
            ' Arret_Teigha only after the grid has been built from it.
            Dim M_Teigha_Database As New Teigha.DatabaseServices.Database()

            Using My_class_Teigha As New Class_DRANERO_Teigha

                My_class_Teigha.Open_Lite_DWG_Database(M_Teigha_Database, OpenFileDialog_DWG.FileName)
            End Using

            Using My_class_outils_carnet_cables As New Class_Outils_Carnet_Cables
                My_class_outils_carnet_cables.Creation_Carnet_cable(M_Teigha_Database, DataGridView_Carnet_Cables, False, Nothing)
            End Using

            Using My_class_Teigha As New Class_DRANERO_Teigha
                My_class_Teigha.Arret_Teigha(Nothing, M_Teigha_Database, Nothing)
            End Using

            ' Runs after the grid is filled so that imported rows whose name is already a diagram
            ' departure are highlighted at once.
            Me.Verification_départ_importe(My_datagridview_Depart)

            'récupérer tous les tenants :
            For int_Compteur_ligne_Carnet_Cables = 0 To DataGridView_Carnet_Cables.RowCount - 1

                ' Adds each distinct Column_Armoire value once. The combo box is only emptied when
                ' the form closes, so values from earlier imports stay and are not added again.
                ' Comparison is case-insensitive, so "A1" and "a1" count as one entry.
                Dim tenant_actuel As String = DataGridView_Carnet_Cables.Item("Column_Armoire", int_Compteur_ligne_Carnet_Cables).Value

                Dim bool_tenant_existant As Boolean = False
                For int_Compteur_Combobox As Integer = 0 To ComboBox_Liste_tenant.Items.Count - 1
                    If ComboBox_Liste_tenant.Items(int_Compteur_Combobox) = tenant_actuel Then
                        bool_tenant_existant = True
                        Exit For
                    End If
                Next
                If bool_tenant_existant = False Then
                    ComboBox_Liste_tenant.Items.Add(tenant_actuel)
                End If

            Next

            ' Set only after the grid, the highlighting and the enclosure list are complete.
            Creation_Carnet_Cables_Plan_dimplantations_pour_schema_elec = True
            DataGridView_Carnet_Cables.AutoResizeColumns()
        End If

    End Function

    ''' <summary>
    ''' Starts by clearing every earlier LightCoral mark and its tooltip, so a row renamed or
    ''' removed from the diagram is no longer flagged. It then marks every row whose Column_Reperer
    ''' matches a non-empty NOM_DEPART. For example, departure "D12" in the diagram marks carnet
    ''' rows "D12" and "d12".
    ''' </summary>
    Public Sub Verification_départ_importe(My_datagridview_Depart As DataGridView)

        'pour tous les départs du plan d'implantation
        Dim int_Compteur_ligne As Integer
        For int_Compteur_ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1

            If DataGridView_Carnet_Cables.Item("Column_Reperer", int_Compteur_ligne).Style.BackColor = System.Drawing.Color.LightCoral Then

                DataGridView_Carnet_Cables.Item("Column_Reperer", int_Compteur_ligne).Style.BackColor = System.Drawing.Color.White
                DataGridView_Carnet_Cables.Item("Column_Reperer", int_Compteur_ligne).ToolTipText = ""


            End If

        Next
        For int_compteur_ligne_depart As Integer = 0 To My_datagridview_Depart.RowCount - 1

            'on recupère les departs du caneva de schema elec
            Dim name_actual As String = My_datagridview_Depart.Item("NOM_DEPART", int_compteur_ligne_depart).Value
            ' An empty departure cell reads as Nothing; it becomes "" so the test below skips it
            ' rather than matching rows with an empty reference.
            If name_actual = Nothing Then
                name_actual = ""
            End If


            'pour chaque départ du canva tant que le nom du depart existe déja dans le caneva, je rajoute des ++
            If (name_actual <> "") Then

                'on vérifie que le départ n'existe pas déja, si il existe déja dans le caneva, je l'ajoute pas et je le compte comme double
                For int_Compteur_ligne_Carnet_Cables = 0 To DataGridView_Carnet_Cables.RowCount - 1

                    ' All matching rows are marked, not only the first, because the inner loop
                    ' never exits early.
                    If DataGridView_Carnet_Cables.Item("Column_Reperer", int_Compteur_ligne_Carnet_Cables).Value = name_actual Then
                        DataGridView_Carnet_Cables.Item("Column_Reperer", int_Compteur_ligne_Carnet_Cables).Style.BackColor = System.Drawing.Color.LightCoral
                        DataGridView_Carnet_Cables.Item("Column_Reperer", int_Compteur_ligne_Carnet_Cables).ToolTipText = "Déja présent dans votre schéma"
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the Column_Checkbox values change; hidden rows are ticked too.
    ''' </summary>
    Private Sub Button_all_check_Click(sender As Object, e As EventArgs)

        Dim int_Compteur_ligne As Integer
        For int_Compteur_ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1

            DataGridView_Carnet_Cables.Item("Column_Checkbox", int_Compteur_ligne).Value = True

        Next

    End Sub

    ''' <summary>
    ''' Unticks every row, including rows hidden by the enclosure filter.
    ''' </summary>
    Private Sub Button_all_uncheck_Click(sender As Object, e As EventArgs)

        Dim int_Compteur_ligne As Integer
        For int_Compteur_ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1

            DataGridView_Carnet_Cables.Item("Column_Checkbox", int_Compteur_ligne).Value = False

        Next

    End Sub

    ''' <summary>
    ''' Shows all rows again, undoing the enclosure filter applied by Button_Masquer_texte_Click.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim int_compteur_ligne As Integer
        For int_compteur_ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1 'pour toutes les lignes à verifier

            DataGridView_Carnet_Cables.Rows(int_compteur_ligne).Visible = True
        Next
    End Sub


    Private Sub DataGridView_Carnet_Cables_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Carnet_Cables.CellMouseLeave
        ' If no cell is selected, the read of SelectedCells.Item(0) raises an error. That error
        ' and any later error in the handler are skipped without a message.
        On Error Resume Next
        If bool_click_bouton_down = True Then


            ' Fixed order for the drop target: reference, section, type, description, power,
            ' length, comment at indices 0 to 6.
            Dim newev() As Object = {}
            ReDim newev(6)
            Dim lig As Integer
            ' Reads the row of the first selected cell, not the row of the cell the pointer just
            ' left.
            lig = DataGridView_Carnet_Cables.SelectedCells.Item(0).RowIndex

            newev(0) = DataGridView_Carnet_Cables.Item("Column_Reperer", lig).Value
            newev(1) = DataGridView_Carnet_Cables.Item("Column_Section", lig).Value
            newev(2) = DataGridView_Carnet_Cables.Item("Column_Type", lig).Value
            newev(3) = DataGridView_Carnet_Cables.Item("Column_Description", lig).Value
            newev(4) = DataGridView_Carnet_Cables.Item("Column_Puissance", lig).Value
            newev(5) = DataGridView_Carnet_Cables.Item("Column_Longueur", lig).Value
            newev(6) = DataGridView_Carnet_Cables.Item("Column_Commentaire", lig).Value

            ' The array is stored under the FileDrop format, so a receiver must read that format
            ' and expect an Object array, not file paths.
            Dim orig As New DataObject()
            orig.SetData(DataFormats.FileDrop, newev)

            ' Cleared before the drag starts: under Mono the drag loop hands the next mouse moves back
            ' to this grid, and a cell leave still seeing the flag would start a second drag inside it.
            bool_click_bouton_down = False
            Me.DataGridView_Carnet_Cables.DoDragDrop(orig, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub DataGridView_Carnet_Cables_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_Carnet_Cables.CellMouseDown
        bool_click_bouton_down = True

    End Sub

    Private Sub DataGridView_Carnet_Cables_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_Carnet_Cables.CellMouseUp
        bool_click_bouton_down = False
    End Sub


    ''' <summary>
    ''' Accepts any drag entering the grid as a copy, including the grid's own drag.
    ''' </summary>
    Private Sub DataGridView_Carnet_Cables_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView_Carnet_Cables.DragEnter

        e.Effect = DragDropEffects.Copy


    End Sub

    ''' <summary>
    ''' A "No" answer keeps the form open. A "Yes" answer also cancels the close but hides the form
    ''' after emptying the grid and enclosure list, so the same instance can be shown again for
    ''' another import.
    ''' </summary>
    Private Sub Form_Import_Depuis_Plan_Dimplantations_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing


        If MsgBox("Etes vous sur de vouloir fermer ?", MsgBoxStyle.YesNo, "DRANERO-BrasaNix") = MsgBoxResult.No Then
            e.Cancel = True 'on empeche de quitter
            Exit Sub

        Else


            'on supprime tous les départs du form
            Me.DataGridView_Carnet_Cables.Rows.Clear()
            Me.DataGridView_Carnet_Cables.Update()

            Me.ComboBox_Liste_tenant.Items.Clear()
            ' The close is still cancelled here, so the form is hidden and not disposed.
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' Reruns the duplicate check against the departures currently in Form_Schema_Elec, for use
        ' after the diagram has been edited.
        Me.Verification_départ_importe(Form_Schema_Elec.DataGridView_Départs)

    End Sub

    Private Sub Form_Import_Depuis_Plan_Dimplantations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView_Carnet_Cables.AutoResizeColumns()
    End Sub


    Private Sub Button_actualiser_colonne_Click(sender As Object, e As EventArgs) Handles Button_actualiser_colonne.Click
        DataGridView_Carnet_Cables.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' First makes every row visible, so filters are not stacked. Then it hides each row whose
    ''' Column_Armoire differs, ignoring case, from the combo box text.
    ''' </summary>
    Private Sub Button_Masquer_texte_Click(sender As Object, e As EventArgs) Handles Button_Masquer_texte.Click

        Dim int_Compteur_ligne As Integer
        For int_Compteur_ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1 'pour toutes les lignes à verifier

            DataGridView_Carnet_Cables.Rows(int_Compteur_ligne).Visible = True
        Next

        ' Text is read as typed, so a value not in the list (or an empty box) hides every row
        ' whose enclosure does not match it.
        Dim textenant As String = ComboBox_Liste_tenant.Text
        For int_Compteur_ligne = 0 To DataGridView_Carnet_Cables.RowCount - 1 'pour toutes les lignes à verifier

            If Not ((DataGridView_Carnet_Cables.Item("Column_Armoire", int_Compteur_ligne).Value = textenant)) Then
                DataGridView_Carnet_Cables.Rows(int_Compteur_ligne).Visible = False


            End If
        Next

    End Sub

    Private Sub DataGridView_Carnet_Cables_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Carnet_Cables.CellContentClick

    End Sub
End Class
