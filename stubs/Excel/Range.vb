' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): Excel cannot be had here and there is no COM
' under Mono, so the workbook work is handed to the ClosedXML package, which reads and writes real .xlsx files.
' This file: a block of cells (Range) with its formats (Interior, Font, Borders).

Imports System.Globalization
Imports System.Linq
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>How a Range counts its parts when it is indexed with one number.</summary>
    Friend Enum Genre_plage
        Cellules
        Lignes
        Colonnes
    End Enum

    ''' <summary>
    ''' A rectangular block of cells of one sheet, from row L1, column C1 to row L2, column C2 (counted from 1).
    ''' Range(r, c) is the cell r rows and c columns from its top-left corner (Cells(r, c) on a sheet). Columns(n)
    ''' and Rows(n) give its n-th column or row.
    ''' </summary>
    Public Class Range

        Private ReadOnly _Feuille As _Worksheet
        Private ReadOnly _Genre As Genre_plage
        Friend ReadOnly L1 As Integer
        Friend ReadOnly C1 As Integer
        Friend ReadOnly L2 As Integer
        Friend ReadOnly C2 As Integer

        Friend Sub New(feuille As _Worksheet, l1 As Integer, c1 As Integer, l2 As Integer, c2 As Integer, Optional genre As Genre_plage = Genre_plage.Cellules)
            If l1 < 1 OrElse c1 < 1 OrElse l2 > Plage_Outils.MAX_LIGNES OrElse c2 > Plage_Outils.MAX_COLONNES OrElse l2 < l1 OrElse c2 < c1 Then
                Throw New COMException("La plage demandée sort de la feuille.", Plage_Outils.ERREUR_EXCEL)
            End If
            _Feuille = feuille
            _Genre = genre
            Me.L1 = l1
            Me.C1 = c1
            Me.L2 = l2
            Me.C2 = c2
        End Sub

        ''' <summary>
        ''' With two indexes, the cell at (RowIndex, ColumnIndex) counted from the top-left corner. With one index,
        ''' the n-th column of a Columns range, the n-th row of a Rows range, or else the n-th cell row by row.
        ''' </summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim n As Integer = Convert.ToInt32(RowIndex)
                If Not Plage_Outils.Absent(ColumnIndex) Then
                    Dim ligne As Integer = L1 + n - 1
                    Dim colonne As Integer = C1 + Convert.ToInt32(ColumnIndex) - 1
                    Return New Range(_Feuille, ligne, colonne, ligne, colonne)
                End If
                Select Case _Genre
                    Case Genre_plage.Colonnes
                        Return New Range(_Feuille, L1, C1 + n - 1, L2, C1 + n - 1)
                    Case Genre_plage.Lignes
                        Return New Range(_Feuille, L1 + n - 1, C1, L1 + n - 1, C2)
                    Case Else
                        Dim largeur As Integer = C2 - C1 + 1
                        Dim ligne As Integer = L1 + (n - 1) \ largeur
                        Dim colonne As Integer = C1 + (n - 1) Mod largeur
                        Return New Range(_Feuille, ligne, colonne, ligne, colonne)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' One cell: its value (Nothing when empty, String, Double for numbers, Boolean or Date). Several cells: an
        ''' Object(1 To rows, 1 To columns) array. Writing a two-dimensional array fills the block from its first
        ''' element; writing anything else puts that value in every cell. A String starting with an apostrophe is
        ''' stored as text without it; another String that reads as a number (in the current culture) becomes a
        ''' number, as when it is typed in Excel.
        ''' </summary>
        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                Dim feuille_xl As IXLWorksheet = _Feuille.Feuille_XL
                If L1 = L2 AndAlso C1 = C2 Then
                    Return Plage_Outils.Lire_cellule(feuille_xl.Range(L1, C1, L1, C1).FirstCellUsed(XLCellsUsedOptions.Contents))
                End If
                Dim tableau As Array = Array.CreateInstance(GetType(Object), New Integer() {L2 - L1 + 1, C2 - C1 + 1}, New Integer() {1, 1})
                For Each cellule As IXLCell In feuille_xl.Range(L1, C1, L2, C2).CellsUsed(XLCellsUsedOptions.Contents)
                    tableau.SetValue(Plage_Outils.Lire_cellule(cellule), cellule.Address.RowNumber - L1 + 1, cellule.Address.ColumnNumber - C1 + 1)
                Next
                Return tableau
            End Get
            Set(valeur As Object)
                Dim feuille_xl As IXLWorksheet = _Feuille.Feuille_XL
                Dim tableau As Array = TryCast(valeur, Array)
                If tableau IsNot Nothing AndAlso tableau.Rank = 2 Then
                    Dim base_ligne As Integer = tableau.GetLowerBound(0)
                    Dim base_colonne As Integer = tableau.GetLowerBound(1)
                    Dim nombre_lignes As Integer = Math.Min(L2 - L1 + 1, tableau.GetLength(0))
                    Dim nombre_colonnes As Integer = Math.Min(C2 - C1 + 1, tableau.GetLength(1))
                    For i As Integer = 0 To nombre_lignes - 1
                        For j As Integer = 0 To nombre_colonnes - 1
                            Plage_Outils.Ecrire_cellule(feuille_xl.Cell(L1 + i, C1 + j), tableau.GetValue(base_ligne + i, base_colonne + j))
                        Next
                    Next
                Else
                    For ligne As Integer = L1 To L2
                        For colonne As Integer = C1 To C2
                            Plage_Outils.Ecrire_cellule(feuille_xl.Cell(ligne, colonne), valeur)
                        Next
                    Next
                End If
                _Feuille.Classeur.Marquer_modifie()
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        ''' <summary>The same cells, counted by columns: Columns(n) is the n-th column of the block.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(_Feuille, L1, C1, L2, C2, Genre_plage.Colonnes)
            End Get
        End Property

        ''' <summary>The whole columns that the block crosses.</summary>
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(_Feuille, 1, C1, Plage_Outils.MAX_LIGNES, C2, Genre_plage.Colonnes)
            End Get
        End Property

        ''' <summary>A block with the same top-left cell and the given number of rows and columns (unchanged when omitted).</summary>
        Public ReadOnly Property Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Get
                Dim lignes As Integer = If(Plage_Outils.Absent(RowSize), L2 - L1 + 1, Convert.ToInt32(RowSize))
                Dim colonnes As Integer = If(Plage_Outils.Absent(ColumnSize), C2 - C1 + 1, Convert.ToInt32(ColumnSize))
                Return New Range(_Feuille, L1, C1, L1 + lignes - 1, C1 + colonnes - 1)
            End Get
        End Property

        ''' <summary>Height of the rows of the block, in points.</summary>
        Public Property RowHeight As Object
            Get
                Return _Feuille.Feuille_XL.Row(L1).Height
            End Get
            Set(value As Object)
                _Feuille.Feuille_XL.Rows(L1, L2).Height = Convert.ToDouble(value)
                _Feuille.Classeur.Marquer_modifie()
            End Set
        End Property

        ''' <summary>
        ''' Fits the width of the columns (for Columns or EntireColumn) or the height of the rows (for whole rows) to
        ''' their filled cells. On any other block it raises an error, as in Excel.
        ''' </summary>
        Public Function AutoFit() As Object
            Dim feuille_xl As IXLWorksheet = _Feuille.Feuille_XL
            If _Genre = Genre_plage.Colonnes OrElse (L1 = 1 AndAlso L2 = Plage_Outils.MAX_LIGNES) Then
                Dim derniere_colonne As IXLColumn = feuille_xl.LastColumnUsed(XLCellsUsedOptions.Contents)
                Dim derniere_ligne As IXLRow = feuille_xl.LastRowUsed(XLCellsUsedOptions.Contents)
                If derniere_colonne Is Nothing Then Return True
                Dim fin_colonne As Integer = Math.Min(C2, derniere_colonne.ColumnNumber())
                Dim fin_ligne As Integer = Math.Min(L2, derniere_ligne.RowNumber())
                If fin_colonne >= C1 AndAlso fin_ligne >= L1 Then feuille_xl.Columns(C1, fin_colonne).AdjustToContents(L1, fin_ligne)
            ElseIf _Genre = Genre_plage.Lignes OrElse (C1 = 1 AndAlso C2 = Plage_Outils.MAX_COLONNES) Then
                Dim derniere_ligne As IXLRow = feuille_xl.LastRowUsed(XLCellsUsedOptions.Contents)
                If derniere_ligne Is Nothing Then Return True
                Dim fin_ligne As Integer = Math.Min(L2, derniere_ligne.RowNumber())
                If fin_ligne >= L1 Then feuille_xl.Rows(L1, fin_ligne).AdjustToContents()
            Else
                Throw New COMException("AutoFit ne s'applique qu'à des lignes ou des colonnes.", Plage_Outils.ERREUR_EXCEL)
            End If
            _Feuille.Classeur.Marquer_modifie()
            Return True
        End Function

        Friend ReadOnly Property Feuille As _Worksheet
            Get
                Return _Feuille
            End Get
        End Property

        ''' <summary>
        ''' The ClosedXML style that formats this block: the sheet's, whole columns', whole rows' (so that a million
        ''' cells are not formatted one by one) or the block's own.
        ''' </summary>
        Friend Function Style_XL() As IXLStyle
            Dim feuille_xl As IXLWorksheet = _Feuille.Feuille_XL
            Dim colonnes_entieres As Boolean = (L1 = 1 AndAlso L2 = Plage_Outils.MAX_LIGNES)
            Dim lignes_entieres As Boolean = (C1 = 1 AndAlso C2 = Plage_Outils.MAX_COLONNES)
            If colonnes_entieres AndAlso lignes_entieres Then Return feuille_xl.Style
            If colonnes_entieres Then Return feuille_xl.Columns(C1, C2).Style
            If lignes_entieres Then Return feuille_xl.Rows(L1, L2).Style
            Return feuille_xl.Range(L1, C1, L2, C2).Style
        End Function

    End Class

    ''' <summary>The fill of a block of cells.</summary>
    Public Class Interior

        Private ReadOnly _Plage As Range

        Friend Sub New(plage As Range)
            _Plage = plage
        End Sub

        ''' <summary>
        ''' The fill colour, as Excel's number (red + 256 * green + 65536 * blue, what ColorTranslator.ToWin32 gives).
        ''' A System.Drawing.Color is accepted too. Reading a block without fill gives white.
        ''' </summary>
        Public Property Color As Object
            Get
                Dim remplissage As IXLFill = _Plage.Style_XL().Fill
                If remplissage.PatternType = XLFillPatternValues.None Then Return CDbl(&HFFFFFF)
                Dim couleur As System.Drawing.Color = remplissage.BackgroundColor.Color
                Return CDbl(couleur.R + 256 * CInt(couleur.G) + 65536 * CInt(couleur.B))
            End Get
            Set(value As Object)
                _Plage.Style_XL().Fill.BackgroundColor = Plage_Outils.Couleur_XL(value)
                _Plage.Feuille.Classeur.Marquer_modifie()
            End Set
        End Property

    End Class

    ''' <summary>The font of a block of cells.</summary>
    Public Class Font

        Private ReadOnly _Plage As Range

        Friend Sub New(plage As Range)
            _Plage = plage
        End Sub

        Public Property Bold As Object
            Get
                Return _Plage.Style_XL().Font.Bold
            End Get
            Set(value As Object)
                _Plage.Style_XL().Font.Bold = CBool(value)
                _Plage.Feuille.Classeur.Marquer_modifie()
            End Set
        End Property

    End Class

    ''' <summary>The borders of every cell of a block.</summary>
    Public Class Borders

        Private ReadOnly _Plage As Range

        Friend Sub New(plage As Range)
            _Plage = plage
        End Sub

        ''' <summary>xlContinuous draws a thin line around every cell of the block; xlLineStyleNone removes them.</summary>
        Public Property LineStyle As Object
            Get
                If _Plage.Style_XL().Border.LeftBorder = XLBorderStyleValues.None Then Return XlLineStyle.xlLineStyleNone
                Return XlLineStyle.xlContinuous
            End Get
            Set(value As Object)
                Dim trait As XLBorderStyleValues
                Select Case CType(Convert.ToInt32(value), XlLineStyle)
                    Case XlLineStyle.xlContinuous
                        trait = XLBorderStyleValues.Thin
                    Case XlLineStyle.xlLineStyleNone
                        trait = XLBorderStyleValues.None
                    Case Else
                        Throw New NotSupportedException("Style de trait non pris en charge : " & Convert.ToString(value))
                End Select
                With _Plage.Style_XL().Border
                    .LeftBorder = trait
                    .RightBorder = trait
                    .TopBorder = trait
                    .BottomBorder = trait
                End With
                _Plage.Feuille.Classeur.Marquer_modifie()
            End Set
        End Property

    End Class

    ''' <summary>Limits, addresses and cell values shared by the classes above.</summary>
    Friend Module Plage_Outils

        Friend Const MAX_LIGNES As Integer = 1048576
        Friend Const MAX_COLONNES As Integer = 16384

        ''' <summary>The error code Excel gives for a failed Range operation (run-time error 1004).</summary>
        Friend Const ERREUR_EXCEL As Integer = &H800A03EC

        ''' <summary>True for an optional argument that was left out (Nothing or System.Reflection.Missing.Value).</summary>
        Friend Function Absent(valeur As Object) As Boolean
            Return valeur Is Nothing OrElse TypeOf valeur Is System.Reflection.Missing
        End Function

        ''' <summary>Reads "A1", "$A$1", "A1:X10" into the rows and columns of its corners.</summary>
        Friend Sub Lire_adresse(adresse As String, ByRef l1 As Integer, ByRef c1 As Integer, ByRef l2 As Integer, ByRef c2 As Integer)
            Dim parties As String() = adresse.Split(":"c)
            If parties.Length > 2 Then Throw New COMException("Adresse non reconnue : " & adresse, ERREUR_EXCEL)
            Lire_reference(parties(0), l1, c1)
            If parties.Length = 2 Then
                Lire_reference(parties(1), l2, c2)
            Else
                l2 = l1
                c2 = c1
            End If
            If l2 < l1 Then
                Dim l As Integer = l1 : l1 = l2 : l2 = l
            End If
            If c2 < c1 Then
                Dim c As Integer = c1 : c1 = c2 : c2 = c
            End If
        End Sub

        Private Sub Lire_reference(reference As String, ByRef ligne As Integer, ByRef colonne As Integer)
            Dim texte As String = reference.Replace("$", "").Trim().ToUpperInvariant()
            Dim i As Integer = 0
            colonne = 0
            While i < texte.Length AndAlso texte(i) >= "A"c AndAlso texte(i) <= "Z"c
                colonne = colonne * 26 + (AscW(texte(i)) - AscW("A"c) + 1)
                i += 1
            End While
            If i = 0 OrElse colonne > MAX_COLONNES OrElse
               Not Integer.TryParse(texte.Substring(i), NumberStyles.None, CultureInfo.InvariantCulture, ligne) OrElse
               ligne < 1 OrElse ligne > MAX_LIGNES Then
                Throw New COMException("Adresse non reconnue : " & reference, ERREUR_EXCEL)
            End If
        End Sub

        ''' <summary>The value Excel gives for a cell: Nothing when empty, else String, Double, Boolean or Date.</summary>
        Friend Function Lire_cellule(cellule As IXLCell) As Object
            If cellule Is Nothing Then Return Nothing
            Dim valeur As Object
            If cellule.HasFormula Then
                Try
                    valeur = cellule.Value
                Catch
                    valeur = cellule.CachedValue
                End Try
            Else
                valeur = cellule.Value
            End If
            If valeur Is Nothing Then Return Nothing
            If TypeOf valeur Is String AndAlso CStr(valeur).Length = 0 Then Return Nothing
            If TypeOf valeur Is TimeSpan Then Return DirectCast(valeur, TimeSpan).TotalDays
            Return valeur
        End Function

        ''' <summary>Writes one value into a cell the way Excel stores what Range.Value receives.</summary>
        Friend Sub Ecrire_cellule(cellule As IXLCell, valeur As Object)
            If valeur Is Nothing OrElse TypeOf valeur Is DBNull Then
                cellule.Clear(XLClearOptions.Contents)
                Return
            End If
            Select Case Type.GetTypeCode(valeur.GetType())
                Case TypeCode.String, TypeCode.Char
                    Ecrire_texte(cellule, Convert.ToString(valeur))
                Case TypeCode.Boolean
                    Retirer_apostrophe(cellule)
                    cellule.SetValue(CBool(valeur))
                Case TypeCode.DateTime
                    Retirer_apostrophe(cellule)
                    cellule.SetValue(CDate(valeur))
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Retirer_apostrophe(cellule)
                    cellule.SetValue(Convert.ToDouble(valeur))
                Case Else
                    Throw New ArgumentException("Une cellule ne peut pas recevoir une valeur de type " & valeur.GetType().FullName & ".")
            End Select
        End Sub

        Private Sub Ecrire_texte(cellule As IXLCell, texte As String)
            Dim nombre As Double
            If texte.StartsWith("'") Then
                cellule.SetValue(Of String)(texte.Substring(1))
                cellule.Style.IncludeQuotePrefix = True
            ElseIf texte.Length = 0 Then
                cellule.Clear(XLClearOptions.Contents)
            ElseIf Double.TryParse(texte, NumberStyles.Float, CultureInfo.CurrentCulture, nombre) AndAlso
                   Not Double.IsNaN(nombre) AndAlso Not Double.IsInfinity(nombre) Then
                Retirer_apostrophe(cellule)
                cellule.SetValue(nombre)
            Else
                Retirer_apostrophe(cellule)
                cellule.SetValue(Of String)(texte)
            End If
        End Sub

        Private Sub Retirer_apostrophe(cellule As IXLCell)
            If cellule.Style.IncludeQuotePrefix Then cellule.Style.IncludeQuotePrefix = False
        End Sub

        ''' <summary>An Excel colour number (BGR, as from ColorTranslator.ToWin32) or a System.Drawing.Color.</summary>
        Friend Function Couleur_XL(valeur As Object) As XLColor
            If TypeOf valeur Is System.Drawing.Color Then
                Dim couleur As System.Drawing.Color = DirectCast(valeur, System.Drawing.Color)
                Return XLColor.FromArgb(couleur.R, couleur.G, couleur.B)
            End If
            If valeur Is Nothing OrElse Not TypeOf valeur Is IConvertible Then
                Throw New ArgumentException("Couleur non reconnue.")
            End If
            Dim bgr As Long = Convert.ToInt64(valeur)
            Return XLColor.FromArgb(CInt(bgr And &HFF), CInt((bgr >> 8) And &HFF), CInt((bgr >> 16) And &HFF))
        End Function

    End Module

End Namespace
