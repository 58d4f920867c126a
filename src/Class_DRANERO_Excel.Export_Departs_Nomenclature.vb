Imports Microsoft.Office.Interop

Partial Public Class Class_DRANERO_Excel
    Implements IDisposable

    ''' <summary>
    ''' Write the feeder grid to the "Les départs" sheet from row 2 down. oXL must already hold a
    ''' running Excel instance because none is created here. A workbook that cannot be opened is
    ''' reported and nothing is written; after the open, any failing step is skipped and the next
    ''' one still runs, so callers get no exception.
    ''' </summary>
    Public Sub Liste_Départs_dans_excel(ByRef MyDatagridview As DataGridView, adresse_save_excel As String, name_file_dwg As String)
        'Declaration des variables
        On Error Resume Next

        'Ouverture du classeur excel
        Err.Clear()
        oWB = oXL.Workbooks.Open(adresse_save_excel)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "DRANERO-BRASANIX")
            Exit Sub
        End If

        'Rendre l'application invisible
        oXL.Visible = False
        oXL.UserControl = False

        'Renvoi la feuille de calcul indiquée
        oSheet = oWB.Worksheets("Les départs")


        Dim cpt_inc As Integer = 0

        ' Row 1 keeps the sheet's headers. The row counter only moves on written rows, so the gray
        ' rows leave no gaps.
        Dim cpt_cellule As Integer = 2

        'Deproteger la feuille excel
        oSheet.Unprotect("DRANERO")

        Dim rowedit_datagrid As Integer

        For rowedit_datagrid = 0 To MyDatagridview.RowCount - 1 '- 1 Le -1 on le met uniquement pour le row count
            'Attention le compteur la ligne 2 commence pour le nb de ligne+1 car sinon il fait:
            '1 2 2 3 3 3
            '1 2 2 2 3 3
            If MyDatagridview.Item("NOM_DEPART", rowedit_datagrid).Style.BackColor = Color.Gray Then
                ' Gray rows only separate folios. They are never written; they raise the folio
                ' number for the rows that follow. Rows before the first gray row get "Folio : 0",
                ' and rows after the second gray row get "Folio : 2".
                cpt_inc = cpt_inc + 1
            Else
                ' The leading apostrophe makes Excel store each value as literal text, so "007"
                ' keeps its zeros and "=x" is not read as a formula.
                oSheet.Cells(cpt_cellule, 1).Value = "'Folio : " & cpt_inc
                oSheet.Cells(cpt_cellule, 2).Value = "'" & MyDatagridview.Item("NOM_DEPART", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 3).Value = "'" & MyDatagridview.Item("DESCRIPTION", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 4).Value = "'" & MyDatagridview.Item("TYPE_CABLE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 5).Value = "'" & MyDatagridview.Item("CABLE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 6).Value = "'" & MyDatagridview.Item("PUISSANCE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 7).Value = "'" & MyDatagridview.Item("LONGUEUR", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 8).Value = "'" & MyDatagridview.Item("COMMENTAIRE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 9).Value = "'" & MyDatagridview.Item("TYPE_PROTECTION", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 10).Value = "'" & MyDatagridview.Item("PROTECTION", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 11).Value = "'" & MyDatagridview.Item("REPERE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 12).Value = "'" & MyDatagridview.Item("INTENSITE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 13).Value = "'" & MyDatagridview.Item("DIFFERENTIEL", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 14).Value = "'" & MyDatagridview.Item("TYPE", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 15).Value = "'" & MyDatagridview.Item("AMONT_RAC", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 16).Value = "'" & MyDatagridview.Item("APRES_PROT", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 17).Value = "'" & MyDatagridview.Item("REPERE_APRES_PROT", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 18).Value = "'" & MyDatagridview.Item("ACCESSOIRE_PROTECTION", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 19).Value = "'" & MyDatagridview.Item("REPERE_ACCESSOIRE_PROTECTION", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 20).Value = "'" & MyDatagridview.Item("RACCORDEMENT", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 21).Value = "'" & MyDatagridview.Item("REPERE_RACCORDEMENT", rowedit_datagrid).Value
                oSheet.Cells(cpt_cellule, 22).Value = "'" & MyDatagridview.Item("Column_Nom_bornier", rowedit_datagrid).Value
                cpt_cellule = cpt_cellule + 1
            End If

        Next
        Dim cpt_width As Integer

        For cpt_width = 0 To 22 'Le nb de colonnes dans mon datagridview qui a level peut partir doit etre le max (22 dans dessin actuel)
            oSheet.Rows(cpt_width).EntireColumn.AutoFit() 'Taille automatique de la taille de la colonnes
        Next

        'Proteger la feuille excel
        oSheet.Protect("DRANERO", AllowFormattingColumns:=True)

        'Sauver le classeur
        oXL.ActiveWorkbook.Save()
        oXL.ActiveWorkbook.Close()

        oXL.DisplayAlerts = False

    End Sub

    ''' <summary>
    ''' Writes every column and row of the grid into a new workbook saved at adresse_save_excel.
    ''' </summary>
    Public Sub export_tableau_dans_excel(ByRef MyDatagridview As DataGridView, adresse_save_excel As String)
        'Declaration des variables
        On Error Resume Next

        'Creation du classeur
        oWB = oXL.Workbooks.Add

        'Rendre l'application invisible
        oXL.Visible = False
        oXL.UserControl = False

        'Renvoi la feuille de calcul indiquée
        oSheet = oWB.ActiveSheet

        Dim i As Integer

        For i = 0 To MyDatagridview.ColumnCount - 1
            oSheet.Cells(1, i + 1).Value = MyDatagridview.Columns(i).HeaderText
        Next i

        Dim curRow As Integer
        Dim curColumn As Integer
        Dim curCell As String


        For curRow = 0 To MyDatagridview.RowCount - 1
            For curColumn = 0 To MyDatagridview.ColumnCount - 1
                curCell = "'" & MyDatagridview.Item(curColumn, curRow).Value
                With oSheet
                    ' Grid cell (column c, row r) goes to sheet row r+2, column c+1, below the
                    ' header row. For example, (0,0) lands in A2.
                    .Cells(2 + curRow, curColumn + 1).Value = curCell
                End With
            Next curColumn
        Next curRow


        Dim cpt_width As Integer

        For cpt_width = 0 To MyDatagridview.ColumnCount - 1
            oSheet.Rows(cpt_width).EntireColumn.AutoFit() 'Taille automatique de la taille de la colonnes
        Next

        'Sauver le classeur
        oXL.ActiveWorkbook.SaveAs(adresse_save_excel)
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False


    End Sub

    Public Sub Nomenclature_dans_excel(ByRef DataGridView_Nomenclature As DataGridView, ByRef OpenFileDialog_DWG As OpenFileDialog, ByRef SaveFileDialog_Excel As SaveFileDialog, adresse_save As String)
        'Declaration des variables
        On Error Resume Next

        'Definition du nom du dossier 
        Dim nom_dessin As String
        nom_dessin = InputBox(My.Resources.Resources.Souhaitez_vous_intégrer_un_tit0, "DRANERO-BrasaNix", OpenFileDialog_DWG.SafeFileName)

        'Ouverture du classeur excel
        oWB = oXL.Workbooks.Open(adresse_save)

        'Rendre l'application invisible
        oXL.Visible = False
        oXL.UserControl = False

        'Renvoi la feuille de calcul indiquée
        oSheet = oWB.ActiveSheet

        'Entete du tableau
        Dim mon_entete As New Class_Fichier_Ini

        oSheet.Cells(2, 3).Value = mon_entete.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        oSheet.Cells(3, 3).Value = mon_entete.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        oSheet.Cells(4, 3).Value = mon_entete.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        oSheet.Cells(5, 3).Value = mon_entete.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")
        oSheet.Cells(7, 1).Value = nom_dessin

        'Ajout du logo
        oSheet.Shapes.AddPicture(mon_entete.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO"), Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoCTrue, 20, 20, 350, 62)

        Dim cpt_hauteur_image As Double = 0 'Position verticale de l'image 
        ' The first image top is 175 + 15 = 190 points. Each row adds 99.75, so row index 2 starts
        ' at 389.5.
        cpt_hauteur_image = 175

        'Espace vide entre l'entete et le tableau
        cpt_hauteur_image = cpt_hauteur_image + 15

        Dim cpt_nb_ligne As Integer

        For cpt_nb_ligne = 0 To DataGridView_Nomenclature.RowCount - 1
            ' Parts rows start at sheet row 11, below the header block written in rows 2 to 7.
            oSheet.Rows(11 + cpt_nb_ligne).RowHeight = 100
            'Définition du chemin de l'image
            Dim adresse_image As String = IO.Path.GetDirectoryName(SaveFileDialog_Excel.FileName) & "\Temp_DRANERO\".Replace("\", IO.Path.DirectorySeparatorChar) & DataGridView_Nomenclature.Item("Column_Nom_Bloc", cpt_nb_ligne).Value & ".jpg"

            Dim bmp_image_1 As Bitmap
            bmp_image_1 = DataGridView_Nomenclature.Item("Column_Image", cpt_nb_ligne).Value

            'Sauvegarde de l'image
            bmp_image_1.Save(adresse_image, System.Drawing.Imaging.ImageFormat.Jpeg)

            'Verification si l'image exite bien
            If System.IO.File.Exists(adresse_image) Then
                ' A picture is only added when the JPEG was actually written.
                oSheet.Shapes.AddPicture(adresse_image, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoCTrue, 1, cpt_hauteur_image, 155, 70)
            End If

            cpt_hauteur_image = cpt_hauteur_image + 99.75

            'Ajout dans les cellules
            oSheet.Cells(11 + cpt_nb_ligne, 1).Value = DataGridView_Nomenclature.Item("Column_Nom_Bloc", cpt_nb_ligne).Value
            oSheet.Cells(11 + cpt_nb_ligne, 2).Value = DataGridView_Nomenclature.Item("Column_Nomenclature_Description", cpt_nb_ligne).Value
            oSheet.Cells(11 + cpt_nb_ligne, 3).Value = DataGridView_Nomenclature.Item("Column_Quantité", cpt_nb_ligne).Value

            'Supression de l'image
            System.IO.File.Delete(adresse_image)

        Next

        'Sauver le classeur
        oXL.ActiveWorkbook.Save()
        oXL.ActiveWorkbook.Close()

        oXL.DisplayAlerts = False
    End Sub

End Class
