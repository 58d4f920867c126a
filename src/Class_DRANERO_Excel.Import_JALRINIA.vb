' Copies one Excel sheet into the JALRINIA form: header text boxes first, then a block of table
' rows appended to a DataGridView. The shared Excel application oXL opens the workbook, and oWB
' and oSheet keep the workbook and its active sheet for this call. Header values come from single
' cells in column C. Table rows start below sheet row 39 and are read in one block as an array,
' not cell by cell. Option Compare Text makes the empty-string tests below ignore case.
Option Compare Text

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.VisualBasic
Imports System

Partial Public Class Class_DRANERO_Excel
    Implements IDisposable

    ''' <summary>
    ''' Rows are added after any rows already in the grid, which is not cleared first. The grid
    ''' needs at least 24 columns.
    ''' </summary>
    Public Sub Importer_JALRINIA_depuis_excel(ByRef MyDatagridview As DataGridView, ByVal adresse_open_excel As String)
        'Ouverture du fichier Excel + copy dans datagridview
        MyDatagridview.ClearSelection()
        ' An empty path returns before Excel is touched, so no workbook is opened or closed.
        If (adresse_open_excel = "") Then
            Exit Sub
        End If
        oWB = oXL.Workbooks.Open(adresse_open_excel)
        If oWB IsNot Nothing Then
            oXL.Visible = False
            oXL.UserControl = False
            ' Data is read from whichever sheet was active when the workbook was saved.
            oSheet = oWB.ActiveSheet
            'Début du transfert xlsx ---> datagrid
            'Entete
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_nom_societe.Text = oSheet.Cells(3, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Adresse.Text = oSheet.Cells(4, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Code_postal_et_ville.Text = oSheet.Cells(5, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Contact.Text = oSheet.Cells(6, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_numero_affaire.Text = oSheet.Cells(8, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_nom_client.Text = oSheet.Cells(9, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_nom_service_client.Text = oSheet.Cells(10, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_titre_affaire.Text = oSheet.Cells(11, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_sous_titre_affaire.Text = oSheet.Cells(12, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_titre_plan.Text = oSheet.Cells(13, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_sous_titre_plan.Text = oSheet.Cells(14, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_numero_plan.Text = oSheet.Cells(15, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_origine.Text = oSheet.Cells(17, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Reseau.Text = oSheet.Cells(18, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_IK1.Text = oSheet.Cells(20, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_IK2.Text = oSheet.Cells(21, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_regime_neutre.Text = oSheet.Cells(22, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Dessine_par.Text = oSheet.Cells(24, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_verifier_par.Text = oSheet.Cells(25, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_approuvé_par.Text = oSheet.Cells(26, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_nom_coffret.Text = oSheet.Cells(28, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_description.Text = oSheet.Cells(29, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_description.Text = oSheet.Cells(30, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_type_cable.Text = oSheet.Cells(31, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_cable.Text = oSheet.Cells(32, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_longueur.Text = oSheet.Cells(33, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_puissance.Text = oSheet.Cells(34, 3).Value
            Form_Schema_Elec.My_Form_JALRINIA.TextBox_Arrivée_commentaire.Text = oSheet.Cells(35, 3).Value

            'Transfert du grid
            Dim COL_EXCEL_DEPART As Integer
            COL_EXCEL_DEPART = 1
            ' Picks the column used to find where the table ends. If A39 is blank, column B is
            ' used instead.
            If (oSheet.Cells(39, 1).Value = "") Then COL_EXCEL_DEPART = 2
            Dim i As Integer
            Dim LigneMax As Integer
            LigneMax = 0 'reset
            ' Stops at the first blank key cell below row 39 and sets LigneMax to the row just
            ' above it. For example, if row 43 is blank, LigneMax is 42.
            For i = 39 To 10000
                If (CStr(oSheet.Cells(i + 1, COL_EXCEL_DEPART).Value) = "") Then
                    LigneMax = i
                    Exit For
                End If
            Next

            ' LigneMax stays 0 only when no blank key cell is found in rows 40 through 10001.
            If LigneMax = 0 Then
                MsgBox("Erreur aucune ligne", vbInformation, "DRANERO-BrasaNix")
                Exit Sub
            End If

            Dim oRange As Excel.Range
            ' Reads columns A to X (24 columns) from row 39 through LigneMax in one read. Row 39
            ' becomes oData row 1.
            oRange = oSheet.Range("A" & (39) & "", "X" & (LigneMax) & "")

            Dim oData As Object
            oData = oRange.Value
            If oData Is Nothing Then
                MsgBox("Erreur trop de données à importer", vbInformation, "DRANERO-BrasaNix")
                Exit Sub
            End If
            Dim ContenuCell As String
            ContenuCell = "Non Vide"
            Dim memoire_chargement_arrivée As Boolean
            memoire_chargement_arrivée = False

            ''############### début impression dans le gridview des data
            Dim indexGrid As Integer, index_X As Integer
            ' oData row 1 (sheet row 39) is skipped. With LigneMax 42, this copies sheet rows 40
            ' to 42, which are oData rows 2 to 4. If LigneMax is 39, nothing is added.
            For index_ligne = 1 To LigneMax - 39
                indexGrid = MyDatagridview.Rows.Add
                Form_Schema_Elec.My_Form_JALRINIA.Maj_texte_information_logiciel("Importation EXCEL Ligne : " & index_ligne)
                For index_X = 0 To 23
                    ' The array from Range.Value is 1-based, so grid column 0 gets sheet column A
                    ' and grid column 23 gets column X.
                    MyDatagridview.Item(index_X, indexGrid).Value = oData(1 + index_ligne, index_X + 1)
                Next index_X
            Next index_ligne
        End If
        ' Closes the active workbook, which is the one just opened. The early Exit Sub paths above
        ' do not reach this line.
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False
    End Sub

End Class
