' Exports the layouts of a Teigha drawing database to a PDF file through mPDFExportParams and
' Export_Import.ExportPDF. Both export methods follow the same sequence: open a transaction,
' attach a FileStreamBuf for the output path, set PDF options, collect layout names, build one
' PageParams per page, export, then abort the transaction. Export_All_Folios_PDF takes its layout
' names from a toolbar combo box and its sheet size from the caller, and reports success.
' Export_Click takes every layout in the database and uses a fixed sheet size. Option Compare Text
' makes the "Model" string tests below case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.GraphicsSystem
Imports Teigha.Export_Import
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Collections.Specialized


Public Class Class_PDF
    Implements IDisposable

    ' Flag: Has Dispose already been called?
    Dim disposed As Boolean = False

    ' Instantiate a SafeHandle instance.
    Dim handle As SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)

    ' Public implementation of Dispose pattern callable by consumers.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose(True) releases the managed handle. SuppressFinalize then tells the runtime this
        ' instance needs no finalization.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern.
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposed flag makes any later Dispose call return without touching the handle again.
        If disposed Then Return

        If disposing Then
            ' handle wraps IntPtr.Zero, so disposing it releases no operating-system file.
            handle.Dispose()
            ' Free any other managed objects here.
        End If

        ' Free any unmanaged objects here.
        disposed = True
    End Sub


    ''' <summary>
    ''' Création d'un fichier pdf uniquement pour document unique
    ''' </summary>
    ''' <param name="db">dataBase a imprimer en pdf</param>
    ''' <param name="outputFile">nom du fichier a créer</param>
    ''' <param name="Pdf_width">format papier de sortie</param>
    ''' <param name="Pdf_height">format papier de sortie</param>
    Public Function Export_All_Folios_PDF(db As Teigha.DatabaseServices.Database, outputFile As String, Pdf_width As Double, Pdf_height As Double, Mycombobox As ToolStripComboBox) As Boolean
        Dim Outils As New Class_Outils
        ''Variables temporaires
        Dim return_pdf As Boolean = False
        ' FileInUse is checked before the path length. If it reports the file in use, only a
        ' message is shown and False is returned. An empty path also returns False, but without a
        ' message.
        If Outils.FileInUse(outputFile) = False Then
            If outputFile.Length > 0 Then
                Using prm As Teigha.Export_Import.mPDFExportParams = New Teigha.Export_Import.mPDFExportParams()
                    prm.Database = db

                    Using tm As TransactionManager = db.TransactionManager
                        Using tr As Transaction = tm.StartTransaction()
                            'Fichier de sortie
                            Using s As Teigha.Runtime.FileStreamBuf = New Teigha.Runtime.FileStreamBuf(outputFile, False, Teigha.Runtime.FileShareMode.DenyNo, Teigha.Runtime.FileCreationDisposition.CreateAlways)
                                ' The stream is opened with CreateAlways, so an existing file at
                                ' outputFile is overwritten. The stream stays open until its Using
                                ' block ends after the export.
                                prm.OutputStream = s
                                'param PDF
                                prm.Flags = Teigha.Export_Import.PDFExportFlags.EmbededTTF
                                prm.Title = ""
                                prm.Author = ""
                                prm.Subject = ""
                                prm.Keywords = ""
                                prm.Creator = ""
                                prm.Producer = ""
                                prm.UseHLR = True
                                prm.FlateCompression = True
                                prm.ASCIIHEXEncodeStream = False
                                prm.hatchDPI = 500
                                prm.EmbeddedOptimizedTTF = True
                                prm.Versions = Teigha.Export_Import.PDFExportVersions.PDFv1_5

                                Dim useCTBs As Boolean = False

                                ' This assignment replaces the PDFv1_5 value set above, so the
                                ' file is written as PDF 1.6.
                                prm.Versions = Teigha.Export_Import.PDFExportVersions.PDFv1_6

                                'param d'impression
                                Dim oldProtocolExtension As RXObject = Nothing
                                oldProtocolExtension = Teigha.Runtime.SystemObjects.ClassDictionary.At("OdPrcContextForPdfExport_Default")

                                'récupération des styles de plot
                                Dim plotVal As PlotSettingsValidator = PlotSettingsValidator.Current
                                Dim Names As StringCollection = plotVal.GetPlotStyleSheetList

                                ' With useCTBs False the index is -1, so the layout loop below
                                ' writes no stylesheet. Setting useCTBs True would apply
                                ' monochrome.ctb to each layout when the plot style list contains
                                ' it.
                                Dim index As Integer = If(useCTBs, Names.IndexOf(String.Format("monochrome.ctb")), -1)
                                'Recupération des folios
                                Dim val As New StringCollection


                                ' Every combo box item except Model becomes a layout to export, in
                                ' combo box order. For example, items Model, Folio1, Folio2 give
                                ' the list Folio1, Folio2, and two pages are set up.
                                For cpt As Integer = 0 To Mycombobox.Items.Count - 1
                                    ' Under Option Compare Text this test also skips an item
                                    ' spelled MODEL or model.
                                    If Mycombobox.Items(cpt).ToString <> "Model" Then
                                        val.Add(Mycombobox.Items(cpt))
                                    End If
                                Next
                                ' Each layout's plot settings are opened for write inside tr, but
                                ' only when a stylesheet index was found.
                                Using mDic As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                                    For Each entry As DBDictionaryEntry In mDic
                                        If index <> -1 Then
                                            'applied first stylesheet from list

                                            Dim plotSetting As PlotSettings = tr.GetObject(entry.Value, OpenMode.ForWrite)
                                            plotVal.SetCurrentStyleSheet(plotSetting, Names(index))
                                        End If
                                    Next
                                End Using

                                'Controle des folios  
                                prm.Layouts = val
                                ' Math.Max keeps at least one PageParams even when the combo box
                                ' held only Model and val is empty.
                                Dim numPages As Integer = Math.Max(1, val.Count)

                                'Paramétre des folios
                                Dim pageColl As New PageParamsCollection()
                                Dim Pdf_Width_prm = Pdf_width
                                Dim Pdf_Height_prm = Pdf_height
                                ' Every page gets the same caller-supplied width and height, with
                                ' the other four setParams values set to 0.0.
                                For page As Integer = 0 To numPages - 1
                                    ' Set parameters for each page of PDF file
                                    Dim pageParams As New PageParams()
                                    ' Set sheet width/height. X/Y offsets are not used for PDF exporting due to uncertain parameters
                                    ' Offsets can be changed from PDF with Adobe Acrobat
                                    pageParams.setParams(Pdf_Width_prm, Pdf_Height_prm, 0.0, 0.0, 0.0, 0.0)
                                    pageColl.Add(pageParams)
                                Next
                                prm.PageParams = pageColl
                                Try
                                    ' Only Teigha.Runtime.Exception is caught. Its message is
                                    ' shown and return_pdf stays False, while any other exception
                                    ' type leaves the method.
                                    Export_Import.ExportPDF(prm)
                                    return_pdf = True
                                Catch ex As Teigha.Runtime.Exception
                                    MsgBox(ex.Message)
                                End Try
                            End Using
                            ' Aborting discards any plot settings changed through tr, so the
                            ' database keeps no changes from the export.
                            tr.Abort()
                        End Using
                    End Using
                End Using
            End If
        Else
            MsgBox(My.Resources.Fichier_en_cours_d_utilisation, vbInformation, "DRANERO-BrasaNix - Lecture seul")
        End If
        Return return_pdf
    End Function


    ''' <summary>
    ''' Unlike Export_All_Folios_PDF, this has no in-use check, no result and no exception handling,
    ''' so export failures reach the caller. An empty outputFile makes it do nothing.
    ''' </summary>
    Public Sub Export_Click(outputFile As String, ByRef db As Teigha.DatabaseServices.Database)
        If outputFile.Length > 0 Then
            Using prm As mPDFExportParams = New mPDFExportParams()
                prm.Database = db

                Dim tm As TransactionManager = db.TransactionManager
                Using tr As Transaction = tm.StartTransaction()
                    'Fichier de sortie
                    Using s As Teigha.Runtime.FileStreamBuf = New Teigha.Runtime.FileStreamBuf(outputFile, False, Teigha.Runtime.FileShareMode.DenyNo, Teigha.Runtime.FileCreationDisposition.CreateAlways)
                        prm.OutputStream = s
                        'param PDF
                        prm.Flags = Teigha.Export_Import.PDFExportFlags.EmbededTTF
                        prm.Title = ""
                        prm.Author = ""
                        prm.Subject = ""
                        prm.Keywords = ""
                        prm.Creator = ""
                        prm.Producer = ""
                        prm.UseHLR = True
                        prm.FlateCompression = True
                        ' Stream contents are ASCII hex encoded here, whereas
                        ' Export_All_Folios_PDF turns this off.
                        prm.ASCIIHEXEncodeStream = True
                        prm.hatchDPI = 500

                        Dim usePDF15 As Boolean = True
                        ' With usePDF15 True this writes PDF 1.5. False would give PDF 1.4.
                        prm.Versions = If(usePDF15, Teigha.Export_Import.PDFExportVersions.PDFv1_5, Teigha.Export_Import.PDFExportVersions.PDFv1_4)

                        'param d'impression 
                        'récupération des styles de plot
                        Dim plotVal As PlotSettingsValidator = PlotSettingsValidator.Current
                        Dim Names As StringCollection = plotVal.GetPlotStyleSheetList

                        ' IndexOf uses the collection's own comparison, not Option Compare Text,
                        ' so the name must match in case. When found, monochrome.ctb is applied to
                        ' every layout's plot settings; otherwise the result is -1 and the
                        ' settings are untouched.
                        Dim index As Integer = Names.IndexOf(String.Format("monochrome.ctb"))
                        'Recupération des folios
                        Dim val As New StringCollection(), applyToAll As Boolean = True
                        Using mDic As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                            For Each entry As DBDictionaryEntry In mDic

                                ' Model goes to the front so its page comes first. For dictionary
                                ' entries Layout1, Model, Layout2 the list becomes Model, Layout1,
                                ' Layout2.
                                If "Model" = entry.Key Then
                                    val.Insert(0, entry.Key)
                                Else
                                    val.Add(entry.Key)
                                End If


                                If index <> -1 Then
                                    'applied first stylesheet from list

                                    Dim plotSetting As PlotSettings = tr.GetObject(entry.Value, OpenMode.ForWrite)
                                    plotVal.SetCurrentStyleSheet(plotSetting, Names(index))
                                End If

                            Next
                        End Using

                        'Controle des folios 
                        prm.Layouts = val
                        ' val holds every dictionary entry including Model, so numPages equals the
                        ' entry count. Math.Max matters only for an empty dictionary.
                        Dim numPages As Integer = Math.Max(1, val.Count)

                        'Paramétre des folios
                        Dim pageColl As New PageParamsCollection()
                        ' All pages use this fixed 210 by 297 size, and only the two size
                        ' arguments of setParams are passed below.
                        Dim Pdf_Width_prm As Double = 210
                        Dim Pdf_Height_prm As Double = 297
                        For page As Integer = 0 To numPages - 1
                            ' Set parameters for each page of PDF file
                            Dim pageParams As New PageParams()
                            ' Set sheet width/height. X/Y offsets are not used for PDF exporting due to uncertain parameters
                            ' Offsets can be changed from PDF with Adobe Acrobat
                            pageParams.setParams(Pdf_Width_prm, Pdf_Height_prm)
                            pageColl.Add(pageParams)
                        Next
                        prm.PageParams = pageColl
                        Export_Import.ExportPDF(prm)
                    End Using
                    ' As in Export_All_Folios_PDF, aborting rolls back the stylesheet assignments,
                    ' so they affect only this export.
                    tr.Abort()
                End Using
            End Using
        End If
    End Sub

End Class
