Option Compare Text

Imports Microsoft.Office.Interop.Excel

Partial Public Class Class_DRANERO_Excel
	Implements IDisposable

    'DIM
    Public oXL As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.ApplicationClass

    ''' <summary>
    ''' This runs after the field initializer, so oXL already holds an instance and none is created here.
    ''' </summary>
    Public Sub New()
        If oXL Is Nothing Then oXL = New Microsoft.Office.Interop.Excel.ApplicationClass
    End Sub

#Region "GESTION BASE EXCEL"

#Region "Export"

    Public Sub Carnet_cables_dans_excel(ByRef MyDatagridview As System.Windows.Forms.DataGridView, ByVal adresse_save_excel As String, ByVal name_file_dwg As String)
        ' Errors are never raised to the caller: each failing statement is skipped and the next
        ' one runs. A workbook that fails to open is reported and nothing is written.
        On Error Resume Next
        ' The drawing name is the default; if the box is cancelled, an empty string is returned
        ' and A7 is left blank.
        Dim Titre_ref As String = InputBox(My.Resources.Souhaitez_vous_intégrer_un_tit, "DRANERO-BrasaNix", name_file_dwg)
        'ouvre le nouveau classeur
        Err.Clear()
        oWB = oXL.Workbooks.Open(adresse_save_excel)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "DRANERO-BRASANIX")
            Exit Sub
        End If

        'Masque excel
        oXL.Visible = False
        oXL.UserControl = False

        'on travail sur 1er feuille
        oSheet = oWB.ActiveSheet

        Dim MY_FICHIER_INI As New Class_Fichier_Ini
        oSheet.Cells(2, 4).Value = MY_FICHIER_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        oSheet.Cells(3, 4).Value = MY_FICHIER_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        oSheet.Cells(4, 4).Value = MY_FICHIER_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        oSheet.Cells(5, 4).Value = MY_FICHIER_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")

        oSheet.Cells(7, 1).Value = Titre_ref
        ' Embedded rather than linked, at 20,20 points and 350×62 points in size.
        oSheet.Shapes.AddPicture(MY_FICHIER_INI.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO"), Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoCTrue, 20, 20, 350, 62)

        Dim NUM_COLUMN As Double = 0

        ' Grid row i goes to sheet row 11+i, under the company block in D2:D5 and the title in A7.
        For i = 0 To MyDatagridview.RowCount - 1 'lignes
            oSheet.Cells(11 + i, 1).Value = MyDatagridview.Item("Column_Reperer", i).Value 'Reperer
            ' Rows flagged LightCoral in the grid are shown red in Excel, but only in the first
            ' column.
            If MyDatagridview.Item("Column_Reperer", i).Style.BackColor = Color.LightCoral Then
                oSheet.Cells(11 + i, 1).Interior.Color = ColorTranslator.ToWin32((Color.Red))

            End If
            oSheet.Cells(11 + i, 2).Value = MyDatagridview.Item("Column_Section", i).Value 'Section
            oSheet.Cells(11 + i, 3).Value = MyDatagridview.Item("Column_Type", i).Value 'type
            oSheet.Cells(11 + i, 4).Value = MyDatagridview.Item("Column_Armoire", i).Value 'Armoire
            oSheet.Cells(11 + i, 5).Value = MyDatagridview.Item("Column_Description", i).Value 'Description
            ' Coordinates are written with a period as the decimal separator, whatever separator
            ' the grid text used.
            oSheet.Cells(11 + i, 6).Value = Replace(MyDatagridview.Item("Column_X", i).Value, ",", ".") 'position x
            oSheet.Cells(11 + i, 7).Value = Replace(MyDatagridview.Item("Column_Y", i).Value, ",", ".") 'position y
            ' The leading apostrophe makes Excel store the handle as text, so values that look
            ' numeric keep their exact characters.
            oSheet.Cells(11 + i, 8).Value = "'" & MyDatagridview.Item("Column_Handel", i).Value  'Handel
        Next

        oXL.ActiveWorkbook.Save()
        oXL.ActiveWorkbook.Close()

        ' This is set after Close, so it only affects later calls on this oXL.
        oXL.DisplayAlerts = False

    End Sub

#End Region

#End Region

#Region "Export"

    Public Sub Liste_Attribut_dans_excel(ByRef MyDatagridview As System.Windows.Forms.DataGridView, ByVal adresse_save_excel As String)
        On Error Resume Next


        Dim oMissing As Object = System.Reflection.Missing.Value
        Dim oRange As Range
        Dim oFont As Microsoft.Office.Interop.Excel.Font
        Dim oQry As QueryTables
        Dim oQt As _QueryTable

        Dim oExcel As Microsoft.Office.Interop.Excel.Application
        Dim oWbs As Workbooks
        Dim oClasseur As _Workbook
        Dim oSheets As Sheets
        Dim oSheet As _Worksheet

        'get a reference to the application object
        oExcel = New Microsoft.Office.Interop.Excel.Application

        'get a reference to the workbooks object
        oWbs = oExcel.Workbooks

        'create a reference to the new workbook object
        oClasseur = oWbs.Add(oMissing)

        'get a reference to the sheets object from the created workbook
        oSheets = oClasseur.Worksheets

        'get a reference to sheet1 from the created workbook
        oSheet = CType(oSheets.Item(1), _Worksheet)

        'name the sheet
        oSheet.Name = "BD_DRANERO"

        'see if there are any columns available in the supplied datagridview
        If MyDatagridview.ColumnCount > 0 Then

            'create the column headers
            Dim sKeepSorted As Object = New Object
            oRange = oSheet.Range("A1", oSheet.Cells(1, MyDatagridview.ColumnCount))
            oRange.Value(oMissing) = sKeepSorted
            oFont = oRange.Font
            oFont.Bold = True

            'insert the datagridview headers and data into the array object "o"
            Dim o(MyDatagridview.RowCount + 1, MyDatagridview.ColumnCount) As Object

            Dim i As Integer = 0
            For c As Integer = 0 To MyDatagridview.ColumnCount - 1 'columns
                o(0, i) = MyDatagridview.Columns(c).Name
                i += 1
            Next


            'insert each row
            For r As Integer = 0 To MyDatagridview.RowCount - 1 'rows
                Dim i2 As Integer = 0
                For c As Integer = 0 To MyDatagridview.ColumnCount - 1 'columns
                    ' Every cell gets the apostrophe prefix, so the whole sheet is stored as text,
                    ' numbers included.
                    Dim sTemp As String = "'" & MyDatagridview.Item(c, r).Value  'Handel
                    o(r + 1, i2) = sTemp
                    i2 += 1
                Next
            Next

            'oRange is a range starting at the (1,1) to the (rowcount + 1, columncount)
            oRange = oSheet.Range("A1", oMissing)
            ' One header row plus one row per grid row, so the array's extra row and column are
            ' left out.
            oRange = oRange.Resize(MyDatagridview.RowCount + 1, MyDatagridview.ColumnCount)

            'insert the array object "o" into the excel sheet
            oRange.Value(oMissing) = o
            oRange.Columns.AutoFit()
            oRange.Columns.Borders.LineStyle = XlLineStyle.xlContinuous

            ''''''add color for readonlycolumn
            For c As Integer = 0 To MyDatagridview.ColumnCount - 1
                If MyDatagridview.Columns(c).ReadOnly = True Then
                    ' Grid column c is Excel column c+1 because Excel columns start at 1.
                    oSheet.Columns(c + 1).Interior.Color = ColorTranslator.ToWin32(Color.LightGray)
                End If

                If MyDatagridview.Columns(c).Visible = False Then 'column Hide
                    oSheet.Columns(c + 1).Interior.Color = ColorTranslator.ToWin32(Color.LightGray)
                End If

            Next

        End If

        oClasseur.SaveAs(adresse_save_excel, oMissing, oMissing, oMissing, _
            oMissing, oMissing, XlSaveAsAccessMode.xlNoChange, _
            oMissing, oMissing, oMissing, oMissing, oMissing)

        ' SaveAs has already written the file, so the close discards nothing.
        oClasseur.Close(False, oMissing, oMissing)
        oExcel.Quit()

        ' The references are cleared and the garbage collector is run so the COM wrappers are
        ' finalized and the Excel process can exit.
        oExcel = Nothing
        oWbs = Nothing
        oClasseur = Nothing
        oSheets = Nothing
        oSheet = Nothing

        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()


    End Sub

#End Region

#Region "Export - Import JALRINIA"

	Public Sub Import_EXCEL_JALRINIA_CONCEPT(ByVal adresse_save_excel As String)

		'ouvre le nouveau classeur
		oWB = oXL.Workbooks.Open(adresse_save_excel)

		'Masque excel
		oXL.Visible = False
		oXL.UserControl = False

		'on travail sur 1er feuille
		oSheet = oWB.ActiveSheet


		'On enregistre le nouveau classeur
		oXL.ActiveWorkbook.Save()
		oXL.ActiveWorkbook.Close()

		oXL.DisplayAlerts = False

	End Sub

#End Region

    Private disposed As Boolean = False
    Private handle As System.Runtime.InteropServices.SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)

End Class
