Imports LS_LoonStaat
Imports C1.C1Preview

''' <summary>The jobs of loonstaat.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class LoonStaatTests

    ''' <summary>Runs the period screen through the user's choices to the print preview.</summary>
    Private Shared Function Loonstaat(alleWerkNemers As Boolean, lijst As String, keuze As Action(Of frm_03KeuzePeriode), ParamArray antwoorden() As String) As C1PrintDocument
        ' doc stays Nothing unless Print returns a document, and the refusal tests assert on that
        ' Nothing to show that no preview was made.
        Dim doc As C1PrintDocument = Nothing
        ' Opening, adjusting and printing all run inside one MetAntwoorden call, so the antwoorden
        ' apply to a dialog raised by any of the three steps, such as the csv file name in the Csv
        ' tests.
        MetAntwoorden(Sub()
                          Dim kp = KiesPeriode(alleWerkNemers, lijst)
                          ' keuze may be Nothing, which leaves the period screen as it opens.
                          keuze?.Invoke(kp)
                          ' A keuze may already call Print itself, as the refusal test does; this
                          ' last Print then prints whatever the screen holds after keuze returns.
                          doc = Print(kp)
                      End Sub, antwoorden)
        Return doc
    End Function

    ''' <summary>
    ''' Returns the names of the top-level tables in body order, so a test can check both which
    ''' blocks were printed and their order.
    ''' </summary>
    Private Shared Function Tabellen(doc As C1PrintDocument) As String()
        Return doc.Body.Children.OfType(Of RenderTable).Select(Function(t) t.Name).ToArray
    End Function

    ''' <summary>
    ''' Ticking every check box in grp_Blokken asks for every block, whatever the screen ticks by
    ''' default.
    ''' </summary>
    Private Shared Sub AlleBlokken(kp As frm_03KeuzePeriode)
        For Each c In kp.grp_Blokken.Controls.OfType(Of CheckBox) : c.Checked = True : Next
    End Sub

    <Fact>
    Public Sub Start_MetGeschipteData_OpentHoofdscherm()
        MaakWerkgever()
        ' The employer list is overwritten with empty text, so the main screen must open without a
        ' message even when the list has no employer.
        File.WriteAllText(Pad & "DEXWG.KOP", "")
        Dim hoofd As frm_03KiesWerkNemer = Nothing
        MetAntwoorden(Sub() hoofd = Hoofdscherm())
        Assert.Empty(Gezien)
        Assert.True(hoofd.Visible)
        Assert.Equal("Loonstaat 2024", hoofd.Text)
    End Sub

    <Fact>
    Public Sub GeblokkeerdeWerkgever_DruktGeenLoonstaatVanDeVorige()
        MaakWerkgever()
        File.AppendAllText(Pad & "DEXWG.KOP", "002 Zuid" & vbCrLf)                        ' after 001 by number and by name
        Try
            MetAntwoorden(Sub()
                              Dim hoofd = Hoofdscherm()
                              ' These settings are changed only after the main screen has opened.
                              ' They are shared by the whole test run, so the Finally below puts
                              ' both back even when an assertion fails.
                              instellingen.multiUser = "199959" : gebruiker.administratieBlocked1 = "002"
                              ' FindString matches by prefix, so "002" selects the line "002
                              ' Zuid".
                              hoofd.lst_WerkGevers.SelectedIndex = hoofd.lst_WerkGevers.FindString("002")
                              hoofd.cmd_EenWerkNemer.PerformClick()
                              hoofd.cmd_MeerWerkNemers.PerformClick()
                          End Sub)
        Finally
            instellingen.multiUser = "" : gebruiker.administratieBlocked1 = ""
        End Try
        ' The same refusal must appear three times and nothing else, and no period screen may
        ' open.
        Assert.Equal(Enumerable.Repeat("LogiSal: U heeft geen toegang tot deze administratie", 3), Gezien)
        Assert.Null(Open(Of frm_03KeuzePeriode)())
    End Sub

    <Fact>
    Public Sub Loonstaat_EenWerknemer_DruktElkGekozenBlokAf()
        MaakWerkgever()
        Dim doc = Loonstaat(False, "", AddressOf AlleBlokken)
        Assert.Empty(Gezien)
        ' Skip(1) drops the header row. The first column then lists Begin, periods 1 and 2, and
        ' Totaal.
        Assert.Equal({"Begin", "1", "2", "Totaal"}, Tabel(doc, "WettelijkA1").Skip(1).Select(Function(r) r(0)))
        ' Row 2 is period 1, because row 0 is the header and row 1 is Begin.
        Assert.Equal({"1", "31/01/2024", "1", "3.000,00"}, Tabel(doc, "WettelijkA1")(2).Take(4))
        Assert.Equal("5.000,00", Tabel(doc, "WettelijkB1")(4)(3))
        ' Row 4 is the Totaal row: header, Begin, period 1, period 2, Totaal.
        Assert.Equal({"Totaal", "", "42", "6.000,00"}, Tabel(doc, "LoonStaat1")(4).Take(4))
        Assert.Equal("-100,00", Tabel(doc, "LoonStaat1")(4)(10))
        Assert.Equal({"Periode", "Pensioen"}, Tabel(doc, "InhoudingenWn0_1")(0).Take(2))
        Assert.Equal({"Totaal", "-100,00"}, Tabel(doc, "InhoudingenWn0_1")(4).Take(2))
        Assert.Equal({"Totaal", "160,00"}, Tabel(doc, "InhoudingenWg0_1")(4).Take(2))
        Assert.DoesNotContain("InhoudingenWn1_1", Tabellen(doc))                  ' deductions 11-20 have no name
        Assert.Equal({"1", "Afd A"}, Tabel(doc, "Diversen1")(2).Take(2))
        Assert.Equal({"Per", "101 Salaris", "102 Overwerk"}, Tabel(doc, "LoonCodes1")(0).Take(3))
        Assert.Equal({"Totaal", "6.000,00"}, Tabel(doc, "LoonCodes1").Last.Take(2))
        Assert.Equal({"Totaal", "240,00"}, Tabel(doc, "ReserveringenOpbouw1").Last.Take(2))
        ' Column 2 holds the label of a basis line and column 4 holds its cumulative amount.
        Assert.Contains(Tabel(doc, "GrondSlagen1"), Function(r) r(2) = "Totaal t/m deze periode" AndAlso r(4) = "6.000,00")
        ' With all blocks printed, row 4 of the mutations table is period 2's salary line.
        Assert.Equal({"2", "29/02/2024", "101", "Salaris", "3.000,00", "160,00"}, Tabel(doc, "Mutaties1")(4))
    End Sub

    <Fact>
    Public Sub Wettelijk_LeestDeJonggehandicaptenkortingUitDeTienSlipvlaggen()
        MaakWerkgever()
        Dim slips = Pad & Wg & Sep & Wg & "SL0001.dat"                     ' line 17 as jalleTo books it
        ' Select rewrites every line that starts this way. The flags therefore reach the slips of
        ' both periods, and column 8 of rows 2 and 3 reads Ja for each.
        File.WriteAllLines(slips, File.ReadAllLines(slips).Select(Function(r) If(r.StartsWith(";;;0000;"), ";;;0001000000;;;;;;;;;;;", r)))
        Dim doc = Loonstaat(False, "", Nothing)
        Assert.Empty(Gezien)
        Assert.Equal({"Ja", "Ja"}, Tabel(doc, "WettelijkB1").Skip(2).Take(2).Select(Function(r) r(8)))
    End Sub

    <Fact>
    Public Sub Grondslagen_SlipVanEenWerkgeverUitHetSjabloon()
        MaakWerkgever()
        ' Template lines are stored in quotes, so the quotes are trimmed before a line is copied
        ' or joined into a slip field.
        Dim sjabloon = File.ReadAllLines(Pad & "ALGEMEEN.BRA").Select(Function(r) r.Trim(""""c)).ToArray
        Dim wgDat = Pad & Wg & Sep & Wg & "wg.dat", regels = File.ReadAllLines(wgDat)
        For Each b In {350, 380, 650} : Array.Copy(sjabloon, b - 1, regels, b - 1, 30) : Next    ' Aof basis, Whk, PAWW
        File.WriteAllLines(wgDat, regels)
        ' column 5 as jalleTo books it: the block's flags (wg part line 18, wn part line 19), then its code or name
        Dim lijn = New Dictionary(Of String, String) From {{"201;", "221;1000;-1;;" & sjabloon(668) & "PAWW"},
            {"701;", "711;1000;60;;" & sjabloon(367) & sjabloon(351)}, {"951;", "712;1000;14.4;;" & sjabloon(397) & sjabloon(381)}}
        Dim slips = Pad & Wg & Sep & Wg & "SL0001.dat"
        ' Left takes the first four characters as the key. Each matching slip line is replaced by
        ' the dictionary text plus ten empty fields, and every other line is kept.
        File.WriteAllLines(slips, File.ReadAllLines(slips).Select(Function(r) If(lijn.ContainsKey(Left(r, 4)), lijn(Left(r, 4)) & ";;;;;;;;;;", r)))
        ' Only the basis block is added to the screen's default ticks.
        Dim doc = Loonstaat(False, "", Sub(kp) kp.chk_GrondslagenOpbouw.Checked = True)
        Assert.Empty(Gezien)
        ' Distinct keeps the order in which the labels first appear, so the expected sequence also
        ' fixes the order in which the three bases are printed.
        Assert.Equal({"PAWW (wn-deel gewoon loon)", "Aof basis (wg-deel gewoon loon)", "Whk premie (wg-deel gewoon loon)"},
                     Tabel(doc, "GrondSlagen1").Select(Function(r) r(2)).Where(Function(s) s.Contains("-deel")).Distinct)
    End Sub

    <Fact>
    Public Sub Loonstaat_TweeWerknemersEnTotalen_GeenLegePaginas()
        MaakWerkgever()
        Dim slips = Pad & Wg & Sep & Wg & "SL000"
        ' Employee 0002 gets a copy of 0001's slips, so both employees and the totals print full
        ' blocks.
        File.Copy(slips & "1.dat", slips & "2.dat")                              ' 0002 gets the same slips
        Dim doc = Loonstaat(True, "", AddressOf AlleBlokken)
        ' Generate lays out the pages, so that Pages is filled before it is read.
        doc.Generate()
        ' Reads an instance field by name through reflection, whether it is public or not.
        Dim veld = Function(o As Object, naam As String) o.GetType.GetField(naam, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)
        ' Each page becomes the list of its items' non-blank texts.
        Dim paginas = CType(veld(doc, "Pages"), IList).Cast(Of Object).Select(
            Function(p) CType(veld(p, "Items"), IList).Cast(Of Object).SelectMany(Function(i) CType(veld(i, "Text"), String())).Where(Function(t) t.Trim <> "").ToList).ToList
        ' Intersecting the lists of all pages leaves only the texts found on every page.
        Dim kopEnVoet = paginas.Aggregate(Function(a, b) a.Intersect(b).ToList)     ' what header and footer put on every page
        Assert.True(paginas.Count > 4)
        ' A page with no text outside the header and footer would be an empty page.
        Assert.DoesNotContain(paginas, Function(p) p.All(AddressOf kopEnVoet.Contains))
    End Sub

    <Fact>
    Public Sub Loonstaat_AlleWerknemers_PerWerknemerEnTotalen()
        MaakWerkgever()
        Dim doc = Loonstaat(True, "", Sub(kp) kp.chk_SpecificatieInhoudingen.Checked = True)
        ' The list shows each employee's blocks in turn, followed by the totals blocks.
        Assert.Equal({"WettelijkA1", "WettelijkB1", "InhoudingenWn0_1", "WettelijkA2", "WettelijkB2", "InhoudingenWn0_2",
                      "WettelijkTotalenA", "WettelijkTotalenB", "InhoudingenWnTotalen0"}, Tabellen(doc))
        ' Row 1 of the totals table is the first employee, identified by number and name.
        Assert.Equal({"0001 Jansen", "6.000,00"}, Tabel(doc, "WettelijkTotalenA")(1).Take(2))
        Assert.Equal({"Totaal", "6.000,00"}, Tabel(doc, "WettelijkTotalenA")(4).Take(2))
        Assert.Equal({"Totaal", "-100,00"}, Tabel(doc, "InhoudingenWnTotalen0")(4).Take(2))

        ' A fresh folder and screen mean that the deduction check box from above is no longer
        ' ticked.
        MaakWerkgever()                                                          ' only the list of totals
        doc = Loonstaat(True, "", Sub(kp) kp.chk_TotaalLijst.Checked = True)
        ' With only the list of totals ticked, no per-employee table is printed.
        Assert.Equal({"WettelijkTotalenA", "WettelijkTotalenB"}, Tabellen(doc))
    End Sub

    <Theory>
    <InlineData("73", "Mutaties1", 1, "1|31/01/2024|101|Salaris|3.000,00|160,00")>
    <InlineData("74", "LoonCodes1", 3, "1|3.000,00|")>
    <InlineData("75", "Diversen1", 2, "1|Afd A|")>
    <InlineData("76", "ReserveringenOpbouw1 ReserveringenVrijval1", 2, "1|120,00|")>
    Public Sub Lijst_VanuitHetMenu_DruktAlleenDatBlok(lijst As String, namen As String, rij As Integer, begin As String)
        MaakWerkgever()
        Dim blokken As Boolean = True
        ' The block group's visibility is captured while the screen is open, because a report
        ' started from the menu must hide it.
        Dim doc = Loonstaat(False, lijst, Sub(kp) blokken = kp.grp_Blokken.Visible)
        Assert.False(blokken)
        ' namen lists the expected tables separated by spaces. List 76 prints two tables: build-up
        ' and release.
        Assert.Equal(namen.Split(" "c), Tabellen(doc))
        ' Row rij of the first table, joined with "|", must start with begin. For list 74, row 3
        ' begins "1|3.000,00|".
        Assert.StartsWith(begin, String.Join("|", Tabel(doc, Tabellen(doc)(0))(rij)))
    End Sub

    <Fact>
    Public Sub Reserveringen_NegatiefBeginsaldoNaastEenBedrag()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "RESER.DAT", 9, "12")                                 ' a reserve of a fixed amount
        Zet(Wg & Sep & Wg & "EM0001.dat", 111, "JJN  000000001250001250-")         ' 12,50 a period, opening balance -12,50
        Dim doc = Loonstaat(False, "76", Nothing)
        ' Row 1 of the build-up table is its Begin line.
        Assert.Equal({"Begin", "-12,50"}, Tabel(doc, "ReserveringenOpbouw1")(1).Take(2))
    End Sub

    <Fact>
    Public Sub Csv_VanDeBlokkenVoorAlleWerknemers()
        MaakWerkgever()
        ' The csv path is the answer given to the file dialog.
        Loonstaat(True, "", Sub(kp) kp.chk_AsciiBestand.Checked = True, Pad & "loonstaat.csv")
        Dim regels = File.ReadAllLines(Pad & "loonstaat.csv")
        Assert.StartsWith("Werknemer;Loon in geld;", regels(0))
        ' Row 1 is employee 0001 with the amount unformatted (6000) and row 3 holds the totals.
        Assert.StartsWith("0001;6000;", regels(1))
        Assert.StartsWith("Totalen;6000;", regels(3))
    End Sub

    <Fact>
    Public Sub Diversen_TweedeWerknemerZonderAfdelingEnTotalenOnderHunKoppen()
        MaakWerkgever()
        Dim slips = Pad & Wg & Sep & Wg & "SL000"                                 ' 0002's slips carry no department
        File.WriteAllLines(slips & "2.dat", File.ReadAllLines(slips & "1.dat").Select(Function(r) r.Replace(";Afd A;", ";;")))
        Dim doc = Loonstaat(True, "", Sub(kp)
                                        ' The statutory block is unticked, so only Diversen is
                                        ' printed alongside the csv.
                                        kp.chk_LoonstaatWettelijk.Checked = False
                                        kp.chk_Diversen.Checked = True
                                        kp.chk_AsciiBestand.Checked = True
                                    End Sub, Pad & "loonstaat.csv")
        Assert.Equal({"0001 Jansen", "Afd A"}, Tabel(doc, "DiversenTotalen")(1).Take(2))
        ' 0002's department prints as an empty cell rather than being skipped.
        Assert.Equal({"0002 Pietersen", ""}, Tabel(doc, "DiversenTotalen")(2).Take(2))
        Dim regels = File.ReadAllLines(Pad & "loonstaat.csv").Select(Function(r) r.Split(";"c)).ToArray
        Assert.Equal({"0001", "Afd A"}, regels(1).Take(2))
        Assert.Equal({"0002", "", ""}, regels(2).Take(3))
        Assert.Equal({"Totalen", "", "", ""}, regels(3).Take(4))
        ' Each of columns 4 to 8 in the totals line must equal the sum of the two employees'
        ' lines.
        For k = 4 To 8                                                            ' Ziektedagen to Overuren
            Assert.Equal(CDbl(regels(1)(k)) + CDbl(regels(2)(k)), CDbl(regels(3)(k)))
        Next
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMetWachtwoordEnPerMailViaSyteRex()
        MaakWerkgever()
        ' The script written under this name records the path it was started with in gestart.txt.
        File.WriteAllText(Pad & "SyteRex.exe", "#!/bin/sh" & vbLf & "echo ""$0"" > " & Pad & "gestart.txt" & vbLf)
        ' WaitForExit makes sure the script is executable before the email button starts it.
        Process.Start("chmod", "+x " & Pad & "SyteRex.exe").WaitForExit()
        Loonstaat(False, "", Nothing)
        MetAntwoorden(Sub()
                          Open(Of frm_03PrintLoonStaat)().cmd_PDF.PerformClick()
                          Open(Of frm_03PrintLoonStaat)().cmd_Email.PerformClick()
                      End Sub, Pad & "loonstaat.pdf", "geheim", "")
        ' The /Encrypt entry shows that the password was applied to the saved PDF.
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "loonstaat.pdf"))
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "Loonstaat.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        ' The first two lines of the mail file are the employer's address and the subject.
        Assert.Equal({"wg@test.example", "Loonstaat"}, mail.Take(2))
        Assert.Contains(mailPdf, mail)
        ' The started program runs on its own, so the test waits for its marker file instead of
        ' checking once.
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
    End Sub

    <Fact>
    Public Sub Periode_EnTijdvak_BeperkenDeSlipsEnWordenGecontroleerd()
        MaakWerkgever()
        Dim doc = Loonstaat(False, "", Sub(kp)
                                          kp.chk_AllePeriodes.Checked = False
                                          kp.lgs_PeriodeVan.AddValue(2)
                                      End Sub)
        ' Starting at period 2 drops both the Begin row and period 1.
        Assert.Equal({"2", "Totaal"}, Tabel(doc, "WettelijkA1").Skip(1).Select(Function(r) r(0)))

        MaakWerkgever()
        doc = Loonstaat(False, "", Sub(kp)
                                     kp.chk_AllePeriodes.Checked = False
                                     kp.rdb_Tijdvak.Checked = True
                                     kp.lgs_TijdvakTM.AddValue("31/01")
                                 End Sub)
        ' A time span ending on 31/01 keeps the Begin row and period 1.
        Assert.Equal({"Begin", "1", "Totaal"}, Tabel(doc, "WettelijkA1").Skip(1).Select(Function(r) r(0)))

        ' Each invalid choice must stop the print with exactly one range message.
        For Each onjuist In {Sub(kp As frm_03KeuzePeriode) kp.lgs_PeriodeVan.AddValue(13),
                          Sub(kp As frm_03KeuzePeriode)
                              kp.rdb_Tijdvak.Checked = True
                              kp.lgs_TijdvakVan.AddValue("01/02")
                              kp.lgs_TijdvakTM.AddValue("31/01")
                          End Sub}
            MaakWerkgever()
            Assert.Null(Loonstaat(False, "", Sub(kp)
                                               kp.chk_AllePeriodes.Checked = False
                                               onjuist(kp)
                                           End Sub))
            Assert.Contains("kleiner dan veld", Gezien.Single)
        Next
    End Sub

    <Fact>
    Public Sub Periode_NaEenWeigering_VerbeterenEnPrinten()
        ' 2 t/m 1 is refused by the range check, 5 t/m 6 finds no slips; after either Printen is back and 2 t/m 2 prints.
        For Each weigering In {(2, 1, "kleiner dan veld"), (5, 6, "Geen data om te printen")}
            MaakWerkgever()
            Dim doc = Loonstaat(False, "", Sub(kp)
                                             kp.chk_AllePeriodes.Checked = False
                                             kp.lgs_PeriodeVan.AddValue(weigering.Item1)
                                             kp.lgs_PeriodeTM.AddValue(weigering.Item2)
                                             ' The refused Print returns Nothing and leaves the
                                             ' screen open, so the same screen is corrected and
                                             ' printed again.
                                             Assert.Null(Print(kp))
                                             kp.lgs_PeriodeVan.AddValue(2)
                                             kp.lgs_PeriodeTM.AddValue(2)
                                         End Sub)
            ' Single shows that the corrected print raised no further message.
            Assert.Contains(weigering.Item3, Gezien.Single)
            Assert.Equal({"2", "Totaal"}, Tabel(doc, "WettelijkA1").Skip(1).Select(Function(r) r(0)))
        Next
    End Sub

    <Fact>
    Public Sub Fouten_GeenBlokOfGeenSlips_GeenPrint()
        MaakWerkgever()
        ' With the only default block unticked, no block is left, and the print is refused.
        Assert.Null(Loonstaat(False, "", Sub(kp) kp.chk_LoonstaatWettelijk.Checked = False))
        Assert.Contains("minimaal 1 van de blokken", Gezien.Single)

        MaakWerkgever()
        ' Without the slip file, the only employee has nothing to print.
        File.Delete(Pad & Wg & Sep & Wg & "SL0001.dat")
        Assert.Null(Loonstaat(False, "", Nothing))
        Assert.Contains("Voor deze werknemer zijn geen slips.", Gezien.Single)
    End Sub
End Class
