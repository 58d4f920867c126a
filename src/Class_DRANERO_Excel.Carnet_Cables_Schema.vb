' Copies a cable list between a DataGridView and Excel workbooks, driving Excel through the
' class's shared oXL application and its oWB and oSheet fields. The import reads rows of the "Les
' départs" sheet into grid cells through a helper that writes a cell only when its value differs.
' The export fills a workbook's active sheet with company details from the settings file, an
' optional title, a logo and the grid rows, then saves it. Each entry point reassigns oWB and
' oSheet, and Close_excel_schema acts on whichever workbook Excel reports as active. Option
' Compare Text makes the = and <> string comparisons below case-insensitive.
Option Compare Text

Imports SEND_MAIL_PLSBRASANIX
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports Unikey.Net
Imports Menu_Principal_Schema


Partial Public Class Class_DRANERO_Excel
    Implements IDisposable

    Sub Importer_Carnet_cables_depuis_excel(ByRef MyDatagridview As DataGridView, ByVal adresse_open_excel As String)
        '* POUR IMPORTER CARNET CABLES DANS EXCEL
        On Error GoTo Erreur_importation
        ' Cleared first so that if Open fails, the error handler does not close a workbook left
        ' over from an earlier call.
        oWB = Nothing

        oWB = oXL.Workbooks.Open(adresse_open_excel)
        oXL.Visible = False
        oXL.UserControl = False

        ' A workbook without this sheet raises an error, which jumps to the handler and skips the
        ' whole import.
        oSheet = oWB.Worksheets("Les départs")

        Dim Int_ligne_dans_excel As Integer = 0

        ' Sheet reading starts at row 2. Grey grid rows do not use up a sheet row: with grid rows
        ' 0 (grey), 1 and 2, row 1 reads sheet row 2 and row 2 reads sheet row 3.
        Int_ligne_dans_excel = 2

        ' The export writes one sheet row per non-grey grid row, so both advance together.
        For i = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("NOM_DEPART", i).Style.BackColor = Color.Gray Then Continue For

            ' An empty cell gives Nothing, and a numeric cell is converted to its text form.
            Dim Str_valeur As String = oSheet.Cells(Int_ligne_dans_excel, 1).Value

            ' Turning Nothing into "" lets the Contains call below run without a null reference.
            If Str_valeur = Nothing Then
                Str_valeur = ""
            End If

            ' A sheet row without "Folio" in column A leaves this grid row unchanged, and the next
            ' grid row reads the next sheet row.
            If Str_valeur.Contains("Folio") Then

                ' Sheet columns 2 to 22 map in order to the 21 grid columns named here. Each cell
                ' is converted to String as it is passed, so an empty cell arrives as Nothing.
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 2).Value, MyDatagridview, "NOM_DEPART", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 3).Value, MyDatagridview, "DESCRIPTION", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 4).Value, MyDatagridview, "TYPE_CABLE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 5).Value, MyDatagridview, "CABLE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 6).Value, MyDatagridview, "PUISSANCE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 7).Value, MyDatagridview, "LONGUEUR", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 8).Value, MyDatagridview, "COMMENTAIRE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 9).Value, MyDatagridview, "TYPE_PROTECTION", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 10).Value, MyDatagridview, "PROTECTION", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 11).Value, MyDatagridview, "REPERE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 12).Value, MyDatagridview, "INTENSITE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 13).Value, MyDatagridview, "DIFFERENTIEL", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 14).Value, MyDatagridview, "TYPE", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 15).Value, MyDatagridview, "AMONT_RAC", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 16).Value, MyDatagridview, "APRES_PROT", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 17).Value, MyDatagridview, "REPERE_APRES_PROT", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 18).Value, MyDatagridview, "ACCESSOIRE_PROTECTION", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 19).Value, MyDatagridview, "REPERE_ACCESSOIRE_PROTECTION", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 20).Value, MyDatagridview, "RACCORDEMENT", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 21).Value, MyDatagridview, "REPERE_RACCORDEMENT", i)
                Verifier_et_importation_element_depuis_excel(oSheet.Cells(Int_ligne_dans_excel, 22).Value, MyDatagridview, "Column_Nom_bornier", i)

            End If
            ' Advances on every non-grey grid row, whether or not the sheet row matched.
            Int_ligne_dans_excel += 1

        Next

        ' Closes the workbook Excel reports as active, which here is the one just opened.
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False

        MsgBox(My.Resources.Resources.Importations_éffectuées, MsgBoxStyle.Information, "DRANERO-BRASANIX")
        Exit Sub

Erreur_importation:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "DRANERO-BRASANIX")
        On Error Resume Next
        ' Closes the workbook without saving. On Error Resume Next stops a failure here from
        ' raising a second error.
        If Not oWB Is Nothing Then oWB.Close(False)

    End Sub

    ''' <summary>
    ''' Because of Option Compare Text, "abc" in the sheet and "ABC" in the grid count as equal, so
    ''' the grid keeps "ABC". Nothing and "" also compare equal, so an empty sheet cell leaves an
    ''' empty grid cell untouched.
    ''' </summary>
    Private Sub Verifier_et_importation_element_depuis_excel(ByVal Str_Valeur_excel As String, ByRef MyDatagridview As DataGridView, ByVal Str_nom_colonne As String, ByVal Int_row As Integer)
        If Not (MyDatagridview.Item(Str_nom_colonne, Int_row).Value = Str_Valeur_excel) Then
            MyDatagridview.Item(Str_nom_colonne, Int_row).Value = Str_Valeur_excel
        End If
    End Sub

    ''' <summary>
    ''' Opens a workbook hidden and points oSheet at its active sheet. Close_excel_schema saves and
    ''' closes it later.
    ''' </summary>
    Sub Open_excel_schema(ByVal adresse_save_excel As String)
        '* POUR IMPORTER CARNET CABLES DANS EXCEL
        oWB = oXL.Workbooks.Open(adresse_save_excel)
        oXL.Visible = False
        oXL.UserControl = False
        oSheet = oWB.ActiveSheet
    End Sub

    Sub Close_excel_schema()
        ' Errors while saving or closing are ignored, so this call never reports a failure.
        On Error Resume Next

        If Not oXL.ActiveWorkbook Is Nothing Then
            oXL.ActiveWorkbook.Save()
            oXL.ActiveWorkbook.Close()
            oXL.DisplayAlerts = False
        End If

    End Sub

    ''' <summary>
    ''' Under On Error Resume Next, any failing step is skipped and the export goes on, for example
    ''' a missing logo file or a cell write that fails.
    ''' </summary>
    Sub Schema_Carnet_cables_dans_excel(ByRef MyDatagridview As DataGridView, ByVal adresse_save_excel As String, ByVal name_file_dwg As String)
        '* POUR EXPORTER CARNET CABLES DANS EXCEL
        On Error Resume Next

        Dim title As String = ""

        If Form_Schema_Elec.Bool_afficher_message Then
            ' The prompt shows the drawing name as its default. Cancelling returns "", so A7 is
            ' left blank.
            title = InputBox(My.Resources.Resources.Souhaitez_vous_intégrer_un_tit, "DRANERO-BrasaNix", name_file_dwg)
        End If


        oWB = oXL.Workbooks.Open(adresse_save_excel)
        oXL.Visible = False
        oXL.UserControl = False
        oSheet = oWB.ActiveSheet

        Dim Class_Fichier_Ini1 As New Class_Fichier_Ini

        ' Cells F2 to F5 get the company name, address, city and contact from the settings file.
        oSheet.Cells(2, 6).Value = Class_Fichier_Ini1.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-NOM")
        oSheet.Cells(3, 6).Value = Class_Fichier_Ini1.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-ADRESSE")
        oSheet.Cells(4, 6).Value = Class_Fichier_Ini1.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-VILLE")
        oSheet.Cells(5, 6).Value = Class_Fichier_Ini1.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-SOCIETE-CONTACT")
        oSheet.Cells(7, 1).Value = title

        ' The logo is embedded without a link, placed 20 points from the top left and sized 350 by
        ' 62 points.
        oSheet.Shapes.AddPicture(Class_Fichier_Ini1.Function_Read_Valeur_Fichier_INI_XML("SOCIETE", "INFO-LOGO"),
                                 Microsoft.Office.Core.MsoTriState.msoFalse,
                                 Microsoft.Office.Core.MsoTriState.msoCTrue,
                                 20, 20, 350, 62)



        ' Counts the rows written so far, so skipped grid rows leave no gaps. If grid row 0 is
        ' written, row 1 is all empty and row 2 is written, they land on sheet rows 11 and 12.
        Dim Int_nombre_ligne As Integer = 0

        For i = 0 To MyDatagridview.RowCount - 1
            If MyDatagridview.Item("NOM_DEPART", i).Style.BackColor = Color.Gray Then Continue For
            ' A row is exported if at least one of these eight cells is non-empty. A cell holding
            ' Nothing compares equal to "" and counts as empty.
            If MyDatagridview.Item("NOM_DEPART", i).Value <> "" Or
                MyDatagridview.Item("DESCRIPTION", i).Value <> "" Or
                MyDatagridview.Item("TYPE_CABLE", i).Value <> "" Or
                MyDatagridview.Item("CABLE", i).Value <> "" Or
                MyDatagridview.Item("LONGUEUR", i).Value <> "" Or
                MyDatagridview.Item("REPERE", i).Value <> "" Or
                MyDatagridview.Item("REPERE_RACCORDEMENT", i).Value <> "" Or
                MyDatagridview.Item("Column_Nom_bornier", i).Value <> "" Then

                ' The leading apostrophe makes Excel store the value as text, so a value like
                ' "007" keeps its leading zeros and is not read as a number.
                oSheet.Cells(11 + Int_nombre_ligne, 1).Value = "'" & MyDatagridview.Item("NOM_DEPART", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 2).Value = "'" & MyDatagridview.Item("DESCRIPTION", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 3).Value = "'" & MyDatagridview.Item("TYPE_CABLE", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 4).Value = "'" & MyDatagridview.Item("CABLE", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 5).Value = "'" & MyDatagridview.Item("LONGUEUR", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 6).Value = "'" & MyDatagridview.Item("REPERE", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 7).Value = "'" & MyDatagridview.Item("REPERE_RACCORDEMENT", i).Value
                oSheet.Cells(11 + Int_nombre_ligne, 8).Value = "'" & MyDatagridview.Item("Column_Nom_bornier", i).Value

                Int_nombre_ligne += 1
            End If
        Next

        ' Saves over the file that was opened, since no other path is given.
        oXL.ActiveWorkbook.Save()
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False

    End Sub

End Class
