Imports Loonaangifte
<Collection("Formulieren")>
Public Class AaTmpTests
    <Fact>
    Public Sub A_Combo()
        Dim t As New AangifteTests
        Dim stap = Environment.GetEnvironmentVariable("LA_STAP")
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        If stap.Contains("p") Then MetAntwoorden(Sub() prla.cmdPDF.PerformClick(), Pad & "la.pdf", "geheim")
        If stap.Contains("l") Then MetAntwoorden(Sub() prla.cmdXmlLP.PerformClick(), "No")
        If stap.Contains("w") Then MetAntwoorden(Sub() prla.cmdWebLA.PerformClick())
        If stap.Contains("w") Then MetAntwoorden(Sub() Open(Of FrmPrWebLA)().Close())
        If stap.Contains("s") Then MetAntwoorden(Sub() prla.cmdLis.PerformClick())
        t.Historie_ToontHeropentEnVerwijdert()
    End Sub
End Class
