' Edits the electrical distribution-board rows of one folio in a five-row grid and writes each
' change into the shared drawing database, with a panel that previews the folio. The constructor
' fills the combo lists from block attributes, chosen by the single-line or multi-line mode of the
' parameter form, and Load then creates the graphics device and shows the folio block.
' CellValueChanged on the main grid checks the row level, deletes the blocks whose handles the row
' holds, asks the schema class to rebuild them and redraws the panel. The flag bool_read_en_cours
' stops handlers from reacting while code itself writes cells. Mouse and wheel events go to a
' navigation helper that works on the same device and drag state.
Option Compare Text
Imports Teigha.DatabaseServices

Imports System.Resources
Imports Microsoft.Office.Interop.Excel
Imports Teigha.GraphicsSystem
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports _3DIntegration
Imports System.Security.Cryptography
Imports Teigha.Runtime

Public Class Form_JDB_Schema_Elec
    ''' <summary>
    ''' Set True after the first panel paint, so that handler resizes and draws the device only
    ''' once.
    ''' </summary>
    Dim bool_init_graphe As Boolean = False

    ''' <summary>
    ''' Graphics device created in Load by initializeGraphics; the paint, grid, menu and mouse
    ''' handlers all resize it to panel1 and redraw through it.
    ''' </summary>
    Dim hDevice As LayoutHelperDevice
    ''' <summary>
    ''' Kept across mouse events and passed to the navigation helper on down, move and up.
    ''' </summary>
    Dim startSelPoint As Teigha.Geometry.Point2d
    Dim bDolly As Boolean = False
    ''' <summary>
    ''' The Y coordinate comes from the folio height text box of the parameter form and is converted
    ''' from its text when the form object is created.
    ''' </summary>
    Dim Position_Bloc As New Teigha.Geometry.Point3d(0, Form_Schema_Elec.My_Form_Parametre.TextBox_Y_hauteur_folio.Text, 0)

    Dim Position_Folio As New Teigha.Geometry.Point3d(0, 0, 0)

    Dim str_Handle_JDB As String

    Dim Str_hanle_folio As String
    ''' <summary>
    ''' Starts True so that events raised by InitializeComponent and the combo filling in the
    ''' constructor are ignored; the handlers also set it while they write cells themselves.
    ''' </summary>
    Public bool_read_en_cours As Boolean = True

    ''' <summary>
    ''' Clipboard state shared by the keyboard and context-menu copy, cut and paste handlers and
    ''' passed as-is to the Class_Outils helpers.
    ''' </summary>
    Dim liste_copier
    Dim colonne_copier
    Dim nbre_de_copie As Integer


    ''' <summary>
    ''' Four handles reached only through the Lecture/Ecriture accessors below; each stays an empty
    ''' string until a setter is called.
    ''' </summary>
    Dim Str_HANDlE_JDB_AMONT As String = ""
    Dim Str_HANDlE_JDB_AVAL As String = ""
    Dim Str_HANDlE_ELEMENT_SUR_JDB_AMONT As String = ""
    Dim Str_HANDlE_ELEMENT_SUR_JDB_AVAL As String = ""

    Dim bool_form_open As Boolean = False
    ''' <summary>
    ''' Each flag is raised by its matching change handler, and nothing in this class sets one back
    ''' to False.
    ''' </summary>
    Public Bool_modification_ComboBox_JDB_Amont_Type As Boolean = False
    Public Bool_modification_ComboBox_JDB_Amont_Symbole As Boolean = False
    Public Bool_modification_ComboBox_JDB_Amont_Element_Apres_prot As Boolean = False
    Public Bool_modification_JDB_Amont_Element_Apres_Prot As Boolean = False
    Public Bool_modification_JDB_AMONT_Reperer_Arrivée_Folio As Boolean = False
    Public Bool_modification_Amont_Reperer_JDB As Boolean = False
    Public Bool_modification_Amont_Repere_Depart_Folio As Boolean = False
    Public Bool_modification_JDB_AVAL_Type As Boolean = False
    Public Bool_modification_JDB_Aval_Symbole_JDB As Boolean = False
    Public Bool_modification_JDB_Aval_Element_Apres_Prot As Boolean = False
    Public Bool_modification_JDB_Aval_Repere_Apres_Prot As Boolean = False
    Public Bool_modification_JDB_Aval_Repere_Arrivée_Folio As Boolean = False
    Public Bool_modification_JDB_Aval_Nom_JDB As Boolean = False
    Public Bool_modification_JDB_Aval_Repere_Depart_Folio As Boolean = False
    Public Bool_modification_DataGridView_Protection As Boolean = False

    Public Function Lecture_STR_Handle_jdb_AMONT() As String

        Return Str_HANDlE_JDB_AMONT
    End Function
    Public Sub Ecriture_STR_Handle_JDB_AMONT(Str_Handle As String)

        Str_HANDlE_JDB_AMONT = Str_Handle
    End Sub
    Public Function Lecture_STR_Handle_jdb_AVAL() As String

        Return Str_HANDlE_JDB_AVAL
    End Function
    Public Sub Ecriture_STR_Handle_JDB_AVAL(Str_Handle As String)

        Str_HANDlE_JDB_AVAL = Str_Handle
    End Sub
    Public Function Lecture_STR_Handle_ELEMENT_SUR_jdb_AMONT() As String

        Return Str_HANDlE_ELEMENT_SUR_JDB_AMONT
    End Function
    ''' <summary>
    ''' This setter writes the downstream-element handle; the one for the upstream element is the
    ''' later Ecriture at 84.
    ''' </summary>
    Public Sub Ecriture_STR_Handle_ELEMENT_SUR_JDB_AVAL(Str_Handle As String)

        Str_HANDlE_ELEMENT_SUR_JDB_AVAL = Str_Handle
    End Sub
    Public Function Lecture_STR_Handle_ELEMENT_SUR_jdb_AVAL() As String

        Return Str_HANDlE_ELEMENT_SUR_JDB_AVAL
    End Function
    Public Sub Ecriture_STR_Handle_ELEMENT_SUR_JDB_AMONT(Str_Handle As String)

        Str_HANDlE_ELEMENT_SUR_JDB_AMONT = Str_Handle
    End Sub
    ''' <summary>
    ''' Takes the folio handle that every row starts from and that Load later displays.
    ''' </summary>
    Public Sub New(Str_handle_folio As String)
        ' Raised before InitializeComponent so that cell events fired while the designer and this
        ' constructor fill the grid skip their database work.
        bool_read_en_cours = True
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Rows 0 to 4 are then addressed by index below; each one starts from the same folio
        ' handle.
        DataGridView_JDB.Rows.Add(5)
        DataGridView_JDB.Item("HANDLE_DEPART", 0).Value = Str_handle_folio

        DataGridView_JDB.Item("HANDLE_DEPART", 1).Value = Str_handle_folio
        DataGridView_JDB.Item("HANDLE_DEPART", 2).Value = Str_handle_folio
        DataGridView_JDB.Item("HANDLE_DEPART", 3).Value = Str_handle_folio
        DataGridView_JDB.Item("HANDLE_DEPART", 4).Value = Str_handle_folio
        Using classe As New Class_Read_Save_Schema

            ' Each row fills its own combo cell, so row 0 can list the top-level board blocks while
            ' rows 1 to 4 list the downstream ones.
            ' The grid's own cells are filled: under Mono a cell assigned into a row is inserted, not replaced.
            Dim combo_jdb_haut As DataGridViewComboBoxCell = DataGridView_JDB.Item(Column_Type_JDB.Index, 0)
            ' Row 0 is fixed as the only top level and made read-only; the single-top-level check
            ' in CellValueChanged counts this row, so no other row can take that level.
            DataGridView_JDB.Item("Column_Niveau", 0).Value = "Niveau Haut"
            DataGridView_JDB.Item("Column_Niveau", 0).ReadOnly = True
            ' Single-line mode loads only the variant-0 block attributes, while multi-line mode
            ' appends variants 1 to 4 into the same combo cell.
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_HAUT_0", combo_jdb_haut, False)

            Else
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_HAUT_1", combo_jdb_haut, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_HAUT_2", combo_jdb_haut, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_HAUT_3", combo_jdb_haut, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_HAUT_4", combo_jdb_haut, False)
            End If

            ' Row 1 gets the downstream list, like rows 2 to 4, even though its variable is named
            ' differently.
            Dim Change As DataGridViewComboBoxCell = DataGridView_JDB.Item(Column_Type_JDB.Index, 1)
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_0", Change, False)
            Else
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_1", Change, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_2", Change, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_3", Change, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_4", Change, False)
            End If

            Dim combo_jdb_aval As DataGridViewComboBoxCell = DataGridView_JDB.Item(Column_Type_JDB.Index, 2)
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_0", combo_jdb_aval, False)
            Else
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_1", combo_jdb_aval, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_2", combo_jdb_aval, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_3", combo_jdb_aval, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_4", combo_jdb_aval, False)
            End If

            Dim combo_jdb_aval_arriver_folio As DataGridViewComboBoxCell = DataGridView_JDB.Item(Column_Type_JDB.Index, 3)
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_0", combo_jdb_aval_arriver_folio, False)
            Else
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_1", combo_jdb_aval_arriver_folio, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_2", combo_jdb_aval_arriver_folio, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_3", combo_jdb_aval_arriver_folio, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_4", combo_jdb_aval_arriver_folio, False)
            End If

            Dim combo_jdb_nom_jdb As DataGridViewComboBoxCell = DataGridView_JDB.Item(Column_Type_JDB.Index, 4)
            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_0", combo_jdb_nom_jdb, False)
            Else
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_1", combo_jdb_nom_jdb, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_2", combo_jdb_nom_jdb, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_3", combo_jdb_nom_jdb, False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_AVAL_4", combo_jdb_nom_jdb, False)
            End If

            If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                ' Protection, protection accessory and board accessory lists are filled on whole
                ' columns, so every row shares them, unlike the per-row type cells above.
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_ACCESSOIRE_0", DataGridView_JDB.Columns("ACCESSOIRE_PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_PROTECTION_0", DataGridView_JDB.Columns("PROTECTION"), False)

                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_ACCESSOIRE_0", DataGridView_JDB.Columns("Column_Acc_JDB"), False)

            Else
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_ACCESSOIRE_1", DataGridView_JDB.Columns("ACCESSOIRE_PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_ACCESSOIRE_2", DataGridView_JDB.Columns("ACCESSOIRE_PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_ACCESSOIRE_3", DataGridView_JDB.Columns("ACCESSOIRE_PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_ACCESSOIRE_4", DataGridView_JDB.Columns("ACCESSOIRE_PROTECTION"), False)

                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_PROTECTION_1", DataGridView_JDB.Columns("PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_PROTECTION_2", DataGridView_JDB.Columns("PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_PROTECTION_3", DataGridView_JDB.Columns("PROTECTION"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_PROTECTION_4", DataGridView_JDB.Columns("PROTECTION"), False)

                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_ACCESSOIRE_1", DataGridView_JDB.Columns("Column_Acc_JDB"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_ACCESSOIRE_2", DataGridView_JDB.Columns("Column_Acc_JDB"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_ACCESSOIRE_3", DataGridView_JDB.Columns("Column_Acc_JDB"), False)
                classe.Insertion_attributs_dans_combobox(Form_Schema_Elec.db, "DRANERO_JDB_ACCESSOIRE_4", DataGridView_JDB.Columns("Column_Acc_JDB"), False)
            End If
        End Using
        ' Stored for Load, which displays the block with this handle in the preview panel.
        Str_hanle_folio = Str_handle_folio
        bool_read_en_cours = False

    End Sub

    ''' <summary>
    ''' A type change also raises the element-after-protection flag, so both count as modified
    ''' together.
    ''' </summary>
    Private Sub ComboBox_JDB_Amont_Type_SelectedIndexChanged(sender As Object, e As EventArgs)
        Bool_modification_ComboBox_JDB_Amont_Type = True
        Bool_modification_ComboBox_JDB_Amont_Element_Apres_prot = True
    End Sub

    'affecte lorsque la modification est faite par l'utilisateur



    Private Sub ComboBox_JDB_Amont_Element_Apres_prot_SelectedIndexChanged(sender As Object, e As EventArgs)

        Bool_modification_ComboBox_JDB_Amont_Element_Apres_prot = True
    End Sub

    Private Sub TextBox_JDB_Amont_Element_Apres_Prot_TextChanged(sender As Object, e As EventArgs)

        Bool_modification_JDB_Amont_Element_Apres_Prot = True

    End Sub

    Private Sub TextBox_JDB_AMONT_Reperer_Arrivée_Folio_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_AMONT_Reperer_Arrivée_Folio = True
    End Sub


    Private Sub TextBox_Amont_Reperer_JDB_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_Amont_Reperer_JDB = True
    End Sub

    Private Sub TextBox_JDB_Amont_Repere_Depart_Folio_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_Amont_Repere_Depart_Folio = True
    End Sub

    Private Sub ComboBox_JDB_AVAL_Type_SelectedIndexChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_AVAL_Type = True
        Bool_modification_JDB_Aval_Element_Apres_Prot = True
    End Sub


    Private Sub ComboBox_JDB_Aval_Element_Apres_Prot_SelectedIndexChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_Aval_Element_Apres_Prot = True
    End Sub

    Private Sub TextBox_JDB_Aval_Repere_Apres_Prot_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_Aval_Repere_Apres_Prot = True
    End Sub

    Private Sub TextBox_JDB_Aval_Repere_Arrivée_Folio_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_Aval_Repere_Arrivée_Folio = True
    End Sub
    Private Sub TextBox_JDB_Aval_Nom_JDB_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_Aval_Nom_JDB = True
    End Sub

    Private Sub TextBox_JDB_Aval_Repere_Depart_Folio_TextChanged(sender As Object, e As EventArgs)
        Bool_modification_JDB_Aval_Repere_Depart_Folio = True
    End Sub

    ''' <summary>
    ''' EndEdit commits the cell being edited, which raises CellValueChanged and writes it to the
    ''' database before the dialog closes.
    ''' </summary>
    Private Sub Button_OK_Click(sender As Object, e As EventArgs)
        DataGridView_JDB.EndEdit()
        DataGridView_JDB.Refresh()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel still commits the pending edit, and changes the cell handlers already wrote to the
    ''' database are not undone here.
    ''' </summary>
    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs)
        DataGridView_JDB.EndEdit()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView_Protection_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

        Bool_modification_DataGridView_Protection = True
    End Sub


    ''' <summary>
    ''' Each mouse event builds a new navigation helper; the state that lasts between events lives
    ''' on the form and is passed in.
    ''' </summary>
    Private Sub panel1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles panel1.MouseUp
        Using plan As New Class_DRANERO_Navigation_Plan
            plan.panel1_MouseUp(hDevice, bDolly, e, Nothing)
        End Using
    End Sub

    Private Sub panel1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles panel1.MouseMove
        Using plan As New Class_DRANERO_Navigation_Plan
            plan.panel1_MouseMove(hDevice, panel1, startSelPoint, bDolly, e)
        End Using
    End Sub

    Private Sub panel1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles panel1.MouseDown
        Using plan As New Class_DRANERO_Navigation_Plan
            plan.panel1_MouseDown(hDevice, startSelPoint, bDolly, e)
        End Using
    End Sub


    Private Sub panel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles panel1.Click

        Using plan As New Class_DRANERO_Navigation_Plan
            plan.panel1_Click(Me, panel1, e)
        End Using
    End Sub


    Private Sub Form_JDB_Schema_Elec_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel

        Using plan As New Class_DRANERO_Navigation_Plan

            plan.Form_MouseWheel(Me, hDevice, panel1, e)
        End Using
    End Sub

    ''' <summary>
    ''' Resizes the device to the panel bounds and redraws it unless the main form has turned the
    ''' image off; the same resize-and-update steps follow every edit below.
    ''' </summary>
    Private Sub Form_JDB_Schema_Elec_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        If hDevice IsNot Nothing Then
            Dim rect = panel1.Bounds
            hDevice.OnSize(rect)
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                hDevice.Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Main edit path: validate the level, delete the blocks linked to the row, rebuild through the
    ''' schema class, then redraw.
    ''' </summary>
    Private Sub DataGridView_Protection_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_JDB.CellValueChanged
        ' Cell writes inside this handler raise CellValueChanged again; setting the flag first
        ' turns those nested calls into no-ops, and every exit sets it back to False.
        If bool_read_en_cours = False Then
            bool_read_en_cours = True

            Dim nbre_niveau_haut As Integer = 0
            For n As Integer = 0 To DataGridView_JDB.Rows.Count - 1

                ' Option Compare Text makes these comparisons ignore case. If the user picks
                ' "Niveau Haut" in row 2 while row 0 still holds it, the count reaches 2, the
                ' message shows and the edited cell is cleared.
                If DataGridView_JDB.Item("Column_Niveau", n).Value = "Niveau Haut" Then
                    nbre_niveau_haut = nbre_niveau_haut + 1

                End If
            Next
            If nbre_niveau_haut > 1 Then
                MsgBox("Il est impossible d'insérer plusieurs niveau Haut", vbInformation, "DRANERO-BrasaNix")
                DataGridView_JDB.Item(e.ColumnIndex, e.RowIndex).Value = ""
                bool_read_en_cours = False
                Exit Sub
            End If

            ' Maps the row's level text to the enum that tells the rebuild which level it is
            ' working on.
            Dim type_modif_prot As Class_Read_Save_Schema.Type_modif_Protection = Nothing

            If DataGridView_JDB.Item("Column_Niveau", e.RowIndex).Value = "Niveau Haut" Then
                type_modif_prot = Class_Read_Save_Schema.Type_modif_Protection.JDB_Haut
            Else
                If DataGridView_JDB.Item("Column_Niveau", e.RowIndex).Value = "Niveau Milieu" Then
                    type_modif_prot = Class_Read_Save_Schema.Type_modif_Protection.JDB_Milieu
                Else
                    If DataGridView_JDB.Item("Column_Niveau", e.RowIndex).Value = "Niveau Bas" Then
                        type_modif_prot = Class_Read_Save_Schema.Type_modif_Protection.JDB_Bas
                    Else
                        ' An empty or Nothing level (Nothing equals "" in VB comparison) clears
                        ' the edited cell silently; any other unknown text shows a message first.
                        ' For example, choosing a type in a row with no level blanks the type and
                        ' changes nothing in the database.
                        If (DataGridView_JDB.Item("Column_Niveau", e.RowIndex).Value = "") = False Then
                            MsgBox("Merci de définir un niveau", vbInformation, "DRANERO-BrasaNix")
                        End If

                        DataGridView_JDB.Item(e.ColumnIndex, e.RowIndex).Value = ""
                        bool_read_en_cours = False
                        Exit Sub
                    End If
                End If
            End If

            ' In multi-line mode, a new protection type removes each block the row refers to and
            ' blanks its handle, so the rebuild below draws the chain from scratch.
            If e.ColumnIndex = TYPE_PROTECTION.Index Then
                If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = False Then


                    Using classe_mise_a_jour As New Class_Insertion_Modification_Schema
                        classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_PROTECTION", e.RowIndex).Value, Nothing)
                        DataGridView_JDB.Item("HANDLE_PROTECTION", e.RowIndex).Value = ""
                        classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_ACCESSOIRE_PROTECTION", e.RowIndex).Value, Nothing)
                        DataGridView_JDB.Item("HANDLE_ACCESSOIRE_PROTECTION", e.RowIndex).Value = ""
                        classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value, Nothing)
                        DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value = ""
                        classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value, Nothing)
                        DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value = ""
                        classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value, Nothing)
                        DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value = ""

                    End Using

                End If

            End If
            ' A type or level change clears the whole protection chain in both modes, and in
            ' single-line mode it also clears the conductor block. A protection-type change and
            ' this case never occur for the same edit, because they test different columns.
            If e.ColumnIndex = Column_Type_JDB.Index Or e.ColumnIndex = Column_Niveau.Index Then
                If Form_Schema_Elec.My_Form_Parametre.CheckBox_BD_Unifiliare.Checked = True Then
                    Using classe_mise_a_jour As New Class_Insertion_Modification_Schema
                        classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_CONDUCTEUR", e.RowIndex).Value, Nothing)
                        DataGridView_JDB.Item("HANDLE_CONDUCTEUR", e.RowIndex).Value = ""
                    End Using
                End If


                Using classe_mise_a_jour As New Class_Insertion_Modification_Schema
                    classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_PROTECTION", e.RowIndex).Value, Nothing)
                    DataGridView_JDB.Item("HANDLE_PROTECTION", e.RowIndex).Value = ""

                    classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_ACCESSOIRE_PROTECTION", e.RowIndex).Value, Nothing)
                    DataGridView_JDB.Item("HANDLE_ACCESSOIRE_PROTECTION", e.RowIndex).Value = ""

                    classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value, Nothing)
                    DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value = ""

                    classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value, Nothing)
                    DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value = ""

                    classe_mise_a_jour.Suppresion_Schema_Elec_Bloc(Form_Schema_Elec.db, DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value, Nothing)
                    DataGridView_JDB.Item("HANDLE_APRES_JDB", e.RowIndex).Value = ""


                End Using

            End If
            ' Rebuilds from the cleared handles using the changed column's name and the level
            ' enum; it receives the attributes grid as well.
            Using classe_lire_bloc As New Class_Read_Save_Schema
                classe_lire_bloc.DataGridView_JDB_Mise_a_jour_valeur(Form_Schema_Elec.db, DataGridView_JDB, DataGridView_attributs, e.RowIndex, DataGridView_JDB.Columns(e.ColumnIndex).Name, False, True, type_modif_prot)
            End Using

            ' Redraw only when the device exists, as in the form Paint handler.
            If Not hDevice = Nothing Then
                Dim rect = panel1.Bounds
                hDevice.OnSize(rect)
                If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                    hDevice.Update()
                End If
            End If
            bool_read_en_cours = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the edited value into the attribute named on that row of the block whose handle the
    ''' hidden column holds, then redraws. This handler sets no guard of its own, so fills done
    ''' under bool_read_en_cours are skipped.
    ''' </summary>
    Private Sub DataGridView_attributs_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_attributs.CellValueChanged
        If bool_read_en_cours = False Then

            Dim classe_attribut As New Class_Attributs
            classe_attribut.Bloc_Modification_ATTRIBUTS(Form_Schema_Elec.db, DataGridView_attributs.Item("Column_Handle_bloc", e.RowIndex).Value, DataGridView_attributs.Item("Column_attributs", e.RowIndex).Value, DataGridView_attributs.Item("Column_Valeur", e.RowIndex).Value)

            Dim rect = panel1.Bounds
            hDevice.OnSize(rect)
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                hDevice.Update()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Clicking a row that has a board handle loads that board's attributes into the attributes
    ''' grid, using the row's type to choose them; any other click, including a header click with
    ''' row -1, empties the attributes grid.
    ''' </summary>
    Private Sub DataGridView_JDB_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_JDB.CellMouseClick
        If bool_read_en_cours = False Then
            If e.RowIndex >= 0 Then
                ' Raised during the fill so the attributes grid's CellValueChanged does not write
                ' the loaded values back to the blocks.
                bool_read_en_cours = True
                If DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value <> Nothing Then

                    If DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value <> "" Then

                        Dim classe_attribut As New Class_Attributs
                        classe_attribut.Recupere_les_attributs_JDB(Form_Schema_Elec.db, DataGridView_attributs, DataGridView_JDB.Item("HANDLE_JDB", e.RowIndex).Value, DataGridView_JDB.Item("Column_Type_JDB", e.RowIndex).Value)

                        bool_read_en_cours = False
                        Exit Sub

                    End If

                End If

            End If
        End If
        DataGridView_attributs.Rows.Clear()

        bool_read_en_cours = False
    End Sub


    Private Sub DataGridView_JDB_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_JDB.CellContentClick


    End Sub

    ''' <summary>
    ''' On Error Resume Next lets any failing helper call be skipped without stopping the key
    ''' handling.
    ''' </summary>
    Private Sub DataGridView_JDB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView_JDB.KeyPress
        On Error Resume Next

        DataGridView_JDB.RefreshEdit()
        ' Chr(3), Chr(22) and Chr(24) are the control characters produced by Ctrl+C, Ctrl+V and
        ' Ctrl+X; all three use the clipboard fields shared with the context menu.
        If e.KeyChar = Chr(3) Then

            Dim classe_copier As New Class_Outils
            classe_copier.Copier_Datagridview(DataGridView_JDB, nbre_de_copie, liste_copier)

        End If
        If e.KeyChar = Chr(22) Then

            Dim classe_coller As New Class_Outils
            classe_coller.Coller_Datagridview(DataGridView_JDB, nbre_de_copie, liste_copier, False)

        End If



        ' Cut is a copy into the shared list followed by clearing the selected cells.
        If e.KeyChar = Chr(24) Then
            Dim classe_couper As New Class_Outils
            classe_couper.Copier_Datagridview(DataGridView_JDB, nbre_de_copie, liste_copier)
            classe_couper.Suppresion_valeur_cellule_Datagridview(DataGridView_JDB)
        End If


        ' Backspace clears the selected cells at once, whereas the Delete key below asks for
        ' confirmation first.
        If e.KeyChar = vbBack Then
            Dim classe_effacer As New Class_Outils
            classe_effacer.Suppresion_valeur_cellule_Datagridview(DataGridView_JDB)

        End If
    End Sub

    Private Sub DataGridView_JDB_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_JDB.KeyDown

        ' Delete asks first and clears the selected cells only when the answer is Yes.
        If e.KeyData = Keys.Delete Then

            If MsgBox("Souhaitez vous effacer les cellules sélectionnées ?", vbYesNo, "DRANERO APPLLICA") = vbYes Then
                Dim classe_copier As New Class_Outils
                classe_copier.Suppresion_valeur_cellule_Datagridview(DataGridView_JDB)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The menu entries call the same helpers as the keyboard shortcuts, so a copy made one way can
    ''' be pasted the other way.
    ''' </summary>
    Private Sub CopierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierToolStripMenuItem.Click


        Dim classe_copier As New Class_Outils
        classe_copier.Copier_Datagridview(DataGridView_JDB, nbre_de_copie, liste_copier)

    End Sub

    Private Sub CollerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollerToolStripMenuItem.Click


        Dim classe_copier As New Class_Outils
        classe_copier.Coller_Datagridview(DataGridView_JDB, nbre_de_copie, liste_copier, False)

    End Sub

    Private Sub SupprimerCelluleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerCelluleToolStripMenuItem.Click

        Dim classe_copier As New Class_Outils
        classe_copier.Suppresion_valeur_cellule_Datagridview(DataGridView_JDB)

    End Sub

    ''' <summary>
    ''' Order matters: the first helper creates the device into hDevice, and the second draws the
    ''' folio block through that device, using the handle stored by the constructor.
    ''' </summary>
    Private Sub Form_JDB_Schema_Elec_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Using plan_teigha As New Class_DRANERO_Teigha
            plan_teigha.initializeGraphics(panel1, Form_Schema_Elec.db, hDevice)
        End Using
        Using plan_teigha As New Class_DRANERO_Teigha
            plan_teigha.Afficher_bloc_Handle(hDevice, Form_Schema_Elec.db, panel1, Str_hanle_folio)
        End Using

    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing step, and the flag is still set, so this handler
    ''' draws at most once; later redraws come from the form Paint handler and the edit handlers.
    ''' </summary>
    Private Sub panel1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles panel1.Paint
        On Error Resume Next
        If bool_init_graphe = False Then

            Dim rect = panel1.Bounds
            hDevice.OnSize(rect)
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                hDevice.Update()
            End If
            bool_init_graphe = True
        End If

    End Sub

    Private Sub Form_JDB_Schema_Elec_Click(sender As Object, e As EventArgs) Handles MyBase.Click

    End Sub

    ''' <summary>
    ''' Header clicks (row or column -1) are ignored; otherwise the schema class handles the click
    ''' for that row and column name, and the panel is redrawn.
    ''' </summary>
    Private Sub DataGridView_JDB_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_JDB.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Using classe As New Class_Read_Save_Schema

            classe.DataGridView_JDB_CLICK(Form_Schema_Elec.db, DataGridView_JDB, e.RowIndex, DataGridView_JDB.Columns(e.ColumnIndex).Name)

        End Using
        Dim rect = panel1.Bounds
        hDevice.OnSize(rect)
        If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
            hDevice.Update()
        End If

    End Sub

    ''' <summary>
    ''' Handling the event with Cancel set suppresses the grid's default error dialog, for example
    ''' when a stored value is not among a combo cell's items.
    ''' </summary>
    Private Sub DataGridView_JDB_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_JDB.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Erases the selected row through the shared helper and redraws the preview.
    ''' </summary>
    Private Sub EffacerLigneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EffacerLigneToolStripMenuItem.Click
        Dim classe As New Class_Outils
        classe.Effacer_Ligne_Datagridview(DataGridView_JDB)

        Dim rect = panel1.Bounds
        hDevice.OnSize(rect)
        If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
            hDevice.Update()
        End If

    End Sub

    Private Sub DataGridView_JDB_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView_JDB.DoubleClick

    End Sub
End Class
