Option Compare Text

''' <summary>
''' Maps the cable book's columns to the departure fields. There is one row per field
''' (Column_texte_Departs); the user chooses in Column_texte_Import the header text of the cable
''' book column to take, and the caller writes the matching column Name into Column_NAME_Import
''' after OK. The mapping confirmed with OK is kept in TABLEAU.ini (node TABLEAU) and offered again
''' the next time.
''' </summary>
Public Class Dialog_correspondance_tableau

    ''' <summary>
    ''' The labels the callers compare Column_texte_Departs with, in the order shown.
    ''' </summary>
    Private ReadOnly Tab_Champs_Departs As String() = {"Nom du départ", "Description", "Type de câble", "Câble", "Puissance", "Longueur", "Commentaire", "Types de Protection", "Calibre", "Différentiel", "Aval Protection"}

    ''' <summary>
    ''' The rows are created here because the callers load the saved mapping and the column list
    ''' right after New, before the dialog is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        For Each Str_champ As String In Tab_Champs_Departs
            Dim Int_ligne As Integer = DataGridView_correspondance.Rows.Add()
            DataGridView_correspondance.Item("Column_texte_Departs", Int_ligne).Value = Str_champ
            DataGridView_correspondance.Item("Column_NAME_Import", Int_ligne).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Loads the mapping last confirmed with OK. The file is read into a separate grid with the
    ''' same three columns, then each saved choice is copied to the row with the same field label,
    ''' so a missing, partial or unreadable file only leaves the affected fields empty.
    ''' </summary>
    Public Sub Importer_fichier_sauvegarder_par_defaut()
        Dim Class_logiciel As New Class_Logiciel_DRANERO_Brasanix
        Dim Str_path_fichier As String = Class_logiciel.Path_SAVE_INI_TABLEAU_CONSTANCE

        If IO.File.Exists(Str_path_fichier) = False Then Exit Sub

        Dim DataGridView_sauvegarde As New DataGridView
        DataGridView_sauvegarde.AllowUserToAddRows = False
        DataGridView_sauvegarde.Columns.Add("Column_texte_Departs", "Column_texte_Departs")
        DataGridView_sauvegarde.Columns.Add("Column_texte_Import", "Column_texte_Import")
        DataGridView_sauvegarde.Columns.Add("Column_NAME_Import", "Column_NAME_Import")

        Dim Fichier_INI As New Class_Fichier_Ini
        Fichier_INI.Function_Open_DATAGRDIVEIW_Fichier_CORRESPONDANCE_TABLEAU(Str_path_fichier, "TABLEAU", DataGridView_sauvegarde)

        For Int_ligne_sauvegarde As Integer = 0 To DataGridView_sauvegarde.RowCount - 1
            Dim Str_champ As String = CStr(DataGridView_sauvegarde.Item("Column_texte_Departs", Int_ligne_sauvegarde).Value)
            Dim Str_colonne As String = CStr(DataGridView_sauvegarde.Item("Column_texte_Import", Int_ligne_sauvegarde).Value)
            For Int_ligne As Integer = 0 To DataGridView_correspondance.RowCount - 1
                If CStr(DataGridView_correspondance.Item("Column_texte_Departs", Int_ligne).Value) = Str_champ Then
                    DataGridView_correspondance.Item("Column_texte_Import", Int_ligne).Value = Str_colonne
                End If
            Next
        Next
        DataGridView_sauvegarde.Dispose()
    End Sub

    ''' <summary>
    ''' Offers the header texts of the given grid's columns, plus an empty entry for "not
    ''' imported". A saved choice whose header no longer exists is cleared, since the combo cell
    ''' accepts only listed values, and Column_NAME_Import is emptied for the caller to fill.
    ''' </summary>
    Public Sub Importer_les_valeurs_des_colonnes(ByVal MyDatagridview As DataGridView)
        Column_texte_Import.Items.Clear()
        Column_texte_Import.Items.Add("")

        For Int_colonne As Integer = 0 To MyDatagridview.Columns.Count - 1
            Dim Str_entete As String = MyDatagridview.Columns(Int_colonne).HeaderText
            If Str_entete <> "" Then
                If Column_texte_Import.Items.Contains(Str_entete) = False Then
                    Column_texte_Import.Items.Add(Str_entete)
                End If
            End If
        Next

        For Int_ligne As Integer = 0 To DataGridView_correspondance.RowCount - 1
            Dim Str_colonne As String = CStr(DataGridView_correspondance.Item("Column_texte_Import", Int_ligne).Value)
            Dim Str_valeur_liste As String = ""
            ' Under Option Compare Text the header is found whatever its case, and the listed text
            ' is kept so that the combo cell holds a value of its list.
            If Str_colonne <> "" Then
                For Each Str_entete As String In Column_texte_Import.Items
                    If Str_entete = Str_colonne Then
                        Str_valeur_liste = Str_entete
                        Exit For
                    End If
                Next
            End If
            DataGridView_correspondance.Item("Column_texte_Import", Int_ligne).Value = Str_valeur_liste
            DataGridView_correspondance.Item("Column_NAME_Import", Int_ligne).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' The confirmed mapping becomes the default for the next import.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DataGridView_correspondance.EndEdit()

        Dim Fichier_INI As New Class_Fichier_Ini
        Fichier_INI.Creer_fichier_Correspondance_tableau(DataGridView_correspondance)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView_correspondance_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_correspondance.DataError
        ' Cancels the grid's default error dialog for a value missing from the combo list.
        e.Cancel = True
    End Sub

End Class
