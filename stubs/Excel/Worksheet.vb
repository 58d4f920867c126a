' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): Excel cannot be had here and there is no COM
' under Mono, so the workbook work is handed to the ClosedXML package, which reads and writes real .xlsx files.
' This file: a worksheet (_Worksheet / Worksheet) and its pictures (Shapes).

Imports ClosedXML.Excel
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>One sheet of a workbook. Cells, Range, Rows and Columns give Range objects over it.</summary>
    Public MustInherit Class _Worksheet

        Private ReadOnly _Classeur As _Workbook
        Private ReadOnly _Feuille_XL As IXLWorksheet
        Private ReadOnly _Formes As Shapes

        Friend Sub New(classeur As _Workbook, feuille_xl As IXLWorksheet)
            _Classeur = classeur
            _Feuille_XL = feuille_xl
            _Formes = New Shapes(Me)
        End Sub

        Friend ReadOnly Property Feuille_XL As IXLWorksheet
            Get
                Return _Feuille_XL
            End Get
        End Property

        Friend ReadOnly Property Classeur As _Workbook
            Get
                Return _Classeur
            End Get
        End Property

        Public Property Name As String
            Get
                Return _Feuille_XL.Name
            End Get
            Set(value As String)
                _Feuille_XL.Name = value
                _Classeur.Marquer_modifie()
            End Set
        End Property

        ''' <summary>Every cell of the sheet: Cells(row, column) is one cell, counted from 1.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Plage_Outils.MAX_LIGNES, Plage_Outils.MAX_COLONNES)
            End Get
        End Property

        ''' <summary>Every column of the sheet: Columns(c) is column c.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, Plage_Outils.MAX_LIGNES, Plage_Outils.MAX_COLONNES, Genre_plage.Colonnes)
            End Get
        End Property

        ''' <summary>Every row of the sheet: Rows(n) is row n.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, Plage_Outils.MAX_LIGNES, Plage_Outils.MAX_COLONNES, Genre_plage.Lignes)
            End Get
        End Property

        ''' <summary>
        ''' Range("A1"), Range("A1:X10"), Range("A1", "X10") or Range(cell1, cell2): the smallest block holding both
        ''' corners. Cell2 may be omitted or Missing.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim premiere As Range = Plage_de(Cell1)
                If Plage_Outils.Absent(Cell2) Then Return premiere
                Dim seconde As Range = Plage_de(Cell2)
                Return New Range(Me, Math.Min(premiere.L1, seconde.L1), Math.Min(premiere.C1, seconde.C1),
                                 Math.Max(premiere.L2, seconde.L2), Math.Max(premiere.C2, seconde.C2))
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return _Formes
            End Get
        End Property

        ''' <summary>
        ''' Protects the sheet, with a password when one is given. AllowFormattingCells/Columns/Rows:=True leave that
        ''' formatting allowed; the other options keep Excel's defaults.
        ''' </summary>
        Public Sub Protect(Optional Password As Object = Nothing,
                           Optional DrawingObjects As Object = Nothing,
                           Optional Contents As Object = Nothing,
                           Optional Scenarios As Object = Nothing,
                           Optional UserInterfaceOnly As Object = Nothing,
                           Optional AllowFormattingCells As Object = Nothing,
                           Optional AllowFormattingColumns As Object = Nothing,
                           Optional AllowFormattingRows As Object = Nothing)
            Dim permis As XLSheetProtectionElements = XLSheetProtectionElements.SelectEverything
            If Vrai(AllowFormattingCells) Then permis = permis Or XLSheetProtectionElements.FormatCells
            If Vrai(AllowFormattingColumns) Then permis = permis Or XLSheetProtectionElements.FormatColumns
            If Vrai(AllowFormattingRows) Then permis = permis Or XLSheetProtectionElements.FormatRows
            Dim mot_de_passe As String = If(Plage_Outils.Absent(Password), Nothing, CStr(Password))
            _Feuille_XL.Protect(mot_de_passe, XLProtectionAlgorithm.Algorithm.SimpleHash, permis)
            _Classeur.Marquer_modifie()
        End Sub

        ''' <summary>Removes the protection. A wrong password raises an error, as in Excel; an unprotected sheet is left as it is.</summary>
        Public Sub Unprotect(Optional Password As Object = Nothing)
            If Not _Feuille_XL.IsProtected Then Exit Sub
            If Plage_Outils.Absent(Password) Then
                _Feuille_XL.Unprotect()
            Else
                _Feuille_XL.Unprotect(CStr(Password))
            End If
            _Classeur.Marquer_modifie()
        End Sub

        Private Function Plage_de(cellule As Object) As Range
            Dim plage As Range = TryCast(cellule, Range)
            If plage IsNot Nothing Then Return plage
            If TypeOf cellule Is String Then
                Dim l1, c1, l2, c2 As Integer
                Plage_Outils.Lire_adresse(CStr(cellule), l1, c1, l2, c2)
                Return New Range(Me, l1, c1, l2, c2)
            End If
            Throw New ArgumentException("Adresse de plage non reconnue.", NameOf(cellule))
        End Function

        Private Shared Function Vrai(valeur As Object) As Boolean
            Return Not Plage_Outils.Absent(valeur) AndAlso CBool(valeur)
        End Function

    End Class

    Public Class Worksheet
        Inherits _Worksheet

        Friend Sub New(classeur As _Workbook, feuille_xl As IXLWorksheet)
            MyBase.New(classeur, feuille_xl)
        End Sub

    End Class

    ''' <summary>The drawing objects of a sheet; only pictures are added here.</summary>
    Public Class Shapes

        Private ReadOnly _Feuille As _Worksheet

        Friend Sub New(feuille As _Worksheet)
            _Feuille = feuille
        End Sub

        ''' <summary>
        ''' Embeds the image file in the sheet. Left, Top, Width and Height are in points from the sheet's top-left
        ''' corner; a Width or Height below 0 keeps the image's own size. A picture only linked to its file
        ''' (LinkToFile true, SaveWithDocument false) cannot be written and raises an error.
        ''' </summary>
        Public Function AddPicture(Filename As String, LinkToFile As MsoTriState, SaveWithDocument As MsoTriState,
                                   Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            If LinkToFile <> MsoTriState.msoFalse AndAlso SaveWithDocument = MsoTriState.msoFalse Then
                Throw New NotSupportedException("Une image liée au fichier sans être enregistrée dans le classeur n'est pas prise en charge.")
            End If
            Dim image As Drawings.IXLPicture = _Feuille.Feuille_XL.AddPicture(IO.Path.GetFullPath(Filename))
            image.MoveTo(Pixels(Left), Pixels(Top))
            image.WithSize(If(Width < 0, image.OriginalWidth, Pixels(Width)), If(Height < 0, image.OriginalHeight, Pixels(Height)))
            _Feuille.Classeur.Marquer_modifie()
            Return New Shape(image)
        End Function

        ''' <summary>Points (1/72 inch) to pixels at 96 per inch, the unit ClosedXML places pictures in.</summary>
        Private Shared Function Pixels(points As Single) As Integer
            Return CInt(Math.Round(points * 96.0 / 72.0))
        End Function

    End Class

    ''' <summary>A picture added by Shapes.AddPicture.</summary>
    Public Class Shape

        Private ReadOnly _Image As Drawings.IXLPicture

        Friend Sub New(image As Drawings.IXLPicture)
            _Image = image
        End Sub

    End Class

End Namespace
