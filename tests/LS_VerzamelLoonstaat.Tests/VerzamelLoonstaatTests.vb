Imports LS_VerzamelLoonstaat
Imports C1.C1Preview

''' <summary>The jobs of VerzamelLoonStaat.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class VerzamelLoonstaatTests

    Private Shared Function Teksten(pr As frm_04Print) As String()
        ' The texts come in body order, so the statement's title is element 0.
        Return CType(pr.cpp_PrintPreview.Document, C1PrintDocument).Body.Children.OfType(Of RenderText).Select(Function(t) t.Text).ToArray
    End Function

    <Fact>
    Public Sub Verzamelloonstaat_HeleJaar_RijPerWerknemerEnTotalen()
        MaakWerkgever()
        Dim pr = Verzamelloonstaat(Nothing)
        ' Building the statement raises exactly one message, and it mentions PTfactor.
        Assert.Contains("PTfactor", Gezien.Single)
        Assert.StartsWith("Verzamelloonstaat 2024   geprint: ", Teksten(pr)(0))
        Assert.Contains("001 Werkgever Test", Teksten(pr))
        Assert.Contains("123456789L01", Teksten(pr))
        Assert.Equal({"Nr", "Naam", "BSN", "Geboren", "M/V", "Van", "t/m", "Dagen", "Uren", "Parttime", "LnInGld", "SvwLoon", "Heffingsln", "GrPens"}, Rij(pr, 0))
        ' The two payslips of 0001 add up: 21 + 21 = 42 days, 160 + 160 = 320 hours, 3000 × 2 =
        ' 6.000,00 wage and 123,45 × 2 = 246,90 pension.
        Assert.Equal({"0001", "Jansen, J.", "123456782", "01/01/1980", "M", "01/01", "31/12", "42", "320,00", "0,1533", "6.000,00", "6.000,00", "6.000,00", "246,90"}, Rij(pr, 1))
        ' Pietersen has no payslips, so every amount is zero. The Van column shows his start date,
        ' 01/07.
        Assert.Equal({"0002", "Pietersen, P.", "", "", "V", "01/07", "31/12", "0", "0,00", "0,0000", "0,00", "0,00", "0,00", "0,00"}, Rij(pr, 2))
        ' Row 3 is not checked; the totals are in row 4 and equal Jansen's figures.
        Assert.Equal({"Totalen", "", "", "", "", "", "", "42", "320,00", "0,1533", "6.000,00", "6.000,00", "6.000,00", "246,90"}, Rij(pr, 4))
    End Sub

    <Fact>
    Public Sub Csv_NaarHetGekozenBestand()
        MaakWerkgever()
        ' The file path answers the save dialog.
        Assert.NotNull(Verzamelloonstaat(Sub(kp) kp.chk_AsciiExcel.Checked = True, Pad & "VerzLS001.csv"))
        Dim regels = File.ReadAllLines(Pad & "VerzLS001.csv")
        Assert.Equal("Nr;Naam;Bsn;Geboren;m/v;Van;t/m;Dagen;Uren;Parttime;LnInGeld;SVWLoon;Heffingsloon;GrPens", regels(0))
        ' Employee rows give amounts unformatted, such as 6000 and 246,9.
        Assert.Equal("0001;Jansen, J.;123456782;01/01/1980;M;01/01;31/12;42;320;0,1533;6000;6000;6000;246,9", regels(1))
        ' The totals row is formatted with thousands separators and two decimals, and ends with a
        ' semicolon.
        Assert.Equal("Totaal;;;;;;;42,00;320,00;0,1533;6.000,00;6.000,00;6.000,00;246,90;", regels(3))
    End Sub

    <Fact>
    Public Sub PrintEnPrinterkeuze_VanuitDeVoorbeeldweergave()
        MaakWerkgever()
        Dim pr = Verzamelloonstaat(Nothing)
        Gezien.Clear()
        MetAntwoorden(Sub() pr.cmd_Setup.PerformClick())
        Assert.Equal({"Print: "}, Gezien)                                           ' closing the choice prints nothing
        Gezien.Clear()
        MetAntwoorden(Sub() pr.cmd_Print.PerformClick())
        Assert.All(Gezien, Sub(g) Assert.Contains("No printers are installed", g))  ' all a machine without printer may say
        Assert.NotEmpty(Gezien)
        ' The printer choice can be used again after printing.
        Assert.True(pr.cmd_Setup.Enabled)
    End Sub

    <Fact>
    Public Sub Pdf_BewaartWachtwoord_EnMailGebruiktHetViaSyteRex()
        MaakWerkgever()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim pr = Verzamelloonstaat(Nothing)
        ' The answers are used in order: the path goes to the save dialog, then the action fills
        ' in the password form and confirms it.
        MetAntwoorden(Sub() pr.cmd_PDF.PerformClick(), Pad & "vls.pdf",
                      New Action(Of Form)(Sub(f)
                                              Dim w = CType(f, frm_PdfWachtwoord)
                                              w.txtWw.Text = "geheim" : w.chkOpslaan.Checked = True : w.ChkNietVragen.Checked = True
                                              w.cmd_OkKlein.PerformClick()
                                          End Sub))
        ' An encrypted PDF carries an /Encrypt entry in its trailer.
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "vls.pdf"))
        Dim stam = File.ReadAllLines(Pad & WgDat)
        ' stam(38), the thirty-ninth line of the employer record, holds the stored password in
        ' quotes. The fortieth character of the next line becomes 1.
        Assert.Equal("""geheim""", stam(38))
        Assert.Equal("1", stam(39).Trim(""""c).Substring(39, 1))

        Gezien.Clear()
        MetAntwoorden(Sub() pr.cmd_Email.PerformClick())                           ' the stored password, without asking
        Assert.Empty(Gezien)
        ' The mail PDF name is built with a backslash and the employer number, the way the program
        ' builds it.
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "VerzamelLoonstaat.pdf"
        Assert.Contains("/Encrypt", File.ReadAllText(mailPdf))
        Dim mail = File.ReadAllLines(Directory.GetFiles(Pad, "Emeel*.txt").Single)
        ' The hand-over file lists, in order, the employer address, the subject, the body and the
        ' attachment path.
        Assert.Equal({"wg@test.example", "Verzamelloonstaat", "Bijgaand uw verzamelloonstaat", mailPdf}, mail)
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
    End Sub

    <Fact>
    Public Sub Keuzes_PeriodeTijdvakAfdeling_EnVerborgenKolommen()
        MaakWerkgever()
        Zet(WgDat, 40, New String("0"c, 40) & "1")                                 ' BSN not shown
        Zet(WgDat, 14, "003 Bouw")                                                  ' no pension column
        Dim pr = Verzamelloonstaat(Sub(kp)
                                       kp.chk_AllePeriodes.Checked = False
                                       kp.lgs_PeriodeVan.AddValue(2) : kp.lgs_PeriodeTM.AddValue(2)
                                   End Sub)
        ' Choosing only part of the year raises exactly one warning.
        Assert.Contains("niet voor het hele jaar", Gezien.Single)
        Assert.Contains("Dagen en bedragen betreffen periode 2 t/m 2", Teksten(pr))
        ' Period 2 is February alone, so the figures are one payslip: 21 days, 160 hours,
        ' 3.000,00. Part-time and pension stay empty because of the record changes above.
        Assert.Equal({"0001", "Jansen, J.", "", "01/01/1980", "M", "01/01", "31/12", "21", "160,00", "", "3.000,00", "3.000,00", "3.000,00", ""}, Rij(pr, 1))
        Assert.Equal({"Totalen", "", "3.000,00", ""}, {Rij(pr, 4)(0), Rij(pr, 4)(9), Rij(pr, 4)(10), Rij(pr, 4)(13)})

        MaakWerkgever()
        pr = Verzamelloonstaat(Sub(kp)
                                   kp.chk_AllePeriodes.Checked = False
                                   kp.rdb_Tijdvak.Checked = True
                                   ' A tijdvak ending at 31/01 takes only the January payslip,
                                   ' with the same 21 days and 160 hours.
                                   kp.lgs_TijdvakTM.AddValue("31/01")
                               End Sub)
        Assert.Equal({"21", "160,00"}, Rij(pr, 1).Skip(7).Take(2))

        MaakWerkgever()
        pr = Verzamelloonstaat(Sub(kp) kp.cbo_Afdeling.SelectedIndex = 1)          ' department 2: no bookings
        Assert.Equal({"0", "0,00"}, Rij(pr, 1).Skip(7).Take(2))
    End Sub

    <Fact>
    Public Sub HeleJaar_NaEenPeriodeKeuze_TeltHetVorigeJaarMee()
        MaakWerkgever()
        Dim em = Wg & Path.DirectorySeparatorChar & Wg & "EM0001.dat"
        Zet(em, 107, "100") : Zet(em, 121, "5000")                                 ' days and wage in money of last year
        Dim pr = Verzamelloonstaat(Sub(kp)
                                       kp.chk_AllePeriodes.Checked = False
                                       kp.lgs_PeriodeVan.AddValue(2)
                                   End Sub)
        ' Going back to the period screen keeps the earlier period choice in place before the
        ' whole year is chosen again.
        pr.cmd_Terug.PerformClick()
        Dim keuze = Open(Of frm_04KeuzePeriode)()
        MetAntwoorden(Sub()
                          keuze.chk_AllePeriodes.Checked = True
                          keuze.cmd_Printen.PerformClick()
                      End Sub)
        Dim totalen = Rij(Open(Of frm_04Print)(), 4)
        ' The whole year now adds last year's figures from the record: 42 + 100 = 142 days and
        ' 6.000 + 5.000 = 11.000,00 wage.
        Assert.Equal({"Totalen", "142", "11.000,00"}, {totalen(0), totalen(7), totalen(10)})
    End Sub

    <Fact>
    Public Sub Fouten_OnjuistePeriodeOfGeenCsvBestand_GeenPrint()
        MaakWerkgever()
        Assert.Null(Verzamelloonstaat(Sub(kp)
                                          kp.chk_AllePeriodes.Checked = False
                                          ' A start period after the end period is refused, so no
                                          ' preview opens and Open returns Nothing.
                                          kp.lgs_PeriodeVan.AddValue(3) : kp.lgs_PeriodeTM.AddValue(2)
                                      End Sub))
        Assert.Contains("kan niet kleiner zijn", Gezien.Single)

        MaakWerkgever()
        Assert.Null(Verzamelloonstaat(Sub(kp) kp.chk_AsciiExcel.Checked = True))   ' the save dialog is closed
        ' After a failed attempt the Printen button works again.
        Assert.True(Open(Of frm_04KeuzePeriode)().cmd_Printen.Enabled)
    End Sub

    <Fact>
    Public Sub KiesWerkgever_ZoektekstBlijftGeldenBijEenAndereVolgorde()
        MaakWerkgever()
        File.AppendAllText(Pad & "DEXWG.KOP", "002 Ander Bedrijf" & vbCrLf) : GeneralFunctions.WGDexlaatste = 0
        Dim hoofd As New frm_04KiesWerkgever
        MetAntwoorden(Sub()
                          hoofd.Show()
                          hoofd.txt_Zoek.Text = "Test"
                          ' Whichever order is active, the other one is chosen, so the test does
                          ' not depend on the default sort.
                          If hoofd.rdb_WerkgeverNaam.Checked Then hoofd.rdb_WerkGeverNummer.Checked = True Else hoofd.rdb_WerkgeverNaam.Checked = True
                      End Sub)
        ' After the re-sort, the search text still applies and only the employer containing "Test"
        ' is listed.
        Assert.Equal({"001 Werkgever Test"}, hoofd.lst_WerkGevers.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Empty(Gezien)
    End Sub
End Class
