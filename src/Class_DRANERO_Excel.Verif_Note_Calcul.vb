' Compares each circuit row of a DataGridView with the circuit records read from one or more
' Access databases, and writes a side-by-side check sheet into an existing Excel workbook. The
' public Sub opens the workbook through the class's shared oXL, oWB and oSheet fields and loads
' every chosen database into one "Circuits" table. For each eligible grid row it writes the
' drawing values, uses Rechercher_Row_dans_table to find the matching database row, writes that
' row's values, then compares five column pairs and writes OK or ERREUR. Option Compare Text makes
' the = and <> string tests in this file ignore case.
Option Compare Text

Imports Microsoft.Office.Interop


Partial Public Class Class_DRANERO_Excel
    Implements IDisposable

#Region "De formate plan de perçage"


    ''' <summary>
    ''' Builds the check sheet in the first data columns (1–6 drawing, 7–11 database, 12–16
    ''' verdicts), then saves and closes the workbook; the grid must have NOM_DEPART, INTENSITE,
    ''' TYPE_CABLE, LONGUEUR, CABLE and TYPE columns.
    ''' </summary>
    Public Sub Schema_excel_verificat_note_de_calcul_suivant_départ(ByRef MyDatagridview As DataGridView, ByVal adresse_save_excel As String, ByVal name_file_dwg As String, ByVal db As Teigha.DatabaseServices.Database)
        ' Every failing statement is skipped and the run continues with the next one, so a missing
        ' column or a bad conversion leaves a cell unwritten or a variable at its previous value
        ' instead of stopping the export.
        On Error Resume Next

        Dim class_Note_de_calcul As New Class_Schema_Note_calcul

        ' The workbook must already exist at this path; the sheet that is active on opening
        ' receives the output.
        oWB = oXL.Workbooks.Open(adresse_save_excel)
        oXL.Visible = False
        oXL.UserControl = False

        oSheet = oWB.ActiveSheet


        Dim class_read_schema As New Class_Read_Save_Schema
        Dim datagridview_plancher_percage As DataGridView = class_read_schema.Création_datagridview_liste_bloc(db, System.ComponentModel.ListSortDirection.Ascending)

        Dim Str_nom_table As String = ""
        Dim myDataSet As New DataSet
        Dim CurrentTable As Integer
        Dim NumberOfColumn As Integer

        ' If the dialog is cancelled, myDataSet keeps no "Circuits" table, so every lookup returns
        ' -1 and every written row shows INTROUVABLE.
        If Form_Schema_Elec.OpenFileDialog_Acces.ShowDialog = Windows.Forms.DialogResult.OK Then
            'recupération des tables dans la base ACCESS
            ' get access tables into access base
            For Each fileFullPath As String In Form_Schema_Elec.OpenFileDialog_Acces.FileNames
                Dim myConnection As New OleDb.OleDbConnection
                myConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & fileFullPath
                myConnection.Open()
                Dim SQL_str As String
                SQL_str = "SELECT * FROM Circuits"
                Dim da As New OleDb.OleDbDataAdapter(SQL_str, myConnection)
                ' Fill adds rows to the existing "Circuits" table, so several selected files merge
                ' into one table, and row indexes refer to that combined table.
                da.Fill(myDataSet, "Circuits")
                myConnection.Close()
            Next


            ' determination du nombre de colonne de la table 
            ' number of colmun of the table
            If myDataSet.Tables.Contains("Circuits") Then
                NumberOfColumn = myDataSet.Tables("Circuits").Columns.Count
            Else
                NumberOfColumn = 0
            End If
        End If



        CurrentTable = 0

        ' The leading apostrophe makes Excel store the value as text, so a reference is not read
        ' as a number or date.
        oSheet.Cells(1 + CurrentTable, 1).Value = "'REPERE DWG"
        oSheet.Cells(1 + CurrentTable, 2).Value = "INTENSITE DWG"
        oSheet.Cells(1 + CurrentTable, 3).Value = "TYPE DE CABLE DWG"
        oSheet.Cells(1 + CurrentTable, 4).Value = "LONGUEUR DWG"
        oSheet.Cells(1 + CurrentTable, 5).Value = "CABLE DWG"
        oSheet.Cells(1 + CurrentTable, 6).Value = "TYPE DWG"

        oSheet.Cells(1 + CurrentTable, 7).Value = "INTENSITE CANECO"
        oSheet.Cells(1 + CurrentTable, 8).Value = "TYPE DE CABLE CANECO"
        oSheet.Cells(1 + CurrentTable, 9).Value = "LONGUEUR CANECO"
        oSheet.Cells(1 + CurrentTable, 10).Value = "CABLE CANECO"
        oSheet.Cells(1 + CurrentTable, 11).Value = "TYPE CANECO"

        oSheet.Cells(1 + CurrentTable, 12).Value = "VERIF INTENSITE"
        oSheet.Cells(1 + CurrentTable, 13).Value = "VERIF TYPE DE CABLE"
        oSheet.Cells(1 + CurrentTable, 14).Value = "VERIF LONGUEUR"
        oSheet.Cells(1 + CurrentTable, 15).Value = "VERIF CABLE"
        oSheet.Cells(1 + CurrentTable, 16).Value = "VERIF TYPE"

        ' From here CurrentTable counts the data rows written; sheet row 1 + CurrentTable places
        ' the first data row on row 2.
        CurrentTable = CurrentTable + 1

        For i = 0 To MyDatagridview.RowCount - 1
            ' Rows are skipped when their NOM_DEPART cell is grey, empty, or contains "BAES";
            ' String.Contains is case-sensitive, so "baes" is not skipped.
            If MyDatagridview.Item("NOM_DEPART", i).Style.BackColor <> Color.Gray Then
                If Not MyDatagridview.Item("NOM_DEPART", i).Value = "" Then
                    If Not CBool(MyDatagridview.Item("NOM_DEPART", i).Value.ToString.Contains("BAES")) Then
                        oSheet.Cells(1 + CurrentTable, 1).Value = "'" & MyDatagridview.Item("NOM_DEPART", i).Value
                        oSheet.Cells(1 + CurrentTable, 2).Value = "'" & MyDatagridview.Item("INTENSITE", i).Value

                        ' The cable type is reformatted before writing so it can be compared with
                        ' the database TypCable in column 13.
                        oSheet.Cells(1 + CurrentTable, 3).Value = "'" & class_Note_de_calcul.Mise_en_forme_Note_de_calcul_Ro2v_ou_cr1(MyDatagridview.Item("TYPE_CABLE", i).Value)
                        ' An empty length is written back into the grid itself as "", so ToString
                        ' below has a value to work on.
                        If MyDatagridview.Item("LONGUEUR", i).Value = Nothing Then
                            MyDatagridview.Item("LONGUEUR", i).Value = ""
                        End If

                        Dim str_longueur As String = MyDatagridview.Item("LONGUEUR", i).Value.ToString

                        If str_longueur <> Nothing Then
                            str_longueur = str_longueur.ToUpper
                            ' Example: "25 m" becomes "25 M" after ToUpper, then "25M", then "25";
                            ' the value is written without the text prefix, like the database
                            ' length in column 9.
                            str_longueur = str_longueur.Replace(" ", "")
                            str_longueur = str_longueur.Replace("M", "")
                        End If
                        oSheet.Cells(1 + CurrentTable, 4).Value = str_longueur
                        oSheet.Cells(1 + CurrentTable, 5).Value = "'" & MyDatagridview.Item("CABLE", i).Value
                        oSheet.Cells(1 + CurrentTable, 6).Value = "'" & MyDatagridview.Item("TYPE", i).Value

                        ' Returns -1 when neither RepCir nor zDesiCir matches the departure name.
                        Dim Int_row_circuit As Integer = Rechercher_Row_dans_table(MyDatagridview.Item("NOM_DEPART", i).Value, myDataSet)
                        Dim CurrentNewTable As Integer
                        If Int_row_circuit <> -1 Then
                            ' Example: ProtCalibre 16 gives "16A", which is compared with the
                            ' drawing intensity in column 2.
                            oSheet.Cells(1 + CurrentTable, 7).Value = myDataSet.Tables("Circuits").Rows(Int_row_circuit)("ProtCalibre").ToString & "A"
                            oSheet.Cells(1 + CurrentTable, 8).Value = myDataSet.Tables("Circuits").Rows(Int_row_circuit)("TypCable").ToString
                            oSheet.Cells(1 + CurrentTable, 9).Value = myDataSet.Tables("Circuits").Rows(Int_row_circuit)("Longueur").ToString
                            ' Decimal commas become dots, and non-empty neutral and PE sizes are
                            ' appended: Cable "2,5", Neutre "2,5", PE "1,5" gives "2.5+2.5+1.5";
                            ' with an empty Neutre it gives "2.5+1.5".
                            Dim str_cable_canecos As String = myDataSet.Tables("Circuits").Rows(Int_row_circuit)("Cable").ToString.Replace(",", ".")
                            Dim str_neutre_canecos As String = myDataSet.Tables("Circuits").Rows(Int_row_circuit)("Neutre").ToString.Replace(",", ".")
                            Dim str_PE_canecos As String = myDataSet.Tables("Circuits").Rows(Int_row_circuit)("PE").ToString.Replace(",", ".")

                            If str_neutre_canecos <> "" Then
                                str_cable_canecos = str_cable_canecos & "+" & str_neutre_canecos
                            End If

                            If str_PE_canecos <> "" Then
                                str_cable_canecos = str_cable_canecos & "+" & str_PE_canecos
                            End If

                            oSheet.Cells(1 + CurrentTable, 10).Value = str_cable_canecos
                            Dim magnetique As Integer = 0
                            ' Magnetique 2 maps to "Courbe B" and 3 to "Courbe D"; any other
                            ' value, or text that CInt cannot convert (magnetique then stays 0),
                            ' leaves column 11 empty.
                            magnetique = CInt(myDataSet.Tables("Circuits").Rows(Int_row_circuit)("Magnetique").ToString)
                            Dim str_caractéristique As String = ""
                            If magnetique = 2 Then
                                str_caractéristique = "Courbe B"
                            End If
                            If magnetique = 3 Then
                                str_caractéristique = "Courbe D"
                            End If
                            oSheet.Cells(1 + CurrentTable, 11).Value = str_caractéristique
                        Else
                            ' With no database match, all five database cells read INTROUVABLE, so
                            ' the five checks below normally report ERREUR.
                            oSheet.Cells(1 + CurrentTable, 7).Value = "INTROUVABLE"
                            oSheet.Cells(1 + CurrentTable, 8).Value = "INTROUVABLE"
                            oSheet.Cells(1 + CurrentTable, 9).Value = "INTROUVABLE"
                            oSheet.Cells(1 + CurrentTable, 10).Value = "INTROUVABLE"
                            oSheet.Cells(1 + CurrentTable, 11).Value = "INTROUVABLE"
                        End If

                        CurrentNewTable = 1 + CurrentTable
                        ' Each check compares drawing column k with database column k + 5 as Excel
                        ' stored them, writes the verdict in column k + 11, and colours both
                        ' compared cells light coral on a mismatch.
                        If oSheet.Cells(1 + CurrentTable, 2).Value = oSheet.Cells(1 + CurrentTable, 7).Value Then
                            oSheet.Cells(1 + CurrentTable, 12).Value = "OK"
                        Else
                            oSheet.Cells(1 + CurrentTable, 12).Value = "ERREUR"
                            oSheet.Cells(1 + CurrentTable, 7).interior.color = Color.LightCoral
                            oSheet.Cells(1 + CurrentTable, 2).interior.color = Color.LightCoral
                        End If

                        If oSheet.Cells(1 + CurrentTable, 3).Value = oSheet.Cells(1 + CurrentTable, 8).Value Then
                            oSheet.Cells(1 + CurrentTable, 13).Value = "OK"
                        Else
                            oSheet.Cells(1 + CurrentTable, 13).Value = "ERREUR"
                            oSheet.Cells(1 + CurrentTable, 3).interior.color = Color.LightCoral
                            oSheet.Cells(1 + CurrentTable, 8).interior.color = Color.LightCoral
                        End If

                        If oSheet.Cells(1 + CurrentTable, 4).Value = oSheet.Cells(1 + CurrentTable, 9).Value Then
                            oSheet.Cells(1 + CurrentTable, 14).Value = "OK"
                        Else
                            oSheet.Cells(1 + CurrentTable, 14).Value = "ERREUR"
                            oSheet.Cells(1 + CurrentTable, 4).interior.color = Color.LightCoral
                            oSheet.Cells(1 + CurrentTable, 9).interior.color = Color.LightCoral
                        End If

                        If oSheet.Cells(1 + CurrentTable, 5).Value = oSheet.Cells(1 + CurrentTable, 10).Value Then
                            oSheet.Cells(1 + CurrentTable, 15).Value = "OK"
                        Else
                            oSheet.Cells(1 + CurrentTable, 15).Value = "ERREUR"
                            oSheet.Cells(1 + CurrentTable, 5).interior.color = Color.LightCoral
                            oSheet.Cells(1 + CurrentTable, 10).interior.color = Color.LightCoral
                        End If

                        If oSheet.Cells(1 + CurrentTable, 6).Value = oSheet.Cells(1 + CurrentTable, 11).Value Then
                            oSheet.Cells(1 + CurrentTable, 16).Value = "OK"
                        Else
                            oSheet.Cells(1 + CurrentTable, 16).Value = "ERREUR"
                            oSheet.Cells(1 + CurrentTable, 6).interior.color = Color.LightCoral
                            oSheet.Cells(1 + CurrentTable, 11).interior.color = Color.LightCoral
                        End If


                        ' The row counter moves only when a row was written, so skipped grid rows
                        ' leave no blank lines in the sheet.
                        CurrentTable = CurrentTable + 1
                    End If
                End If
            End If

        Next


        ' Saves and closes whichever workbook is active, which is the one opened above unless
        ' another became active meanwhile; the Excel application itself stays open.
        oXL.ActiveWorkbook.Save()
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False

    End Sub

    ''' <summary>
    ''' Scans the merged "Circuits" table. An exact case-insensitive RepCir match returns at once.
    ''' Otherwise each row whose zDesiCir contains the reference overwrites the result, so the last
    ''' such row wins. Example: for "C1", with zDesiCir "C1 ECLAIRAGE" at row 3 and "C12 PRISES" at
    ''' row 5 and no RepCir equal to "C1", the result is 5.
    ''' </summary>
    Private Function Rechercher_Row_dans_table(ByVal Str_repere As String, ByVal Ds As DataSet) As Integer

        Dim Row_Number As Integer = -1
        ' A DataSet without a "Circuits" table returns -1.
        If Not Ds.Tables("Circuits") Is Nothing Then
            For i = 0 To Ds.Tables("Circuits").Rows.Count - 1
                If Ds.Tables("Circuits").Rows(i)("RepCir").ToString.ToUpper = Str_repere.ToUpper Then
                    Row_Number = i
                    Exit For
                End If

                If Ds.Tables("Circuits").Rows(i)("zDesiCir").ToString.ToUpper.Contains(Str_repere.ToUpper) Then
                    Row_Number = i
                End If


            Next
        End If
        Return Row_Number
    End Function

#End Region



End Class
