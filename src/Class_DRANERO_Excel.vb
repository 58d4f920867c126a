Option Compare Text

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Class_DRANERO_Excel
    Implements IDisposable

    Public oWB As Workbook
    Public oSheet As Excel.Worksheet

    'Déclaration de la gestion automatique de ressources.
    Public Sub Dispose() Implements IDisposable.Dispose
        'Ferme le classeur ouvert pour tester
        Try
            ' Saves and closes the active workbook before the COM objects are released. Any
            ' failure there is ignored so that Dispose still runs.
            Close_excel()
        Catch
        End Try

        'Appelle la méthode Dispose de la ressource gérée.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    'true a été transmis par Dispose.
    'false a été transmis par le finaliseur.
    'Voir la documentation Dispose pour obtenir des conseils sur l'implémentation de cette méthode.
    ' Cette méthode est protégée, donc interdite à l'utilisateur. toutefois, les classes dérivées peuvent la remplacer.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' A second call does nothing once disposed is True.
        If Not Me.disposed Then
            If disposing Then
                ' Dispose de l'état managé (objets managés).
                handle.Dispose()
            End If
            ' Les variables de l'état unmanaged (y compris les objets unmanaged) doivent être libérées
            If Not oSheet Is Nothing Then
                Try
                    Call System.Runtime.InteropServices.Marshal.ReleaseComObject(oSheet)
                Catch
                End Try

                Try
                    Call System.Runtime.InteropServices.Marshal.ReleaseComObject(oWB)
                Catch
                End Try


                Try
                    Call System.Runtime.InteropServices.Marshal.ReleaseComObject(oXL)
                Catch
                End Try

            End If

            Try
                ' Collecting and waiting for finalizers frees the remaining runtime wrappers,
                ' which lets the Excel process exit.
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Catch
            End Try

            Me.disposed = True
        End If
    End Sub

    Public Sub Close_excel()
        On Error Resume Next
        If Not ((oXL.ActiveWorkbook) Is Nothing) Then
            ' Save comes before Close so that no changes are lost.
            oXL.ActiveWorkbook.Save()
            oXL.ActiveWorkbook.Close()
            oXL.DisplayAlerts = False
        End If
    End Sub

    ''' <summary>
    ''' Copies values from the sheet named Str_Name_Sheet into MyDatagridview. A sheet row updates
    ''' the first grid row whose Str_Colonne_UNIQUE cell holds the same text. A grid column is
    ''' filled only when a sheet header in row 1 has the same name.
    ''' </summary>
    Public Sub Importer_ATTRIBUTS_depuis_excel(ByRef MyDatagridview As DataGridView, Str_Colonne_UNIQUE As String, adresse_open_excel As String, Optional Str_Name_Sheet As String = "")
        If MyDatagridview.Columns.Count = 0 Then Exit Sub
        If MyDatagridview.Rows.Count = 0 Then Exit Sub

        If MyDatagridview.Rows.Count + 1 > 10000 Then
            MsgBox("Logiciel limité à 1000lignes", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If
        If MyDatagridview.Columns.Count + 1 > 600 Then
            MsgBox("Logiciel limité à 600 colonnes", MsgBoxStyle.Information, "DRANERO-BrasaNix")
        End If

        ' From here on a failing Excel or grid call does not stop the import; execution goes on
        ' with the next statement.
        On Error Resume Next
        If adresse_open_excel = "" Then Exit Sub
        oWB = oXL.Workbooks.Open(adresse_open_excel)

        If Not (oWB) Is Nothing Then
            oXL.Visible = False
            oXL.UserControl = False
            oSheet = oWB.ActiveSheet

            'Recherche la feuille qui correspond au nom entieré
            Dim BOOLborloop As Boolean = False
            ' With Option Compare Text the name match ignores case. If no sheet matches,
            ' BOOLborloop stays False and only the message below is shown.
            For Each oSheet2 As Worksheet In oWB.Sheets
                Dim name As String = oSheet2.Name
                If name = Str_Name_Sheet Then
                    oSheet = oSheet2
                    BOOLborloop = True
                End If
            Next
            ' selectionner le nom de la feuille qui nous intéresse avec true BOOLborloop == true

            If BOOLborloop Then

                Dim Int_max_ligne As Integer = 0
                For v As Integer = 0 To 10000

                    ' An empty cell gives Nothing, and in VB Nothing = "" is True. The first blank
                    ' cell in column A ends the data. For example, if A1 to A5 are filled and A6
                    ' is empty, Int_max_ligne = 5, header row included.
                    If (Convert.ToString(oSheet.Cells(v + 1, 1).Value) = "") Then
                        Int_max_ligne = v
                        Exit For
                    End If
                Next


                Dim Int_MAX_COLONNE As Integer = 0
                For v As Integer = 0 To 10000
                    ' The header count stops at the first cell that is Nothing. A cell holding an
                    ' empty string still counts as a header.
                    If ((oSheet.Cells(1, v + 1).Value) Is Nothing) Then
                        Int_MAX_COLONNE = v
                        Exit For
                    End If

                Next


                If Int_max_ligne = 0 Then
                    MsgBox("Aucune ligne", MsgBoxStyle.Information, "DRANERO-BrasaNix")
                    Exit Sub
                End If

                ' Value returns a 1-based two-dimensional array read as mydata(row, column).
                ' Columns after ZZ (column 702) are never read.
                Dim oRange2 As Excel.Range = oSheet.Range("A1", "ZZ" & Int_max_ligne)
                Dim mydata = oRange2.Value(System.Reflection.Missing.Value)
                If mydata Is Nothing Then MsgBox("Trop de donnée à importer", MsgBoxStyle.Information, "DRANERO-BrasaNix") : Exit Sub
                'chercher la ligne qui corrrespond :
                Dim str As String = "Non Vide"
                Dim Trouver As Boolean = False

                ' Holds the Excel column number for each grid column, stored as text. Grid columns
                ' with no matching header stay Nothing and are skipped below.
                Dim Tableau_Collonne(0 To MyDatagridview.Columns.Count - 1) As String


                For y As Integer = 0 To Int_MAX_COLONNE

                    Dim Nom_Cellule_excel As String = mydata(1, y + 1)
                    For x As Integer = 0 To MyDatagridview.Columns.Count - 1
                        Dim Nom_Cellule_datagrid As String = MyDatagridview.Columns(x).Name
                        ' Header and grid column names are compared without regard to case because
                        ' of Option Compare Text.
                        If Nom_Cellule_excel = Nom_Cellule_datagrid Then
                            'correspond
                            Tableau_Collonne(x) = y + 1
                        End If

                    Next
                Next

                Dim Str_dataUNIQUE As String = ""
                'rerche qu'elle colonne est unique 
                For p As Integer = 0 To MyDatagridview.Columns.Count - 1
                    If MyDatagridview.Columns(p).Name = Str_Colonne_UNIQUE Then
                        Str_dataUNIQUE = Str_Colonne_UNIQUE
                        Exit For
                    End If
                Next

                ' Row index 0 is the header row, so mydata(1 + ligne, …) runs from sheet row 1 to
                ' row Int_max_ligne.
                For ligne As Integer = 0 To Int_max_ligne - 1
                    Dim COLONNE As Integer = Tableau_Collonne(MyDatagridview.Columns(Str_dataUNIQUE).Index)
                    Dim str_cellule_ligne_excel As String = mydata(1 + ligne, COLONNE)
                    ' Sheet rows with an empty key are skipped.
                    If str_cellule_ligne_excel = "" Then Continue For
                    'chercher str_cellule_ligne_excel dans datagrid collonne str_dataUNIQUE
                    Trouver = False
                    'on parcours le datagridview pour cherche la ligne
                    For y As Integer = 0 To MyDatagridview.RowCount - 1
                        'cherche le mot clé
                        If Convert.ToString(MyDatagridview.Item(MyDatagridview.Columns.Item(Str_dataUNIQUE).Index, y).Value) = str_cellule_ligne_excel Then
                            For x As Integer = 0 To MyDatagridview.ColumnCount - 1
                                If Tableau_Collonne(x) <> Nothing Then
                                    Dim Nx As Integer = Tableau_Collonne(x)

                                    ' Read-only and image columns are never written.
                                    If MyDatagridview.Columns(x).ReadOnly = True Then Continue For

                                    If MyDatagridview.Columns(x).GetType().Name = "DataGridViewImageColumn" Then
                                    Else
                                        Dim str_newvaleur As String = mydata(1 + ligne, Nx)
                                        ' Only values that differ from the grid are written, so
                                        ' unchanged cells are left alone.
                                        If MyDatagridview.Item(x, y).Value = str_newvaleur Then
                                        Else
                                            Ecrire_Valeur_Cellule(MyDatagridview, y, x, str_newvaleur)
                                        End If
                                    End If
                                End If

                            Next

                            Trouver = True
                            ' Only the first grid row with this key is updated. Later duplicates
                            ' of the key in the grid are not touched.
                            Exit For
                        End If

                    Next
                Next
            Else
                MsgBox("La feuille " + Str_Name_Sheet + " est introuvable")

            End If
        End If

        oXL.DisplayAlerts = False
    End Sub
    ''' <summary>
    ''' x is the grid row and p is the grid column, the reverse of the DataGridView(column, row)
    ''' indexer. The value is dropped when the indices are out of range, the cell is read-only, or a
    ''' combo column does not list the value. Any other error is shown in a message box instead of
    ''' being thrown.
    ''' </summary>
    Private Sub Ecrire_Valeur_Cellule(MyDatagridview As DataGridView, x As Integer, p As Integer, Str_valeur As String)
        Try
            ' Vérification des indices de lignes et colonnes
            If x < 0 OrElse x >= MyDatagridview.Rows.Count Then
                Exit Sub ' Si l'index de ligne est hors limites
            End If

            If p < 0 OrElse p >= MyDatagridview.Columns.Count Then
                Exit Sub ' Si l'index de colonne est hors limites
            End If

            ' Accès à la cellule
            Dim oCell As DataGridViewCell = MyDatagridview(p, x)

            ' Vérification que la cellule n'est pas en lecture seule
            If oCell.ReadOnly Then Exit Sub

            ' Vérification pour les colonnes de type ComboBox
            If TypeOf MyDatagridview.Columns(p) Is DataGridViewComboBoxColumn Then
                Dim comboColumn As DataGridViewComboBoxColumn = CType(MyDatagridview.Columns(p), DataGridViewComboBoxColumn)
                If Not comboColumn.Items.Contains(Str_valeur) Then
                    Exit Sub ' Si la valeur n'existe pas dans la liste déroulante, ne rien faire
                End If
            End If


            ' Mise à jour de la valeur
            oCell.Value = Str_valeur

        Catch ex As Exception
            MsgBox("Erreur lors de l'écriture dans la cellule : " & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Writes one sheet row per protected circuit, starting at row 1 of the active sheet. Every
    ''' value is prefixed with "'" so Excel keeps it as text. Without it, values such as "0" or a
    ''' length would become numbers, dates or formulas.
    ''' </summary>
    Public Sub Schema_excel_note_de_calcul(ByRef MyDatagridview As DataGridView, adresse_save_excel As String, name_file_dwg As String, db As Database)
        ' A failing cell write is skipped and the loop continues with the next statement.
        On Error Resume Next

        Dim Classe_NOTE_calcul As New Class_Schema_Note_calcul
        ' Ouvrir le classeur
        oWB = oXL.Workbooks.Open(adresse_save_excel) 'Faute d'optimisation en 2010 on met en publique

        oXL.Visible = False
        oXL.UserControl = False
        oSheet = oWB.ActiveSheet

        '------------------------------------------------- Valeur a changer si besoin pour le document XL cf OXLAXA ---------------------------------------------------------------



        '-------------------------------------------------Traitement de la colonne A "NUMERO" pour vli ---------------------------------------------------------------

        Dim Class_New_Read_Save_Schema111 As New Class_Read_Save_Schema

        ' A partir d'ici, le traitement des données est le même que si l'on avait entré toutes les données dans la variable Datagridview intermédiaire MyDatagridview

        ' c'est ici qu'il va falloir transformer et d'abord créer le Datagridview_liste_bloc qui nous servira pour les VLI coté tableau XL pour avoir les "date des information"
        Dim Datagridview_liste_bloc As DataGridView = Class_New_Read_Save_Schema111.Création_datagridview_liste_bloc(db, System.ComponentModel.ListSortDirection.Ascending)


        'compteur vli
        Dim int_it_compteur_vli As Integer = 0
        Dim Str_COMMENTAIRE_PROPRE_VLI As String = ""


        ' int_it_compteur_vli is shared by both branches. Busbar lines therefore follow directly
        ' after the circuit lines already written, with no gap.
        For Index As Integer = 0 To MyDatagridview.RowCount - 1
            ' Rows whose NOM_DEPART cell is gray are expanded from the drawing through
            ' HANDLE_DEPART. Other rows give one line only when PROTECTION is one of the five
            ' device types listed below. Any other PROTECTION value produces no line.
            If Not MyDatagridview.Item("NOM_DEPART", Index).Style.BackColor = Color.Gray Then
                'Condition si pas protection existante : 
                '-------Traitement de la colonne L "Type de Protection" pour vli ---------------------------------------------------------------

                If (MyDatagridview.Item("PROTECTION", Index).Value = "Disjoncteur" Or MyDatagridview.Item("PROTECTION", Index).Value = "Sectionneur" Or MyDatagridview.Item("PROTECTION", Index).Value = "Interrupteur" Or MyDatagridview.Item("PROTECTION", Index).Value = "Disjoncteur différentiel" Or MyDatagridview.Item("PROTECTION", Index).Value = "Interrupteur différentiel") Then
                    'colonne A
                    oSheet.Cells(1 + int_it_compteur_vli, 1).Value = "'" & MyDatagridview.Item("NOM_DEPART", Index).Value

                    'colonne B
                    oSheet.Cells(1 + int_it_compteur_vli, 2).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_Type_Départ(MyDatagridview.Item("DESCRIPTION", Index).Value)

                    'colonne C
                    oSheet.Cells(1 + int_it_compteur_vli, 3).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_Type_CIRCUIT(MyDatagridview.Item("TYPE_PROTECTION", Index).Value)

                    'colonne D "Qute" pour vli 
                    oSheet.Cells(1 + int_it_compteur_vli, 4).Value = "'" & "1"

                    'colonne E
                    oSheet.Cells(1 + int_it_compteur_vli, 5).Value = "'" & MyDatagridview.Item("PUISSANCE", Index).Value

                    'colonne F
                    oSheet.Cells(1 + int_it_compteur_vli, 6).Value = "'" & MyDatagridview.Item("LONGUEUR", Index).Value

                    'colonne G
                    oSheet.Cells(1 + int_it_compteur_vli, 7).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_TYPE_DISJONCTEUR(MyDatagridview.Item("TYPE", Index).Value)

                    'colonne H
                    oSheet.Cells(1 + int_it_compteur_vli, 8).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_DIFFERENTIEL(MyDatagridview.Item("DIFFERENTIEL", Index).Value)

                    'colonne I
                    oSheet.Cells(1 + int_it_compteur_vli, 9).Value = "'" & Str_COMMENTAIRE_PROPRE_VLI

                    'colonne J
                    oSheet.Cells(1 + int_it_compteur_vli, 10).Value = "'" & "0"

                    'colonne M
                    oSheet.Cells(1 + int_it_compteur_vli, 13).Value = "'" & MyDatagridview.Item("DESCRIPTION", Index).Value


                    int_it_compteur_vli = int_it_compteur_vli + 1

                End If
            Else
                'ici le programme doit refaire toute l'opération pour trouver l'handle de concerné dans le schéma avec la boucle jusqu'a trouver la bonne ligne dans le datagridview 
                'puis une fois trouvé le programme doit se rendre sur le schéma concerné 
                'on doit donc refaire la boucle ici 

                Dim Str_handle_depart As String = MyDatagridview.Item("HANDLE_DEPART", Index).Value

                'on charge ici les informations du tableau de schema pour que l'utilisateur puisse modifier u des schema
                'cette opertation prends du temps
                Dim Form_JDB As New Form_JDB_Schema_Elec(Str_handle_depart)
                ' A new form and reader are built for every gray row, so the time this takes grows
                ' with the number of busbars.
                Dim Class_New_Read_Save_Schema3 As New Class_Read_Save_Schema
                ' Datagridview_liste_bloc is built once before the loop and reused for every
                ' busbar.
                Class_New_Read_Save_Schema3.Read_Schema_pour_remplir_datagridview_JDB(db, Str_handle_depart, Form_JDB, Datagridview_liste_bloc)


                ' par consequent, le programme doit repeter ici toutes les étapes
                '-------Traitement de la colonne A "Nombre de Circuit" pour vli ---------------------------------------------------------------
                For y As Integer = 0 To Form_JDB.DataGridView_JDB.Rows.Count - 1
                    ' Busbar rows whose PROTECTION is Nothing or empty produce no line and do not
                    ' advance the counter.
                    If Not (Form_JDB.DataGridView_JDB.Item("PROTECTION", y).Value = Nothing) Then
                        If Not (Form_JDB.DataGridView_JDB.Item("PROTECTION", y).Value = "") Then
                            'colonne A - Pas de nom de départ pour le Jeub de barre)
                            oSheet.Cells(1 + int_it_compteur_vli, 1).Value = "'"

                            'colonne B
                            oSheet.Cells(1 + int_it_compteur_vli, 2).Value = "'Jeu Barres"

                            'colonne C
                            oSheet.Cells(1 + int_it_compteur_vli, 3).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_Type_CIRCUIT(Form_JDB.DataGridView_JDB.Item("TYPE_PROTECTION", y).Value)


                            'colonne D "Nombre de circuit" pour vli 
                            oSheet.Cells(1 + int_it_compteur_vli, 4).Value = "'" & "1"

                            'colonne E "INTENSITE"
                            oSheet.Cells(1 + int_it_compteur_vli, 5).Value = "'" & Form_JDB.DataGridView_JDB.Item("INTENSITE", y).Value

                            'colonne G
                            oSheet.Cells(1 + int_it_compteur_vli, 7).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_TYPE_DISJONCTEUR(Form_JDB.DataGridView_JDB.Item("TYPE", y).Value)

                            'colonne H
                            oSheet.Cells(1 + int_it_compteur_vli, 8).Value = "'" & Classe_NOTE_calcul.Mise_en_forme_Note_de_calcul_DIFFERENTIEL(Form_JDB.DataGridView_JDB.Item("DIFFERENTIEL", y).Value)

                            'colonne J "COMMENTAIRE"

                            oSheet.Cells(1 + int_it_compteur_vli, 10).Value = "'0"


                            'colonne M
                            oSheet.Cells(1 + int_it_compteur_vli, 13).Value = "'"


                            int_it_compteur_vli = int_it_compteur_vli + 1
                        End If
                    End If

                Next
                Form_JDB.Dispose()
            End If
        Next

        ' Enregistrer le classeur
        oXL.ActiveWorkbook.Save()
        ' The workbook is saved before it is closed, so Close has no unsaved changes to ask about.
        oXL.ActiveWorkbook.Close()
        oXL.DisplayAlerts = False

    End Sub
End Class
