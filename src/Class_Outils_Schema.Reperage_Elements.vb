' Assigns reference labels (repères) to the rows of an element-list grid that holds handle, X, Y,
' reference, name, equivalence and visibility columns. The grid is the shared state: one routine
' drops rows whose visibility is not in a model list, one rebinds the grid to a table sorted by X
' then Y, and the others write Column_Repere for rows chosen by their Column_Equivalence label.
' The numbering loops walk rows by index, so the grid's current order decides which number each
' element gets. Rows labelled "Repère - Folios" act as folio separators in the letter/number and
' protection schemes. Option Compare Text makes = and <> string tests case-insensitive, but not
' String.Contains.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Microsoft.Office.Interop
Imports office = Microsoft.Office.Core
Imports System.Data.OleDb
Imports System.Xml.XPath
Imports System.Math
Imports OpenSmcLib
Imports Teigha.Internal

Partial Public Class Class_Outils_Schema
    Implements IDisposable

#Region "Reperage elements"
    ''' <summary>
    ''' Removes rows whose non-empty visibility matches no item of the model list; rows with an
    ''' empty visibility are kept.
    ''' </summary>
    Private Sub Effacer_bloc_en_fonction_visiblite(ByVal Listebox_model As ListBox, ByVal My_DataGridView_Liste_Element As DataGridView)

        Dim int_i As Integer, int_J As Integer
        Dim String_visible As String
        Dim Bool_Visiblite_model_trouve As Boolean

        int_i = 0
        ' The loop stops at index Rows.Count - 1, so the last grid row is never examined; the
        ' bound is re-read on each pass, so it follows removals.
        Do While int_i <> My_DataGridView_Liste_Element.Rows.Count - 1 'on parcours toutes les visibilites de la liste des elements

            String_visible = My_DataGridView_Liste_Element.Item("Column_Visibilite", int_i).Value
            If String_visible <> Nothing Then
                If String_visible <> "" Then

                    Bool_Visiblite_model_trouve = False
                    For int_J = 0 To Listebox_model.Items.Count - 1 'on recherche cette visibilite dans les modeles

                        ' Case-insensitive because of Option Compare Text.
                        If String_visible = Listebox_model.Items(int_J) Then

                            Bool_Visiblite_model_trouve = True
                            Exit For

                        End If

                    Next

                    If Bool_Visiblite_model_trouve = False Then

                        ' After RemoveAt the next row shifts into index int_i; the decrement
                        ' cancels the increment at the end of the loop so the shifted row is
                        ' tested too.
                        My_DataGridView_Liste_Element.Rows.RemoveAt(int_i)
                        int_i = int_i - 1

                    End If

                End If
            End If

            int_i = int_i + 1
        Loop

    End Sub
    ''' <summary>
    ''' Copies six columns of every row into a DataTable and rebinds the grid to it in X, Y order;
    ''' Column_Visibilite is not copied into the table.
    ''' </summary>
    Private Sub Trie_Colonne_X_et_Y_Liste_Element(ByRef My_DataGridView_Liste_Element As DataGridView)
        Dim tablo As New Data.DataTable
        Try

            With tablo
                ' Columns "1" and "2" are typed Double so the sort is numeric rather than textual
                ' (9 before 10).
                .Columns.Add("0", GetType(String))
                .Columns.Add("1", GetType(Double))
            End With
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
        End Try

        tablo.Columns.Add("2", GetType(Double))
        tablo.Columns.Add("3", GetType(String))
        tablo.Columns.Add("4", GetType(String))
        tablo.Columns.Add("5", GetType(String))

        For int_i = 0 To My_DataGridView_Liste_Element.RowCount - 1
            tablo.Rows.Add(My_DataGridView_Liste_Element.Item("Column_HANDEL", int_i).Value, My_DataGridView_Liste_Element.Item("Column_X", int_i).Value, My_DataGridView_Liste_Element.Item("Column_Y", int_i).Value, My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value, My_DataGridView_Liste_Element.Item("Column_Nom", int_i).Value, My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value)
        Next

        ' Numeric column names must be bracketed in a sort expression; rows sort by X ascending,
        ' then by Y for equal X.
        tablo.DefaultView.Sort = "[1], [2]"


        ' The grid shows the table's DefaultView, so the sorted order becomes the row order that
        ' the index-based loops read.
        My_DataGridView_Liste_Element.DataSource = tablo

    End Sub
    Private Sub Reperer_Nombre_folio(ByVal My_DataGridView_Liste_Element As DataGridView, ByVal Str_Elements_a_recuperer As Type_element_a_reperer)

        Dim String_equivalence_DRANERO_elements_a_reperer As String = ""

        If Str_Elements_a_recuperer = Type_element_a_reperer.Nbre_folios Then String_equivalence_DRANERO_elements_a_reperer = "Repère - Nombre Folio"


        ' Child nodes of "Noeud_Folios" minus one: with 5 child nodes every matching row gets 4.
        Dim L_nombre_Folios As Integer = Form_Schema_Elec.TreeView_Folio.Nodes("Noeud_Folios").Nodes.Count - 1

        For int_i = 0 To My_DataGridView_Liste_Element.Rows.Count - 1

            ' Rows labelled "Repère - Folios" receive the same count as rows of the requested
            ' type.
            If My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = String_equivalence_DRANERO_elements_a_reperer Or My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = "Repère - Folios" Then

                My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = L_nombre_Folios

            End If

        Next

    End Sub
    Private Sub Reperer_Indice_folio(ByVal My_DataGridView_Liste_Element As DataGridView, ByVal Str_Elements_a_recuperer As Type_element_a_reperer)

        Dim String_equivalence_DRANERO_elements_a_reperer As String = ""
        String_equivalence_DRANERO_elements_a_reperer = Equivalent_DRANERO_Element_a_reperer(Str_Elements_a_recuperer)

        Dim String_indice As String = ""

        Dim int_i As Integer
        ' The index is the Column_Indice of the row just before the first row with an empty
        ' Column_Date; rows A and B dated, C undated gives B's index, while an empty first date or
        ' no empty date leaves "".
        For int_i = 0 To Form_Schema_Elec.DataGridView_Indice.RowCount - 1

            If Form_Schema_Elec.DataGridView_Indice.Item("Column_Date", int_i).Value = "" Then
                If int_i - 1 >= 0 Then
                    String_indice = Form_Schema_Elec.DataGridView_Indice.Item("Column_Indice", int_i - 1).Value
                End If
                Exit For
            End If

        Next

        For int_i = 0 To My_DataGridView_Liste_Element.Rows.Count - 1
            If My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = String_equivalence_DRANERO_elements_a_reperer Or My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = "Repère - Folios" Then

                ' Rows labelled "Repère - Folios" get the same index as rows matching the label
                ' returned by Equivalent_DRANERO_Element_a_reperer.
                My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = String_indice

            End If

        Next


    End Sub
    Private Sub Reperer_Par_Numero(ByVal My_DataGridView_Liste_Element As DataGridView, ByVal Str_Elements_a_recuperer As Type_element_a_reperer)

        Dim String_equivalence_DRANERO_elements_a_reperer As String = ""

        If Str_Elements_a_recuperer = Type_element_a_reperer.Bornes Then String_equivalence_DRANERO_elements_a_reperer = "Repère - Bornes"

        If Str_Elements_a_recuperer = Type_element_a_reperer.Bornes_Type_2 Then String_equivalence_DRANERO_elements_a_reperer = "Repère - Bornes Type 2"

        If Str_Elements_a_recuperer = Type_element_a_reperer.Folios Then String_equivalence_DRANERO_elements_a_reperer = "Repère - Folios"


        ' The line-break option wins over the remove-spaces option; with neither set the separator
        ' is " - ".
        Dim String_separateur_repere As String = ""

        If Form_Schema_Elec.My_Form_Parametre.CheckBox_Separer_borne_par_mise_a_la_linge.Checked = True Then
            String_separateur_repere = "#"
        Else

            If Form_Schema_Elec.My_Form_Parametre.CheckBox_Supprimer_espace_borne.Checked = True Then
                String_separateur_repere = "-"
            Else
                String_separateur_repere = " - "
            End If

        End If


        ' A single counter shared by all matching rows, so numbering runs continuously from 1 in
        ' grid order.
        Dim int_repere As Integer = 1
        For int_i = 0 To My_DataGridView_Liste_Element.Rows.Count - 1

            If My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = String_equivalence_DRANERO_elements_a_reperer Then

                Dim int_ajout_repere_a_un_element_multiple As Integer = 0 ' Permet de sauter les repères lorsqu'il y a un element multiple. Si c'est à 1 ou 0 alors l'element n'est pas multiple sinon c'est le nombre repéré
                If String_equivalence_DRANERO_elements_a_reperer = "Repère - Bornes" Or String_equivalence_DRANERO_elements_a_reperer = "Repère - Bornes Type 2" Then

                    Dim String_description_visibilite As String = My_DataGridView_Liste_Element.Item("Column_Visibilite", int_i).Value


                    ' Under Option Compare Text an empty visibility string also passes this test,
                    ' so the count is taken from the element's name.
                    If String_description_visibilite = Nothing Then 'C'est un element unique

                        Dim String_description_element As String = My_DataGridView_Liste_Element.Item("Column_Nom", int_i).Value

                        Dim String_dernier_caractere_nom_element As String = String_description_element(String_description_element.Length - 1) 'on récupère si la description de l'element comprend "1", "2",..., "1MO" "2MO",... etc pour repérer les bornes sur les relais auxiliaire par exemple

                        Try
                            ' A trailing digit gives its value; a letter or symbol makes the
                            ' conversion fail and the Catch sets 0.
                            int_ajout_repere_a_un_element_multiple = Convert.ToInt32(String_dernier_caractere_nom_element)

                        Catch
                            int_ajout_repere_a_un_element_multiple = 0

                        End Try

                        If int_ajout_repere_a_un_element_multiple = 1 Then int_ajout_repere_a_un_element_multiple = int_ajout_repere_a_un_element_multiple + 1 'Permet d incrementer le numero de reperage pour un relais 1 / 2 ceci etant du à la numerotation des fusibles. Exemple 70 prend 1 et 2 71 prend 3/4/5 72 prend 6 et 7.
                        'ET ETRE COHERENT AVEC LES BORNES ASSOCIEES AUX RELAIS

                        int_ajout_repere_a_un_element_multiple = int_ajout_repere_a_un_element_multiple - 1

                        ' After the shift, a trailing "1" or "2" gives 1, "3" gives 2, and "0" or
                        ' a non-digit gives -1; each of "BAES" and "TENSION" in the name adds 2,
                        ' so "BAES" ending in a letter reaches 1.
                        If InStr(String_description_element, "BAES", vbTextCompare) > 0 Then int_ajout_repere_a_un_element_multiple = int_ajout_repere_a_un_element_multiple + 2
                        If InStr(String_description_element, "TENSION", vbTextCompare) > 0 Then int_ajout_repere_a_un_element_multiple = int_ajout_repere_a_un_element_multiple + 2

                    Else

                        ' A visibility without "#" leaves the extra count at 0, giving a single
                        ' number.
                        If String_description_visibilite.Contains("#") Then 'C'est un element multiple

                            Dim String_split_repere() As String = String_description_visibilite.Split("#")
                            ' The text after the last "#" is the number of references wanted;
                            ' "...#3" adds 2, so the element takes three numbers.
                            Dim String_nombre_repere_associe_element As String = String_split_repere(UBound(String_split_repere))

                            If IsNumeric(String_nombre_repere_associe_element) Then
                                int_ajout_repere_a_un_element_multiple = int_ajout_repere_a_un_element_multiple + String_nombre_repere_associe_element - 1
                            End If


                            ' Contains is a case-sensitive ordinal search, unlike the InStr tests
                            ' above; subtracting 2 can bring the count below 1 and fall back to a
                            ' single number.
                            If Form_Schema_Elec.RadioButton_ne_pas_reperer_plus_moins_baes.Checked = True Then

                                If String_description_visibilite.Contains("BAES") Then int_ajout_repere_a_un_element_multiple = int_ajout_repere_a_un_element_multiple - 2

                            End If


                        End If

                    End If

                End If

                ' A value below 1 gives one number; a value n of 1 or more writes n + 1
                ' consecutive numbers in the cell.
                If int_ajout_repere_a_un_element_multiple < 1 Then

                    My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = int_repere
                    int_repere = int_repere + 1

                Else

                    My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = ""

                    ' Example: n = 2, counter 5, separator " - " gives "5 - 6 - 7" and leaves the
                    ' counter at 8; the last number gets no trailing separator.
                    For int_j = 0 To int_ajout_repere_a_un_element_multiple

                        If int_j <> int_ajout_repere_a_un_element_multiple Then
                            My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value & int_repere & String_separateur_repere
                            int_repere = int_repere + 1

                        Else
                            My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value & int_repere
                            int_repere = int_repere + 1

                        End If


                    Next

                End If


            End If

        Next

    End Sub
#Region "Reperage des elements par lettre"
    ''' <summary>
    ''' Counts like lowercase spreadsheet column letters: "" gives "a", "a" gives "b", "az" gives
    ''' "ba", "zz" gives "aaa".
    ''' </summary>
    Public Function IncrementString(ByVal strString As String) As String
        Dim intLenOfString As Long
        Dim strLastChar As String
        Dim i As Long

        intLenOfString = Len(strString)
        ' Walks from the last character leftwards; each "z" becomes "a" and carries left, and the
        ' first non-"z" is raised by one character code, ending the walk.
        For i = intLenOfString To 0 Step -1
            ' Reaching i = 0 means every character carried, so a new "a" is prepended.
            If i = 0 Then
                strString = "a" & strString
                Exit For
            Else
                strLastChar = Mid$(strString, i, 1)
                ' Under Option Compare Text an uppercase "Z" also matches and wraps to "a".
                If strLastChar = "z" Then
                    strString = Left(strString, i - 1) & "a" & Mid$(strString, i + 1, intLenOfString)
                Else
                    strString = Left(strString, i - 1) & Chr(Asc(strLastChar) + 1) & Mid$(strString, i + 1, intLenOfString)
                    Exit For
                End If
            End If
        Next
        IncrementString = strString
    End Function
    ''' <summary>
    ''' Numbers every non-folio row by letter or by number, with or without the folio prefix, using
    ''' the user's text between prefix and sequence.
    ''' </summary>
    Private Sub Reperer_Elements(ByVal My_DataGridView_Liste_Element As DataGridView,
                                 ByVal RadioButton_lettre As RadioButton,
                                 ByVal CheckBox_folio As CheckBox,
                                 ByVal TextBox_Texte As TextBox,
                                 ByVal RadioButton_numero As RadioButton)
        Try
            ' repere_lettre counts the "Repère - Folios" rows passed so far and serves as the
            ' folio prefix.
            Dim repere_lettre As Integer = 0
            Dim String_lettre = "" 'debut du reperage //lettre
            Dim int_debut_Reperage As Integer = Convert.ToInt32(Form_Schema_Elec.My_Form_Parametre.NumericUpDown_debut_Reperage.Value)
            ' Leading-zero pad used only when numbering without folio; start 8 with text "K"
            ' yields "K08", "K09", "K10", the pad being cleared once the number passes 9.
            Dim String_Texte As String = "0"
            If int_debut_Reperage > 9 Then
                String_Texte = ""
            End If
            For int_i = 0 To My_DataGridView_Liste_Element.Rows.Count - 1
                If Not My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = "Repère - Folios" Then
                    If RadioButton_lettre.Checked = True Then
                        If CheckBox_folio.Checked = True Then
                            'reperage par lettre avec folio
                            Dim val_lettre As String = IncrementString(String_lettre)
                            ' Example: after two folio rows, text "-" and previous letters "a",
                            ' this writes "2-B".
                            My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = repere_lettre & TextBox_Texte.Text & val_lettre.ToUpper
                            String_lettre = val_lettre
                        Else
                            'reperage par lettre sans folio
                            Dim val_lettre As String = IncrementString(String_lettre)
                            My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = TextBox_Texte.Text & val_lettre.ToUpper
                            String_lettre = val_lettre
                        End If
                    Else
                        If CheckBox_folio.Checked = True Then
                            'reperage par numero avec folio
                            My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = repere_lettre & TextBox_Texte.Text & int_debut_Reperage
                            int_debut_Reperage += 1
                        Else
                            'reperage par numero sans folio
                            My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = TextBox_Texte.Text & String_Texte & int_debut_Reperage
                            int_debut_Reperage += 1
                            If int_debut_Reperage > 9 Then
                                String_Texte = ""
                            End If
                        End If
                    End If
                Else
                    ' A folio row moves the prefix on; with the folio option checked, the number
                    ' and letter sequences restart for the new folio.
                    repere_lettre += 1
                    If CheckBox_folio.Checked = True Then
                        int_debut_Reperage = Convert.ToInt32(Form_Schema_Elec.My_Form_Parametre.NumericUpDown_debut_Reperage.Value)
                        String_lettre = ""
                    End If
                End If
            Next
        Catch ex As Teigha.Runtime.Exception
            ' Only Teigha.Runtime.Exception is caught here; conversion or grid errors propagate to
            ' the caller.
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Labels protections as parents "Qn" and sub-items "Qn.m" depending on whether the row's Y
    ''' lies below a configured limit, in grid order.
    ''' </summary>
    Private Sub Reperer_Protections_en_fonction_JDB(ByVal My_DataGridView_Liste_Element As DataGridView)
        Try
            Dim int_repere_Q As Integer = 0
            Dim int_repere_D As Integer = 1
            ' The text is converted implicitly to Double; non-numeric text raises a conversion
            ' exception, which the Teigha-only Catch does not handle.
            Dim double_Limite As Double = Form_Schema_Elec.My_Form_Parametre.TextBox_Y_Limite_Basse_JDB_Milieu.Text

            For int_i = 0 To My_DataGridView_Liste_Element.Rows.Count - 1

                If Not My_DataGridView_Liste_Element.Item("Column_Equivalence", int_i).Value = "Repère - Folios" Then

                    ' Rows below the limit are sub-items of the latest parent; Y values above,
                    ' below, below, above give Q1, Q1.1, Q1.2, Q2.
                    If double_Limite > My_DataGridView_Liste_Element.Item("Column_Y", int_i).Value Then

                        ' If the first row already lies below the limit it is labelled "Q0.1",
                        ' since no parent has been counted yet.
                        My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = "Q" & int_repere_Q & "." & int_repere_D
                        int_repere_D = int_repere_D + 1

                    Else

                        ' Each parent restarts its sub-item count at 1.
                        int_repere_D = 1
                        int_repere_Q = int_repere_Q + 1
                        My_DataGridView_Liste_Element.Item("Column_Repere", int_i).Value = "Q" & int_repere_Q
                    End If

                End If

            Next
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
        End Try

    End Sub


#End Region


End Class
