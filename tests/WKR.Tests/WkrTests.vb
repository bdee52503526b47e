''' <summary>The jobs of the WKR module, each driven from the chooser as a user does.</summary>
Public Class WkrTests
    <Fact>
    Public Sub Kiezen_OpentHoofdschermEnWeigertGeblokkeerdeAdministratie()
        Gestart()
        Dim hfd = OpenHfd()
        Assert.NotNull(hfd)
        Assert.False(Kies.Visible)
        Assert.Equal("001", WgNr)
        ' a missing WKR.DAT is reported and made
        Assert.Contains(Gezien, Function(g) g.Contains("Fout bij lezen WKR bestand"))
        Assert.True(File.Exists(Pad & "001/001WKR.DAT"))
        hfd.CmdTerug.PerformClick()
        Assert.True(Kies.Visible)
        instellingen.multiUser = "199959" : gebruiker.administratieBlocked2 = "001"
        MetAntwoorden(Sub() Kies.CmdOpen.PerformClick())
        Assert.Null(Open(Of FrmWkrHfd)())
        Assert.Contains(Gezien, Function(g) g.Contains("geen toegang"))
    End Sub

    <Fact>
    Public Sub Kiezen_ZoekenZonderTrefferMetMeerGebruikers_OpentNiets()
        Gestart()
        instellingen.multiUser = "199959"
        Kies.Show()
        Kies.txt_Zoek.Text = "Niemand"
        MetAntwoorden(Sub() Kies.CmdOpen.PerformClick())
        Assert.Empty(Gezien)
        Assert.Null(Open(Of FrmWkrHfd)())
        Assert.True(Kies.Visible)
    End Sub

    <Fact>
    Public Sub Jaaroverzicht_TeltLoonWkrCodesEnVrijeRuimte()
        Gestart()
        Dim hfd = OpenHfd()
        Assert.Equal({100.0, 300.0, 0.0}, {WkT(1), WkT(2), WkT(3)})    ' 106 is no WKR code
        Assert.Equal(300.0, Wk(1, 2, 5))
        Assert.Equal({3000.0, 200.0}, {LhlNuWit, LhlNuGr})
        Assert.Equal(61.0, VrijeRuimteNu)        ' 1.92% of 3200 (green is below a tenth)
        Assert.Equal(368.0, VrijeRuimteJaar)     ' 3200 over 2 periods, 12 periods
        Assert.Equal(12, hfd.LL.Items.Count)
        Assert.Equal("31/03/2024", LaTV(2, 1))
    End Sub

    <Fact>
    Public Sub Boekingen_GesorteerdBewaardEnGeteld()
        Gestart()
        Dim hfd = OpenHfd()
        hfd.CmdBoek.PerformClick()
        Dim boek = Open(Of FrmBoek)()
        For Each b In {({"15/02", "500", "Fiets"}), ({"10/01", "20", "Lunch"})}
            boek.CmdNw.PerformClick()
            boek.MebPerDatum.Text = b(0) : boek.GBedrag.Text = b(1) : boek.TxtTekst.Text = b(2)
            boek.CmdGo.PerformClick()
        Next
        boek.CmdExit.PerformClick()
        Application.DoEvents()
        Assert.True(hfd.Visible)
        Assert.Equal({Rij("10-01", "20", "Lunch"), Rij("15-02", "500", "Fiets")}, Regels("001/001WKR.DAT").Skip(10))
        Assert.Equal({20.0, 500.0, 520.0}, {WkB(1), WkB(2), Totboekn})
        ' a wrong date is refused
        Dim boek2 = New FrmBoek : boek2.Show()
        boek2.CmdNw.PerformClick() : boek2.MebPerDatum.Text = "31/02"
        MetAntwoorden(Sub() boek2.CmdGo.PerformClick())
        Assert.Equal(12, BoeT)
        Assert.Contains(Gezien, Function(g) g.Contains("Datum niet geldig"))
    End Sub

    <Fact>
    Public Sub Boekingen_KlikInLijstTijdensWijzigen_WijzigtDeGekozenRegel()
        Gestart()
        File.WriteAllLines(Pad & "001/001WKR.DAT", Enumerable.Repeat(Rij("", "", ""), 10).Concat({Rij("10/01", "20", "Lunch"), Rij("15/02", "500", "Fiets")}))
        Dim hfd = OpenHfd()
        hfd.CmdBoek.PerformClick()
        Dim boek = Open(Of FrmBoek)()
        boek.LL.SelectedIndex = 0
        boek.CmdChange.PerformClick()
        boek.LL.SelectedIndex = 1
        boek.GBedrag.Text = "25"
        boek.CmdGo.PerformClick()
        boek.CmdExit.PerformClick()
        Application.DoEvents()
        Assert.Equal({Rij("10-01", "25", "Lunch"), Rij("15/02", "500", "Fiets")}, Regels("001/001WKR.DAT").Skip(10))
    End Sub

    <Fact>
    Public Sub Lezen_KorteRegelInWkrBestand_BewaartDeBoekingen()
        Gestart()
        Dim oud = Enumerable.Repeat(Rij("", "", ""), 10).Concat({Rij("10/01", "20", "Lunch"), Rij("kort")}).ToArray
        File.WriteAllLines(Pad & "001/001WKR.DAT", oud)
        Dim hfd = OpenHfd()
        Assert.Contains(Gezien, Function(g) g.Contains("Fout bij lezen WKR bestand"))
        hfd.CmdTerug.PerformClick()
        Assert.Equal(oud, Regels("001/001WKR.DAT"))
    End Sub

    <Fact>
    Public Sub Reset_MaaktLeegWkrBestand()
        Gestart()
        File.WriteAllLines(Pad & "001/001WKR.DAT", Enumerable.Repeat(Rij("x", "1", "y"), 12))
        Dim hfd = OpenHfd()
        Assert.Equal(12, BoeT)
        hfd.CmdBoek.PerformClick()
        MetAntwoorden(Sub() Open(Of FrmBoek)().cmdReset.PerformClick(), "No")
        Assert.Equal(12, Regels("001/001WKR.DAT").Length)
        MetAntwoorden(Sub() Open(Of FrmBoek)().cmdReset.PerformClick(), "Yes")
        Assert.Equal({Rij("1", "", "")}.Concat(Enumerable.Repeat(Rij("", "", ""), 9)), Regels("001/001WKR.DAT"))
        Assert.True(quitingApplication)
        quitingApplication = False
    End Sub

    <Fact>
    Public Sub Rapport_PdfEnEmailNaarSyteRex()
        Gestart()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        OpenHfd().CmdPrint.PerformClick()
        Dim rapport = Open(Of FrmPrint)()
        Assert.Equal(339.0, OverSchr)           ' 400 costs - 61 free space
        rapport.cmdEmail.PerformClick()
        Assert.True(File.Exists(Pad & "001/LMail001wkr.pdf"))
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
        rapport.cmdTerug.PerformClick()
        Assert.NotNull(Open(Of FrmWkrHfd)())
    End Sub

    <Fact>
    Public Sub Eindheffing_BoektRegelEnGaatTerugNaarKiezen()
        Gestart()
        OpenHfd().CmdPrint.PerformClick()
        MetAntwoorden(Sub() Open(Of FrmPrint)().CmdEH.PerformClick(), "14")
        Assert.False(File.Exists(Pad & "001/001EINDH.DAT"))
        MetAntwoorden(Sub() Open(Of FrmPrint)().CmdEH.PerformClick(), "12")
        Assert.Equal({Rij("12", "31/12/2024", "", "Boeking uit Wkr dd " & Now.ToString("dd-MM-yyyy") & " ", " 339", "2L Werkkostenregeling", "", "", "", "", "", "80", " 271", "", "")},
                     Regels("001/001EINDH.DAT"))
        Assert.True(Kies.Visible)
        Assert.False(quitingApplication)
        ' booked once: the next report has nothing left and books nothing
        OpenHfd().CmdPrint.PerformClick()
        Assert.Equal(339.0, EHReeds(12))
        MetAntwoorden(Sub() Open(Of FrmPrint)().CmdEH.PerformClick())
        Assert.Contains(Gezien, Function(g) g.Contains("Er is niets te boeken"))
        Assert.Single(Regels("001/001EINDH.DAT"))
    End Sub
End Class
