Option Compare Text

Imports System.Array
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports System

Partial Public Class Class_DRANERO_Excel
    Implements IDisposable

    ' Déclarer les variables

    Public Sub Importer_tableau_depuis_excel_SCHEMA_ELEC(ByRef MyDatagridview As DataGridView, adresse_open_excel As String, bool_creer_colonne As Boolean)
        ' Any error after the open moves on to the next statement, so a failed read does not stop
        ' the method. A workbook that cannot be opened is reported instead of the success message.
        On Error Resume Next

        ' The grid is emptied first, so this import replaces its rows instead of adding to them.
        MyDatagridview.Rows.Clear()

        ' oXL must already hold an Excel instance before this call.
        Err.Clear()
        oWB = oXL.Workbooks.Open(adresse_open_excel)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "DRANERO-BRASANIX")
            Exit Sub
        End If
        oXL.Visible = False
        oXL.UserControl = False
        ' Data is read from whichever sheet was active when the workbook was saved.
        oSheet = oWB.ActiveSheet

        Dim Str_valeur_not_vide As String = "Non Vide"
        Dim var_contenu_cell As String
        Dim bool_test_fin_colonne As Boolean = False
        ' Row 1 of the sheet is the header, so reading starts at row 2.
        Dim n As Integer = 1

        Do Until Str_valeur_not_vide = ""
            'On vérifie si la cellule de la troisième colonne est vide
            var_contenu_cell = oSheet.Cells(1 + n, 3).Value
            If Not (var_contenu_cell = "") Then
                bool_test_fin_colonne = False
                'Créer une nouvelle ligne dans le datagridview
                Dim newRowIndex As Integer = MyDatagridview.Rows.Add()      'la méthode Add retourne un intager que l'on sauvegarde dans newRowIndex

                'Attribuer les valeurs des cellules du fichier Excel, dans chaque cellule de chaque colonne du datagridview
                For j As Integer = 0 To MyDatagridview.ColumnCount - 1
                    'On obtient le nombre de colonnes du datagridview et donc l'endroit où s'arrête le deplacement de l'incrementation de la variable "j"  
                    If oSheet.Cells(1 + n, j + 1).Value IsNot Nothing Then
                        ' Grid column j takes Excel column j+1, so column 0 reads column A. Empty
                        ' Excel cells leave the new grid cell at its default.
                        MyDatagridview(j, newRowIndex).Value = oSheet.Cells(1 + n, j + 1).Value
                    End If
                Next

                'Sinon si pas de contenu dans la cellule : alors s'arrête la boucle
            Else
                ' A non-empty cell in column C resets the flag, so only two empty cells in a row
                ' end the scan.
                If (bool_test_fin_colonne = True) Then
                    Str_valeur_not_vide = ""
                    Exit Do
                Else
                    bool_test_fin_colonne = True
                End If

            End If
            n += 1
        Loop

        oWB.Close()
        ' Close(False) closes without saving.
        oXL.ActiveWorkbook.Close(False)

        oXL.DisplayAlerts = False 'Pas de message sauvegarde lors de la fermeture

        MsgBox(My.Resources.Importation_éffectué, vbInformation + vbOKOnly, "DRANERO-BRASANIX")

    End Sub

    ''' <summary>
    ''' With bool_creer_colonne the grid is filled from the sheet as export_tableau_dans_excel
    ''' writes it: one column per header text of row 1, one row per sheet row down to the first
    ''' empty one. Otherwise only updates rows already in the grid. Sheet rows whose column A
    ''' matches no HANDLE are ignored, and no row is ever added.
    ''' </summary>
    Public Sub Importer_tableau_depuis_excel(ByRef MyDatagridview As DataGridView, ByVal adresse_open_excel As String, bool_creer_colonne As Boolean)
        ' A workbook that cannot be opened is reported instead of the success message.
        On Error Resume Next

        Dim i As Integer = 0

        Err.Clear()
        oWB = oXL.Workbooks.Open(adresse_open_excel)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "DRANERO-BRASANIX")
            Exit Sub
        End If
        oXL.Visible = False
        oXL.UserControl = False
        oSheet = oWB.ActiveSheet

        Dim Str_valeur_not_vide As String = "Non Vide"
        If bool_creer_colonne = True Then
            ' Column Names are made as Ajouter_colonne makes them from a header text. Cells are read
            ' into variables first, so that a failed read ends the loops.
            Dim Str_entete As String = oSheet.Cells(1, 1).Value
            Do Until Str_entete = ""
                MyDatagridview.Columns.Add(Replace(Str_entete.ToUpper, " ", "_"), Str_entete)
                Str_entete = ""
                Str_entete = oSheet.Cells(1, MyDatagridview.ColumnCount + 1).Value
            Loop
            Dim Int_ligne_excel As Integer = 2
            Dim Bool_ligne_vide As Boolean = False
            Do Until Bool_ligne_vide = True
                Bool_ligne_vide = True
                Dim Tab_valeurs(MyDatagridview.ColumnCount - 1) As Object
                For j As Integer = 0 To MyDatagridview.ColumnCount - 1
                    Tab_valeurs(j) = oSheet.Cells(Int_ligne_excel, j + 1).Value
                    If Not (Tab_valeurs(j) = Nothing) Then Bool_ligne_vide = False
                Next
                If Bool_ligne_vide = False Then MyDatagridview.Rows.Add(Tab_valeurs)
                Int_ligne_excel += 1
            Loop
            ' The rows are all new, so the HANDLE update below has nothing to do.
            Str_valeur_not_vide = ""
        End If
        Dim bool_test_fin_colonne As Boolean = False
        Dim var_contenu_cell As String
        Dim n As Integer = 1

        '////////////////On parcours toutes les cellules  du fichier Excel de la colonne ////////////////

        Do Until Str_valeur_not_vide = ""
            'On vérifie que la cellule de la première colonne est vide
            var_contenu_cell = oSheet.Cells(1 + n, 1).Value

            ' A non-empty key resets the end flag, so here only two empty cells in a row in column
            ' A end the scan.
            If Not (var_contenu_cell = "") Then

                'Attribuer les valeurs des cellules du fichier Excel, dans chaque cellule de chaque colonne du datagridview
                bool_test_fin_colonne = False

                'On vérifie que la colonne HANDLE de chaque cellule du .Datagridview(i) est bien égale à la cellule de la colonne A du tableur excel
                For i = 0 To MyDatagridview.RowCount - 1
                    ' Under Option Compare Text this match ignores case. Only the first grid row
                    ' with this HANDLE is updated, because of the Exit For below.
                    If MyDatagridview("HANDLE", i).Value.ToString = var_contenu_cell Then
                        ' Fixed layout: A is HANDLE, B is POSITION_X, C is POSITION_Y, E is
                        ' COULEUR, F is LAYER. Column D is not read.
                        If Not MyDatagridview("POSITION_X", i).Value = oSheet.Cells(1 + n, 2).Value Then MyDatagridview("POSITION_X", i).Value = oSheet.Cells(1 + n, 2).Value
                        If Not MyDatagridview("POSITION_Y", i).Value = oSheet.Cells(1 + n, 3).Value Then MyDatagridview("POSITION_Y", i).Value = oSheet.Cells(1 + n, 3).Value
                        If Not MyDatagridview("COULEUR", i).Value = oSheet.Cells(1 + n, 5).Value Then MyDatagridview("COULEUR", i).Value = oSheet.Cells(1 + n, 5).Value
                        If Not MyDatagridview("LAYER", i).Value = oSheet.Cells(1 + n, 6).Value Then MyDatagridview("LAYER", i).Value = oSheet.Cells(1 + n, 6).Value

                        ' Grid columns from index 6 on are matched by name against header row 1,
                        ' not by position.
                        For j As Integer = 6 To MyDatagridview.ColumnCount - 1
                            Dim var_col As String = MyDatagridview.Columns(j).Name
                            ' Only sheet columns G onward are searched, and only as many as the
                            ' grid has columns. With 10 grid columns, G to J are searched.
                            For JJ As Integer = 6 To MyDatagridview.ColumnCount - 1
                                If oSheet.Cells(1, JJ + 1).Value = var_col Then
                                    ' A value is written only when it differs, so unchanged cells
                                    ' keep their value.
                                    If Not MyDatagridview(var_col, i).Value = oSheet.Cells(1 + n, JJ + 1).Value Then MyDatagridview(var_col, i).Value = oSheet.Cells(1 + n, JJ + 1).Value
                                    Exit For
                                End If
                            Next
                        Next

                        Exit For
                    End If
                Next


                'si pas de contenu dans la cellule : alors s'arrête la boucle
            Else

                If (bool_test_fin_colonne = True) Then
                    Str_valeur_not_vide = ""
                    Exit Do
                Else
                    bool_test_fin_colonne = True
                End If

            End If
            n += 1
        Loop

        oWB.Close()
        oXL.ActiveWorkbook.Close(False)

        oXL.DisplayAlerts = False 'Pas de message sauvegarde lors de la fermeture

        MsgBox(My.Resources.Importation_éffectué, vbInformation + vbOKOnly, "DRANERO-BRASANIX")

    End Sub

    ''' <summary>
    ''' Returns 0 for an empty string or any name outside A to AZ.
    ''' </summary>
    Private Function Lettre_colonne_equivalence_chiffre(ByVal Str_Lettre As String) As Integer
        'Converti les désignations alphabétiques de colonne excel en chiffres
        'A = 1, B = 2, ... , Z = 26
        'Puis AA = 27, AB = 28 ... etc jusqu'à AZ = 52

        Lettre_colonne_equivalence_chiffre = 0
        ' Under Option Compare Text these tests ignore case, so "ab" returns 28 and "AS" matches
        ' the "As" line and returns 45.
        If Str_Lettre = "A" Then Lettre_colonne_equivalence_chiffre = 1 : GoTo sortie_fonction
        If Str_Lettre = "B" Then Lettre_colonne_equivalence_chiffre = 2 : GoTo sortie_fonction
        If Str_Lettre = "C" Then Lettre_colonne_equivalence_chiffre = 3 : GoTo sortie_fonction
        If Str_Lettre = "D" Then Lettre_colonne_equivalence_chiffre = 4 : GoTo sortie_fonction
        If Str_Lettre = "E" Then Lettre_colonne_equivalence_chiffre = 5 : GoTo sortie_fonction
        If Str_Lettre = "F" Then Lettre_colonne_equivalence_chiffre = 6 : GoTo sortie_fonction
        If Str_Lettre = "G" Then Lettre_colonne_equivalence_chiffre = 7 : GoTo sortie_fonction
        If Str_Lettre = "H" Then Lettre_colonne_equivalence_chiffre = 8 : GoTo sortie_fonction
        If Str_Lettre = "I" Then Lettre_colonne_equivalence_chiffre = 9 : GoTo sortie_fonction
        If Str_Lettre = "J" Then Lettre_colonne_equivalence_chiffre = 10 : GoTo sortie_fonction
        If Str_Lettre = "K" Then Lettre_colonne_equivalence_chiffre = 11 : GoTo sortie_fonction
        If Str_Lettre = "L" Then Lettre_colonne_equivalence_chiffre = 12 : GoTo sortie_fonction
        If Str_Lettre = "M" Then Lettre_colonne_equivalence_chiffre = 13 : GoTo sortie_fonction
        If Str_Lettre = "N" Then Lettre_colonne_equivalence_chiffre = 14 : GoTo sortie_fonction
        If Str_Lettre = "O" Then Lettre_colonne_equivalence_chiffre = 15 : GoTo sortie_fonction
        If Str_Lettre = "P" Then Lettre_colonne_equivalence_chiffre = 16 : GoTo sortie_fonction
        If Str_Lettre = "Q" Then Lettre_colonne_equivalence_chiffre = 17 : GoTo sortie_fonction
        If Str_Lettre = "R" Then Lettre_colonne_equivalence_chiffre = 18 : GoTo sortie_fonction
        If Str_Lettre = "S" Then Lettre_colonne_equivalence_chiffre = 19 : GoTo sortie_fonction
        If Str_Lettre = "T" Then Lettre_colonne_equivalence_chiffre = 20 : GoTo sortie_fonction
        If Str_Lettre = "U" Then Lettre_colonne_equivalence_chiffre = 21 : GoTo sortie_fonction
        If Str_Lettre = "V" Then Lettre_colonne_equivalence_chiffre = 22 : GoTo sortie_fonction
        If Str_Lettre = "W" Then Lettre_colonne_equivalence_chiffre = 23 : GoTo sortie_fonction
        If Str_Lettre = "X" Then Lettre_colonne_equivalence_chiffre = 24 : GoTo sortie_fonction
        If Str_Lettre = "Y" Then Lettre_colonne_equivalence_chiffre = 25 : GoTo sortie_fonction
        If Str_Lettre = "Z" Then Lettre_colonne_equivalence_chiffre = 26 : GoTo sortie_fonction
        If Str_Lettre = "AA" Then Lettre_colonne_equivalence_chiffre = 27 : GoTo sortie_fonction
        If Str_Lettre = "AB" Then Lettre_colonne_equivalence_chiffre = 28 : GoTo sortie_fonction
        If Str_Lettre = "AC" Then Lettre_colonne_equivalence_chiffre = 29 : GoTo sortie_fonction
        If Str_Lettre = "AD" Then Lettre_colonne_equivalence_chiffre = 30 : GoTo sortie_fonction
        If Str_Lettre = "AE" Then Lettre_colonne_equivalence_chiffre = 31 : GoTo sortie_fonction
        If Str_Lettre = "AF" Then Lettre_colonne_equivalence_chiffre = 32 : GoTo sortie_fonction
        If Str_Lettre = "AG" Then Lettre_colonne_equivalence_chiffre = 33 : GoTo sortie_fonction
        If Str_Lettre = "AH" Then Lettre_colonne_equivalence_chiffre = 34 : GoTo sortie_fonction
        If Str_Lettre = "AI" Then Lettre_colonne_equivalence_chiffre = 35 : GoTo sortie_fonction
        If Str_Lettre = "AJ" Then Lettre_colonne_equivalence_chiffre = 36 : GoTo sortie_fonction
        If Str_Lettre = "AK" Then Lettre_colonne_equivalence_chiffre = 37 : GoTo sortie_fonction
        If Str_Lettre = "AL" Then Lettre_colonne_equivalence_chiffre = 38 : GoTo sortie_fonction
        If Str_Lettre = "AM" Then Lettre_colonne_equivalence_chiffre = 39 : GoTo sortie_fonction
        If Str_Lettre = "AN" Then Lettre_colonne_equivalence_chiffre = 40 : GoTo sortie_fonction
        If Str_Lettre = "AO" Then Lettre_colonne_equivalence_chiffre = 41 : GoTo sortie_fonction
        If Str_Lettre = "AP" Then Lettre_colonne_equivalence_chiffre = 42 : GoTo sortie_fonction
        If Str_Lettre = "AQ" Then Lettre_colonne_equivalence_chiffre = 43 : GoTo sortie_fonction
        If Str_Lettre = "AR" Then Lettre_colonne_equivalence_chiffre = 44 : GoTo sortie_fonction
        If Str_Lettre = "As" Then Lettre_colonne_equivalence_chiffre = 45 : GoTo sortie_fonction
        If Str_Lettre = "AT" Then Lettre_colonne_equivalence_chiffre = 46 : GoTo sortie_fonction
        If Str_Lettre = "AU" Then Lettre_colonne_equivalence_chiffre = 47 : GoTo sortie_fonction
        If Str_Lettre = "AV" Then Lettre_colonne_equivalence_chiffre = 48 : GoTo sortie_fonction
        If Str_Lettre = "AW" Then Lettre_colonne_equivalence_chiffre = 49 : GoTo sortie_fonction
        If Str_Lettre = "AX" Then Lettre_colonne_equivalence_chiffre = 50 : GoTo sortie_fonction
        If Str_Lettre = "AY" Then Lettre_colonne_equivalence_chiffre = 51 : GoTo sortie_fonction
        If Str_Lettre = "AZ" Then Lettre_colonne_equivalence_chiffre = 52 : GoTo sortie_fonction

sortie_fonction:

    End Function


End Class
