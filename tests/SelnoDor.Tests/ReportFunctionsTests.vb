Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports C1.C1Zip
Imports C1.Win.C1Preview
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects
Imports PdfSharp.Pdf.IO


Public Class ReportFunctionsTests

    ''' <summary>A report as the programs build it: a text, a filled table, a page break and a text.</summary>
    Private Shared Function MaakRapport() As C1PrintDocument
        Dim rf As New ReportFunctions
        Dim doc As New C1PrintDocument
        Dim items As ReportLayOutItems = rf.GetReportDefaultItems()
        rf.SetReportMargins(doc, items)
        rf.AddText(doc, items, "Loonstaat januari")
        items.tableName = "Bedragen"
        items.tableColumnWidths = {"40mm", "30mm"}
        items.tableColumnHeaders = {"Omschrijving", "Bedrag"}
        items.positionToPreviousControl = True
        rf.AddTable(doc, items)
        rf.FillTableCell(doc, "Bedragen", "Brutoloon", 1, 0)
        rf.FillTableCell(doc, "Bedragen", "2500,00", 1, 1)
        rf.AddPageBreak(doc)
        rf.AddText(doc, items, "Tweede pagina")
        Return doc
    End Function

    Private Shared Iterator Function Teksten(ByVal o As CObject) As IEnumerable(Of String)
        If TypeOf o Is CString Then Yield DirectCast(o, CString).Value
        Dim reeks As IEnumerable(Of CObject) = If(TryCast(o, CSequence), If(TryCast(o, COperator)?.Operands, Enumerable.Empty(Of CObject)))
        For Each kind As CObject In reeks
            For Each t As String In Teksten(kind)
                Yield t
            Next
        Next
    End Function

    Private Shared Function PdfPaginas(ByVal bestand As String, ByVal wachtwoord As String) As List(Of String)
        Using pdf As PdfDocument = PdfReader.Open(bestand, wachtwoord, PdfDocumentOpenMode.Import)
            Return pdf.Pages.Cast(Of PdfPage).Select(Function(p) String.Join(" ", Teksten(ContentReader.ReadContent(p)))).ToList()
        End Using
    End Function

    <Fact>
    Public Sub Report_ExportedToPdf_HoldsTheTextAndTableOnTwoPages()
        Dim bestand As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        MaakRapport().Export(bestand)
        Dim paginas As List(Of String) = PdfPaginas(bestand, Nothing)
        Assert.Equal(2, paginas.Count)
        For Each tekst As String In {"Loonstaat januari", "Omschrijving", "Bedrag", "Brutoloon", "2500,00"}
            Assert.Contains(tekst, paginas(0))
        Next
        Assert.Contains("Tweede pagina", paginas(1))
    End Sub

    <Fact>
    Public Sub Report_ExportedWithUserPassword_OpensOnlyWithThatPassword()
        Dim bestand As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        Dim pdf = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
        pdf.Document = MaakRapport()
        pdf.Security.UserPassword = "geheim"
        pdf.ShowOptions = False
        pdf.Export(bestand)
        Assert.ThrowsAny(Of Exception)(Function() PdfReader.Open(bestand, PdfDocumentOpenMode.Import))
        Assert.Contains("Brutoloon", PdfPaginas(bestand, "geheim")(0))
    End Sub

    <Fact>
    Public Sub PreviewControl_SetUpByReportFunctions_TakesTheDocument()
        Dim rf As New ReportFunctions
        Using form As New Form With {.Width = 800, .Height = 600}, preview As New C1PrintPreviewControl
            form.Controls.Add(preview)
            rf.SetPreviewControlButtons(preview)
            rf.SetPreviewControlSize(preview, form)
            Dim doc As C1PrintDocument = MaakRapport()
            preview.Document = doc
            Assert.Same(doc, preview.PreviewPane.Document)
            Assert.Equal(New Size(769, 507), preview.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Zip_WithPassword_ListsAndExtractsItsEntriesAndRefusesAWrongPassword()
        Dim map As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(map, "001"))
        File.WriteAllText(Path.Combine(map, "001", "WG.DAT"), "werkgever")
        Dim zipNaam As String = map & ".zip"
        Dim zip As New C1ZipFile
        zip.Create(zipNaam)
        zip.Password = "geheim"
        zip.Entries.AddFolder(map, "*.*", True)

        Dim gelezen As New C1ZipFile
        gelezen.Open(zipNaam)
        Assert.Equal(1, gelezen.Entries.Count)
        Dim entry As C1ZipEntry = gelezen.Entries(0)
        Assert.Equal("001/WG.DAT", entry.FileName)
        gelezen.Password = "fout"
        Assert.False(entry.CheckPassword())
        gelezen.Password = "geheim"
        Assert.True(entry.CheckPassword())
        entry.Extract(map & ".dat")
        Assert.Equal("werkgever", File.ReadAllText(map & ".dat"))
    End Sub
End Class
