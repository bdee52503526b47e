''' <summary>The jobs of LSExportNmbrs, then the rules the export rests on.</summary>
Public Class ExportTests
    ''' <summary>
    ''' xUnit builds a fresh instance of the class for each test, so this runs before every test and
    ''' each one starts from the data MaakWerkgevers lays down.
    ''' </summary>
    Public Sub New()
        MaakWerkgevers()
    End Sub

    ''' <summary>Exports to uit.csv in the data folder; gives the rows of uit-Wgs.csv and uit-Emps.csv.</summary>
    Private Function Exporteer(scherm As frm_Export) As (Wgs As String(), Emps As String())
        ' The path is handed to MetInvoer together with the click. The export then writes two
        ' files next to it, named after uit.csv with -Wgs and -Emps added.
        MetInvoer(Pad & "uit.csv", Sub() scherm.cmd_Export.PerformClick())
        ' If the employer file is missing, the export did not run. Both arrays then come back as
        ' Nothing instead of ReadAllLines throwing, and the year test relies on that.
        If Not File.Exists(Pad & "uit-Wgs.csv") Then Return (Nothing, Nothing)
        Return (File.ReadAllLines(Pad & "uit-Wgs.csv"), File.ReadAllLines(Pad & "uit-Emps.csv"))
    End Function

    <Fact>
    Public Sub Kiezen_zet_werkgevers_naar_rechts_en_terug()
        ' Moving 002 right takes it out of the left list. Moving it back leaves the left list in
        ' the order 001, 002 and the right list empty.
        Dim kies = Kiezer()
        kies.lstWgs.SelectedItems.Add("002 Tweede BV")
        kies.cmdVoegToe.PerformClick()
        Assert.Equal({"001 Proef BV"}, kies.lstWgs.Items.Cast(Of String))
        Assert.Equal({"002 Tweede BV"}, kies.lstSel.Items.Cast(Of String))
        kies.lstSel.SelectedItems.Add("002 Tweede BV")
        kies.cmdVerwijder.PerformClick()
        Assert.Equal({"001 Proef BV", "002 Tweede BV"}, kies.lstWgs.Items.Cast(Of String))
        Assert.Empty(kies.lstSel.Items)
    End Sub

    <Fact>
    Public Sub Alles_naar_rechts_en_alles_terug()
        Dim kies = Kiezer()
        kies.lstWgs.SelectedItems.Add("001 Proef BV")
        kies.cmdVoegToe.PerformClick()
        ' 001 is already on the right, and the move-all button must not add it a second time. The
        ' right list ends with exactly the two entries and the left list is empty.
        kies.cdmToevoegAll.PerformClick()
        Assert.Equal({"001 Proef BV", "002 Tweede BV"}, kies.lstSel.Items.Cast(Of String))
        Assert.Empty(kies.lstWgs.Items)
        kies.cmdVerwijderAll.PerformClick()
        Assert.Equal({"001 Proef BV", "002 Tweede BV"}, kies.lstWgs.Items.Cast(Of String))
        Assert.Empty(kies.lstSel.Items)
    End Sub

    <Fact>
    Public Sub OK_opent_het_exportscherm_en_verbergt_de_kiezer()
        ' ExportScherm picks the employer and presses OK. With a single employer the
        ' company-number field stays enabled, unlike the two-employer case further down.
        Dim scherm = ExportScherm("001 Proef BV")
        Assert.True(scherm.Visible)
        Assert.False(Application.OpenForms.OfType(Of frm_KiesWerkGever).Single.Visible)
        Assert.True(scherm.lsnBedrijfnr.Enabled)
    End Sub

    <Fact>
    Public Sub Export_schrijft_werkgever_en_werknemers_naar_twee_bestanden()
        Dim scherm = ExportScherm("001 Proef BV")
        ' Every row starts with the debtor number 77. Although the company-number field is empty,
        ' column 1 still carries the employer number 001.
        scherm.lsnDebnr.Text = "77" : scherm.lsnBedrijfnr.Text = ""
        Dim uit = Exporteer(scherm)
        Assert.Contains("ExportSZ : Gegevens zijn geëxporteerd ", Gezien)
        ' Row 0 of each file is a header: 107 fields for employers and 123 for employees. The last
        ' employee row is checked to have the same 123 fields.
        Assert.Equal(107, uit.Wgs(0).Split(";"c).Length)
        Assert.StartsWith("77;001;Proef BV;;;;;;;;;;;;12;A;;;;NL;", uit.Wgs(1))
        ' There are three lines: the header and two employee rows. Employee 0003 is written before
        ' 0001.
        Assert.Equal(3, uit.Emps.Length)
        Assert.Equal(123, uit.Emps(0).Split(";"c).Length)
        Assert.StartsWith("77;001;0003;Pietersen;J.;;;van;1;;;1;", uit.Emps(1))
        Assert.StartsWith("77;001;0001;Jansen;J.;;;van;2;", uit.Emps(2))
        Assert.Equal(123, uit.Emps(2).Split(";"c).Length)
        ' 32 hours over 4 days: 8,00 from Monday to Thursday in both weeks
        Assert.Contains(";1;8,00;8,00;8,00;8,00;;;;8,00;8,00;8,00;8,00;;;;", uit.Emps(2))
    End Sub

    <Fact>
    Public Sub Terug_toont_de_kiezer_en_Einde_sluit_af()
        ' Terug disposes the export form and shows the chooser again. Einde then sets
        ' quitingApplication and hides the chooser.
        Dim scherm = ExportScherm("001 Proef BV")
        Dim kies = Application.OpenForms.OfType(Of frm_KiesWerkGever).Single
        scherm.cmd_Terug.PerformClick()
        Assert.True(scherm.IsDisposed)
        Assert.True(kies.Visible)
        kies.cmd_Einde.PerformClick()
        Assert.True(quitingApplication)
        Assert.False(kies.Visible)
    End Sub

    <Theory>
    <InlineData("DEMO", True, "0003")>
    <InlineData("42587", False, "0001")>
    Public Sub Demo_geeft_een_werknemer_en_zonder_ontslagen_vallen_die_weg(code As String, ontslagen As Boolean, nr As String)
        ' Code is set before the screen is opened and before the dismissed box is set.
        ExportTestHulp.Code = code
        Dim scherm = ExportScherm("001 Proef BV")
        scherm.chkOntslagen.Checked = ontslagen
        Dim emps = Exporteer(scherm).Emps
        ' In both cases exactly one employee row follows the header. Column 2 shows which employee
        ' is left: 0003 with DEMO and dismissed included, 0001 with the other code and dismissed
        ' excluded.
        Assert.Equal(2, emps.Length)
        Assert.Equal(nr, emps(1).Split(";"c)(2))
    End Sub

    <Fact>
    Public Sub Meer_werkgevers_schrijven_elk_hun_eigen_nummer()
        Dim scherm = ExportScherm("001 Proef BV", "002 Tweede BV")
        ' With two employers chosen, the company-number field is disabled.
        Assert.False(scherm.lsnBedrijfnr.Enabled)
        Dim uit = Exporteer(scherm)
        ' Column 1 holds each row's own employer number. There is one employer row per employer,
        ' and the employee rows list 001 twice and 002 once.
        Assert.Equal({"001", "002"}, uit.Wgs.Skip(1).Select(Function(r) r.Split(";"c)(1)))
        Assert.Equal({"001", "001", "002"}, uit.Emps.Skip(1).Select(Function(r) r.Split(";"c)(1)))
    End Sub

    <Fact>
    Public Sub Jaartal_van_geen_vier_cijfers_exporteert_niet()
        Dim scherm = ExportScherm("001 Proef BV")
        ' A two-digit year fails the check, so nothing is written. Exporteer then returns Nothing,
        ' and the message ends up in Gezien.
        scherm.lsnJaar.Text = "26"
        Assert.Null(Exporteer(scherm).Wgs)
        Assert.Contains("LogiSal Export: Jaartal klopt niet.", Gezien)
    End Sub

    <Fact>
    Public Sub Verlofsaldo_is_beginstand_plus_opbouw_min_opname_uit_de_boekingen()
        Dim slip = {"STARTSLIP;1;;;;;;;1"}.Concat(Enumerable.Range(2, 18).Select(Function(i) "x")).Concat({"951;;8;2", "EINDESLIP"})
        File.WriteAllLines(Pad & "001/001SL0001.dat", slip)
        Dim scherm = ExportScherm("001 Proef BV")
        ' The first leave selector is set to 1 before exporting. The balance is read from column
        ' 108 of the second employee row.
        scherm.lgsVerlof1.Text = "1"
        Dim jansen = Exporteer(scherm).Emps(2).Split(";"c)
        ' beginning 12,50 (Emp(111)) + 8 built up - 2 taken
        Assert.Equal("18,50", jansen(108))
    End Sub
End Class
