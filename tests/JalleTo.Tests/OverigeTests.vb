<Collection("JalleTo")>
Public Class OverigeTests
    Implements IDisposable
    Private ReadOnly kies As frmKies

    Public Sub New()
        MaakWerkgever()
        Gezien.Clear()
        kies = Kiesscherm()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
    End Sub

    ''' <summary>Een klein uitvoerbaar script dat zijn argumenten in bestand.txt noteert.</summary>
    Private Sub MaakScript(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Pad & naam & ".txt""" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    Private Function Genoteerd(naam As String) As String
        For i As Integer = 1 To 50
            If File.Exists(Pad & naam & ".txt") AndAlso New FileInfo(Pad & naam & ".txt").Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return File.ReadAllText(Pad & naam & ".txt").Trim
    End Function

    Private Function Slipbestand() As String
        Return Pad & "001" & Path.DirectorySeparatorChar & "001SL0001.dat"
    End Function

    <Fact>
    Public Sub Urenimport_LeestDeCsvEnDeBerekeningGebruiktDeUren()
        File.WriteAllLines(Pad & "uren.csv", {"001;0001;X;100;;3200,50;"})
        MetInvoer(Sub()
                      kies.Show()
                      Klik(kies, "cmdUrenImport_Click")
                      Klik(kies, "CmdBereken_Click")
                      Klik(Scherm(Of frmEmolu)(), "CmdBereken_Click")
                  End Sub, Pad & "uren.csv")
        Assert.Equal({"LogiSal Import Uren: Import uren gelukt"}, Gezien)
        Assert.Equal({"100", "3200.50"}, {SL(20, 1), SL(20, 3)})
    End Sub

    <Fact>
    Public Sub Urenimport_LeestOokEenRegelZonderLaatsteScheidingsteken()
        File.WriteAllLines(Pad & "uren.csv", {"001;0001;X;100;;3200,50"})
        MetInvoer(Sub()
                      kies.Show()
                      Klik(kies, "cmdUrenImport_Click")
                      Klik(kies, "CmdBereken_Click")
                      Klik(Scherm(Of frmEmolu)(), "CmdBereken_Click")
                  End Sub, Pad & "uren.csv")
        Assert.Equal({"LogiSal Import Uren: Import uren gelukt"}, Gezien)
        Assert.Equal({"100", "3200.50"}, {SL(20, 1), SL(20, 3)})
    End Sub

    <Fact>
    Public Sub Scripts_SlaatDeGekozenWerkgeversOpInHetScriptbestand()
        MetInvoer(Sub()
                      kies.Show()
                      Klik(kies, "CmdB_Click_1")
                      Klik(Scherm(Of FrmBulk)(), "cmdScrippie_Click")
                  End Sub, invullen:=Sub(scripts)
                                         Dim velden = Alle(scripts).ToDictionary(Function(c) c.Name)
                                         CType(velden("rdb_Script1"), RadioButton).Checked = True
                                         velden("txt_Naam").Text = "Noord"
                                         CType(velden("lst_Werkgevers"), ListBox).SelectedIndex = 0
                                         CType(velden("cmd_VoegToe"), Button).PerformClick()
                                         CType(velden("cmd_Opslaan"), Button).PerformClick()
                                         CType(velden("cmd_Terug"), Button).PerformClick()
                                     End Sub)
        Assert.Empty(Gezien)
        Assert.Equal({"Noord", "Nog geen omschrijving", "", "", "001"}, File.ReadAllLines(Pad & "SCRIPT1.KOP").Select(Function(r) r.Trim(""""c)))
        Assert.Equal("Noord", Scherm(Of FrmBulk)().Controls.Find("OptBulkKeuze1", True)(0).Text)
    End Sub

    <Fact>
    Public Sub Historie_VerwijdertDeGekozenBoeking()
        MetInvoer(Sub()
                      Klik(Bereken(), "CmdBoekEinde_Click")
                      Dim opnieuw = Kiesscherm()
                      opnieuw.Show()
                      Klik(opnieuw, "CmdHistorie_Click")
                      Dim historie = Scherm(Of FrmHistorie)()
                      CType(historie.Controls.Find("LstSL", True)(0), ListBox).SelectedIndex = 0
                      Klik(historie, "cmdDel_Click")
                  End Sub)
        Assert.Equal({"Verwijderen: Weet u zeker dat u deze wilt verwijderen?"}, Gezien)
        Assert.DoesNotContain(File.ReadAllLines(Slipbestand()), Function(r) r.StartsWith("STARTSLIP"))
    End Sub

    <Fact>
    Public Sub Historie_TerugNaWijzigenToontDeHistorieWeer()
        MetInvoer(Sub()
                      Klik(Bereken(), "CmdBenA_Click")
                      Klik(Kiesscherm(), "CmdHistorie_Click")
                      Dim historie = Scherm(Of FrmHistorie)()
                      CType(historie.Controls.Find("LstSL", True)(0), ListBox).SelectedIndex = 0
                      Klik(historie, "CmdBoekWijz_Click")
                      Klik(Scherm(Of frmEmolu)(), "CmdTerug_Click")
                  End Sub)
        Assert.Equal({"Melding: "}, Gezien)
        Assert.True(Scherm(Of FrmHistorie)().Visible)
    End Sub

    <Fact>
    Public Sub Historie_VerwijdertNaWijzigenEnTerugDeGekozenBoeking()
        Dim voor As String() = Nothing
        MetInvoer(Sub()
                      Klik(Bereken(), "CmdBenA_Click")
                      Kiesscherm().Controls.Find("GPeriode", True)(0).Text = "2"
                      Klik(Bereken(), "CmdBenA_Click")
                      voor = File.ReadAllLines(Slipbestand())
                      Klik(Kiesscherm(), "CmdHistorie_Click")
                      Dim historie = Scherm(Of FrmHistorie)()
                      Dim lijst = CType(historie.Controls.Find("LstSL", True)(0), ListBox)
                      lijst.SelectedIndex = 0
                      Klik(historie, "CmdBoekWijz_Click")
                      Klik(Scherm(Of frmEmolu)(), "CmdTerug_Click")
                      lijst.SelectedIndex = 1
                      Klik(historie, "cmdDel_Click")
                  End Sub)
        ' alleen de gekozen tweede boeking is weg; de eerste staat er ongewijzigd
        Assert.Equal(voor.Take(Array.FindIndex(voor, Function(r) r.StartsWith("EINDESLIP")) + 1), File.ReadAllLines(Slipbestand()))
    End Sub

    <Fact>
    Public Sub Notities_WordenBijSluitenAlsRtfBewaard()
        MetInvoer(Sub()
                      kies.Show()
                      Klik(kies, "CmdNotitie_Click")
                      Dim notities = Scherm(Of FrmRTB)()
                      notities.Controls.Find("RtbWg", True)(0).Text = "Bel de boekhouder"
                      notities.Controls.Find("RTB", True)(0).Text = "Fiets van de zaak"
                      notities.Close()
                  End Sub)
        Assert.Empty(Gezien)
        Assert.Contains("Bel de boekhouder", File.ReadAllText(Pad & "001" & Path.DirectorySeparatorChar & "001TE.DAT"))
        Assert.Contains("Fiets van de zaak", File.ReadAllText(Pad & "001" & Path.DirectorySeparatorChar & "001te0001.dat"))
    End Sub

    <Fact>
    Public Sub Einde_HaaltBerekenenUitDeOpenModules()
        File.WriteAllLines(Pad & "openmodu.fix", {"Loonstaat"})
        MetInvoer(Sub()
                      kies.Show()
                      Assert.Contains("Pelsalix", File.ReadAllLines(Pad & "openmodu.fix"))
                      Klik(kies, "Cmdeind_Click")
                  End Sub)
        Assert.Empty(Gezien)
        Assert.Equal({"Loonstaat"}, File.ReadAllLines(Pad & "openmodu.fix"))
    End Sub

    <Fact>
    Public Sub BoekenEnPrinten_BoektEnStartHetHoofdprogrammaMetDeSlip()
        MaakScript("selnodor2024.exe")
        MetInvoer(Sub() Klik(Bereken(), "cmdBoekEnPrint_Click"))
        Assert.Empty(Gezien)
        Assert.Contains(File.ReadAllLines(Slipbestand()), Function(r) r.StartsWith("STARTSLIP;01;"))
        Assert.Equal("BoekenEnPrinten 001 0001 " & SL(1, 4) & " 1", Genoteerd("selnodor2024.exe"))
    End Sub

    <Fact>
    Public Sub Bijlage_WordtGeopendVanuitHetBerekenscherm()
        MaakScript("bijlage.sh")
        MetInvoer(Sub()
                      kies.Show()
                      Klik(kies, "CmdBereken_Click")
                      Klik(Scherm(Of frmEmolu)(), "CmdOBestje_Click")
                  End Sub, Pad & "bijlage.sh")
        Assert.Empty(Gezien)
        Assert.Equal("", Genoteerd("bijlage.sh"))
    End Sub

    <Fact>
    Public Sub Kiesscherm_ZoektekstBlijftGeldenBijEenAndereVolgorde()
        File.AppendAllLines(Pad & "DEXWG.KOP", {"002 Ander Bedrijf"}) : GeneralFunctions.WGDexlaatste = 0
        Dim veld = Function(naam As String) kies.Controls.Find(naam, True)(0)
        MetInvoer(Sub()
                      kies.Show()
                      veld("txt_ZoekWg").Text = "Test"
                      CType(veld(If(CType(veld("OptNr0"), RadioButton).Checked, "OptNr1", "OptNr0")), RadioButton).Checked = True
                  End Sub)
        Assert.Equal({"001 Testbedrijf"}, CType(veld("lst_WerkGevers"), ListBox).Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Empty(Gezien)
    End Sub
End Class
