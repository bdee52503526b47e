Public Class WizardTests
    Private ReadOnly Jansen As String() = {"12", "123456782", "Jansen", "3000.00"}
    Private ReadOnly Pietersen As String() = {"15", "23456789", "Pietersen", "2500.00"}

    <Fact> Sub KiestDeLegeWerkgever()
        Gestart(False)
        KiesWerkgever()
        Assert.Equal("001", WgNr)
        Assert.Equal("Nieuw BV", WG(1))
        Assert.True(F.Frm2Tijdvak.Visible)
    End Sub

    <Fact> Sub KiestTijdvakMapEnBerichten()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen), Bericht("123456789L01", Jansen))
        KiesWerkgever()
        KiesBerichten(map)
        Assert.StartsWith("001/0131/01", WG(21))
        Assert.Equal({"LA01.XML", "LA02.XML"}, F.Frm4Las.LstLas.Items.Cast(Of String).OrderBy(Function(n) n))
        Assert.Equal(2, F.Frm4Las.LstLas.SelectedItems.Count)
        Assert.True(F.Frm5LAcontr.Visible)
    End Sub

    <Fact> Sub LeestEnControleertDeBerichten()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen), Bericht("123456789L01", Pietersen))
        KiesWerkgever()
        KiesBerichten(map)
        Dim log = F.Frm5LAcontr.LstLog.Items.Cast(Of String).ToList
        Assert.Equal("123456789L01", LALHnummer)
        Assert.Contains("Tijdvak 2024-01-01 - 2024-01-31", log)
        Assert.Contains("Klaar. Klik op volgende om door te gaan.", log)
        Assert.True(F.Frm5LAcontr.cmd_Volgende.Enabled)
    End Sub

    <Fact> Sub KiestDeOpties()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen))
        KiesWerkgever()
        KiesBerichten(map)
        Importeer("175", True)
        Assert.True(Klk) : Assert.True(NummerOvernemen)
        Assert.Equal("175", ImpLK)
        Assert.True(F.Frm7WgEmps.Visible)
    End Sub

    <Fact> Sub MaaktDeWerknemersEnStartInstellingen()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen, Pietersen))
        LokaleServer.MaakOpnameProgramma(Pad, "instell.exe")
        KiesWerkgever()
        KiesBerichten(map)
        Importeer()
        Dim em = Regels("001EM0001.dat")
        Assert.Equal({"Jansen", "J.P.      ", "1234.56.782", "15/03/1980", "0V0001 Nederlandse", "01/03/2015"}, {em(0), em(1), em(8), em(9), em(10), em(13)})
        Assert.Equal("0234.56.789", Regels("001EM0002.dat")(8))
        Assert.Equal({"150", "3000.00"}, Regels("001LK0001.dat").Take(2))
        Dim wg = Regels("001WG.dat")
        Assert.Equal({"Derden BV", "1234.56.789.L.01"}, {wg(0), wg(11)})
        Klik(F.Frm7WgEmps.cmd_Volgende)
        Assert.Equal("VanJaarX", instellingen.keuzeMenu)
        Assert.EndsWith(("instell.exe " & gebruiker.loginNaam).Trim, LokaleServer.Gestart(Pad).Trim)
    End Sub
End Class
