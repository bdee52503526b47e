''' <summary>The jobs of instell.exe, started by keuzeMenu as the main menu does, and the rules they rest on.</summary>
Public Class InstellTests

    Private Shared Function Doc(f As Form) As C1.C1Preview.C1PrintDocument
        Return CType(f.Controls.Find("cpp_PrintPreview", True).First, C1.Win.C1Preview.C1PrintPreviewControl).Document
    End Function

    <Fact>
    Public Sub Doorkoppelen_SchrijftFondsgegevensInDeWerkgever()
        MaakWerkgever()
        Draai("3", {Stap(Of frm_JaarBestand)(Sub(f) f.cmd_Start.PerformClick())}, "OK")
        Dim wg = File.ReadAllLines(Pad & W & "wg.dat").Select(Function(r) r.Replace("""", "")).ToArray
        Assert.Equal({"15.5", "8.25"}, {wg(54), wg(55)})                       ' WG(55), WG(56): the fund's percentages
        Assert.Equal({"P", "21", "PGBP", "1"}, {wg(61), wg(62), wg(64), wg(70)})
        Assert.StartsWith("JJ", wg(52))
        Assert.Equal({"Koppelen alle werkgevers gedaan."}, Gezien.Select(Function(m) m.Substring(m.IndexOf(": ") + 2)))
    End Sub

    <Fact>
    Public Sub ControleKoppelingen_LijstPerWerkgeverMetVerschillen()
        MaakWerkgever()
        Dim t As String()() = Nothing
        Draai("13", {Stap(Of frm_JaarBestandPrint)(Sub(f) t = Tabel(Doc(f), "Nr"))})
        Assert.Equal("Werkgever Test", t(1)(1))
        Assert.Equal({"1", "Pensioen", "  PGB*", "J", "", "", "15.5", "8.25", "2024"}, t(2))
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Reorganiseren_HerstelBestandenEnIndexen()
        MaakWerkgever()
        Directory.CreateDirectory(Pad & "tmp123456789012")
        File.WriteAllText(Pad & "DEXWG.KOP", "")
        Draai("4", {Stap(Of frm_Reorg)(Sub(f) f.cmd_Start.PerformClick()), Stap(Of frm_Reorg)(Sub(f) f.Close())}, "OK")
        Assert.StartsWith("LogiSal Reorganiseren: Reorganiseren is voltooid." & vbLf & "Werkgevers: 1. Werknemers: 2.", Gezien.Single.Replace(vbCrLf, vbLf))
        Assert.Equal({"""001 Werkgever Test"""}, File.ReadAllLines(Pad & "dexwg.kop"))
        Assert.Equal({"""0001 Jansen, J.""", """0002 Pietersen, P."""}, File.ReadAllLines(Pad & W & "emdex.dat"))
        For Each f In {"grt.dat", "grt2.dat", "lk.dat", "reser.dat", "afd.dat", "LK0001.dat", "TE0002.dat"}
            Assert.True(File.Exists(Pad & W & f), f)
        Next
        Assert.False(Directory.Exists(Pad & "tmp123456789012"))
        Assert.StartsWith("""1*2*2*", File.ReadAllLines(Pad & "instel.kop")(24))
    End Sub
End Class
