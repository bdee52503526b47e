Public Class ProbeTests
    <Fact>
    Public Sub Probe()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        For Each g In Gezien : Console.WriteLine("MSG " & g) : Next
        For Each t In prla.CP.Body.Children.OfType(Of C1.C1Preview.RenderTable)
            For r = 0 To 8
                Console.WriteLine("ROW " & String.Join(" | ", Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(r, c).Text, ""))))
            Next
            Console.WriteLine("----")
        Next
    End Sub
End Class
