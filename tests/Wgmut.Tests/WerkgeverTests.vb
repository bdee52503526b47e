<Collection("Wgmut")>
Public Class WerkgeverTests
    <Fact>
    Public Sub NieuweWerkgever_MaaktMapEnIndex()
        Gestart()
        Assert.Equal({"001 Demo BV"}, Regels("DEXWG.KOP"))
        Assert.Equal(950, Regels("001/001WG.dat").Length)
        Assert.Equal("Demo BV", Regels("001/001WG.dat")(0).Trim)
        Assert.Empty(Gezien)
    End Sub
End Class
