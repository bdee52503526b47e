''' <summary>The jobs of the year-change wizard, each walked from the start form as a user does.</summary>
Public Class ImpAdmTests
    ''' <summary>
    ''' On Next the start form closes itself and opens the employer scan. It shows the last-year
    ''' folder (Bron) taken from the registry, and records 2023 as the year imported from and 2024
    ''' as the current year.
    ''' </summary>
    <Fact>
    Public Sub Start_VindtMapVorigJaarInHetRegisterEnControleertHetJaar()
        Gestart()
        Dim start As New frm_01Start
        start.Show()
        Assert.Equal(Bron, start.txt_Bron.Text)
        Klik(start.cmd_Volgende)
        Assert.NotNull(Stap(Of frm_02WerkGevers)())
        Assert.True(start.IsDisposed)
        Assert.Equal({2023, 2024}, {ImpAdmGeneral.importSettings.importJaar, ImpAdmGeneral.importSettings.huidigJaar})
    End Sub

    ''' <summary>
    ''' The scan refuses two folders: a backup folder with no employer data, and employer 003, whose
    ''' only slip file carries year 2021. The refused list numbers its entries, so the test sorts
    ''' them before comparing.
    ''' </summary>
    <Fact>
    Public Sub Werkgevers_AlleenBruikbareMappenEnEenNieuwNummerGaatNaarDeWerknemers()
        Gestart()
        Directory.CreateDirectory(Bron & "backup")
        Werkgever("003", "Oud BV", slipJaar:="2021")
        Dim start As New frm_01Start
        start.Show()
        Klik(start.cmd_Volgende)
        Dim gevonden = Stap(Of frm_02WerkGevers)()
        Klik(gevonden.btnStart)
        Dim geweigerd = gevonden.lst_Geweigerd.Items.Cast(Of String).OrderBy(Function(r) r).ToArray
        Assert.Equal("1 - " & Bron & "backup", geweigerd(0))
        ' The dot before 003sl0001.dat matches any character, so the pattern holds with either
        ' path separator between folder and file name.
        Assert.Matches("^2 - .*003.003sl0001.dat$", geweigerd(1))
        Klik(gevonden.cmd_Volgende)
        Assert.Equal({"001 Bouw BV", "002 Schilder BV"}, Stap(Of frm_03KiesWerkGever).lst_Werkgevers.Items.Cast(Of String).OrderBy(Function(r) r))
        ' Employer 001's number is still free this year, so the wizard goes straight to the
        ' employee list. Both employees come already selected there.
        Kies("001")
        Dim werknemers = Stap(Of frm_041EenWerkGever)()
        Assert.Equal({"0001 Jansen", "0002 Pietersen"}, werknemers.lst_Werknemers.SelectedItems.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Opties_ZonderInhoudingenBijwerkenEerstGevraagd()
        Gestart()
        Werkgevers()
        Kies("001")
        Klik(Stap(Of frm_041EenWerkGever).cmd_Volgende)
        Dim opties = Stap(Of frm_05ImportOptions)()
        ' Next asks about updating the deductions on every click. Answering Yes sets
        ' importJaarloon and leaves the options form in use. The second Next, answered No, ends
        ' with importJaarloon False and the confirm form open, so the last answer decides.
        Klik(opties.cmd_Toggle)
        opties.chk_ImportVakantieGeld.Checked = True
        MetAntwoorden(Sub() Klik(opties.cmd_Volgende), DialogResult.Yes)
        Assert.True(ImpAdmGeneral.importSettings.importJaarloon)
        MetAntwoorden(Sub() Klik(opties.cmd_Volgende), DialogResult.No)
        Assert.StartsWith("Importeren: Het bijwerken van de inhoudingen", Gezien.Last)
        Dim s = ImpAdmGeneral.importSettings
        Assert.Equal({False, False, True, True, False, False, False}, {s.importOntslag, s.importJaarloon, s.importCumulatieven, s.importVakantieGeld, s.importVpDoen, s.importMasterBestanden, s.importLayOut})
        Assert.NotNull(Stap(Of frm_06Confirm)())
    End Sub

    <Fact>
    Public Sub Importeren_SchrijftWerkgeverEnWerknemersInDitJaar()
        Gestart()
        ' These files in last year's folder must reach this year unchanged: a script at the root,
        ' and a journal and a logo in 001.
        File.WriteAllText(Bron & "SCRIPT1.KOP", "script vorig jaar")
        File.WriteAllText(Bron & "001/00100112.JRN", "journaal")
        File.WriteAllText(Bron & "001/LOGO.JPG", "logo")
        Werkgevers()
        Kies("001")
        Klik(Stap(Of frm_041EenWerkGever).cmd_Volgende)
        Dim import = Importeer()
        Dim wg = Regels("001/001wg.dat")
        Assert.Equal({"Bouw BV", "9999 - GEEN REGULIERE CAO VAN TOEPASSING"}, {wg(0), wg(24)})
        Assert.EndsWith("/2024", wg(27))
        Dim em = Regels("001/001EM0001.dat")
        ' The last value is 24 characters long: 17 zeros plus "0012345", so the number is padded
        ' with zeros on the left.
        Assert.Equal({"15", "4", "5500", New String("0"c, 17) & "0012345"}, {em(69), em(41), em(107), em(110)})
        ' Employee 0002 is not written; the log line asserted below says the employee is out of
        ' service.
        Assert.False(File.Exists(Pad & "001/001EM0002.dat"))
        Assert.Equal(270, Regels("001/001RESER.dat").Length)
        Assert.Equal("script vorig jaar", File.ReadAllText(Pad & "SCRIPT1.KOP"))
        Assert.Equal({"journaal", "logo"}, {File.ReadAllText(Pad & "001/00100112.JRN"), File.ReadAllText(Pad & "001/LOGO.JPG")})
        Assert.Contains("Werknemer is uit dienst. gegevens worden niet geïmporteerd.", import.lst_Log.Items.Cast(Of String))
        ' Exactly one message box is seen during the whole import, about employee 0001's income
        ' code.
        Assert.StartsWith("Logisal Import: Werknemer 0001 heeft een inkomenscode", Gezien.Single)
        Assert.Equal("Voltooien", import.cmd_Volgende.Text)
    End Sub

    <Fact>
    Public Sub Voltooien_ZetConversieEnStartInstellingen()
        Gestart()
        NepProgramma("instell.exe")
        Werkgevers()
        Kies("001")
        Klik(Stap(Of frm_041EenWerkGever).cmd_Volgende)
        Klik(Importeer().cmd_Volgende)
        Assert.True(IsGestart("instell.exe"))
        Assert.Equal({"VanJaarX", "2024MGWL"}, {Regels("instel.kop")(9), Regels("instel.kop")(21)})
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact>
    Public Sub Importeren_UitEenMapBuitenDeProgrammamapMetJournaalXlhEnLog()
        Gestart()
        Dim buiten = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        My.Computer.FileSystem.CopyDirectory(Bron, buiten)
        For Each naam In {"00100112.JRN", "001Loon.XLH", "001Import.LOG"} : File.WriteAllText(buiten & "/001/" & naam, naam) : Next
        ' Pointing the 2023 program's OpgestartIn value at a copy outside the program folder makes
        ' the wizard read from that copy.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("LogiSal2023\Settings").SetValue("OpgestartIn", buiten & "/")
        MetAntwoorden(Sub() Werkgevers())
        Assert.Equal(2023, ImpAdmGeneral.importSettings.importJaar)
        Kies("001")
        Klik(Stap(Of frm_041EenWerkGever).cmd_Volgende)
        Importeer()
        ' Where keeps only the names that exist in this year's 001 folder, so equality means all
        ' three files were copied.
        Assert.Equal({"00100112.JRN", "001Loon.XLH", "001Import.LOG"}, {"00100112.JRN", "001Loon.XLH", "001Import.LOG"}.Where(Function(n) File.Exists(Pad & "001/" & n)))
    End Sub

    <Fact>
    Public Sub Importeren_UitEenMapBuitenDeProgrammamapMetNaamGrootboekenEnSlipjaarInHoofdletters()
        Gestart()
        Werkgever("003", "Oud BV", slipJaar:="2021")
        Dim buiten = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        My.Computer.FileSystem.CopyDirectory(Bron, buiten)
        ' The first ledger is renamed to upper case and an upper-case second ledger is added;
        ' employer 003, with slip year 2021, must still be left out of the choice.
        File.Move(buiten & "/001/001grt.dat", buiten & "/001/001GRT.DAT") : File.WriteAllText(buiten & "/001/001GRT2.DAT", "grootboek 2")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("LogiSal2023\Settings").SetValue("OpgestartIn", buiten & "/")
        MetAntwoorden(Sub() Werkgevers())
        Assert.Equal({"001 Bouw BV", "002 Schilder BV"}, Stap(Of frm_03KiesWerkGever).lst_Werkgevers.Items.Cast(Of String).OrderBy(Function(r) r))
        Kies("001")
        Klik(Stap(Of frm_041EenWerkGever).cmd_Volgende)
        Importeer()
        ' The first ledger lands as 001grt.dat, whose hundredth line reads Grootboek. The second
        ' keeps its added text under 001GRT2.dat.
        Assert.Equal({"Grootboek", "grootboek 2"}, {Regels("001/001grt.dat")(99), File.ReadAllText(Pad & "001/001GRT2.dat")})
    End Sub
End Class
