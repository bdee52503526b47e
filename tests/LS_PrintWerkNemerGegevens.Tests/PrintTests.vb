''' <summary>The jobs of PrintWerknemerGegevens, then its sort, export and name rules.</summary>
Public Class PrintTests
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so this constructor runs before every
    ''' test and each one starts from the employer data that MaakWerkgever builds.
    ''' </summary>
    Public Sub New()
        MaakWerkgever()
    End Sub

    <Fact>
    Public Sub Lijst_toont_de_werknemers_gesorteerd_op_naam_zonder_ontslagen()
        ' The expected rows show the default list. Bakker (0002) comes before Jansen (0001) by
        ' name, and the count row says 2, so employee 0003 is left out until dismissed employees
        ' are asked for.
        Dim print = PrintScherm()
        ' The preview's Document is cast to C1PrintDocument so its render objects can be read back
        ' as text.
        Dim doc = DirectCast(print.cpp_PrintPreview.Document, C1.C1Preview.C1PrintDocument)
        ' Take(3) compares only the heading and the two employee rows. Dates are day/month/year,
        ' and an empty end-of-contract or leave date prints as nothing.
        Assert.Equal({"Nr.|Naam|M/V|Afd.|BSN|Geb.datum|In dienst|Uit dienst|Einde contract",
                      "0002|Bakker, P.|M|10|111222332|01/06/1975|01/01/2020||",
                      "0001|Jansen, J. van|M|20|111222331|15/03/1980|01/01/2020||31/12/2025"}, Rijen(doc, "WerknemerGegevens").Take(3))
        Assert.Contains("|Aantal werknemers|2|", Rijen(doc, "WerknemerGegevens").Last())
        Assert.Contains(doc.Body.Children.OfType(Of C1.C1Preview.RenderText), Function(t) t.Text = "Gesorteerd op: Naam")
        ' Building and showing the list must not raise any message.
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Printen_en_printerkeuze_sturen_de_lijst_naar_de_printer()
        Dim print = PrintScherm()
        ' The printer choice is clicked first, with any message closed, before printing itself.
        MetMeldingenDicht(Sub() print.cmd_Setup.PerformClick())
        quitingApplication = True   ' as ErPres must set it before Application.Exit (see the report)
        MetMeldingenDicht(Sub() print.cmd_Print.PerformClick())
        Assert.All(Gezien, Sub(g) Assert.Matches("^Print: $|No printers are installed", g))   ' all a machine without printer may say
        ' This check makes sure at least one message came, so the Assert.All above cannot pass on
        ' an empty Gezien.
        Assert.Contains(Gezien, Function(g) g.Contains("No printers are installed"))
    End Sub

    <Fact>
    Public Sub Pdf_schrijft_de_lijst_naar_het_gekozen_bestand()
        Dim print = PrintScherm()
        ' The path is handed to MetBestand while the click runs, and the assertion then reads that
        ' same file back.
        Dim pdf = Pad & "lijst.pdf"
        MetBestand(pdf, Sub() print.cmd_PDF.PerformClick())
        ' Every PDF file begins with the bytes "%PDF", so this only checks that a PDF was written
        ' there.
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
    End Sub

    <Fact>
    Public Sub Email_maakt_de_bijlage_en_start_SyteRex()
        ' A recording program named SyteRex.exe is placed in Pad, so the test can see through
        ' LokaleServer.Gestart that the mail step started it.
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim print = PrintScherm()
        MetMeldingenDicht(Sub() print.cmd_Email.PerformClick())
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
        ' The attachment goes into the employer folder 001 under a name built from the employer
        ' number.
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "001/Lmail001Werknemers.pdf"))
        ' The hand-over file's name is not fixed, so the test accepts any .txt in Pad that names
        ' the attachment.
        Assert.Contains(Directory.GetFiles(Pad, "*.txt"), Function(f) File.ReadAllText(f).Contains("Lmail001Werknemers.pdf"))
    End Sub

    <Fact>
    Public Sub Export_schrijft_alle_gegevens_volgens_de_layout()
        Dim sort = SorteerScherm()
        MetMeldingenDicht(Sub() sort.cmd_Export.PerformClick())
        Dim export = Open(Of frm_Export)()
        export.rdb_ExpExc2018.Checked = True
        MetBestand(Pad & "wn.csv", Sub() export.cmd_Export.PerformClick())
        Dim regels = File.ReadAllLines(Pad & "wn.csv")
        ' In the 2018 layout, fields are separated by semicolons and each line ends with EINDE.
        Assert.Equal("Nummer;Naam;Voorletters;Tussenvoegsel;Voornaam;Straat;Huisnummer;Postcode;Woonplaats;BSN;Geboortedatum;Datum in dienst;Datum uit dienst;Afdeling;Uren per week;EINDE", regels(0))
        ' Jansen has no leave date, which exports as 00/00/0000, and his 40 hours per week use a
        ' decimal comma.
        Assert.Equal("0001;Jansen;J.;van;;Dorpsstraat;1;1234 AB;Utrecht;111222331;15/03/1980;01/01/2020;00/00/0000;20;40,00;EINDE", regels(1))
        ' There are four lines: the heading plus three employees. The export includes 0003, which
        ' the printed list leaves out by default.
        Assert.Equal(4, regels.Length)
    End Sub

    <Fact>
    Public Sub Export_uit_EmplMut_gaat_door_naar_de_keuzes_voor_de_open_werkgever()
        ' EmplMut starts the program with "FromWerknemer" after the login; the runner's command line is as long.
        Dim kies As New frm_KiesWerkGever
        MetMeldingenDicht(Sub()
                              kies.Show()
                              ' The 20-second deadline keeps the loop from hanging if the sort
                              ' form never opens. DoEvents lets the chooser's startup code run in
                              ' the meantime.
                              Dim tot = Now.AddSeconds(20)
                              Do While Open(Of frm_SorteringOpties)() Is Nothing AndAlso Now < tot : Application.DoEvents() : Loop
                          End Sub)
        ' Once the sort form is open, the employer chooser has hidden itself, and employer 001 is
        ' the open one.
        Assert.False(kies.Visible)
        Assert.Equal("001", WgNr)
        MetMeldingenDicht(Sub() Open(Of frm_SorteringOpties)().cmd_Export.PerformClick())
        Assert.NotNull(Open(Of frm_Export)())
    End Sub

    ''' <summary>
    ''' Each case picks a sort button and whether dismissed employees count. Birth month puts 0003
    ''' first, then 0001 (March) and 0002 (June). Department puts 0002 (10) before 0001 (20). End of
    ''' contract keeps only 0001, the one employee with an end date. Without dismissed employees,
    ''' 0003 drops out.
    ''' </summary>
    <Theory>
    <InlineData("rdb_Naam", True, "0002 0001 0003")>
    <InlineData("rdb_GeboorteMaand", True, "0003 0001 0002")>
    <InlineData("rdb_AfdelingNummer", True, "0002 0003 0001")>
    <InlineData("rdb_DatumEindContract", True, "0001")>
    <InlineData("rdb_Nummer", False, "0001 0002")>
    Public Sub Sortering_en_ontslagen_bepalen_de_lijst(keuze As String, ontslagen As Boolean, volgorde As String)
        Dim sort = SorteerScherm()
        ' Controls.Find with searchAllChildren True finds the button inside any container. Single
        ' fails if the name is missing or appears twice.
        DirectCast(sort.Controls.Find(keuze, True).Single(), RadioButton).Checked = True
        sort.chk_OntslagenWerknemers.Checked = ontslagen
        Dim lijst As New List(Of objWerkNemerForPrint)
        ' GetGegevens fills the list it is given rather than returning a new one.
        sort.GetGegevens(lijst)
        Assert.Equal(volgorde, String.Join(" ", lijst.Select(Function(w) w.nummer)))
    End Sub

    <Fact>
    Public Sub Export_naar_Word_en_verloning_en_de_foutmeldingen()
        Dim sort = SorteerScherm()
        MetMeldingenDicht(Sub() sort.cmd_Export.PerformClick())
        Dim export = Open(Of frm_Export)()
        export.rdb_ExportToWord.Checked = True
        MetBestand(Pad & "wn.doc", Sub() export.cmd_Export.PerformClick())
        ' The Word export writes tab-separated lines. The second line is the first employee, and
        ' each field is followed by a tab.
        Assert.Equal("0001 Jansen, J. van" & vbTab & "Dorpsstraat 1" & vbTab & "1234 AB" & vbTab & "Utrecht" & vbTab, File.ReadAllLines(Pad & "wn.doc")(1))
        ' The wage-data file for employee 0002 holds two quoted values: 100 and 12,50 with a
        ' decimal comma.
        File.WriteAllLines(Pad & "001/001lk0002.dat", {"""100""", """12,50"""})
        export.rdb_ScheidKomma.Checked = True : export.rdb_DecimaalPunt.Checked = True
        export.rdb_ExportToVerloning.Checked = True
        ' The verloning export reads ExportGegevens, so the list is filled from the sort form and
        ' assigned directly.
        Dim lijst As New List(Of objWerkNemerForPrint) : sort.GetGegevens(lijst) : export.ExportGegevens = lijst
        MetBestand(Pad & "vl.csv", Sub() export.cmd_Export.PerformClick())
        ' With a decimal point chosen, 12,50 from the file comes out as 12.50, and the fields are
        ' joined by commas.
        Assert.Contains("0002,Bakker, P.,01/01/2020,,100,12.50,", File.ReadAllLines(Pad & "vl.csv"))
        export.rdb_DecimaalKomma.Checked = True
        Gezien.Clear()
        MetMeldingenDicht(Sub() export.cmd_Export.PerformClick())
        ' A comma as both field and decimal separator is refused with a single message.
        Assert.Contains("Veldscheiding mag niet gelijk zijn aan decimaalscheiding.", Gezien.Single())
        ' Without ExpEmpLayout.kop, the 2018 layout cannot be built. The export reports the
        ' missing file and writes no CSV.
        File.Delete(Pad & "ExpEmpLayout.kop")
        export.rdb_DecimaalPunt.Checked = True : export.rdb_ExpExc2018.Checked = True
        MetBestand(Pad & "geen.csv", Sub() export.cmd_Export.PerformClick())
        Assert.Contains(Gezien, Function(m) m.Contains("ExpEmpLayout.kop niet gevonden"))
        Assert.False(File.Exists(Pad & "geen.csv"))
    End Sub

    <Fact>
    Public Sub Lijst_met_een_lange_voornaam_en_zonder_geboortenaam_neemt_alle_werknemers()
        ' The record is read as lines, so em(29) is its thirtieth line. It gets a first name
        ' longer than usual before the list is built.
        Dim em = File.ReadAllLines(Pad & "001/001EM0002.dat")
        em(29) = """Johannes Wilhelmus Maria Theodorus Hendrik"""
        File.WriteAllLines(Pad & "001/001EM0002.dat", em)
        Dim sort = SorteerScherm()
        sort.rdb_Nummer.Checked = True
        sort.chk_OntslagenWerknemers.Checked = False
        Dim lijst As New List(Of objWerkNemerForPrint)
        MetMeldingenDicht(Sub() sort.GetGegevens(lijst))
        ' Both active employees are still listed, and no message appears.
        Assert.Equal("0001 0002", String.Join(" ", lijst.Select(Function(w) w.nummer)))
        Assert.Empty(Gezien)
    End Sub
End Class
