Imports System.Xml.Linq

''' <summary>The jobs of betalen.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class BetalenTests
    ''' <summary>
    ''' The pain.001.001.03 credit-transfer namespace; Waarden looks up element names only within
    ''' it.
    ''' </summary>
    Private Shared ReadOnly Ns As XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"
    ''' <summary>
    ''' Path of the employer file relative to Pad, as Zet and File.ReadAllLines(Pad &amp; WgDat)
    ''' expect.
    ''' </summary>
    Private Shared ReadOnly WgDat As String = Wg & Sep & Wg & "wg.dat"

    ''' <summary>
    ''' Turns on the SEPA file and gives a payment date in the future, since a date before today is
    ''' refused; the date is read as dd/MM/yyyy and comes out as 2030-03-15 in ReqdExctnDt.
    ''' </summary>
    Private Shared Sub Sepa(f As frmBetaalSlipPeriode)
        f.chk_SepaBestand.Checked = True
        f.lgs_BetaalDatum.Text = "15/03/2030"
    End Sub

    ''' <summary>
    ''' Values of every element with that name in sepa.xml, in document order; NbOfTxs and CtrlSum
    ''' occur in the group header and again in the payment block, hence two equal values each.
    ''' </summary>
    Private Shared Function Waarden(naam As String) As String()
        Return XDocument.Load(Pad & "sepa.xml").Descendants(Ns + naam).Select(Function(e) e.Value).ToArray
    End Function

    ''' <summary>
    ''' The three January slips give 2500 + 1800.50 + 1000 = 5300.50. Klaasen's IBAN is marked ***
    ''' and his 1.000,00 goes per cash, which leaves 4.300,50 per bank.
    ''' </summary>
    <Fact>
    Public Sub Betaalstaat_PerPeriodeToontHetNettoloonPerWerknemerEnDeTotalenPerBankEnKas()
        MaakWerkgever()
        Dim pr = Betaalstaat(Nothing)
        Assert.Empty(Gezien)
        Assert.Equal({({"0001", "1", "31-01-2024", "Jansen J.", "Utrecht", "NL44RABO0123456789", "2.500,00", "Netto loon"}),
                      ({"0002", "1", "31-01-2024", "Pietersen J.", "Gouda", "NL20INGB0001234567", "1.800,50", "Netto loon"}),
                      ({"0003", "1", "31-01-2024", "Klaasen J.", "Delft", "NL00XXXX0000000000***", "1.000,00", "Netto loon"}),
                      ({"", "", "", "", "", " ", "", ""}),
                      ({"", "", "", "", "", "Totaal", "5.300,50", ""})}, Tabel(pr))
        Assert.Equal({"Per kas: 1.000,00", "Per bank: 4.300,50"}, Teksten(pr).Skip(6))
    End Sub

    <Fact>
    Public Sub Sepa_SchrijftEenOverboekingPerGeldigeIbanMetBicUitDeIban()
        MaakWerkgever()
        Dim pr = Betaalstaat(AddressOf Sepa, Pad & "sepa.xml")
        Assert.Equal("Sepa: Het Sepa bestand is gemaakt. " & Pad & "sepa.xml. Nu wordt de print samengesteld.", Gezien.Last)
        Assert.Equal({"2", "2"}, Waarden("NbOfTxs"))
        Assert.Equal({"4300.50", "4300.50"}, Waarden("CtrlSum"))
        Assert.Equal({"2030-03-15"}, Waarden("ReqdExctnDt"))
        Assert.Equal({"NL91ABNA0417164300", "NL44RABO0123456789", "NL20INGB0001234567"}, Waarden("IBAN"))
        Assert.Equal({"ABNANL2A", "RABONL2U", "INGBNL2A"}, Waarden("BIC"))
        Assert.Equal({"2500.00", "1800.50"}, Waarden("InstdAmt"))
        Assert.Contains("Aantal posten: 2", Teksten(pr))
        Assert.Equal("1", File.ReadAllLines(Pad & WgDat)(39).Replace("""", "").Substring(28, 1))      ' the SEPA choice is kept
    End Sub

    <Fact>
    Public Sub SepaMetWachtwoord_ZetDeXmlVersleuteldInEenZip()
        MaakWerkgever()
        ' Forty zeros drop the 1 at position 40 that MaakWerkgever set, so the password is asked
        ' for and answered with geheim after the save path.
        Zet(WgDat, 40, New String("0"c, 40))                                        ' ask for the password
        Betaalstaat(AddressOf Sepa, Pad & "sepa.xml", "geheim")
        Assert.Contains("Werkgever-wachtwoord voor PDF: ", Gezien)
        Assert.StartsWith("Sepa: Er zijn 2 bestanden opgeslagen", Gezien.Last)
        Using zip = Ionic.Zip.ZipFile.Read(Pad & "sepa.zip"), uit As New MemoryStream
            Assert.True(zip.Single.UsesEncryption)
            zip.Single.ExtractWithPassword(uit, "geheim")
            ' The encrypted entry must extract to exactly the sepa.xml bytes left on disk.
            Assert.Equal(File.ReadAllBytes(Pad & "sepa.xml"), uit.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub PrintEnPrinterkeuze_SturenDeBetaalstaatNaarDePrinter()
        MaakWerkgever()
        Dim pr = Betaalstaat(Nothing)
        MetAntwoorden(Sub() pr.cmd_Setup.PerformClick())
        Assert.Equal({"Print: "}, Gezien)                                           ' closing the choice prints nothing
        Gezien.Clear()
        MetAntwoorden(Sub() pr.cmd_Print.PerformClick())
        Assert.All(Gezien, Sub(g) Assert.Contains("No printers are installed", g))  ' all a machine without printer may say
        ' Both buttons stay usable after a failed print.
        Assert.True(pr.cmd_Print.Enabled And pr.cmd_Setup.Enabled)
    End Sub

    <Fact>
    Public Sub Pdf_KrijgtHetBewaardeWachtwoord()
        MaakWerkgever()
        Zet(WgDat, 39, "geheim")
        Dim pr = Betaalstaat(Nothing)
        MetAntwoorden(Sub() pr.cmd_PDF.PerformClick(), Pad & "staat.pdf")
        Assert.Equal({"Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF): "}, Gezien)
        Dim pdf = File.ReadAllText(Pad & "staat.pdf")
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("/Encrypt", pdf)
    End Sub

    <Fact>
    Public Sub Email_ZetPdfEnSepaKlaarVoorSyteRex()
        MaakWerkgever()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim pr = Betaalstaat(AddressOf Sepa, Pad & "sepa.xml")
        ' The login name goes into the mail list's file name, Emeelsup.txt, and ends the line
        ' recorded for the started program.
        gebruiker.loginNaam = "sup"
        pr.cmd_Email.PerformClick()
        Dim pdf = Pad & Wg & "\LMail" & Wg & "Betalen.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        Assert.Equal(File.ReadAllText(Pad & "sepa.xml"), File.ReadAllText(Pad & Wg & "\ccsepa.xml"))
        ' The mail list holds the address, subject and body, then the PDF and the SEPA copy as
        ' attachments.
        Assert.Equal({"wg@test.example", "Betaalstaat/bestand", "Bijgaand uw Betaalstaat/bestand", pdf, Pad & Wg & "\ccsepa.xml"}, File.ReadAllLines(Pad & "Emeelsup.txt"))
        Assert.EndsWith(" sup" & vbLf, LokaleServer.Gestart(Pad))
    End Sub

    <Fact>
    Public Sub Email_TweedeKeerHangtDezelfdeSepaKopieAan()
        MaakWerkgever()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim pr = Betaalstaat(AddressOf Sepa, Pad & "sepa.xml")
        gebruiker.loginNaam = "sup"
        pr.cmd_Email.PerformClick()
        ' A second send must attach ccsepa.xml again, not a copy named after the earlier copy.
        pr.cmd_Email.PerformClick()
        Assert.Equal(Pad & Wg & "\ccsepa.xml", File.ReadAllLines(Pad & "Emeelsup.txt").Last())
        Assert.False(File.Exists(Pad & Wg & "\ccccsepa.xml"))
    End Sub

    <Fact>
    Public Sub TijdvakEnAfdeling_BepalenWelkeBoekingenMeetellen()
        MaakWerkgever()
        ' Only the February booking lies in 01/02 to 29/02, so the table has that row, the blank
        ' line and the total.
        Dim pr = Betaalstaat(Sub(f)
                                 f.rdb_TijdVak.Checked = True
                                 f.lgs_TijdVakVan.AddValue("01/02") : f.lgs_TijdvakTM.AddValue("29/02")
                             End Sub)
        Assert.Equal({"0001", "2", "29-02-2024", "Jansen J.", "Utrecht", "NL44RABO0123456789", "2.600,00", "Netto loon"}, Tabel(pr)(0))
        Assert.Equal(3, Tabel(pr).Length)
        ' Closes the forms of the first run before the program is started again.
        Sluit()
        pr = Betaalstaat(Sub(f) f.lgs_AfdelingNummer.AddValue("2"))                   ' every booking is in department 1
        Assert.StartsWith("LogiSal: Het afdelingnummer gaat mee in de boeking.", Gezien.Single)
        ' With no booking in department 2, row 0 is the blank line and row 1 the total of 0,00.
        Assert.Equal({"", "", "", "", "", "Totaal", "0,00", ""}, Tabel(pr)(1))
    End Sub

    <Fact>
    Public Sub Controles_HoudenEenBetaaldatumInHetVerledenEnEenOmgekeerdTijdvakTegen()
        MaakWerkgever()
        ' Each check refuses to continue, so no print form opens and Betaalstaat returns Nothing.
        Assert.Null(Betaalstaat(Sub(f)
                                    Sepa(f) : f.lgs_BetaalDatum.Text = "01/01/2020"
                                End Sub))
        Assert.Equal({"LogiSal: Betaaldatum mag niet voor vandaag zijn."}, Gezien)
        Gezien.Clear() : Sluit()
        Assert.Null(Betaalstaat(Sub(f)
                                    f.rdb_TijdVak.Checked = True
                                    f.lgs_TijdVakVan.AddValue("29/02") : f.lgs_TijdvakTM.AddValue("01/02")
                                End Sub))
        Assert.Equal({"LogiSal: Datum t/m kan niet kleiner zijn dan datum start."}, Gezien)
    End Sub

    <Fact>
    Public Sub DubbeleIban_VraagtOfDeBetaalstaatTochDoorgaat()
        MaakWerkgever()
        ' Pietersen now shares Jansen's IBAN; with no answer given, the question is closed, which
        ' stops the run and leaves the choice form open.
        Werknemer("0002", "Pietersen", "Gouda", Bank("NL44RABO0123456789"), {"31/01/2024", "1800.50"})
        Assert.Null(Betaalstaat(Nothing))                                           ' closing the question stops
        Assert.Contains("Wn: 0001 IBAN: NL44RABO0123456789", Gezien.Single)
        Assert.Contains("Wn: 0002 IBAN: NL44RABO0123456789", Gezien.Single)
        Dim keuze = Open(Of frmBetaalSlipPeriode)()
        Assert.True(keuze.cmd_Ok.Enabled)
        ' Answering Yes to the same question lets the statement open.
        MetAntwoorden(Sub() keuze.cmd_Ok.PerformClick(), "Yes")
        Assert.NotNull(Open(Of frmPrintKasStaat)())
    End Sub

    ''' <summary>
    ''' With Pietersen kept out of SEPA and Jansen at 0.00, no transfer is left (NbOfTxs 0), and per
    ''' cash adds up to 0 + 1800.50 + 1000 = 2800.50.
    ''' </summary>
    <Fact>
    Public Sub SepaOverslaan_UitgezonderdeEnNulbedragenGaanPerKas()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0002.dat", 41, "0;0;0;0;0;0;1;0;0")                ' Pietersen: not in SEPA
        Werknemer("0001", "Jansen", "Utrecht", Bank("NL44RABO0123456789"), {"31/01/2024", "0.00"})
        Dim pr = Betaalstaat(AddressOf Sepa, Pad & "sepa.xml")
        Assert.Equal({"Nul/negatief ***", "NL20INGB0001234567***", "NL00XXXX0000000000***"}, Tabel(pr).Take(3).Select(Function(r) r(5)))
        Assert.Equal({"0", "0"}, Waarden("NbOfTxs"))
        Assert.Contains("Per kas: 2.800,50", Teksten(pr))
        Assert.Contains("Er zijn 1 of meer posten overgeslagen! Zie kolom bankrekening.", Teksten(pr))
    End Sub

    <Fact>
    Public Sub TweedeRekening_BetaaltDeLooncodeVanDeBankregelEnBlijftAangevinkt()
        MaakWerkgever()
        ' Slip row 20 books code 150 at -200.00 with the text Spaarloon.
        Werknemer("0001", "Jansen", "Utrecht", Bank("NL44RABO0123456789"), {"31/01/2024", "2500.00", "150;;-200.00;;0000000000Spaarloon;;;;;;;;;;"})
        ' The second account's bank line keeps its first 119 characters and puts code 150 in
        ' positions 120 to 122, so the Spaarloon booking is paid to that IBAN: 200,00 on its own
        ' row, and the total becomes 5300.50 + 200 = 5500.50.
        Zet(Wg & Sep & Wg & "EM0001.dat", 21, Bank("NL20INGB0001234567").Remove(119) & "150")
        Dim pr = Betaalstaat(Sub(f) f.chk_TweedeRekening.Checked = True)
        Assert.Equal({"0001", "1", "31-01-2024", "Jansen J.", "Utrecht", "NL20INGB0001234567", "200,00", "Spaarloon"}, Tabel(pr)(1))
        Assert.Equal("5.500,50", Tabel(pr).Last()(6))
        pr.cmd_Terug.PerformClick()
        Assert.True(Open(Of frmBetaalSlipPeriode)().chk_TweedeRekening.Checked)
    End Sub

    ''' <summary>
    ''' Code 101 of 100.00 on Jansen's slip becomes a row paid to the fund's name, town and IBAN,
    ''' raising the total to 5300.50 + 100 = 5400.50, and that IBAN also appears among the SEPA
    ''' transfers.
    ''' </summary>
    <Fact>
    Public Sub Fondsen_DeFondsbetalingStaatOpDeStaatEnInHetSepabestand()
        MaakWerkgever()
        Zet(WgDat, 14, "003")                                                       ' a sector that pays funds
        Werknemer("0001", "Jansen", "Utrecht", Bank("NL44RABO0123456789"), {"31/01/2024", "2500.00", "101;;100.00;8;;;;;;;;;;;"})
        Dim lk = Wg & Sep & Wg & "LK.dat"
        Zet(lk, 2, File.ReadAllLines(Pad & lk)(1).Replace("RRNPR0", "RRSPR0"))     ' code 101 is paid to the fund
        Dim pr = Betaalstaat(Sub(f)
                                 Sepa(f) : f.chk_TsfEnVakgFonds.Checked = True
                             End Sub, Pad & "sepa.xml")
        Assert.Equal({"0001", "1", "31-01-2024", "St.Tijdspaarfonds", "Amsterdam", "NL10ABNA0437614328", "100,00", "Salaris periode 1"}, Tabel(pr)(1))
        Assert.Equal("5.400,50", Tabel(pr).Last()(6))
        Assert.Contains("NL10ABNA0437614328", Waarden("IBAN"))
    End Sub
End Class
