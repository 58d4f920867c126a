' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.Export_Import. This is a
' plain stand-in, written from the calls the program makes: PDF export of the layouts of a drawing.
' The PDF written is a small hand-made PDF file: one page per exported layout, of the size given by
' the page parameters, showing the layout name and the texts of the layout's space. It is not the
' real SDK and renders no geometry.

Imports System.Collections.Specialized
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Namespace Teigha.Export_Import

    <Flags>
    Public Enum PDFExportFlags
        None = 0
        EmbededTTF = 1
        TTFTextAsGeometry = 2
        SHXTextAsGeometry = 4
        SimpleGeomOptimization = 8
        ZoomToExtentsMode = 16
    End Enum

    Public Enum PDFExportVersions
        PDFv1_0 = 10
        PDFv1_1 = 11
        PDFv1_2 = 12
        PDFv1_3 = 13
        PDFv1_4 = 14
        PDFv1_5 = 15
        PDFv1_6 = 16
    End Enum

    ''' <summary>Paper size of one page, in millimetres, and its margins.</summary>
    Public Class PageParams
        Inherits Teigha.Runtime.RXObject

        Friend Largeur As Double = 210
        Friend Hauteur As Double = 297

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The left, right, top and bottom margin arguments are ignored in this stub, which keeps
        ''' only the paper size, whereas the SDK stores them as the margins of the page.
        ''' </summary>
        Public Sub setParams(paperWidth As Double, paperHeight As Double, Optional leftMargin As Double = 0, Optional rightMargin As Double = 0,
                             Optional topMargin As Double = 0, Optional bottomMargin As Double = 0)
            If Not (paperWidth > 0 AndAlso paperHeight > 0) Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "Invalid paper size")
            Largeur = paperWidth
            Hauteur = paperHeight
        End Sub
    End Class

    Public Class PageParamsCollection
        Inherits Teigha.Runtime.RXObject

        Friend ReadOnly Pages As New List(Of PageParams)

        Public Sub New()
        End Sub

        Public Sub Add(value As PageParams)
            Pages.Add(value)
        End Sub
    End Class

    ''' <summary>What to export and where.</summary>
    Public Class mPDFExportParams
        Inherits Teigha.Runtime.RXObject

        Public Sub New()
        End Sub

        Public Property Database As Database
        Public Property OutputStream As Teigha.Runtime.FileStreamBuf
        Public Property Flags As PDFExportFlags
        Public Property Title As String = ""
        Public Property Author As String = ""
        Public Property Subject As String = ""
        Public Property Keywords As String = ""
        Public Property Creator As String = ""
        Public Property Producer As String = ""
        ''' <summary>
        ''' This stub's ExportPDF never reads Flags, UseHLR, FlateCompression, ASCIIHEXEncodeStream,
        ''' hatchDPI or EmbeddedOptimizedTTF, and always writes uncompressed Helvetica text streams,
        ''' whereas the SDK's PDF export applies these settings.
        ''' </summary>
        Public Property UseHLR As Boolean
        Public Property FlateCompression As Boolean
        Public Property ASCIIHEXEncodeStream As Boolean
        Public Property hatchDPI As UInteger = 72
        Public Property EmbeddedOptimizedTTF As Boolean
        Public Property Versions As PDFExportVersions = PDFExportVersions.PDFv1_5
        ''' <summary>Names of the layouts to export; empty means every layout, in tab order.</summary>
        Public Property Layouts As StringCollection = New StringCollection()
        Public Property PageParams As PageParamsCollection = New PageParamsCollection()
    End Class

    Public NotInheritable Class Export_Import
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Writes the PDF into params.OutputStream: page i shows layout i of params.Layouts (all
        ''' layouts when empty) on the paper of PageParams i (the last one, or A4, when missing).
        ''' </summary>
        Public Shared Sub ExportPDF(params As mPDFExportParams)
            If params Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "No export parameters")
            If params.Database Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NoDatabase, "No database to export")
            If params.OutputStream Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "No output stream")
            Dim db As Database = params.Database
            Dim noms As New List(Of String)
            If params.Layouts IsNot Nothing AndAlso params.Layouts.Count > 0 Then
                For Each n As String In params.Layouts
                    noms.Add(n)
                Next
            Else
                noms.AddRange(db.LayoutsTries().Select(Function(l) l.m_nom))
            End If
            Dim pages As List(Of PageParams) = If(params.PageParams Is Nothing, New List(Of PageParams), params.PageParams.Pages)

            ' Objects: 1 catalog, 2 page tree, 3 font, 4 info, then a page and its content per layout.
            Dim objets As New List(Of Byte())
            Dim kids As New StringBuilder()
            Dim corps As New List(Of KeyValuePair(Of String, Byte()))
            For i As Integer = 0 To noms.Count - 1
                Dim p As PageParams = If(i < pages.Count, pages(i), If(pages.Count > 0, pages(pages.Count - 1), New PageParams()))
                Dim largeur As Double = p.Largeur * 72 / 25.4
                Dim hauteur As Double = p.Hauteur * 72 / 25.4
                Dim numPage As Integer = 5 + 2 * i
                kids.Append(numPage).Append(" 0 R ")
                Dim contenu As Byte() = ContenuPage(db, noms(i), largeur, hauteur)
                corps.Add(New KeyValuePair(Of String, Byte())(
                    String.Format(Inv, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>", largeur, hauteur, numPage + 1),
                    contenu))
            Next
            objets.Add(Latin1("<< /Type /Catalog /Pages 2 0 R >>"))
            objets.Add(Latin1("<< /Type /Pages /Kids [" & kids.ToString().Trim() & "] /Count " & noms.Count & " >>"))
            objets.Add(Latin1("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"))
            objets.Add(Latin1("<< /Title " & ChainePdf(params.Title) & " /Author " & ChainePdf(params.Author) & " /Subject " & ChainePdf(params.Subject) &
                              " /Keywords " & ChainePdf(params.Keywords) & " /Creator " & ChainePdf(params.Creator) & " /Producer " & ChainePdf(params.Producer) & " >>"))
            For Each c In corps
                objets.Add(Latin1(c.Key))
                Dim flux As New MemoryStream()
                Dim entete As Byte() = Latin1("<< /Length " & c.Value.Length & " >>" & vbLf & "stream" & vbLf)
                flux.Write(entete, 0, entete.Length)
                flux.Write(c.Value, 0, c.Value.Length)
                Dim fin As Byte() = Latin1(vbLf & "endstream")
                flux.Write(fin, 0, fin.Length)
                objets.Add(flux.ToArray())
            Next

            Dim sortie As New MemoryStream()
            Dim version As Integer = CInt(params.Versions)
            If version < 10 OrElse version > 17 Then version = 14
            Ecrire(sortie, Latin1(String.Format(Inv, "%PDF-{0}.{1}", version \ 10, version Mod 10) & vbLf))
            Ecrire(sortie, New Byte() {37, &HE2, &HE3, &HCF, &HD3, 10})
            Dim positions As New List(Of Long)
            For i As Integer = 0 To objets.Count - 1
                positions.Add(sortie.Position)
                Ecrire(sortie, Latin1((i + 1) & " 0 obj" & vbLf))
                Ecrire(sortie, objets(i))
                Ecrire(sortie, Latin1(vbLf & "endobj" & vbLf))
            Next
            Dim debutXref As Long = sortie.Position
            Dim xref As New StringBuilder()
            xref.Append("xref").Append(vbLf).Append("0 ").Append(objets.Count + 1).Append(vbLf)
            xref.Append("0000000000 65535 f ").Append(vbLf)
            For Each pos In positions
                xref.Append(pos.ToString("0000000000", Inv)).Append(" 00000 n ").Append(vbLf)
            Next
            xref.Append("trailer").Append(vbLf).Append("<< /Size ").Append(objets.Count + 1).Append(" /Root 1 0 R /Info 4 0 R >>").Append(vbLf)
            xref.Append("startxref").Append(vbLf).Append(debutXref).Append(vbLf).Append("%%EOF").Append(vbLf)
            Ecrire(sortie, Latin1(xref.ToString()))

            Dim cible As Stream = params.OutputStream.Flux
            Try
                sortie.Position = 0
                sortie.CopyTo(cible)
                cible.Flush()
            Catch ex As IOException
                Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.FileAccessErr, "Cannot write the PDF file: " & ex.Message)
            Catch ex As ObjectDisposedException
                Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.FileAccessErr, "The PDF output stream is closed")
            End Try
        End Sub

        ''' <summary>Layout name at the top, then the texts of its space placed by a fit of its extents.</summary>
        Private Shared Function ContenuPage(db As Database, nom As String, largeur As Double, hauteur As Double) As Byte()
            Dim sb As New StringBuilder()
            sb.AppendFormat(Inv, "BT /F1 10 Tf 20 {0:0.##} Td {1} Tj ET", hauteur - 24, ChainePdf(nom)).Append(vbLf)
            Dim l As Layout = db.ChercherLayout(nom)
            Dim espace As BlockTableRecord = If(l Is Nothing, Nothing, l.Espace)
            If espace Is Nothing Then Return Latin1(sb.ToString())
            Dim textes As New List(Of KeyValuePair(Of Point3d, String))
            For Each oid As ObjectId In espace.m_entites
                Dim e As Entity = TryCast(oid.Objet, Entity)
                If e Is Nothing OrElse e.m_efface OrElse Not e.m_visible Then Continue For
                If TypeOf e Is AttributeDefinition Then Continue For
                If TypeOf e Is DBText Then textes.Add(New KeyValuePair(Of Point3d, String)(DirectCast(e, DBText).m_position, DirectCast(e, DBText).m_texte))
                If TypeOf e Is MText Then textes.Add(New KeyValuePair(Of Point3d, String)(DirectCast(e, MText).m_position, DirectCast(e, MText).m_contenu.Replace("\P", " ")))
                If TypeOf e Is BlockReference Then
                    For Each idA In DirectCast(e, BlockReference).m_attributs
                        Dim a As AttributeReference = TryCast(idA.Objet, AttributeReference)
                        If a IsNot Nothing AndAlso Not a.m_efface AndAlso Not a.m_invisible AndAlso a.m_texte <> "" Then textes.Add(New KeyValuePair(Of Point3d, String)(a.m_position, a.m_texte))
                    Next
                End If
            Next
            If textes.Count = 0 Then Return Latin1(sb.ToString())
            Dim b As New Boite()
            For Each t In textes
                b.Ajouter(t.Key)
            Next
            Dim marge As Double = 36
            Dim dx As Double = Math.Max(b.Max.X - b.Min.X, 1), dy As Double = Math.Max(b.Max.Y - b.Min.Y, 1)
            Dim echelle As Double = Math.Min((largeur - 2 * marge) / dx, (hauteur - 2 * marge - 20) / dy)
            For Each t In textes
                Dim x As Double = marge + (t.Key.X - b.Min.X) * echelle
                Dim y As Double = marge + (t.Key.Y - b.Min.Y) * echelle
                sb.AppendFormat(Inv, "BT /F1 6 Tf {0:0.##} {1:0.##} Td {2} Tj ET", x, y, ChainePdf(t.Value)).Append(vbLf)
            Next
            Return Latin1(sb.ToString())
        End Function

        ''' <summary>A PDF literal string in WinAnsi, with (, ) and \ escaped and other bytes in octal.</summary>
        Private Shared Function ChainePdf(texte As String) As String
            Dim sb As New StringBuilder("(")
            For Each o As Byte In Encoding.GetEncoding(1252).GetBytes(If(texte, ""))
                Select Case o
                    Case AscW("("), AscW(")"), AscW("\")
                        sb.Append("\"c).Append(ChrW(o))
                    Case 32 To 126
                        sb.Append(ChrW(o))
                    Case Else
                        sb.Append("\"c).Append(Convert.ToString(o, 8).PadLeft(3, "0"c))
                End Select
            Next
            Return sb.Append(")").ToString()
        End Function

        Private Shared Function Latin1(s As String) As Byte()
            Return Encoding.ASCII.GetBytes(s)
        End Function

        Private Shared Sub Ecrire(flux As Stream, octets As Byte())
            flux.Write(octets, 0, octets.Length)
        End Sub
    End Class

End Namespace
