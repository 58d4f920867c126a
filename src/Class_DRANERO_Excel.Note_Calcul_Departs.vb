Option Compare Text

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Class_DRANERO_Excel
    Implements IDisposable
    ' Class variables


    ''' <summary>
    ''' Fonction pour exporter les données de la grille Départ dans le fichier type de note de calcul
    ''' </summary>
    ''' <param name="MyDatagridview"></param>
    ''' <param name="adresse_save_excel"></param>
    Sub Schema_excel_note_de_calcul_suivant_départ(ByRef MyDatagridview As DataGridView, adresse_save_excel As String, name_file_dwg As String, db As Teigha.DatabaseServices.Database)
        ' Any failing statement below, except opening the file, is skipped and execution continues,
        ' so a failed cell write does not stop the export.
        On Error Resume Next

        Dim note_calcul As New Class_Schema_Note_calcul

        'Ouvre le fichier Excel
        Err.Clear()
        oWB = oXL.Workbooks.Open(adresse_save_excel)  'Ouvre le fichier défini par l'adresse
        If Err.Number <> 0 Then
            Dim erreur_ouverture As Exception = Err.GetException()
            On Error GoTo 0
            Throw erreur_ouverture
        End If

        oXL.Visible = False 'Rend invisible l'application excel
        oXL.UserControl = False 'Empêche l'utilisateur du PC de piloter Excel

        ' Rows go to whichever sheet was active when the template was last saved.
        oSheet = oWB.ActiveSheet

        ' i [double] : Variable de ligne intermédiaire
        Dim i As Double = 0
        i = 175
        i = i + 15

        '--------------Paramèttre liste par mini appareil dans le fichier dwg -------------------------------

        Dim Class_RS = New Class_Read_Save_Schema
        Dim datagridview_liste_Mini_app As DataGridView = Class_RS.Création_datagridview_liste_bloc(db, System.ComponentModel.ListSortDirection.Ascending)

        Dim texte_dalle As String = ""
        'remplir les mécanismes à la suite sur excel
        Dim Numero_ligne = 0
        For n = 0 To MyDatagridview.RowCount - 1

            ' Greyed-out rows and rows without a name use no sheet row, so written rows stay
            ' contiguous from row 1.
            If MyDatagridview("NOM_DEPART", n).Style.BackColor <> Color.Gray Then
                ' A missing cell value compares equal to "" here, so those rows are skipped too.
                If Not MyDatagridview("NOM_DEPART", n).Value = "" Then

                    'ecris sur la premiere ligne
                    'excel colonne et ligne doivent commencer par un
                    oSheet.Cells(1 + Numero_ligne, 1).Value = "'" & MyDatagridview("NOM_DEPART", n).Value 'NOM DU DEPART
                    ' The leading apostrophe makes Excel keep every value as text, so power,
                    ' length and "0" are not converted to numbers.
                    oSheet.Cells(1 + Numero_ligne, 2).Value = "'" & note_calcul.Mise_en_forme_Note_de_calcul_Type_Départ(MyDatagridview("DESCRIPTION", n).Value) 'TYPE DE DEPART
                    oSheet.Cells(1 + Numero_ligne, 3).Value = "'" & note_calcul.Mise_en_forme_Note_de_calcul_Type_CIRCUIT(MyDatagridview("TYPE_PROTECTION", n).Value)    'type de circuit
                    oSheet.Cells(1 + Numero_ligne, 4).Value = "'1"  'phase p
                    oSheet.Cells(1 + Numero_ligne, 5).Value = "'" & MyDatagridview("PUISSANCE", n).Value 'puissance en w
                    oSheet.Cells(1 + Numero_ligne, 6).Value = "'" & MyDatagridview("LONGUEUR", n).Value 'longueur cable 
                    oSheet.Cells(1 + Numero_ligne, 7).Value = "'" & note_calcul.Mise_en_forme_Note_de_calcul_TYPE_DISJONCTEUR(MyDatagridview("TYPE", n).Value) 'Type disjoncteur
                    oSheet.Cells(1 + Numero_ligne, 8).Value = "'" & note_calcul.Mise_en_forme_Note_de_calcul_DIFFERENTIEL(MyDatagridview("DIFFERENTIEL", n).Value)
                    oSheet.Cells(1 + Numero_ligne, 9).Value = "'" & texte_dalle
                    oSheet.Cells(1 + Numero_ligne, 10).Value = "'0"
                    oSheet.Cells(1 + Numero_ligne, 13).Value = "'" & MyDatagridview("DESCRIPTION", n).Value 'DESCRIPTION
                    ' Advances only after a written row; Excel rows start at 1, so the first
                    ' circuit goes to row 1.
                    Numero_ligne += 1
                End If
            End If
        Next

        ''' Save file
        oXL.ActiveWorkbook.Save()

        '' It's necessary to close workbook when we are using Excel VSTO application.
        oXL.ActiveWorkbook.Close()

        oXL.DisplayAlerts = False

    End Sub

End Class
