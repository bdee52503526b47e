''' <summary>The jobs of EmplMut, each clicked through from the chooser as the program joins them.</summary>
Public Class WerkNemerTests
    Implements IDisposable

    Public Sub New()
        MaakWerkgever()
        MaakWerknemer("0001", "Jansen")
        Antwoord()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.WriteLine(String.Join(" | ", Getoond))
        Opruimen()
    End Sub

    Private Shared Function Regel(nr As String, veld As Integer) As String
        Return File.ReadAllLines(Pad & "001/001EM" & nr & ".dat")(veld - 1).Trim(""""c)
    End Function

    <Fact>
    Public Sub Openen_ZoektEnOpentDeWerknemerEnMerktHemInGebruik()
        MaakWerknemer("0002", "Pietersen")
        Dim kies As frm_KiesWerknemer = KiesScherm()
        Assert.Equal("001 Proef BV", kies.lst_WerkGevers.SelectedItem)
        kies.txt_Zoek.Text = "piet"
        Assert.Equal({"0002 Pietersen"}, kies.lst_WerkNemers.Items.Cast(Of String)())
        kies.cmd_Openen.PerformClick()
        Assert.Equal("Pietersen", Open(Of frm_WerkNemer)().txt_AchterNaam.Text.Trim)
        Assert.Contains("001EM0002.dat", File.ReadAllText(Pad & "openbest.fix"))
        Assert.Empty(Getoond)
    End Sub

    <Fact>
    Public Sub Nieuw_MaaktHetVolgendeNummerUitHetMasterRecord()
        Antwoord("Aanmaken")
        KiesScherm().cmd_Nieuw.PerformClick()
        Assert.Equal("", Regel("0002", 1))
        Assert.True(File.Exists(Pad & "001/001TE0002.dat"))
        Assert.Contains("0002", File.ReadAllText(Pad & "001/001emdex.dat"))
        Assert.Equal("0002", File.ReadAllLines(Pad & "001/001wg.dat")(28).Trim(""""c))
        Assert.Equal("Nr. 0002", Open(Of frm_WerkNemer)().lbl_WerkNemerNummer.Text)
    End Sub

    <Fact>
    Public Sub Kopieren_BijDezelfdeWerkgever_NeemtDeGegevensOver()
        Antwoord("Yes", "Aanmaken")
        KiesScherm().btnKopieerEmp.PerformClick()
        Assert.Equal("Jansen", Regel("0002", 1))
        Assert.Contains("tweede inkomstenverhouding", Getoond(1))
    End Sub

    <Fact>
    Public Sub Export_StartPrintWerkNemerGegevensMetDeLogin()
        Dim args As Func(Of String) = Programma("PrintWerkNemerGegevens.exe")
        Dim kies As frm_KiesWerknemer = KiesScherm()
        gebruiker.loginNaam = "sup"
        kies.cmd_Export.PerformClick()
        Assert.Equal("sup FromWerknemer", args())
    End Sub

    <Fact>
    Public Sub Wijzigen_BewaartBijVolgendeEnTerug()
        MaakWerknemer("0002", "Pietersen")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.txt_AchterNaam.Text = "Jansen-Smit"
        wn.lgs_DatumInDienst.AddValue("01-02-2024")
        Antwoord("No", "No", "No", "No")
        wn.Cmd_Volgende.PerformClick()
        Assert.Equal("Jansen-Smit", Regel("0001", 1).Trim)
        Assert.Equal("01/02/2024", Regel("0001", 14))
        Assert.Equal("Pietersen", wn.txt_AchterNaam.Text.Trim)
        wn.lgs_DatumInDienst.AddValue("01-03-2024")
        Antwoord("No", "No", "No", "No")
        wn.cmd_Terug.PerformClick()
        Assert.Equal("01/03/2024", Regel("0002", 14))
        Assert.Single(Application.OpenForms.OfType(Of frm_KiesWerknemer)())
    End Sub
End Class
