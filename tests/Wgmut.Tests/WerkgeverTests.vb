''' <summary>One test a job of the employer module, each driven from the chooser as a user does.</summary>
<Collection("Wgmut")>
Public Class WerkgeverTests
    <Fact>
    Public Sub Openen_ToontWerkgeverEnMeldtBestandOpen()
        Gestart()
        Dim mut As frmWgMut = OpenWerkgever("001")
        Assert.Equal("Demo BV", mut.txtNaam.Text)
        Assert.False(Kies.Visible)
        Assert.EndsWith("001WG.dat", Regels("openbest.fix").Single)
        Sluit(Of frmWgMut)()
        Assert.Empty(Regels("openbest.fix"))
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Nieuw_NummerVragenEnAanmaken()
        Gestart()
        Kies.Show()
        MetDialogen(Sub() Klik(Kies.cmdNwe), Sub(f) CType(f, FrmNweNr).cmdVerder.PerformClick())
        Assert.True(Kies.Getal1.Visible)
        Assert.False(Kies.CmdOpen.Enabled)
        Kies.Getal1.Text = "002"
        Klik(Kies.cmdMaak)
        Dim nwe As FrmNweWg = Open(Of FrmNweWg)()
        nwe.TxtNaam.Text = "Nieuw BV"
        nwe.LstBra.SelectedIndex = 0
        Klik(nwe.CmdMaak)
        Assert.Equal({"001 Demo BV", "002 Nieuw BV"}, Regels("DEXWG.KOP"))
        Assert.Equal("002", Open(Of frmWgMut)().lblNr.Text)
        For Each bestand In {"WG.dat", "afd.dat", "LK.DAT", "RESER.DAT", "GRT.DAT", "GRT2.DAT", "emdex.dat"}
            Assert.True(File.Exists(Pad & "002/002" & bestand), bestand)
        Next
        Assert.Equal(Regels("MASLK.FIX"), Regels("002/002LK.DAT"))
        Assert.Equal(150, Regels("002/002afd.dat").Length)
        Assert.Equal({"Nieuwe werkgever: "}, Gezien)
    End Sub
End Class

<Collection("Wgmut")>
Public Class HerstelEnWijzigTests
    <Fact>
    Public Sub Herstel_ZetInhoudingenEnLooncodesTerugNaarBranche()
        Gestart()
        ZetRegel("001/001WG.dat", 352, "WNSWHK*")
        ZetRegel("001/001LK.DAT", 1, "999;Eigen;1;0;0;Eigen;0;2")
        Kies.Show()
        Kies.lst_WerkGevers.SelectedIndex = 0
        Klik(Kies.cmdHerstel)
        Dim h As frmHerstel = Open(Of frmHerstel)()
        h.chkInh.Checked = True : h.ChkLK.Checked = True
        h.LstBra.SelectedIndex = 0
        MetDialogen(Sub() Klik(h.CmdDoeHerstel), Antwoord(DialogResult.Yes))
        Assert.Equal("WNSWAOBASIS*", Regels("001/001WG.dat")(351))
        Assert.Equal("Demo BV", Regels("001/001WG.dat")(0))
        Assert.Equal(Regels("MASLK.FIX"), Regels("001/001LK.DAT"))
        Assert.Contains(Gezien, Function(g) g.StartsWith("Werkgever hersteld"))
        Assert.True(Kies.Visible)
    End Sub

    <Fact>
    Public Sub Wijzigen_BewaartBijVolgendeEnVorige()
        Gestart()
        NieuweWerkgever("002", "Tweede BV")
        Dim mut As frmWgMut = OpenWerkgever("001")
        mut.txtStraat.Text = "Dorpsstraat"
        Klik(mut.CmdVolgnr)
        Assert.Equal("Dorpsstraat", Regels("001/001WG.dat")(1))
        Assert.Equal("002", mut.lblNr.Text)
        Assert.Equal("Tweede BV", mut.txtNaam.Text)
        Klik(mut.CmdVorige)
        Assert.Equal("Dorpsstraat", mut.txtStraat.Text)
        Assert.Empty(Gezien)
    End Sub
End Class
