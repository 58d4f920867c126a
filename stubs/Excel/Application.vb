' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): Excel cannot be had here and there is no COM
' under Mono, so the workbook work is handed to the ClosedXML package, which reads and writes real .xlsx files.
' This file: the application (no window, no process) and its collection of open workbooks.

Imports System.Collections.Generic
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Excel itself. Created with New (as the callers do); it only holds the open workbooks and the options that the
    ''' callers set. Visible, UserControl and DisplayAlerts are recorded and change nothing, since no window exists.
    ''' </summary>
    Public Class Application

        Private ReadOnly _Classeurs As Workbooks

        Public Sub New()
            _Classeurs = New Workbooks()
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _Classeurs
            End Get
        End Property

        ''' <summary>The workbook opened or added last and not yet closed, or Nothing.</summary>
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return _Classeurs.Dernier()
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Dim classeur As Workbook = ActiveWorkbook
                If classeur Is Nothing Then Return Nothing
                Return classeur.ActiveSheet
            End Get
        End Property

        Public Property Visible As Boolean

        Public Property UserControl As Boolean

        Public Property DisplayAlerts As Boolean = True

        ''' <summary>Closes every open workbook without saving it, as Excel does when it quits with alerts off.</summary>
        Public Sub Quit()
            _Classeurs.Fermer_tout()
        End Sub

    End Class

    ''' <summary>The creatable class behind Application (New ApplicationClass).</summary>
    Public Class ApplicationClass
        Inherits Application
    End Class

    ''' <summary>The open workbooks of one Application.</summary>
    Public Class Workbooks

        Private ReadOnly _Liste As New List(Of Workbook)

        Friend Sub New()
        End Sub

        ''' <summary>Opens an existing .xlsx/.xlsm file. The file is read whole; it is written again only by Save/SaveAs.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim chemin As String = IO.Path.GetFullPath(Filename)
            If Not IO.File.Exists(chemin) Then
                Throw New IO.FileNotFoundException("Le classeur est introuvable : " & chemin, chemin)
            End If
            Dim classeur As New Workbook(Me, New XLWorkbook(chemin), chemin)
            _Liste.Add(classeur)
            Return classeur
        End Function

        ''' <summary>Creates a new workbook with one empty sheet "Feuil1". A template argument is not supported.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            If Not Plage_Outils.Absent(Template) Then
                Throw New NotSupportedException("Workbooks.Add avec un modèle n'est pas pris en charge.")
            End If
            Dim classeur_xl As New XLWorkbook()
            classeur_xl.Worksheets.Add("Feuil1")
            Dim classeur As New Workbook(Me, classeur_xl, Nothing)
            _Liste.Add(classeur)
            Return classeur
        End Function

        Friend Function Dernier() As Workbook
            If _Liste.Count = 0 Then Return Nothing
            Return _Liste(_Liste.Count - 1)
        End Function

        Friend Sub Retirer(classeur As Workbook)
            _Liste.Remove(classeur)
        End Sub

        Friend Sub Fermer_tout()
            For Each classeur As Workbook In _Liste.ToArray()
                classeur.Close(False)
            Next
        End Sub

    End Class

End Namespace
