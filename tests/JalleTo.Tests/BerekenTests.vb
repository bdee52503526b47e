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
                              Dim kies As New frmKies
                              kies.Show()
                              Klik(kies, "CmdB_Click_1")
                              Klik(Scherm(Of FrmBulk)(), "OptBulkKeuze0_Click")
                              Klik(Scherm(Of FrmBulk)(), "cmdBulk_Click")
                              File.AppendAllText("/tmp/j34dbg.txt", "LL: " & String.Join(vbLf, CType(Scherm(Of FrmBulk)().Controls.Find("LL", True)(0), ListBox).Items.Cast(Of Object)) & vbLf)
                          End Sub)
        File.AppendAllText("/tmp/j34dbg.txt", String.Join(vbLf, Gezien) & vbLf)
        Assert.Empty(Gezien)
        Assert.Contains(File.ReadAllLines(Pad & "001" & Path.DirectorySeparatorChar & "001SL0001.dat"), Function(r) r.StartsWith("100;;3000.00;"))
    End Sub
End Class
