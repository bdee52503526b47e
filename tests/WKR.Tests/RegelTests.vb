''' <summary>The rules the jobs rest on: free space bands, periods of a booking date, levy already booked.</summary>
Public Class RegelTests
    <Fact>
    Public Sub VrijeRuimte_TweeSchijven()
        AP(12) = 400000 : AP(24) = 1.92 : AP(22) = 1.18
        ' 400000 × 1.92% = 7680; 500000 adds 100000 × 1.18% = 1180, giving 8860.
        Assert.Equal(7680.0, FrmWkrHfd.VrijeRuimte(400000), 6)
        Assert.Equal(8860.0, FrmWkrHfd.VrijeRuimte(500000), 6)
    End Sub

    <Fact>
    Public Sub PeriodeVanDatum_VolgtTijdvakkenVanWerkgever()
        Gestart()
        OpenHfd()
        ' Both "-" and "/" separators are read; "31-01" gives 1, "01/02" gives 2, and the empty
        ' mask "__/__" gives 0.
        Assert.Equal({1, 2, 12}, {FrmWkrHfd.PeriodeVanDatum("31-01"), FrmWkrHfd.PeriodeVanDatum("01/02"), FrmWkrHfd.PeriodeVanDatum("31/12")})
        Assert.Equal(0, FrmWkrHfd.PeriodeVanDatum("__/__"))
    End Sub

    <Fact>
    Public Sub Eindheffing_MeerAlGeboektDanVerschuldigd_BoektNiets()
        Gestart()
        File.WriteAllLines(Pad & "001/001EINDH.DAT", {Rij("1", "31/01/2024", "", "oud", "500", "2L Werkkostenregeling", "", "", "", "", "", "80", "400", "", ""),
                                                      Rij("1", "31/01/2024", "", "feest", "900", "2C Feest", "", "", "", "", "", "80", "720", "", "")})
        OpenHfd().CmdPrint.PerformClick()
        Assert.Equal(500.0, EHReeds(1))          ' only the WKR line counts
        ' The levy owed is lower than the 500 already booked, so the result is negative and the
        ' file keeps its two lines.
        MetAntwoorden(Sub() Open(Of FrmPrint)().CmdEH.PerformClick())
        Assert.Contains(Gezien, Function(g) g.StartsWith("Bedrag is negatief"))
        Assert.Equal(2, Regels("001/001EINDH.DAT").Length)
    End Sub
End Class
