''' <summary>The jobs of PloDiv.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class PloDivTests

    <Fact>
    Public Sub BsnLijst_ToontFouteBsnMetPdfEnMailViaSyteRex()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 9, "123456789")
        Programma("SyteRex.exe")
        Dim lijst As Frm2PrSofiCheck = Nothing
        MetAntwoorden(Sub()
                          lijst = BsnLijst()
                          ' Both buttons are pressed inside MetAntwoorden because each may open a
                          ' dialog; the path given after the action is where the list's PDF is
                          ' expected, which is why bsn.pdf is read afterwards.
                          lijst.cmdPDF.PerformClick()
                          lijst.cmdEmail.PerformClick()
                      End Sub, Pad & "bsn.pdf")
        Dim rijen = Cellen(lijst.CP)
        ' Each row is compared whole with SequenceEqual, so a changed column order or an extra
        ' cell fails; the employer row carries two numbers, each marked Ok.
        Assert.Contains(rijen, Function(r) r.SequenceEqual({"001", "Schilder Test", "", "1112.22.333.L.01", "Ok", "056-000000123456", "Ok"}))
        ' The employee row has only four cells, and the BSN written into the employee file before
        ' the list was opened comes back marked FOUT!!!.
        Assert.Contains(rijen, Function(r) r.SequenceEqual({"001-0001", "Jansen", "123456789", "FOUT!!!"}))
        ' %PDF is the header every PDF file starts with, so this checks that the saved file is a
        ' PDF and not merely present.
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "bsn.pdf"))
        ' The mail copy is expected in an LMail subfolder, with Wg both in the folder path and as
        ' the prefix of the file name.
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "ControleBSNed.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        ' Only the first two lines of Emeel.txt are compared: an address and the title Controle
        ' BSN ed.
        Assert.Equal({"wg@test.example", "Controle BSN ed"}, File.ReadAllLines(Pad & "Emeel.txt").Take(2))
        ' gestart.txt may appear only some time after PerformClick returns, so Wacht keeps
        ' checking rather than testing once.
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
    End Sub

    <Fact>
    Public Sub EigenNummersEnAfzender_GaanNaarInstellingenEnLicentie()
        MaakWerkgever("61")
        MetAntwoorden(Sub()
                          ' Each next screen is fetched with Scherm only after the previous click,
                          ' because that click is what opens it.
                          BsnLijst().CmdVolgende.PerformClick()
                          Dim nrs = Scherm(Of Frm3EigenNrs)()
                          ' Entering a sender number here is what leads to the single GuoNr
                          ' message asserted after the run.
                          nrs.MebEigenLBnr.Text = "1112.22.333.L.01" : nrs.TxtGuoInzNr.Text = "4321"
                          nrs.cmd_Volgende.PerformClick()
                          Scherm(Of Frm4SelectWg)().cmd_Volgende.PerformClick()
                          Scherm(Of Frm50Inzender)().cmd_Volgende.PerformClick()
                          Dim adres = Scherm(Of Frm51Adres)()
                          adres.txtAdres.Text = "Kerkstraat 1" : adres.txtWpl.Text = "1234 AB Utrecht"
                          adres.cmd_Volgende.PerformClick()
                      End Sub)
        ' Only the part after the colon is compared, so the window title is ignored; Single also
        ' fails if any other message was shown on the way.
        Assert.Equal("GuoNr is aangepast", Gezien.Single.Split(":"c)(1).Trim)
        ' Index 26 of instel.kop, its 27th line, holds the own LBnr stored with surrounding
        ' quotes.
        Assert.Equal("""1112.22.333.L.01""", File.ReadAllLines(Pad & "instel.kop")(26))
        Dim lic = File.ReadAllLines(Pad & "licgeg.kop")
        ' The lines at indexes 5, 7 and 11 of licgeg.kop hold address, place and sender number in
        ' quotes, which are trimmed before comparing.
        Assert.Equal({"Kerkstraat 1", "1234 AB Utrecht", "4321"}, {lic(5), lic(7), lic(11)}.Select(Function(x) x.Trim(""""c)))
        ' In memory the sender number is kept left-padded with zeros to 15 characters: 4321
        ' becomes 11 zeros followed by 4321.
        Assert.Equal("000000000004321", PloBas.GuoInzNr)
        ' The wizard has moved on to the destination screen, so the address step was accepted.
        Assert.NotNull(Scherm(Of Frm6Bestem)())
    End Sub

    <Fact>
    Public Sub WerkgeverBestemmingEnTijdvak_GevenOverzichtEnPeriode()
        MaakWerkgever()
        Dim tijdvak As Frm8Tijdvak = Nothing
        MetAntwoorden(Sub()
                          Dim oz = Overzicht()
                          ' The overview names the output file, PLOGEGEG in the uit folder under
                          ' the data path, and lists only employer 001.
                          Assert.Contains("Naam en adres van het bestand = " & Pad & "uit\PLOGEGEG", oz.lblOz.Text)
                          Assert.Equal({"001 Schilder Test"}, oz.List1.Items.Cast(Of String))
                          oz.cmd_Volgende.PerformClick()
                          tijdvak = Scherm(Of Frm8Tijdvak)()
                          tijdvak.txtPerNr.Text = "3"
                          tijdvak.ChkCorrectie.Checked = True
                          tijdvak.cmd_Volgende.PerformClick()
                      End Sub)
        ' Period 3 of 2024 yields 01/03/2024 to 31/03/2024, the first and last day of March, in
        ' dd/MM/yyyy.
        Assert.Equal({"1", "001", "01/03/2024", "31/03/2024"}, {PloBas.TV(1, 0), PloBas.TV(1, 1), PloBas.TV(1, 2), PloBas.TV(1, 3)})
        ' The period number is stored as two digits, so 3 becomes 03.
        Assert.Equal("03", PloBas.AoPeriodeNr)
        ' Frm9Maak opening shows that period and correction flag were accepted.
        Assert.NotNull(Scherm(Of Frm9Maak)())
    End Sub

    <Fact>
    Public Sub Maak_SchildersBestandMetVasteRecordsEnCumulatiefLoon()
        MaakWerkgever()
        MetAntwoorden(Sub() Maak("2"))
        ' The only message is the success notice; any error message would make Single fail.
        Assert.StartsWith("PLO: Het bestand is gemaakt", Gezien.Single)
        Dim r = Regels()
        ' Character 13 of each record (index 12) is its type letter; concatenating them checks
        ' both the count of six records and their exact order A, C, E, K, Y, Z.
        Assert.Equal("ACEKYZ", String.Concat(r.Select(Function(x) x(12))))
        ' Every record, header and trailer included, is fixed width at 254 characters.
        Assert.All(r, Sub(x) Assert.Equal(254, x.Length))
        Assert.StartsWith("LOGISAL-AO-AADEMONSTRATIE", r(0))
        ' Mid is 1-based, so this takes characters 96 to 110 of the first record.
        Assert.Equal("056007987654321", Mid(r(0), 96, 15))                       ' fund and AO sender number
        ' Trim drops the padding of the C record before its prefix is compared.
        Assert.StartsWith("C056007000123456SCHILDER TEST ", r(1).Trim)
        ' The E record starts with 12 spaces, then the BSN and the name in capitals.
        Assert.StartsWith(Space(12) & "E111222333JANSEN", r(2))
        ' January and February together: the insured wage counts from the start of the year
        Assert.Equal("0006000" & "202402" & "20240201" & "20240229", Mid(r(3), 37, 29))
        ' In the Y record, the five characters from position 88 must read 00001.
        Assert.Equal("00001", Mid(r(4), 88, 5))
    End Sub

    <Fact>
    Public Sub Geleideprint_ToontWerknemersMetPdfEnMailViaSyteRex()
        MaakWerkgever()
        Programma("SyteRex.exe")
        Dim print As FrmGeleideprint = Nothing
        MetAntwoorden(Sub()
                          ' Maak returns Frm9Maak; its Volgende opens the cover print for the file
                          ' just made.
                          Maak().cmd_Volgende.PerformClick()
                          print = Scherm(Of FrmGeleideprint)()
                          print.cmdPDF.PerformClick()
                          print.cmdEmail.PerformClick()
                      End Sub, "OK", Pad & "plo.pdf")
        Assert.Equal("Periodieke loonopgaaf Schilders", print.Text)
        ' Cells 0, 1 and 3 of a row hold the name, the BSN and the same 0006000 wage the Schilders
        ' K record carries.
        Assert.Contains(Cellen(print.CP), Function(c) c(0) = "JANSEN" AndAlso c(1) = "111222333" AndAlso c(3) = "0006000")
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "plo.pdf"))
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "PLO-print.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        ' Here the mail file is matched against any line of Emeel.txt, not a fixed position.
        Assert.Contains(mailPdf, File.ReadAllLines(Pad & "Emeel.txt"))
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
    End Sub

    <Fact>
    Public Sub Colland_TeltAlleenLoonUitHetTijdvak()
        MaakWerkgever("61")
        MetAntwoorden(Sub() Maak("2"))
        Dim r = Regels()
        ' Replacing backslashes lets Path.GetFileName find the name also where only / is a
        ' directory separator; the name carries the LBnr digits 111222333L01 among fixed text.
        Assert.StartsWith("LOGI111222333L01TKPLAN00124PPVVVV", Path.GetFileName(PloBas.DoelPadNaam.Replace("\", "/")))
        ' Single requires exactly one PLO record for employee 001E0001H.
        Dim plo = r.Single(Function(x) x.StartsWith("PLO 001E0001H"))
        ' Set against 0006000 in the Schilders K record, this sector counts only the period's own
        ' wage: 3000 for February.
        Assert.Equal("020" & "0003000", Mid(plo, 81, 10))                        ' days and wage of February only
        ' Start and end of the period are written here as ddMMyyyy, unlike the yyyyMMdd of the
        ' Schilders records.
        Assert.Equal("01022024" & "29022024", Mid(plo, 130, 16))
    End Sub

    <Fact>
    Public Sub Tijdvak_FoutPeriodenummerOfDatumGaatNietDoor()
        MaakWerkgever()
        MetAntwoorden(Sub()
                          Overzicht().cmd_Volgende.PerformClick()
                          Dim tijdvak = Scherm(Of Frm8Tijdvak)()
                          tijdvak.txtPerNr.Text = "13"
                          tijdvak.MebDdVan.Text = "01/12" : tijdvak.MebDdTm.Text = "31/12"
                          tijdvak.cmd_Volgende.PerformClick()
                          tijdvak.MebDdTm.Text = "32/12"
                          tijdvak.cmd_Volgende.PerformClick()
                      End Sub)
        ' Each click gives one message. The first click has valid dates and fails on period 13;
        ' the second still has period 13 but shows only Datum fout, so the date check runs first
        ' and stops there.
        Assert.Equal({"PloDiv: Het periodenummer moet tussen 1 en 12 liggen.", "PloDiv: Datum fout"}, Gezien)
        ' Neither click got through to Frm9Maak.
        Assert.Empty(Application.OpenForms.OfType(Of Frm9Maak))
    End Sub

    <Fact>
    Public Sub GeenEigenLBnr_WerkgeverWordtInzender()
        MaakWerkgever()
        MetAntwoorden(Sub()
                          BsnLijst().CmdVolgende.PerformClick()
                          Dim nrs = Scherm(Of Frm3EigenNrs)()
                          ' An LBnr other than the one used elsewhere in these tests; it leads to
                          ' the LBnr fout message asserted below.
                          nrs.MebEigenLBnr.Text = "1234.56.789.L.01"
                          nrs.cmd_Volgende.PerformClick()
                          Scherm(Of Frm4SelectWg)().cmd_Volgende.PerformClick()
                          Dim inz = Scherm(Of Frm50Inzender)()
                          ' With the LBnr rejected, the first option is fixed and the choice frame
                          ' is disabled, so no other sender can be picked.
                          Assert.True(inz.Optkeuze1.Checked And Not inz.FraKeuze.Enabled)
                          inz.cmd_Volgende.PerformClick()
                      End Sub)
        Assert.StartsWith("LBnr fout", Gezien.Single)
        ' Inzender holds 1, the choice forced above.
        Assert.Equal(1, PloBas.Inzender)
    End Sub

    <Fact>
    Public Sub Werknemer_UitDienstVoorTijdvak_StaatNietInBestand()
        MaakWerkgever()
        ' Field 19 gets an end date in January, before February, the period Maak produces.
        Zet(Wg & Sep & Wg & "EM0001.dat", 18, "1") : Zet(Wg & Sep & Wg & "EM0001.dat", 19, "31/01/2024")
        MetAntwoorden(Sub() Maak("2"))
        ' Against ACEKYZ, the employee's E and K records are gone while the employer and closing
        ' records stay.
        Assert.Equal("ACYZ", String.Concat(Regels().Select(Function(x) x(12))))
    End Sub

    <Fact>
    Public Sub Maak_WerkgeverZonderWerknemersOmOpTeGeven_GeenBestandEnGeenGeleideprint()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 70, "21")                                ' the only employee is not reported
        Dim maken As Frm9Maak = Nothing
        MetAntwoorden(Sub() maken = Maak("2"))
        ' Instead of the success notice the run reports errors.
        Assert.StartsWith("PLO: ER ZIJN FOUTEN", Gezien.Single)
        ' Volgende stays disabled, so the cover print cannot be reached.
        Assert.False(maken.cmd_Volgende.Enabled)
        ' No output file exists at the path the program would use.
        Assert.False(File.Exists(PloBas.DoelPadNaam))
    End Sub

    <Fact>
    Public Sub Stipp_PremiePerContractUitHetTijdvakInGenummerdBestand()
        MaakWerkgever("66")
        Dim w = Wg & Sep & Wg
        Zet(w & "wg.dat", 30, "950-12345678-02-01") : Zet(w & "wg.dat", 28, "31/12")
        Zet(w & "wg.dat", 73, "130") : Zet(w & "wg.dat", 78, "UITZCN=01")           ' block 1: pension fund 130, contract 01
        Dim sl = File.ReadAllLines(Pad & w & "SL0001.dat")
        ' The same 201 line with 150.00 goes into two places in the slip file; the output later
        ' holds 15000 cents, one of them, so only the line inside the chosen period counts.
        sl(19) = "201;150.00;;;;;;;;;;;;;" : sl(40) = sl(19) : File.WriteAllLines(Pad & w & "SL0001.dat", sl)
        Dim print As FrmGeleideprint = Nothing
        MetAntwoorden(Sub()
                          BsnLijst().CmdVolgende.PerformClick()
                          Scherm(Of Frm4SelectWg)().cmd_Volgende.PerformClick()
                          Dim bestem = Scherm(Of Frm6Bestem)()
                          ' Output goes to the uit folder, where the file gets a counter in its
                          ' name.
                          bestem.txtBestem.Text = Pad & "uit\"
                          bestem.cmd_Volgende.PerformClick()
                          Scherm(Of Frm7Overzicht)().cmd_Volgende.PerformClick()
                          Dim tijdvak = Scherm(Of Frm81TijdvakStipp)()
                          ' Stipp uses its own period form, filled with period 2 and its dates
                          ' 01/02 to 29/02.
                          tijdvak.txtStipluPerNr.Text = "2" : tijdvak.MebDdVan.Text = "01/02" : tijdvak.MebDdTm.Text = "29/02"
                          tijdvak.cmd_Volgende.PerformClick()
                          ' cmdStart builds the file; Volgende then opens the cover print.
                          Scherm(Of Frm9Maak)().cmdStart.PerformClick()
                          Scherm(Of Frm9Maak)().cmd_Volgende.PerformClick()
                          print = Scherm(Of FrmGeleideprint)()
                      End Sub)
        ' The file is named PDO with a five-digit counter, here 00001.
        Assert.EndsWith("uit\PDO00001.TXT", PloBas.DoelPadNaam)
        Dim r = Regels()
        Assert.StartsWith("29501234567801022024111222333JANSEN", r(1))                 ' fund, contract, period 02, year, BSN
        Assert.Contains(" 000000000000015000", r(1))                                    ' February's premium only, in cents
        ' The cover print row holds the employee, contract 01, a 0 and the premium in cents.
        Assert.Contains({"0001 JansenJ.", "01", "0", "15000"}, Cellen(print.CP))
        Assert.Equal("""00001""", File.ReadAllLines(Pad & w & "WG.dat")(30))             ' next file gets 00002
    End Sub
    <Fact>
    Public Sub Melding_InDienstOpLaatsteDagVanHetTijdvakMetEinddatum()
        MaakWerkgever()
        ' Start date on the last day of February, end date at year end.
        Zet(Wg & Sep & Wg & "EM0001.dat", 14, "29/02/2024") : Zet(Wg & Sep & Wg & "EM0001.dat", 19, "31/12/2024")
        Zet(Wg & Sep & Wg & "EM0001.dat", 7, "")                                   ' no country entered
        MetAntwoorden(Sub()
                          BsnLijst().CmdVolgende.PerformClick()
                          Dim nrs = Scherm(Of Frm3EigenNrs)()
                          nrs.MebEigenLBnr.Text = "1112.22.333.L.01" : nrs.TxtGuoInzNr.Text = "987654321"
                          nrs.cmd_Volgende.PerformClick()
                          Dim kies = Scherm(Of Frm4SelectWg)()
                          kies.OptLevering1.Checked = True
                          kies.cmd_Volgende.PerformClick()
                          Scherm(Of Frm50Inzender)().cmd_Volgende.PerformClick()
                          Dim adres = Scherm(Of Frm51Adres)()
                          adres.txtAdres.Text = "Kerkstraat 1" : adres.txtWpl.Text = "1234 AB Utrecht"
                          adres.cmd_Volgende.PerformClick()
                          Dim bestem = Scherm(Of Frm6Bestem)()
                          bestem.txtBestem.Text = Pad & "uit\"
                          bestem.cmd_Volgende.PerformClick()
                          Scherm(Of Frm7Overzicht)().cmd_Volgende.PerformClick()
                          Dim tijdvak = Scherm(Of Frm8Tijdvak)()
                          tijdvak.txtPerNr.Text = "2"
                          tijdvak.cmd_Volgende.PerformClick()
                          Scherm(Of Frm9Maak)().cmdStart.PerformClick()
                      End Sub)
        ' a start on the period's last day (29/02) is reported, with the contract's end date
        Dim j = Regels().Single(Function(x) x(12) = "J"c)
        ' Both dates appear as yyyyMMdd, the start directly followed by the end.
        Assert.Contains("20240229" & "20241231", j)
        ' An employee without a country must not produce an error message.
        Assert.DoesNotContain(Gezien, Function(g) g.Contains("Foutmelding"))
    End Sub
    <Fact>
    Public Sub Stipp_WerknemerZonderLandGaatInHetBestand()
        MaakWerkgever("66")
        Dim w = Wg & Sep & Wg
        Zet(w & "wg.dat", 30, "950-12345678-02-01") : Zet(w & "wg.dat", 28, "31/12")
        Zet(w & "wg.dat", 73, "130") : Zet(w & "wg.dat", 78, "UITZCN=01")
        Zet(w & "EM0001.dat", 7, "")                                                 ' no country entered
        Dim sl = File.ReadAllLines(Pad & w & "SL0001.dat")
        ' Only one slip gets the 201 line here, with an amount that has cents.
        sl(40) = "201;140.14;;;;;;;;;;;;;" : File.WriteAllLines(Pad & w & "SL0001.dat", sl)
        MetAntwoorden(Sub()
                          BsnLijst().CmdVolgende.PerformClick()
                          Scherm(Of Frm4SelectWg)().cmd_Volgende.PerformClick()
                          Dim bestem = Scherm(Of Frm6Bestem)()
                          bestem.txtBestem.Text = Pad & "uit\"
                          bestem.cmd_Volgende.PerformClick()
                          Scherm(Of Frm7Overzicht)().cmd_Volgende.PerformClick()
                          Dim tijdvak = Scherm(Of Frm81TijdvakStipp)()
                          tijdvak.txtStipluPerNr.Text = "2" : tijdvak.MebDdVan.Text = "01/02" : tijdvak.MebDdTm.Text = "29/02"
                          tijdvak.cmd_Volgende.PerformClick()
                          Scherm(Of Frm9Maak)().cmdStart.PerformClick()
                      End Sub)
        Assert.DoesNotContain(Gezien, Function(g) g.Contains("Foutmelding"))
        ' The employee without a country is written with fund, contract, period, year and BSN in
        ' the same way.
        Assert.StartsWith("29501234567801022024111222333JANSEN", Regels()(1))
        Assert.Contains(" 000000000000014014", Regels()(1))                           ' 140.14 in cents, none lost
    End Sub
    <Fact>
    Public Sub Vorige_TerugNaarHetStartschermKanWeerVerder()
        MaakWerkgever()
        Dim start As FrmPloKies = Nothing
        MetAntwoorden(Sub()
                          BsnLijst().CmdVolgende.PerformClick()
                          For keer = 1 To 2                                              ' back to the start form, on and back again
                              ' Vorige on Frm3EigenNrs returns straight to FrmPloKies.
                              Scherm(Of Frm3EigenNrs)().CmdVorige.PerformClick()
                              start = Scherm(Of FrmPloKies)()
                              ' On the first pass the wizard is walked forward again to
                              ' Frm3EigenNrs, so the second Vorige starts from the same place.
                              If keer = 1 Then start.cmd_Volgende.PerformClick() : Scherm(Of Frm2PrSofiCheck)().CmdVolgende.PerformClick()
                          Next
                      End Sub)
        ' After two returns Volgende must be usable again.
        Assert.True(start.cmd_Volgende.Enabled)
        ' Its caption must match a new FrmPloKies, so no text set on the way forward remains.
        Assert.Equal(New FrmPloKies().cmd_Volgende.Text, start.cmd_Volgende.Text)
    End Sub
End Class
