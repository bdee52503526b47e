' Stand-in for ComponentOne C1.C1Preview.Export (ExportProviders.PdfExportProvider.NewExporter and
' PdfExporter with its Security settings). It hands the laid-out pages of a C1PrintDocument on to
' PDFsharp, which writes the PDF with the document's text and, where set, its user password.
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace C1.C1Preview.Export

    Public Class ExportProviders
        Public Shared ReadOnly PdfExportProvider As New PdfExportProvider
    End Class

    Public Class PdfExportProvider
        Public Function NewExporter() As Object
            Return New PdfExporter
        End Function
    End Class

    Public Class PdfSecurity
        Public Property UserPassword As String = ""
        Public Property AllowEditContent As Boolean = True
        Public Property AllowEditAnnotations As Boolean = True
        Public Property AllowCopyContent As Boolean = True
    End Class

    Public Class PdfExporter
        Public Property Document As C1PrintDocument
        Public Property Range As OutputRange
        ''' <summary>
        ''' ShowOptions is never read, so Export writes the file at once, while the ComponentOne
        ''' exporter shows its options dialog first when this is True.
        ''' </summary>
        Public Property ShowOptions As Boolean
        Public ReadOnly Property Security As New PdfSecurity

        Public Sub Export(ByVal fileName As String)
            PdfWriter.Write(Document, fileName, Range, Security)
        End Sub
    End Class

    ''' <summary>Finds a TrueType font on the machine for PDFsharp: DejaVu Sans, or Arial on Windows.</summary>
    Friend Class FontFinder
        Implements IFontResolver
        Private Shared ReadOnly Folders As String() = {"/usr/share/fonts/truetype/dejavu", Environment.GetFolderPath(Environment.SpecialFolder.Fonts)}

        Private Shared Function FindFile(ByVal bold As Boolean) As String
            For Each name As String In If(bold, {"DejaVuSans-Bold.ttf", "arialbd.ttf"}, {"DejaVuSans.ttf", "arial.ttf"})
                For Each folder As String In Folders
                    If folder <> "" AndAlso File.Exists(Path.Combine(folder, name)) Then Return Path.Combine(folder, name)
                Next
            Next
            Throw New FileNotFoundException("No DejaVu Sans or Arial font found for the PDF")
        End Function

        ''' <summary>
        ''' familyName is ignored: all PDF text is set in DejaVu Sans or Arial, bold as asked,
        ''' whereas the ComponentOne exporter uses the fonts the document names.
        ''' </summary>
        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(FindFile(bold), False, italic)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(faceName)
        End Function
    End Class

    ''' <summary>Writes laid-out pages to a PDF, drawing in millimetres.</summary>
    Friend Module PdfWriter
        Friend Sub Write(ByVal doc As C1PrintDocument, ByVal fileName As String, ByVal range As OutputRange, ByVal security As PdfSecurity)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New FontFinder
            Using pdf As New PdfDocument
                pdf.Info.Title = doc.DocumentInfo.Title
                pdf.Info.Subject = doc.DocumentInfo.Subject
                If security IsNot Nothing AndAlso security.UserPassword <> "" Then
                    pdf.SecuritySettings.UserPassword = security.UserPassword
                    pdf.SecuritySettings.PermitModifyDocument = security.AllowEditContent
                    pdf.SecuritySettings.PermitAnnotations = security.AllowEditAnnotations
                    pdf.SecuritySettings.PermitExtractContent = security.AllowCopyContent
                End If
                For Each p As Page In doc.PagesIn(range)
                    Dim page As PdfPage = pdf.AddPage()
                    page.Width = XUnit.FromMillimeter(p.Size.Width)
                    page.Height = XUnit.FromMillimeter(p.Size.Height)
                    Using g As XGraphics = XGraphics.FromPdfPage(page)
                        g.ScaleTransform(72 / 25.4)
                        Draw(g, p)
                    End Using
                Next
                If pdf.PageCount = 0 Then pdf.AddPage()
                pdf.Save(fileName)
            End Using
        End Sub

        Private Sub Draw(ByVal g As XGraphics, ByVal page As Page)
            Dim formats As XStringFormat() = {XStringFormats.TopLeft, XStringFormats.TopCenter, XStringFormats.TopRight}
            For Each it As PageItem In page.Items
                Dim r As New XRect(it.Rect.X, it.Rect.Y, it.Rect.Width, it.Rect.Height)
                If it.Back.A > 0 Then g.DrawRectangle(New XSolidBrush(XColor.FromArgb(it.Back.ToArgb())), r)
                If it.Image IsNot Nothing Then
                    Using ms As New MemoryStream
                        it.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        ms.Position = 0
                        g.DrawImage(XImage.FromStream(ms), r)
                    End Using
                End If
                If it.Text.Length > 0 Then
                    ' Font sizes are points; the page is drawn in millimetres.
                    Dim font As New XFont(it.Font.Name, it.Font.SizeInPoints * 25.4 / 72,
                                          If(it.Font.Bold, XFontStyleEx.Bold, XFontStyleEx.Regular) Or If(it.Font.Italic, XFontStyleEx.Italic, XFontStyleEx.Regular))
                    Dim brush As New XSolidBrush(XColor.FromArgb(it.Color.ToArgb()))
                    For i As Integer = 0 To it.Text.Length - 1
                        Dim lr As RectangleF = it.LineRect(i)
                        g.DrawString(it.Text(i), font, brush, New XRect(lr.X, lr.Y, lr.Width, lr.Height), formats(it.AlignH))
                    Next
                End If
                If it.Lines Is Nothing Then Continue For
                Dim ends As XPoint()() = {({r.TopLeft, r.BottomLeft}), ({r.TopLeft, r.TopRight}), ({r.TopRight, r.BottomRight}), ({r.BottomLeft, r.BottomRight})}
                For side As Integer = 0 To 3
                    Dim l As LineDef = it.Lines(side)
                    If l IsNot Nothing Then g.DrawLine(New XPen(XColor.FromArgb(l.Color.ToArgb()), l.Width.ToMm(1)), ends(side)(0), ends(side)(1))
                Next
            Next
        End Sub
    End Module

End Namespace
