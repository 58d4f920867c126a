' Orders the protection rows of DataGridView_Protection by board hierarchy and fills in the
' departure rows of DataGridView_Départs from their description, cable and power text. The
' ordering numbers rows in Column_Sort and then sorts both grids. The auto-fill moves
' emergency-lighting rows into DataGridView_BAES, infers protection and cable types, converts
' power text to watts through ConvertirPuissanceEnW and Valeurs_puissance_prédefini, and picks a
' breaker rating with CalculerProtection. The type pass must run before the rating pass, because
' the rating reads TYPE_PROTECTION. Option Compare Text makes every = and Select Case comparison
' in this file case-insensitive, but not String.Contains or Replace.
Option Compare Text

Partial Public Class Form_AUTO
    Inherits System.Windows.Forms.Form


#Region "Procedures de tri des datagridview"

    ''' <summary>
    ''' Numbers rows in Column_Sort from 1. AMONT GENERAL gets 1 and JDB GENERAL gets 2. Each "JDB
    ''' SOUS COMPTEUR : name" row is followed by the rows whose Column_compteurs equals that name,
    ''' then come the remaining rows with an empty meter. Each number is also passed to
    ''' Reperer_ORDRE_DATAGRIDVIEW_DEPART with the row's name. A row whose meter matches no
    ''' sub-meter row keeps no number.
    ''' </summary>
    Public Sub trie_avant_conception()


        Dim compteur As Integer = 1
        ' Clearing first lets the final loop treat a still-empty Column_Sort as "not numbered in
        ' this run".
        For row As Integer = 0 To DataGridView_Protection.Rows.Count - 1

            DataGridView_Protection.Item(Column_Sort.Index, row).Value = Nothing
        Next

        For row As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            If DataGridView_Protection.Item("Column_Nom_JDB", row).Value = "AMONT GENERAL" Then
                Reperer_ORDRE_DATAGRIDVIEW_DEPART(compteur, "AMONT GENERAL")
                DataGridView_Protection.Item(Column_Sort.Index, row).Value = compteur
                Exit For
            End If

        Next
        ' The counter advances whether or not JDB GENERAL was found, so number 2 is always
        ' reserved for it.
        compteur += 1

        For row As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            If DataGridView_Protection.Item("Column_Nom_JDB", row).Value = "JDB GENERAL" Then
                Reperer_ORDRE_DATAGRIDVIEW_DEPART(compteur, "JDB GENERAL")
                DataGridView_Protection.Item(Column_Sort.Index, row).Value = compteur
                Exit For
            End If

        Next
        compteur += 1

        For row As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            ' Not binds looser than =, so this skips cells equal to Nothing. In a late-bound
            ' comparison an empty string also equals Nothing, so ToString below is never reached
            ' on a null cell.
            If Not DataGridView_Protection.Item("Column_Nom_JDB", row).Value = Nothing Then


                If DataGridView_Protection.Item("Column_Nom_JDB", row).Value.ToString().Contains("JDB SOUS COMPTEUR : ") Then

                    ' Strips the prefix to get the meter name. For example, "JDB SOUS COMPTEUR :
                    ' C1" gives "C1", which is then matched against Column_compteurs.
                    Dim Nom_du_compteur As String = DataGridView_Protection.Item("Column_Nom_JDB", row).Value.ToString().Replace("JDB SOUS COMPTEUR : ", "")
                    DataGridView_Protection.Item(Column_Sort.Index, row).Value = compteur
                    Reperer_ORDRE_DATAGRIDVIEW_DEPART(compteur, DataGridView_Protection.Item("Column_Nom_JDB", row).Value)
                    compteur += 1
                    'classement des départs qui correspond à ce compteur
                    For row2 As Integer = 0 To DataGridView_Protection.Rows.Count - 1
                        If DataGridView_Protection.Item(Column_compteurs.Index, row2).Value = Nom_du_compteur Then
                            ' Keeps the sub-meter row itself from being renumbered when its own
                            ' Column_compteurs holds its own name.
                            If Not row2 = row Then
                                DataGridView_Protection.Item(Column_Sort.Index, row2).Value = compteur
                                Reperer_ORDRE_DATAGRIDVIEW_DEPART(compteur, DataGridView_Protection.Item("Column_Nom_JDB", row2).Value)
                                compteur += 1

                            End If

                        End If
                    Next
                End If
            End If
        Next

        For row As Integer = 0 To DataGridView_Protection.Rows.Count - 1
            ' Picks only rows left unnumbered. A Nothing meter cell compares equal to "", so such
            ' rows are included too.
            If DataGridView_Protection.Item(Column_Sort.Index, row).Value = Nothing Then
                If DataGridView_Protection.Item(Column_compteurs.Index, row).Value = "" Then

                    DataGridView_Protection.Item(Column_Sort.Index, row).Value = compteur
                    Reperer_ORDRE_DATAGRIDVIEW_DEPART(compteur, DataGridView_Protection.Item("Column_Nom_JDB", row).Value)
                    compteur += 1
                End If
            End If
        Next


        ' Any exception from Sort is discarded without a message.
        Try
            DataGridView_Protection.Sort(Column_Sort, System.ComponentModel.ListSortDirection.Ascending)
        Catch
        End Try
        ' Guarded separately, so a failure sorting the protection grid does not stop this sort.
        Try
            DataGridView_Départs.Sort(Column_Ordre, System.ComponentModel.ListSortDirection.Ascending)
        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Does the same as ToolStripButton2.
    ''' </summary>
    Private Sub ToolStripButton_trier_comme_le_logiciel_Click(sender As Object, e As EventArgs) Handles ToolStripButton_trier_comme_le_logiciel.Click

        trie_avant_conception()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim reponse As Object
        ' Only OK goes on to Form_Schema_Elec.Nouveau; Cancel leaves everything unchanged.
        reponse = MsgBox("SOuhaitez vous créer un nouveau fichier DWG ?", MsgBoxStyle.OkCancel, "DRANERO-BrasaNix")
        If reponse = vbOK Then
            Form_Schema_Elec.Nouveau()
            If Not Form_Schema_Elec.bool_open_dwg Then
                Exit Sub
            End If
            Exit Sub
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        trie_avant_conception()
    End Sub

    Private Sub ToolStrip2_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip2.ItemClicked

    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

    End Sub

#End Region

#Region "Procedures de calcule auto"

    ''' <summary>
    ''' Returns a power in watts, or -1 when the text cannot be read. It tries, in turn, a plain
    ''' number, a sum split on "+", the fixed table in Valeurs_puissance_prédefini, and finally a
    ''' number followed by a unit.
    ''' </summary>
    Private Function ConvertirPuissanceEnW(Str_valeur_puissance As String) As Integer
        If Str_valeur_puissance = Nothing Then Str_valeur_puissance = ""
        Dim Int_puissance As Integer = -1

        ' Normalizes the text so the later checks see one form. For example, " 2 x 3.5 kw" becomes
        ' "2X3,5KW", and the decimal is then read with a comma.
        Str_valeur_puissance = Str_valeur_puissance.ToUpper.Replace(" ", "").Replace("?", "").Replace(".", ",")
        ' Dropping a leading "1X" makes "1X16A" read exactly like "16A".
        If Str_valeur_puissance.StartsWith("1X") Then
            Str_valeur_puissance = Str_valeur_puissance.Substring(2) ' Enlever "1X"
        End If
        ' A bare number is taken as watts; assigning it to the Integer rounds it.
        If IsNumeric(Str_valeur_puissance) Then
            Int_puissance = Str_valeur_puissance
            Return Int_puissance
        End If
        If Str_valeur_puissance = "" Then GoTo suite_code
        If Str_valeur_puissance = "/" Then GoTo suite_code
        ' Each part goes through this same function and the results are added. For example,
        ' "2KW+500W" gives 2000 + 500 = 2500.
        If Str_valeur_puissance.Contains("+") Then
            Dim Somme As Integer = 0
            For Each sous_element In Str_valeur_puissance.Split("+"c)
                Dim valeur As Double = ConvertirPuissanceEnW(sous_element)
                Somme += valeur
            Next
            Int_puissance = Somme
            Return Int_puissance
        End If

        ' The table is checked before the unit parsing, so "2X16A" yields the table value 2000
        ' rather than an amperes result.
        If Valeurs_puissance_prédefini(Str_valeur_puissance.ToUpper) <> -1 Then
            Int_puissance = Valeurs_puissance_prédefini(Str_valeur_puissance.ToUpper)
            Return Int_puissance
        End If

        ' Factors that turn a value in each unit into watts. 211.6 for amperes equals 230 × 0.92,
        ' and U gives 0.
        Dim unités_puissance As New Dictionary(Of String, Double) From {
        {"KVA", 920},
        {"KW", 1000},
        {"W", 1},
        {"VA", 0.92},
        {"A", 211.6},
        {"U", 0}
        }

        Dim Unité_puissance_detectée As String = ""
        Dim valeur_numeric_puissance_detectée As String = ""
        Dim double_valeur_numeric_puissance_detectée As Double

        ' A unit is kept only when the text before its first occurrence parses as a number;
        ' otherwise the next unit is tried. So "5KW" split on "W" leaves "5K", which fails, and
        ' only KW succeeds.
        For Each Element_unité_dans_dictionary In unités_puissance.Keys
            If Str_valeur_puissance.Contains(Element_unité_dans_dictionary) Then

                Dim array_puissance As String() = Str_valeur_puissance.Split(New String() {Element_unité_dans_dictionary}, StringSplitOptions.None)
                If array_puissance.Length > 1 Then
                    valeur_numeric_puissance_detectée = array_puissance(0).Trim()

                    Dim coef_multiplicateur As Integer = 1
                    ' Handles a multiplier prefix. For example, "3X2KW" gives a coefficient of 3
                    ' and a value of "2", so 6 × 1000 = 6000 W. The coefficient is an Integer, so
                    ' a fractional one is rounded.
                    If valeur_numeric_puissance_detectée.Contains("X") Then


                        Dim coef_multiplicateur_str As String = valeur_numeric_puissance_detectée.Split("X"c)(0).Trim()
                        If Double.TryParse(coef_multiplicateur_str, double_valeur_numeric_puissance_detectée) Then
                            coef_multiplicateur = double_valeur_numeric_puissance_detectée
                            valeur_numeric_puissance_detectée = array_puissance(0).Trim().Replace(coef_multiplicateur_str & "X", "")
                        End If

                    End If

                    If Double.TryParse(valeur_numeric_puissance_detectée, double_valeur_numeric_puissance_detectée) Then
                        ' For amperes only a coefficient of 4 counts, and it multiplies by 3. So
                        ' "4X16A" gives 48 × 211.6 = 10157 W, while "2X20A" (not in the table)
                        ' ignores the 2 and gives 20 × 211.6 = 4232 W.
                        If Not Element_unité_dans_dictionary = "A" Then
                            Unité_puissance_detectée = Element_unité_dans_dictionary
                            double_valeur_numeric_puissance_detectée *= coef_multiplicateur
                        Else
                            'CAS DES AMPÈRES DONC ON CALCUL LA PUISSANCE EN VA
                            If coef_multiplicateur = "4" Then 'cas d'un TETRA
                                Unité_puissance_detectée = Element_unité_dans_dictionary
                                double_valeur_numeric_puissance_detectée *= 3
                            Else
                                Unité_puissance_detectée = Element_unité_dans_dictionary
                                double_valeur_numeric_puissance_detectée = double_valeur_numeric_puissance_detectée
                            End If

                        End If
                        ' Stops at the first unit whose number parsed.
                        Exit For
                    End If
                End If
            End If
        Next

        If Unité_puissance_detectée = "" Then
            Int_puissance = -1
        Else
            If Not IsNumeric(double_valeur_numeric_puissance_detectée) Then
                Int_puissance = -1
                GoTo suite_code
            End If
            ' The product is converted to Integer with rounding. For example, "5KVA" gives 5 × 920
            ' = 4600.
            Dim Puissance_In_W As Integer = double_valeur_numeric_puissance_detectée * unités_puissance.Item(Unité_puissance_detectée)
            Int_puissance = Puissance_In_W
            Return Int_puissance
        End If


' Empty text, "/" and unrecognized text all arrive here with -1.
suite_code:

        Return Int_puissance
    End Function


    ''' <summary>
    ''' Fixed lookup, case-insensitive through Option Compare Text. The "U" entries return a module
    ''' count rather than watts, and any other text returns -1.
    ''' </summary>
    Function Valeurs_puissance_prédefini(Str_String As String) As Double
        Select Case Str_String
            Case "1X1U"
                Return 1
            Case "2X1U"
                Return 2
            Case "3X1U"
                Return 3
            Case "4X1U"
                Return 4
            Case "5X1U"
                Return 5
            Case "6X1U"
                Return 6
            Case "1U"
                Return 1
            Case "2U"
                Return 2
            Case "3U"
                Return 3
            Case "4U"
                Return 4
            Case "5U"
                Return 5
            Case "6U"
                Return 6
            Case "7U"
                Return 7
            Case "8U"
                Return 8
            Case "9U"
                Return 9
            Case "10U"
                Return 10
            Case "11U"
                Return 11
            Case "12U"
                Return 12
            Case "13U"
                Return 13
            Case "14U"
                Return 14
            Case "15U"
                Return 15
            Case "16U"
                Return 16
            Case "17U"
                Return 17
            Case "2X16A"
                Return 2000
            Case "2X16AC"
                Return 3000
            Case "2X32A"
                Return 7000
            Case "4X25A"
                Return 13800
            Case "4X16AD"
                Return 9000
            Case "4X20A"
                Return 6000
            Case "4X32A"
                Return 16000
            Case "2X10A"
                Return 1000
            Case "4X10A"
                Return 3000
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Runs four passes over DataGridView_Départs in a fixed order: move BAES rows, infer
    ''' protection and cable types, derive INTENSITE from PUISSANCE, then raise 10A to 16A for
    ''' socket circuits.
    ''' </summary>
    Private Sub ToolStripButton_ia_saisie_auto_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ia_saisie_auto.Click

        ' The loop walks backwards so that RemoveAt does not shift rows that are still to be
        ' visited.
        For row1 As Integer = DataGridView_Départs.RowCount - 1 To 0 Step -1

            Dim Descriptif As String = If(DataGridView_Départs.Item("DESCRIPTION", row1).Value, "").ToString()

            ' String.Contains is case-sensitive, so only the uppercase "BAES" matches.
            If Descriptif.Contains("BAES") Then

                Dim nom As String = DataGridView_Départs.Item("NOM_DEPART", row1).Value

                ' A BAES row without a cable stays in DataGridView_Départs and is handled by the
                ' later passes like any other row.
                If Not DataGridView_Départs.Item("CABLE", row1).Value = Nothing Then
                    Dim cable As String = DataGridView_Départs.Item("CABLE", row1).Value.ToString()


                    Dim rowDest As Integer = DataGridView_BAES.Rows.Add()
                    DataGridView_BAES.Item(Column_BAES_Nom.Index, rowDest).Value = nom
                    DataGridView_BAES.Item(Column_BAES_Cable.Index, rowDest).Value = cable
                    DataGridView_BAES.Item(Column_BAES_Description.Index, rowDest).Value = Descriptif

                    DataGridView_Départs.Rows.RemoveAt(row1)
                End If
            End If

        Next


        For row_départ As Integer = 0 To DataGridView_Départs.RowCount - 1
            Dim DESCRIPTION_du_depart As String = DataGridView_Départs.Item("DESCRIPTION", row_départ).Value
            Dim CABLE_du_depart As String = DataGridView_Départs.Item("CABLE", row_départ).Value

            If DESCRIPTION_du_depart = Nothing Then DESCRIPTION_du_depart = ""
            If CABLE_du_depart = Nothing Then CABLE_du_depart = ""
            ' The conductor count sets the type: "3G2.5" gives Mono. 5G is tested after 3G, so
            ' text containing both ends as Tétra.
            If CABLE_du_depart.Contains("3G") Then
                DataGridView_Départs.Item("TYPE_PROTECTION", row_départ).Value = "Mono"
                DataGridView_Départs.Item("Protection", row_départ).Value = "Disjoncteur"
            End If

            If CABLE_du_depart.Contains("5G") Then
                DataGridView_Départs.Item("TYPE_PROTECTION", row_départ).Value = "Tétra"
                DataGridView_Départs.Item("Protection", row_départ).Value = "Disjoncteur"
            End If
            ' CR1 takes priority over AR2V. Any other cable text, including an empty one, gets
            ' U-1000 R2V.
            If CABLE_du_depart.Contains("CR1") Then
                DataGridView_Départs.Item("TYPE_CABLE", row_départ).Value = "CR1"
            Else
                If CABLE_du_depart.Contains("AR2V") Then
                    DataGridView_Départs.Item("TYPE_CABLE", row_départ).Value = "U-1000 AR2V"
                Else
                    DataGridView_Départs.Item("TYPE_CABLE", row_départ).Value = "U-1000 R2V"
                End If
            End If

            ' ARMOIRE in the description overrides the cable-based type with Tétra and attaches
            ' the row to JDB GENERAL.
            If DESCRIPTION_du_depart.ToUpper.Contains("ARMOIRE") Then
                DataGridView_Départs.Item("TYPE_PROTECTION", row_départ).Value = "Tétra"
                DataGridView_Départs.Item("Protection", row_départ).Value = "Disjoncteur"
                DataGridView_Départs.Item("Column_JDB_du_depart", row_départ).Value = "JDB GENERAL"
            End If

        Next

        ' This pass relies on TYPE_PROTECTION set above. A row without Mono or Tétra gets "xxx"
        ' from CalculerProtection.
        For row_départ As Integer = 0 To DataGridView_Départs.RowCount - 1
            Dim valeur_puissance As String = DataGridView_Départs.Item("PUISSANCE", row_départ).Value
            If valeur_puissance = Nothing Then valeur_puissance = ""
            If Not valeur_puissance = "/" Then


                ' Text containing U, such as "4U", is copied unchanged as a module count and never
                ' converted.
                If valeur_puissance.ToUpper.Contains("U") Then
                    'cas ou contient "U" => nombre de modules

                    DataGridView_Départs.Item("INTENSITE", row_départ).Value = valeur_puissance


                Else
                    Dim valeur_puissance_en_W As Integer = ConvertirPuissanceEnW(valeur_puissance)
                    If valeur_puissance_en_W <> -1 Then
                        'cas ou puissance est définie
                        DataGridView_Départs.Item("INTENSITE", row_départ).Value = CalculerProtection(valeur_puissance_en_W, DataGridView_Départs.Item("TYPE_PROTECTION", row_départ).Value)
                    End If

                    ' -1 never passes this threshold. "4X25A" (13800 W) stays put, while "20KW"
                    ' (20000 W) is moved to JDB GENERAL.
                    If valeur_puissance_en_W > 14000 Then
                        DataGridView_Départs.Item("Column_JDB_du_depart", row_départ).Value = "JDB GENERAL"
                    End If
                End If
            End If
        Next

        For row_départ As Integer = 0 To DataGridView_Départs.RowCount - 1
            Dim descriptif_depart As String = DataGridView_Départs.Item("DESCRIPTION", row_départ).Value
            If descriptif_depart = Nothing Then descriptif_depart = ""
            descriptif_depart = descriptif_depart.ToUpper()
            ' The cell is compared with text compare. "PC" and "PT" match anywhere in the
            ' upper-cased description, so words that merely contain them also trigger the raise to
            ' 16A.
            If DataGridView_Départs.Item("INTENSITE", row_départ).Value = "10A" Then
                If descriptif_depart.Contains("PC") Or descriptif_depart.Contains("PRISE") Or descriptif_depart.Contains("POSTE DE TRAVAIL") Or descriptif_depart.Contains("POSTRE TRAVAIL") Or descriptif_depart.Contains("PT") Then
                    DataGridView_Départs.Item("INTENSITE", row_départ).Value = ("16A")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Computes the current as P / (U × 0.8) for Mono at 230 V, or P / (U × √3 × 0.8) for Tétra at
    ''' 400 V, then returns the first standard rating at or above it. For example, 4600 W Mono gives
    ''' 25 A, so "25A"; 10157 W Tétra gives about 18.3 A, so "20A". Any other type, or a current
    ''' above 400 A, returns "xxx".
    ''' </summary>
    Public Function CalculerProtection(puissanceW As Double, typeProtection As String) As String
        Dim coefficienDeSimultenaite As Double = 0.8
        Dim tension As Double
        If typeProtection = Nothing Then typeProtection = ""
        ' Under Option Compare Text the upper-cased "MONO" still equals "Mono", and the same holds
        ' for "TÉTRA" and "Tétra".
        If typeProtection.ToUpper = "Mono" Then
            tension = 230 ' tension en volts
        ElseIf typeProtection.ToUpper = "Tétra" Then
            tension = 400
        Else
            Return "xxx"
        End If

        Dim intensité As Double
        If typeProtection.ToUpper = "Mono" Then
            intensité = puissanceW / (tension * coefficienDeSimultenaite)
        ElseIf typeProtection.ToUpper = "Tétra" Then
            intensité = puissanceW / (tension * Math.Sqrt(3) * coefficienDeSimultenaite)
        End If

        Dim Intensités_possibles(12) As Integer
        ' The list must stay ascending, because the loop returns the first rating that is not
        ' below the current.
        Intensités_possibles = {10, 16, 20, 25, 32, 40, 63, 100, 125, 160, 200, 250, 400} ' intensités possibles en ampères
        For Each Valeur_déjà_définie_pour_intensité_protection As Integer In Intensités_possibles
            If intensité <= Valeur_déjà_définie_pour_intensité_protection Then
                Return Valeur_déjà_définie_pour_intensité_protection.ToString() & "A"
            End If
        Next
        Return "xxx"

    End Function


    ''' <summary>
    ''' For each BAES row, proposes an ECL name derived from the BAES name and sets the cable type
    ''' for 5G1.5 cables.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click


        For row_BAES As Integer = 0 To DataGridView_BAES.RowCount - 1

            Dim Nom_BAES_templ As String = DataGridView_BAES.Item("Column_BAES_Nom", row_BAES).Value

            If Nom_BAES_templ = Nothing Then
                'la nothing
            Else

                ' Replace is case-sensitive, so "BAES 1" becomes "ECL 1". The name is written only
                ' when it is one of the items of the Column_BAES_ECL combo column.
                Dim Nom_ECL_templ As String = Nom_BAES_templ.Replace("BAES", "ECL")
                If bool_presence_dans_colonne(Nom_ECL_templ, DataGridView_BAES, "Column_BAES_ECL") Then
                    DataGridView_BAES.Item("Column_BAES_ECL", row_BAES).Value = Nom_ECL_templ
                End If
            End If
            ' Text compare makes "5g1.5" match as well; any other cable leaves
            ' Column_BAES_Type_cable untouched.
            If DataGridView_BAES.Item("Column_BAES_Cable", row_BAES).Value = "5G1.5" Then
                DataGridView_BAES.Item("Column_BAES_Type_cable", row_BAES).Value = "U-1000 R2V"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the named column is a combo-box column and one of its items has the
    ''' same text as valeur, compared case-insensitively. A column of any other type gives False.
    ''' </summary>
    Private Function bool_presence_dans_colonne(valeur As String, dgv As DataGridView, colonne As String) As Boolean


        Dim comboCol = TryCast(dgv.Columns(colonne), DataGridViewComboBoxColumn)

        If comboCol IsNot Nothing Then
            For Each item In comboCol.Items
                If item IsNot Nothing AndAlso item.ToString() = valeur Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

#End Region

    Private Sub MajGENERALToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MajGENERALToolStripMenuItem.Click
        preparer_form()
    End Sub

End Class
