''' <summary>
''' The jobs of premiekorr.exe on employer 001: employee 0001 has two bookings (period 1 and 2) with
''' a pension pair 701/801 at 2.94%, a sector line, an Aof basis line, a WHK line and reservation
''' 951; employee 0002 has no slip file. Each job is run from Frm0Start through the wizard.
''' </summary>
Public Class PremieKorrTests
    ''' <summary>
    ''' Relative to Pad: the slip file of employee 0001 in folder 001.
    ''' </summary>
    Private Shared ReadOnly Slips As String = "001" & Path.DirectorySeparatorChar & "001SL0001.dat"

    Private Shared Sub MaakWerkgever()
        ' Forms left open by an earlier test are disposed; otherwise Scherm's SingleOrDefault
        ' could meet two forms of one type and throw.
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        ' A fixed culture makes number and date parsing and formatting independent of the machine.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        MaakDataMap()
        instellingen.ReadFile()
        ' Shared flags and the message list are reset so nothing carries over between tests.
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        Dim map As String = Pad & "001" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(map)
        File.WriteAllLines(Pad & "DEXWG.KOP", {"001 Testbedrijf"})
        ' Index 0 is a filler: with Skip(1) below, wg(n) becomes line n of 001wg.dat, 950 lines in
        ' all.
        Dim wg = Enumerable.Repeat("", 951).ToArray
        wg(1) = "Testbedrijf" : wg(27) = "12" : wg(28) = "31/12/2024" : wg(44) = "SendSlipMethod=EmailWithPdf"
        ' A deduction named Pensioen at 2.94, the percentage the 701/801 lines carry; the wizard
        ' later offers it as the choice.
        wg(50) = "Pensioen" : wg(55) = "2.94"
        wg(290) = "Aof" : wg(292) = "WNSWAOBASIS*" : wg(295) = "Laag"
        wg(320) = "WHK" : wg(322) = "WNSWHK*" : wg(325) = "1.52"
        File.WriteAllLines(map & "001wg.dat", wg.Skip(1))
        ' Unlike wg, nothing is skipped here, so reser(1) is the second line of 001RESER.DAT; its
        ' 8 matches the percentage of the 951 line.
        Dim reser = Enumerable.Repeat("", 270).ToArray
        reser(1) = "Vakantiegeld" : reser(9) = "8"
        File.WriteAllLines(map & "001RESER.DAT", reser)
        File.WriteAllLines(map & "001emdex.dat", {"0001 Jansen", "0002 Pietersen"})
        ' Two bookings of 27 rows each, so the second starts at row 27 and the tests address it as
        ' 27 plus the row.
        File.WriteAllLines(Pad & Slips, Boeking(1, "31/01/2024").Concat(Boeking(2, "29/02/2024")))
    End Sub

    ''' <summary>A booking of 27 rows: STARTSLIP, cost price 500.00 in row 4, detail rows from 20; the row
    ''' before EINDESLIP is a wage line, as in the slips the calculation writes.</summary>
    Private Shared Function Boeking(periode As Integer, datum As String) As String()
        ' 14 semicolons give 15 empty fields per row, the width Rij splits into.
        Dim rijen = Enumerable.Repeat(New String(";"c, 14), 27).ToArray
        ' The period is written in fields 1 and 8, the date in field 2.
        rijen(0) = "STARTSLIP;" & periode & ";" & datum & ";;;;;;" & periode & ";;;;;;"
        ' Cost price sits in field 0; corrections move it by the change in premium.
        rijen(3) = "500.00" & New String(";"c, 14)
        ' Fields: code, basis, premium, percentage.
        rijen(19) = "701;3000.00;100.00;2.94;;;;;;;;;;;"
        rijen(20) = "801;1500.00;50.00;2.94;;;;;;;;;;;"
        ' Field 4 of the 720 line carries the sector code after SRCODE=.
        rijen(21) = "720;3000.00;30.00;1;0000000000WNSWA*SRCODE=03501;;;;;;;;;;"
        ' Field 11 holds Laag, the value the Aof correction changes.
        rijen(22) = "730;3000.00;190.80;6.36;0000000000WNSWAOBASIS*;;;;;;;Laag;;;"
        rijen(23) = "740;3000.00;45.60;1.52;0000000000WNSWHK*;;;;;;;;;;"
        rijen(24) = "951;3000.00;240.00;8;;;;;;;;;;;"
        rijen(25) = "100;3000.00;3000.00;;;;;;;;;;;;"
        rijen(26) = "EINDESLIP" & New String(";"c, 14)
        Return rijen
    End Function

    ''' <summary>Runs actie; each message box is answered with antwoord and its text kept in Gezien.</summary>
    Private Shared Sub MetAntwoord(antwoord As DialogResult, actie As Action)
        ' Ticks every 50 ms on the UI thread, also while a modal dialog runs its own message loop,
        ' so actie can block in a dialog and still get answered.
        Dim klok As New Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                                      ' Reads the private msgbox_text field where the dialog type
                                      ' has one; for other windows the text part stays empty.
                                      Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                      Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                                      ' Setting DialogResult on a modal form closes it and makes
                                      ' ShowDialog return that value.
                                      venster.DialogResult = antwoord
                                  Next
                              End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            ' Disposing stops the timer so it cannot answer dialogs of the next step.
            klok.Dispose()
        End Try
    End Sub

    Private Shared Function Scherm(Of T As Form)() As T
        ' Nothing when no such form is open, which the tests use to prove a step did not go
        ' through.
        Return Application.OpenForms.OfType(Of T).SingleOrDefault
    End Function

    ''' <summary>From the start form through employer 001 to the choice of what to correct.</summary>
    Private Shared Function Inhoud(Optional antwoord As DialogResult = DialogResult.Yes) As Frm2Inhoud
        Dim start As New Frm0Start
        start.Show()
        ' Yes to the first question; Start_GeenKopieGemaaktStopt shows that No ends the program.
        MetAntwoord(DialogResult.Yes, Sub() start.cmd_Volgende.PerformClick())
        ' Cleared so Gezien holds only what opening the employer shows.
        Gezien.Clear()
        ' antwoord answers the question shown while opening, such as whether to go on with a file
        ' in use.
        MetAntwoord(antwoord, Sub() Scherm(Of Frm1Wg)().CmdOpen.PerformClick())
        Return Scherm(Of Frm2Inhoud)()
    End Function

    ''' <summary>The whole wizard: kies picks the deduction, zet the percentages, periode the range.</summary>
    Private Shared Function Corrigeer(kies As Action(Of Frm2Inhoud), zet As Action(Of Frm3Procent), Optional periode As Action(Of Frm4Periode) = Nothing) As Frm5Log
        Dim keuze = Inhoud()
        ' The choice must be made before Volgende, which reads it.
        kies(keuze)
        keuze.cmd_Volgende.PerformClick()
        Dim procent = Scherm(Of Frm3Procent)()
        zet(procent)
        ' Each confirmation on the way is answered Yes.
        MetAntwoord(DialogResult.Yes, Sub() procent.cmd_Volgende.PerformClick())
        Dim per = Scherm(Of Frm4Periode)()
        ' Without periode the period form keeps its defaults.
        If periode IsNot Nothing Then periode(per)
        MetAntwoord(DialogResult.Yes, Sub() per.cmd_Volgende.PerformClick())
        Return Scherm(Of Frm5Log)()
    End Function

    ''' <summary>Row r (0-based) of the slip file, split in its 15 fields.</summary>
    Private Shared Function Rij(r As Integer) As String()
        ' Read afresh on every call, so the rows show what the correction wrote.
        Return File.ReadAllLines(Pad & Slips)(r).Split(";"c)
    End Function

    <Fact>
    Public Sub Inhouding_PremieEnBijzOpNieuwPercentage()
        MaakWerkgever()
        ' Old premiums are scaled by 2.64/2.94 and cut to cents: 100.00 gives 89.7959, so 89.79,
        ' and 50.00 gives 44.8979, so 44.89.
        Dim log = Corrigeer(Sub(k) k.LstInhn.SelectedIndex = 0, Sub(p) p.GProcNw.Text = "2.64")
        For Each b In {0, 27}
            Assert.Equal({"701", "3000.00", "89.79", "2.64"}, Rij(b + 19).Take(4))
            Assert.Equal({"801", "1500.00", "44.89", "2.64"}, Rij(b + 20).Take(4))
            ' Cost price 500.00 − 100.00 + 89.79 = 489.79: only the 701 change moves it, the 801
            ' change does not.
            Assert.Equal("489.79", Rij(b + 3)(0))
            ' The sector line is left as it was.
            Assert.Equal("30.00", Rij(b + 21)(2))
        Next
        Dim regels = log.LA.Items.Cast(Of String).ToList
        Assert.Equal("Bezig met werkgever 001 Testbedrijf", regels(0))
        Assert.Contains("Nieuwe premies BIJZ 2.64%: 89.79 en 44.89", regels)
        Assert.Contains("Percentage 2.64 ongelijk. Wordt niet aangepast.", regels)
        Assert.Contains("LEEG", regels)
        Assert.Contains("Slipfile opslaan 001/0001", regels)
        ' Klaar. is the third line from the end of the log.
        Assert.StartsWith("Klaar.", regels(regels.Count - 3))
        ' CmdCancel is visible once the run is done.
        Assert.True(log.CmdCancel.Visible)
    End Sub

    <Fact>
    Public Sub Sector_PremieEnSectorcode()
        MaakWerkgever()
        Corrigeer(Sub(k) k.OptKies0.Checked = True, Sub(p)
                                                        p.GProcOud.Text = "1" : p.GProcNw.Text = "1.5" : p.GSectNw.Text = "14961"
                                                    End Sub)
        ' 3000.00 at 1.5% = 45.00, and the sector code in field 4 is replaced by the typed 14961.
        Assert.Equal({"720", "3000.00", "45.00", "1.5", "0000000000WNSWA*SRCODE=14961"}, Rij(21).Take(5))
        ' 500.00 + (45.00 − 30.00) = 515.00.
        Assert.Equal("515.00", Rij(3)(0))
        Assert.Equal("100.00", Rij(19)(2))
    End Sub

    <Fact>
    Public Sub Aof_LaagNaarHoog()
        MaakWerkgever()
        Corrigeer(Sub(k) k.OptKies1.Checked = True, Sub(p) p.CmbAofNew.SelectedIndex = 1)
        Dim aof = Rij(22)
        ' The new percentage 7.06 is not typed; it follows from picking the second entry, and
        ' 3000.00 × 7.06% = 211.80.
        Assert.Equal({"730", "3000.00", "211.80", "7.06"}, aof.Take(4))
        Assert.Equal("Hoog", aof(11))
        ' 500.00 + (211.80 − 190.80) = 521.00.
        Assert.Equal("521.00", Rij(3)(0))
    End Sub

    <Fact>
    Public Sub Whk_NieuwPercentage()
        MaakWerkgever()
        Corrigeer(Sub(k) k.OptKies2.Checked = True, Sub(p) p.GProcNw.Text = "1.2")
        ' 3000.00 × 1.2% = 36.00.
        Assert.Equal({"740", "3000.00", "36.00", "1.2"}, Rij(23).Take(4))
        ' 500.00 − (45.60 − 36.00) = 490.40.
        Assert.Equal("490.40", Rij(3)(0))
    End Sub

    <Fact>
    Public Sub Reservering_NieuwPercentage()
        MaakWerkgever()
        Corrigeer(Sub(k) k.Optkies4.Checked = True, Sub(p)
                                                        ' The form shows the reservation's name from
                                                        ' 001RESER.DAT.
                                                        Assert.Equal("Vakantiegeld", p.lblNaamInh.Text)
                                                        p.GProcNw.Text = "8.5"
                                                    End Sub)
        ' 3000.00 × 8.5% = 255.00.
        Assert.Equal({"951", "3000.00", "255.00", "8.5"}, Rij(24).Take(4))
        ' A reservation change leaves cost price at 500.00.
        Assert.Equal("500.00", Rij(3)(0))
    End Sub

    <Fact>
    Public Sub Periode_AlleenBoekingenBinnenDeGrenzen()
        ' Two ways to limit the run to February: period numbers 2 to 2, and dates 01/02 to 29/02;
        ' each gets a fresh data folder.
        For Each grens As Action(Of Frm4Periode) In {
                Sub(f As Frm4Periode)
                    f.ChkAlles.Checked = False : f.OptKeuze0.Checked = True : f.GPerVan.Text = "2" : f.GPerTm.Text = "2"
                End Sub,
                Sub(f As Frm4Periode)
                    f.ChkAlles.Checked = False : f.OptKeuze1.Checked = True : f.MebDdVan.Text = "01/02" : f.MebDdTm.Text = "29/02"
                End Sub}
            MaakWerkgever()
            Corrigeer(Sub(k) k.LstInhn.SelectedIndex = 0, Sub(p) p.GProcNw.Text = "2.64", grens)
            ' The January booking keeps 100.00 while the February one gets 89.79.
            Assert.Equal("100.00", Rij(19)(2))
            Assert.Equal("89.79", Rij(27 + 19)(2))
        Next
    End Sub

    <Fact>
    Public Sub Periode_OngeldigeGrenzenGaanNietDoor()
        MaakWerkgever()
        Dim keuze = Inhoud()
        keuze.cmd_Volgende.PerformClick()
        Dim procent = Scherm(Of Frm3Procent)()
        procent.GProcNw.Text = "2.64"
        procent.cmd_Volgende.PerformClick()
        Dim per = Scherm(Of Frm4Periode)()
        per.ChkAlles.Checked = False
        per.OptKeuze0.Checked = True : per.GPerVan.Text = "3" : per.GPerTm.Text = "2"
        ' Each invalid range gives one message and keeps the form open, so the next case is
        ' entered on the same form.
        MetAntwoord(DialogResult.OK, Sub() per.cmd_Volgende.PerformClick())
        ' 31/02 does not exist as a date.
        per.OptKeuze1.Checked = True : per.MebDdVan.Text = "31/02"
        MetAntwoord(DialogResult.OK, Sub() per.cmd_Volgende.PerformClick())
        per.MebDdVan.Text = "01/03" : per.MebDdTm.Text = "01/02"
        MetAntwoord(DialogResult.OK, Sub() per.cmd_Volgende.PerformClick())
        ' The part after the first colon and space is kept, which strips the window title.
        Assert.Equal({"Periode t/m is kleiner dan Periode van.", "De door u ingevoerde datum bestaat niet", "Datum t/m is kleiner dan Datum van."},
                     Gezien.Select(Function(g) g.Substring(g.IndexOf(": ") + 2)))
        Assert.Null(Scherm(Of Frm5Log)())
    End Sub

    <Fact>
    Public Sub Procent_GelijkOfNulGaatNietDoor()
        MaakWerkgever()
        Dim keuze = Inhoud()
        keuze.cmd_Volgende.PerformClick()
        Dim procent = Scherm(Of Frm3Procent)()
        ' The first click, with the form as it opens, gives the equal-percentages message.
        MetAntwoord(DialogResult.OK, Sub() procent.cmd_Volgende.PerformClick())
        procent.GProcOud.Text = "0"
        ' An old percentage of 0 is refused too.
        MetAntwoord(DialogResult.OK, Sub() procent.cmd_Volgende.PerformClick())
        Assert.StartsWith("Corrigeren premies: Als de percentages aan elkaar gelijk zijn", Gezien(0))
        Assert.Contains("kan niet corrigeren als eerder geen premie is ingehouden", Gezien(1))
        Assert.Null(Scherm(Of Frm4Periode)())
    End Sub

    <Fact>
    Public Sub Inhoud_BestandInGebruik_NeeWeigertJaGaatDoor()
        MaakWerkgever()
        ' OPENBEST.FIX lists the employer's wg file, in quotes, as already open.
        File.WriteAllLines(Pad & "OPENBEST.FIX", {"""" & Pad & "001\001WG.dat"""})
        ' No to going on with the file in use.
        Dim keuze = Inhoud(DialogResult.No)
        ' Volgende without a choice gives the third message and no Frm3Procent.
        MetAntwoord(DialogResult.OK, Sub() keuze.cmd_Volgende.PerformClick())
        Assert.Contains("is al geopend", Gezien(0))
        Assert.Contains("reeds in gebruik", Gezien(1))
        Assert.Equal("Corrigeren premies: Maak een keuze uit 1 van de inhoudingen", Gezien(2))
        Assert.Null(Scherm(Of Frm3Procent)())
        MaakWerkgever()
        File.WriteAllLines(Pad & "OPENBEST.FIX", {"""" & Pad & "001\001WG.dat"""})
        ' With Yes only the in-use message appears, and the form opens with option 3 and Pensioen
        ' preselected.
        keuze = Inhoud(DialogResult.Yes)
        Assert.Single(Gezien)
        Assert.True(keuze.OptKies3.Checked)
        Assert.Equal("Pensioen", keuze.LstInhn.Text)
    End Sub

    <Fact>
    Public Sub Start_GeenKopieGemaaktStopt()
        MaakWerkgever()
        Dim start As New Frm0Start
        start.Show()
        MetAntwoord(DialogResult.No, Sub() start.cmd_Volgende.PerformClick())
        ' Answering No to the copy question marks the application as quitting.
        Assert.True(quitingApplication)
    End Sub
    <Fact>
    Public Sub Werkgever_ZoekenZonderTreffer_OpenenGaatNietDoor()
        MaakWerkgever()
        Dim start As New Frm0Start
        start.Show()
        MetAntwoord(DialogResult.Yes, Sub() start.cmd_Volgende.PerformClick())
        Dim kies = Scherm(Of Frm1Wg)()
        kies.txt_Zoek.Text = "Bakkerij"
        ' The search text filters the list, and Bakkerij matches no employer.
        Assert.Equal(0, kies.lst_WerkGevers.Items.Count)
        Gezien.Clear()
        MetAntwoord(DialogResult.OK, Sub() kies.CmdOpen.PerformClick())
        Assert.Null(Scherm(Of Frm2Inhoud)())
        ' The last opened employer stays 001.
        Assert.Equal("001", instellingen.werkGeverLaatstGeopend)
    End Sub
    <Fact>
    Public Sub Inhouding_BijzVanEenAndereInhouding_PremieEnPercentageNieuw()
        MaakWerkgever()
        Dim rijen = File.ReadAllLines(Pad & Slips)
        rijen(20) = "802;1500.00;50.00;2.94;;;;;;;;;;;" : rijen(27 + 20) = rijen(20)         ' the line after 701 belongs to deduction 2
        File.WriteAllLines(Pad & Slips, rijen)
        Corrigeer(Sub(k) k.LstInhn.SelectedIndex = 0, Sub(p) p.GProcNw.Text = "2.64")
        ' 701 is corrected as usual.
        Assert.Equal({"701", "3000.00", "89.79", "2.64"}, Rij(19).Take(4))
        ' The 802 line keeps its premium and percentage, since it belongs to deduction 2 and not
        ' to the chosen one.
        Assert.Equal({"802", "1500.00", "50.00", "2.94"}, Rij(20).Take(4))
    End Sub
End Class
