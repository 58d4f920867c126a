' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): Excel cannot be had here and there is no COM
' under Mono, so the workbook work is handed to the ClosedXML package, which reads and writes real .xlsx files.
' This file: a workbook (_Workbook / Workbook) and its sheet collection (Sheets).

Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' One open workbook. It is held in memory by ClosedXML; the file on disk changes only on Save, SaveAs or
    ''' Close(True). Close without saving discards the changes.
    ''' </summary>
    Public MustInherit Class _Workbook

        Private ReadOnly _Classeurs As Workbooks
        Private ReadOnly _Classeur_XL As XLWorkbook
        Private ReadOnly _Feuilles As Sheets
        Private ReadOnly _Enveloppes As New Dictionary(Of IXLWorksheet, Worksheet)
        Private _Chemin As String

        ''' <summary>True once a member has changed the workbook since it was opened or last saved.</summary>
        Private _Modifie As Boolean

        Friend Sub New(classeurs As Workbooks, classeur_xl As XLWorkbook, chemin As String)
            _Classeurs = classeurs
            _Classeur_XL = classeur_xl
            _Chemin = chemin
            _Feuilles = New Sheets(Me)
            _Modifie = (chemin Is Nothing)
        End Sub

        Friend Sub Marquer_modifie()
            _Modifie = True
        End Sub

        Friend ReadOnly Property Classeur_XL As XLWorkbook
            Get
                Return _Classeur_XL
            End Get
        End Property

        ''' <summary>The one wrapper of a ClosedXML sheet, so that the same sheet is always the same object.</summary>
        Friend Function Feuille(feuille_xl As IXLWorksheet) As Worksheet
            Dim enveloppe As Worksheet = Nothing
            If Not _Enveloppes.TryGetValue(feuille_xl, enveloppe) Then
                enveloppe = New Worksheet(Me, feuille_xl)
                _Enveloppes.Add(feuille_xl, enveloppe)
            End If
            Return enveloppe
        End Function

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _Feuilles
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return _Feuilles
            End Get
        End Property

        ''' <summary>The sheet that was active when the file was saved (the first sheet if none is marked).</summary>
        Public ReadOnly Property ActiveSheet As Object
            Get
                Dim active As IXLWorksheet = _Classeur_XL.Worksheets.FirstOrDefault(Function(f) f.TabActive)
                If active Is Nothing Then active = _Classeur_XL.Worksheets.First()
                Return Feuille(active)
            End Get
        End Property

        ''' <summary>Writes the workbook back to its file. A workbook left unchanged since it was opened is not rewritten.</summary>
        Public Sub Save()
            If _Chemin Is Nothing Then
                Throw New InvalidOperationException("Ce classeur n'a pas encore de fichier : utiliser SaveAs.")
            End If
            If _Modifie Then Ecrire(_Chemin)
        End Sub

        ''' <summary>
        ''' Saves under a new name; the workbook then belongs to that file. The content is always an Open XML workbook
        ''' (.xlsm for a .xlsm name, else .xlsx), as Excel writes a new workbook when no FileFormat is given. The other
        ''' arguments are accepted in the shape the callers pass them (Missing) and have no effect.
        ''' </summary>
        Public Sub SaveAs(Filename As Object,
                          Optional FileFormat As Object = Nothing,
                          Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing,
                          Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing,
                          Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange,
                          Optional ConflictResolution As Object = Nothing,
                          Optional AddToMru As Object = Nothing,
                          Optional TextCodepage As Object = Nothing,
                          Optional TextVisualLayout As Object = Nothing,
                          Optional Local As Object = Nothing)
            Dim chemin As String = IO.Path.GetFullPath(CStr(Filename))
            Ecrire(chemin)
            _Chemin = chemin
        End Sub

        ''' <summary>Closes the workbook. It is saved first only when SaveChanges is True; otherwise changes are lost.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            If Not Plage_Outils.Absent(SaveChanges) AndAlso CBool(SaveChanges) Then
                If Plage_Outils.Absent(Filename) Then Save() Else SaveAs(Filename)
            End If
            _Classeurs.Retirer(TryCast(Me, Workbook))
            _Classeur_XL.Dispose()
        End Sub

        Private Sub Ecrire(chemin As String)
            Select Case IO.Path.GetExtension(chemin).ToLowerInvariant()
                Case ".xlsx", ".xlsm"
                    _Classeur_XL.SaveAs(chemin)
                Case Else
                    ' ClosedXML names the package type from the extension; Excel writes its default format under
                    ' whatever name it is given, so the .xlsx content is written to the file as it is.
                    Using flux As New IO.MemoryStream()
                        _Classeur_XL.SaveAs(flux)
                        IO.File.WriteAllBytes(chemin, flux.ToArray())
                    End Using
            End Select
            _Modifie = False
        End Sub

    End Class

    Public Class Workbook
        Inherits _Workbook

        Friend Sub New(classeurs As Workbooks, classeur_xl As XLWorkbook, chemin As String)
            MyBase.New(classeurs, classeur_xl, chemin)
        End Sub

    End Class

    ''' <summary>The sheets of a workbook: by 1-based position or by name (case ignored, as in Excel), and For Each.</summary>
    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly _Classeur As _Workbook

        Friend Sub New(classeur As _Workbook)
            _Classeur = classeur
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim feuille_xl As IXLWorksheet = Nothing
                If TypeOf Index Is String Then
                    If Not _Classeur.Classeur_XL.Worksheets.TryGetWorksheet(CStr(Index), feuille_xl) Then
                        Throw New ArgumentException("La feuille """ & CStr(Index) & """ n'existe pas dans ce classeur.", NameOf(Index))
                    End If
                Else
                    Dim position As Integer = Convert.ToInt32(Index)
                    If position < 1 OrElse position > _Classeur.Classeur_XL.Worksheets.Count Then
                        Throw New ArgumentOutOfRangeException(NameOf(Index), position, "Aucune feuille à cette position.")
                    End If
                    feuille_xl = _Classeur.Classeur_XL.Worksheet(position)
                End If
                Return _Classeur.Feuille(feuille_xl)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Classeur.Classeur_XL.Worksheets.OrderBy(Function(f) f.Position).Select(Function(f) _Classeur.Feuille(f)).ToList().GetEnumerator()
        End Function

    End Class

End Namespace
