<Collection("JalleTo")>
Public Class BerekenTests
    Implements IDisposable
    Public Sub New()
        MaakWerkgever()
        Gezien.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
    End Sub

    <Fact>
    Public Sub Berekenen_ToontSlipMetLoonregelLoonheffingEnNetto()
        MetMeldingenDicht(Sub() Bereken())
        Assert.Empty(Gezien)
        Assert.Equal({"STARTSLIP", "01", "31/01/2024"}, {SL(1, 1), SL(1, 2), SL(1, 3)})
        Assert.Equal({"100", "3000.00"}, {SL(20, 1), SL(20, 3)})
        Assert.Equal({"410", "-1107.92"}, {SL(21, 1), SL(21, 3)})
        Assert.Equal("1892.08", SL(3, 5))
        Assert.Equal({"3000.00", "17.24"}, {SL(4, 5), SL(5, 5)})   ' printed as Basissalaris / Basisuurloon
    End Sub

    <Fact>
    Public Sub Berekenen_LoonheffingMetKortingenUitDeGeleverdeTabel()
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(BerekenTests).Assembly.Location), "..", "..", "..", "data", "LHPERC.FIX"), Pad & "LHPERC.FIX", True)
        ZetRegels("001/001EM0001.dat", 211, (60, "1"))
        MetMeldingenDicht(Sub() Bereken())
        Assert.Empty(Gezien)
        Assert.Equal({"410", "-436.5"}, {SL(21, 1), SL(21, 3)})
    End Sub

    <Fact>
    Public Sub Berekenen_ZetDeTienVlaggenVanRegel17MetDeJonggehandicaptenkorting()
        ZetRegels("001/001EM0001.dat", 211, (74, "JGK"))
        MetMeldingenDicht(Sub() Bereken())
        Assert.Equal("0001000000", SL(17, 4))                            ' loonstaat reads position 4
    End Sub

    <Fact>
    Public Sub Jaarloner_KrijgtDeParttimefactorUitZijnUrenTegenHetJaar()
        ZetRegels("001/001EM0001.dat", 211, (90, "5"))                           ' tijdvak jaar
        MetMeldingenDicht(Sub() Bereken())
        Assert.Equal("0", SL(15, 7))                                     ' geen uren op de slip, als bij een maandloner
    End Sub

    <Fact>
    Public Sub BoekenEnEinde_SchrijftDeSlipInHetSlipbestand()
        MetMeldingenDicht(Sub() Klik(Bereken(), "CmdBoekEinde_Click"))
        Assert.Empty(Gezien)
        Dim regels = File.ReadAllLines(Pad & "001" & Path.DirectorySeparatorChar & "001SL0001.dat")
        Assert.StartsWith("STARTSLIP;01;31/01/2024;", regels.First)
        Assert.Contains(regels, Function(r) r.StartsWith("100;;3000.00;"))
        Assert.StartsWith("EINDESLIP", regels.Last)
    End Sub

    <Fact>
    Public Sub Serieverwerken_BoektAlleWerknemersVanDeWerkgever()
        MetMeldingenDicht(Sub()
                              Dim kies = Kiesscherm()
                              kies.Show()
                              Klik(kies, "CmdB_Click_1")
                              Klik(Scherm(Of FrmBulk)(), "cmdBulk_Click")
                          End Sub)
        Assert.Empty(Gezien)
        Assert.Contains(File.ReadAllLines(Pad & "001" & Path.DirectorySeparatorChar & "001SL0001.dat"), Function(r) r.StartsWith("100;;3000.00;"))
    End Sub

    <Fact>
    Public Sub Terug_VanDeBekekenSlipKomtTerugInHetKiesscherm()
        MetMeldingenDicht(Sub()
                              Klik(Bereken(), "CmdTerug_Click")
                              Klik(Scherm(Of frmEmolu)(), "CmdTerug_Click")
                          End Sub)
        Assert.Empty(Gezien)
        Assert.True(Kiesscherm().Visible)
    End Sub

    <Fact>
    Public Sub Reservering_UitkeringKomtAlsLoonregelMetVrijvalOpDeSlip()
        ZetRegels("001/001RESER.DAT", 270, (1, "J"), (2, "Vakantiegeld"), (9, "1"), (10, "8"), (15, "101"))
        ZetRegels("001/001LK.dat", 100, (2, "Vakantiegeld;1;01;1111111111" & New String("N"c, 19) & "000;0;Vakantiegeld;0;2"))
        ZetRegels("001/001EM0001.dat", 211, (111, "JNN"))
        MetMeldingenDicht(Sub()
                              Dim kies = Kiesscherm()
                              kies.Show()
                              Klik(kies, "CmdBereken_Click")
                              Dim reservering As New FrmReservering
                              reservering.Show()
                              reservering.Controls.Find("GVrijval", True)(0).Text = "500"
                              Klik(reservering, "cmdUitv_Click")
                              reservering.Close()
                              Klik(Scherm(Of frmEmolu)(), "CmdReser_Click")
                              Klik(Scherm(Of frmEmolu)(), "CmdBereken_Click")
                          End Sub)
        Assert.Equal({"Reservering: "}, Gezien)
        Assert.Equal({"101", "500.00", "951"}, {SL(21, 1), SL(21, 3), SL(21, 5)})
        Assert.Equal({"951", "3500", "280"}, {SL(22, 1), SL(22, 2), SL(22, 3)})
    End Sub

    <Fact>
    Public Sub DemoPeriode4_KeertZonderVerdereVraagTerugInHetKiesscherm()
        MetMeldingenDicht(Sub()
                              Dim kies = Kiesscherm()
                              kies.Show()
                              kies.Controls.Find("GPeriode", True)(0).Text = "4"
                              Klik(kies, "CmdBereken_Click")
                          End Sub)
        Assert.StartsWith("LogiSal Demonstratie: U kunt in de DEMONSTRATIE-versie niet Berekenen in periode 4.", Assert.Single(Gezien))
        Assert.True(Kiesscherm().Visible)
    End Sub

    ''' <summary>
    ''' Het berekenscherm dat zich in zijn Load sluit (demoperiode 4) staat daarna niet meer open,
    ''' zodat Terug na een latere berekening het open berekenscherm weer toont.
    ''' </summary>
    <Fact>
    Public Sub TerugNaGeweigerdePeriode_ToontHetBerekenschermWeer()
        Dim kies = Kiesscherm()
        MetInvoer(Sub()
                      kies.Show()
                      kies.Controls.Find("GPeriode", True)(0).Text = "4"
                      Klik(kies, "CmdBereken_Click")
                      kies.Controls.Find("GPeriode", True)(0).Text = "5"
                      Klik(Bereken(), "CmdTerug_Click")
                  End Sub)
        Assert.Contains(Gezien, Function(g) g.Contains("niet Berekenen in periode 4."))
        Assert.True(Scherm(Of frmEmolu)().Visible)
    End Sub
End Class
