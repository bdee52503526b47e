''' <summary>One test a job of LSExportNmbrs, then the rules of the export rows.</summary>
Public Class ExportTests
    Public Sub New()
        MaakWerkgevers()
    End Sub

    Private Function Exporteer(scherm As frm_Export) As String
        Dim bestand As String = Pad & "uit.csv"
        MetInvoer(bestand, Sub() scherm.cmd_Export.PerformClick())
        Return Pad & "uit"
    End Function

    <Fact>
    Public Sub Probe()
        Dim scherm = ExportScherm("001 Proef BV")
        scherm.lsnDebnr.Text = "77"
        Dim uit = Exporteer(scherm)
        Console.WriteLine(String.Join(" | ", Gezien))
        Console.WriteLine(String.Join(" | ", scherm.LL.Items.Cast(Of String)))
        For Each f In {uit & "-Wgs.csv", uit & "-Emps.csv"}
            Dim t = File.ReadAllText(f)
            Console.WriteLine(t)
            For Each r In t.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Console.WriteLine(r.Split(";"c).Length)
            Next
        Next
    End Sub
End Class
