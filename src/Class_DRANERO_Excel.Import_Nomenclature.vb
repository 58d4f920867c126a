' Copies block descriptions from an Excel sheet into a nomenclature grid. Starting at sheet row
' 11, column 1 holds a block name and column 2 its description. Each name fills the description
' cell of the first grid row whose Column_Nom_Bloc holds that name. The workbook is opened through
' the shared oXL application and read from its active sheet, and the active workbook is then saved
' and closed.
Option Compare Text

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports Teigha.ApplicationServices
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports System.Data.SqlClient

Partial Public Class Class_DRANERO_Excel
    Implements IDisposable


    Public Sub Nomenclature_a_partir_excel(ByRef DataGridView_Nomenclature As DataGridView, ByVal adresse_open As String)
        ' Resume-next stays active for the whole method, so a failing cell read or grid assignment
        ' is skipped and the scan goes on.
        On Error Resume Next
        Err.Clear()
        oWB = oXL.Workbooks.Open(adresse_open)
        If Err.Number <> 0 OrElse oWB Is Nothing Then Exit Sub
        oXL.Visible = False
        oXL.UserControl = False
        oSheet = oWB.ActiveSheet


        Dim Str_valeur_not_vide As String = "Non Vide"
        Dim Bool_cellule_precedente_vide As Boolean = False
        Dim incr As Integer = 0
        ' The scan stops at the second empty name cell in a row. A single blank row is skipped,
        ' because the next filled row resets Bool_cellule_precedente_vide.
        While Str_valeur_not_vide <> ""
            'Ligne premier produit
            Dim Str_nom_bloc As String = CStr(oSheet.Cells(11 + incr, 1).Value)
            If Str_nom_bloc <> "" Then
                Bool_cellule_precedente_vide = False
                'Ligne de données du fichier
                For I As Integer = 0 To DataGridView_Nomenclature.RowCount - 1
                    ' Option Compare Text makes this match ignore case, so "abc" in the sheet
                    ' fills the grid row named "ABC".
                    If DataGridView_Nomenclature.Item("Column_Nom_Bloc", I).Value = Str_nom_bloc Then
                        DataGridView_Nomenclature.Item("Column_Nomenclature_Description", I).Value = oSheet.Cells(11 + incr, 2).Value
                        Exit For
                    End If
                Next
            Else
                If Bool_cellule_precedente_vide Then
                    Str_valeur_not_vide = ""
                    Exit While
                End If
                Bool_cellule_precedente_vide = True
            End If
            incr += 1
        End While

        ' The import only reads cells and writes nothing into the sheet, so this save stores the
        ' workbook unchanged.
        oXL.ActiveWorkbook.Save()
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False
        MsgBox(My.Resources.Descriptions_des_blocs_importé, MsgBoxStyle.Information, "DRANERO-BRASANIX")
    End Sub
End Class
