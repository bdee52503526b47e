Imports C1.Win.C1Preview

''' <summary>The jobs of instell.exe, started by keuzeMenu as the main menu does, and the rules they rest on.</summary>
Public Class InstellTests

    ''' <summary>
    ''' Looks through the whole control tree and returns the document of the first print preview
    ''' control it finds.
    ''' </summary>
    Private Shared Function Doc(f As Form) As C1.C1Preview.C1PrintDocument
        Return Alle(f).OfType(Of C1PrintPreviewControl).First.Document
    End Function

    ''' <summary>
    ''' Reads the report table whose first header cell is kolom from the form's preview document.
    ''' </summary>
    Private Shared Function Kop(f As Form, kolom As String) As String()()
        Return Tabel(Doc(f), kolom)
    End Function

    ''' <summary>
    ''' Menu choice 3 links funds. The first deduction points at fund 4, which MaakWerkgever
    ''' inserted into fondsen.fix, so that fund's fields are written into the employer file. The
    ''' single OK closes the completion message.
    ''' </summary>
    <Fact>
    Public Sub Doorkoppelen_SchrijftFondsgegevensInDeWerkgever()
        MaakWerkgever()
        Draai("3", {Stap(Of frm_JaarBestand)(Sub(f) f.cmd_Start.PerformClick())}, "OK")
        ' The lines are stored in quotes, so the quotes are stripped before comparing.
        Dim wg = File.ReadAllLines(Pad & W & "wg.dat").Select(Function(r) r.Replace("""", "")).ToArray
        Assert.Equal({"15.5", "8.25"}, {wg(54), wg(55)})                       ' WG(55), WG(56): the fund's percentages
        ' The values 21 and PGBP come from the twelfth and thirteenth fields of the fund 4 line.
        Assert.Equal({"P", "21", "PGBP", "1"}, {wg(61), wg(62), wg(64), wg(70)})
        Assert.StartsWith("JJ", wg(52))
        Assert.EndsWith("Koppelen alle werkgevers gedaan.", Gezien.Single)
    End Sub

    <Fact>
    Public Sub Doorkoppelen_MeegeleverdFonds_SchrijftDeHeleWerkgever()
        ' Linking fills the Whk block with the template fund's code WNSWHK*, rate 1.44 and its
        ' other fields.
        MaakWerkgever()                                                  ' the template's Whk deduction (WG 380-409) links fund 8
        Draai("3", {Stap(Of frm_JaarBestand)(Sub(f) f.cmd_Start.PerformClick())}, "OK")
        Dim wg = File.ReadAllLines(Pad & W & "wg.dat").Select(Function(r) r.Replace("""", "")).ToArray
        Assert.Equal(950, wg.Length)
        Assert.Equal({"WNSWHK*", "1.44", "P", "NAAP"}, {wg(381), wg(384), wg(391), wg(394)})
        Assert.EndsWith("Koppelen alle werkgevers gedaan.", Gezien.Single)
    End Sub

    <Fact>
    Public Sub ControleKoppelingen_LijstPerWerkgeverMetVerschillen()
        MaakWerkgever()
        Dim t As String()() = Nothing
        ' Choice 13 prints the links. In the table headed Nr, row 2 shows the employer name and
        ' row 3 shows deduction 1 with fund PGB*, indented by two spaces, and both percentages.
        Draai("13", {Stap(Of frm_JaarBestandPrint)(Sub(f) t = Kop(f, "Nr"))})
        Assert.Equal("Werkgever Test", t(1)(1))
        Assert.Equal({"1", "Pensioen", "  PGB*", "J", "", "", "15.5", "8.25", "2024"}, t(2))
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Reorganiseren_HerstelBestandenEnIndexen()
        MaakWerkgever()
        Directory.CreateDirectory(Pad & "tmp123456789012")
        ' The employer index is emptied, and employees 0003 and 0004 are added as copies of 0002.
        ' Reorganising must rebuild both indexes from the files, create the missing employer files
        ' and remove the tmp folder.
        File.WriteAllText(Pad & "DEXWG.KOP", "")
        File.Copy(Pad & W & "EM0002.dat", Pad & W & "EM0004.dat")
        File.Copy(Pad & W & "EM0002.dat", Pad & W & "EM0003.dat")
        Draai("4", {Stap(Of frm_Reorg)(Sub(f) f.cmd_Start.PerformClick()), Stap(Of frm_Reorg)(Sub(f) f.Close())}, "OK")
        ' Replace turns CRLF into LF so the message compares the same on any platform.
        Assert.StartsWith("LogiSal Reorganiseren: Reorganiseren is voltooid." & vbLf & "Werkgevers: 1. Werknemers: 4.", Gezien.Single.Replace(vbCrLf, vbLf))
        ' The rebuilt index is read under the lower-case name dexwg.kop, with each entry quoted.
        Assert.Equal({"""001 Werkgever Test"""}, File.ReadAllLines(Pad & "dexwg.kop"))
        Assert.Equal({"""0001 Jansen, J.""", """0002 Pietersen, P.""", """0003 Pietersen, P.""", """0004 Pietersen, P."""}, File.ReadAllLines(Pad & W & "emdex.dat"))
        For Each f In {"grt.dat", "grt2.dat", "lk.dat", "reser.dat", "afd.dat", "LK0001.dat", "TE0002.dat"}
            Assert.True(File.Exists(Pad & W & f), f)
        Next
        Assert.False(Directory.Exists(Pad & "tmp123456789012"))
        Assert.StartsWith("""1*4*4*", File.ReadAllLines(Pad & "instel.kop")(24))
    End Sub

    <Fact>
    Public Sub Reorganiseren_HerstelGrootboekEnLooncodesNaastGrootboek2EnWerknemerLooncodes()
        MaakWerkgever()
        File.Copy(Pad & "MASGRT2.FIX", Pad & W & "grt2.dat")                  ' the second ledger is there, the first is not
        File.WriteAllText(Pad & W & "LK0001.dat", "")                           ' an employee's wage codes, not the employer's
        Draai("4", {Stap(Of frm_Reorg)(Sub(f) f.cmd_Start.PerformClick()), Stap(Of frm_Reorg)(Sub(f) f.Close())}, "OK")
        ' With grt2.dat present but grt.dat missing, grt.dat is still restored from MASGRT.FIX.
        ' The employee's LK0001.dat does not stop lk.dat being made from MASLK.FIX.
        Assert.Equal(File.ReadAllLines(Pad & "MASGRT.FIX"), File.ReadAllLines(Pad & W & "grt.dat"))
        Assert.Equal(File.ReadAllLines(Pad & "MASLK.FIX"), File.ReadAllLines(Pad & W & "lk.dat"))
        Assert.Contains("Er zijn bijzonderheden.", Gezien.Single)
    End Sub

    <Fact>
    Public Sub Reorganiseren_TweedeKeerStartTeltOpnieuw()
        MaakWerkgever()
        Dim start = Stap(Of frm_Reorg)(Sub(f) f.cmd_Start.PerformClick())
        ' Start is clicked twice on the same form, with one OK for each end message. Both messages
        ' report 2 employees rather than a doubled count.
        Draai("4", {start, start, Stap(Of frm_Reorg)(Sub(f) f.Close())}, "OK", "OK")
        Assert.Equal(2, Gezien.Count)
        Assert.All(Gezien, Sub(g) Assert.Contains("Werkgevers: 1. Werknemers: 2.", g))
        Assert.StartsWith("""1*2*2*", File.ReadAllLines(Pad & "instel.kop")(24))
    End Sub

    <Fact>
    Public Sub VanJaarX_ToontHetLogboekTerwijlHetReorganiseert()
        MaakWerkgever()
        instellingen.keuzeMenu = "VanJaarX"
        Dim klaar = False, regelsGezien As New List(Of Integer)
        Using f As New frm_Reorg                                         ' as Sub Main: New, then Show
            ' Paint records the number of log lines only until the Load handler added below sets
            ' klaar, so a count above zero means the log was painted during the reorganise.
            AddHandler f.Paint, Sub() If Not klaar Then regelsGezien.Add(f.lst_Logboek.Items.Count)
            AddHandler f.Load, Sub() klaar = True                         ' after the form's own Load, which runs the reorganise
            f.Show()
        End Using
        Assert.Contains(regelsGezien, Function(n) n > 0)
    End Sub

    <Fact>
    Public Sub Reorganiseren_ZonderVolledigeSleutel_StoptVoorDeBestanden()
        MaakWerkgever()
        Zet("instel.kop", 9, """2497-2E46-31H7-651G-4""") : instellingen.ReadFile()
        Draai("VanJaarX", {})
        Assert.Contains("onverwachte fout", Gezien.Single)
        Assert.False(File.Exists(Pad & W & "grt.dat"))
        Assert.Equal({"001 Werkgever Test"}, File.ReadAllLines(Pad & "DEXWG.KOP"))
    End Sub

    <Fact>
    Public Sub Minimumlonen_GewoonEnBbl()
        MaakWerkgever()
        File.WriteAllLines(Pad & "MINLOON.FIX", Enumerable.Range(1, 180).Select(Function(i) (i * 1.5).ToString(Globalization.CultureInfo.InvariantCulture)))
        Dim gewoon, bbl As String
        Draai("9", {Stap(Of frm_MinimumLonen)(Sub(f)
                                                   gewoon = f.lst_MinimumLoon1.Items(8).ToString
                                                   f.btn_BBL.PerformClick()
                                                   bbl = f.lst_MinimumLoon2.Items(0) & "|" & f.lbl_Keuze.Text
                                               End Sub)})
        Assert.Equal("Leeftijd 23:    Dag € 19,50     Week € 34,50     Maand € 49,50", gewoon)
        Assert.Equal("Leeftijd 15:    Dag € 217,50     Week € 232,50     Maand € 247,50|BBL werknemers", bbl)
    End Sub

    <Fact>
    Public Sub Minimumlonen_2024UitHetMeegeleverdeBestand()
        MaakWerkgever()
        Dim jan, jul As String
        ' Left alone, list 1 shows the January amounts and list 2 the July amounts; index 6 is age
        ' 21.
        Draai("9", {Stap(Of frm_MinimumLonen)(Sub(f)
                                                   jan = f.lst_MinimumLoon1.Items(6).ToString
                                                   jul = f.lst_MinimumLoon2.Items(6).ToString
                                               End Sub)})
        ' The amounts follow from the hourly wage: 13.27 times 8 gives 106.16 a day, times 40
        ' gives 530.80 a week, and 530.80 times 52 divided by 12 gives 2300.13 a month.
        Assert.Equal("Leeftijd 21:    Dag € 106,16     Week € 530,80     Maand € 2.300,13", jan)   ' 13.27 an hour, 40 hours a week
        Assert.Equal("Leeftijd 21:    Dag € 109,44     Week € 547,20     Maand € 2.371,20", jul)   ' 13.68 from 1 July
    End Sub

    <Fact>
    Public Sub ChecklistAlgemeen_ToontDeWerkgevers()
        MaakWerkgever()
        Dim t As String()() = Nothing
        ' Choice 10 opens the general checklist; the third row of the Check table has an empty
        ' first cell, then the employer number and name.
        Draai("10", {Stap(Of frm_CheckList)(Sub(f) t = Kop(f, "Check"))})
        Assert.Equal({"", "001 Werkgever Test"}, t(2).Take(2))
    End Sub

    <Fact>
    Public Sub Verwijderen_WerknemerNaBevestiging_EnIndexOpnieuw()
        MaakWerkgever()
        ' Choice 16 deletes. Double-clicking the first employee leads to dialogs answered in turn
        ' with OK, 12 and 0001. The reorganise form that follows is closed only after three
        ' dialogs have been seen.
        Draai("16", {Stap(Of frm_DeleteWerkgever)(Sub(f)
                                                       f.lst_WerkNemers.SelectedIndex = 0
                                                       ' The double-click is raised by reflection, as a
                                                       ' user double-click would be.
                                                       GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lst_WerkNemers, {EventArgs.Empty})
                                                   End Sub),
                     Stap(Of frm_Reorg)(Sub(f) f.Close(), Function() Gezien.Count = 3)}, "OK", "12", "0001")
        Assert.Equal(2, Gezien.Where(Function(m) m.StartsWith("LogiSal werkgever 001")).Count)   ' asked again after "12"
        ' Both the employee file and its slip file are gone, and the rebuilt index lists only
        ' 0002.
        Assert.False(File.Exists(Pad & W & "EM0001.dat") OrElse File.Exists(Pad & W & "SL0001.dat"))
        Assert.Equal({"""0002 Pietersen, P."""}, File.ReadAllLines(Pad & W & "emdex.dat"))
    End Sub

    <Fact>
    Public Sub Fondsenlijst_AlsPdfEnPerMail()
        MaakWerkgever()
        ' Programma writes a shell script as SyteRex.exe that appends its start line to
        ' gestart.txt. The save dialog gets fondsen.pdf, and the mail button writes Emeel.txt and
        ' LMailFondsen.pdf.
        Programma("SyteRex.exe")
        Dim t As String()() = Nothing
        Draai("26", {Stap(Of frm_FondsenLijst)(Sub(f)
                                                    t = Kop(f, "Fonds")
                                                    f.cmd_PDF.PerformClick()
                                                    f.cmd_Email.PerformClick()
                                                End Sub)}, Pad & "fondsen.pdf")
        ' Fund 4 is shown in Dutch format: 16322.00 becomes 16.322,00 and each percentage gets
        ' four decimals.
        Assert.Equal({"PGB pensioen", "PGB*", "16.322,00", "137.800,00", "15,5000", "8,2500", "21", "2024", "4"}, t(1))
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "fondsen.pdf"))
        Assert.Equal({"", "Lijst Fondsen", "Bijgaand uw lijst fondsen", Pad & "LMailFondsen.pdf"}, File.ReadAllLines(Pad & "Emeel.txt"))
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "LMailFondsen.pdf"))
        Dim tot As Date = Now.AddSeconds(20)
        ' gestart.txt appears only once the started script has run, so the test polls for up to 20
        ' seconds.
        Do Until File.Exists(Pad & "gestart.txt") OrElse Now > tot : Threading.Thread.Sleep(50) : Loop
        Assert.Contains("SyteRex.exe", File.ReadAllText(Pad & "gestart.txt"))
    End Sub

    <Fact>
    Public Sub Sectorlijst_WhkPremiePerSector()
        MaakWerkgever()
        Dim t As String()() = Nothing
        Draai("27", {Stap(Of frm_SectorCodesLijst)(Sub(f) t = Kop(f, "Sector"))})
        ' Each sector lists its Whk rate. Sector 003 first lists fund 4, whose line carries
        ' HK=003; its Whk row follows with empty sector cells.
        Assert.Equal({"001", "Agrarisch bedrijf", "Whk sector 001 Agrarisch bedrijf", "1,4400", "0,0000", "2024"}, t(1))
        Assert.Equal({"003", "Bouwbedrijf", "PGB pensioen", "15,5000", "8,2500", "2024"}, t(2))
        Assert.Equal({"", "", "Whk sector 003 Bouwbedrijf", "1,4400", "0,0000", "2024"}, t(3))
    End Sub

    <Fact>
    Public Sub ChecklistLoonEnPensioenaangiften_PerTijdvak()
        MaakWerkgever()
        ' Two XLH names are set up, LH_ for a wage return and UPA_ padded to 30 characters for a
        ' pension return. Choice 28 lists wage returns and choice 32 pension returns.
        File.WriteAllText(Pad & Wg & Sep & "LH__123456789L01LA24030001240401.XLH", "")
        File.WriteAllText(Pad & Wg & Sep & "UPA_123456789L01_TKPK".PadRight(30, "X"c) & "24P02T0007_240302.XLH", "")
        Dim loon, pensioen As String()()
        Dim overig As String = Nothing
        Draai("28", {Stap(Of frm_CheckLoonAangiftes)(Sub(f) loon = Kop(f, "Bedrijfsnaam"))})
        Draai("32", {Stap(Of frm_CheckLoonAangiftes)(Sub(f)
                                                          pensioen = Kop(f, "Bedrijfsnaam")
                                                          overig = Doc(f).Body.Children.OfType(Of C1.C1Preview.RenderTable).Last.Cells(2, 0).Text
                                                      End Sub)})
        Assert.Equal({"001 Werkgever Test", "", "", "Ja"}, loon(1).Take(4))
        Assert.Equal({"001 Werkgever Test - ", "", "Ja"}, pensioen(1).Take(3))
        ' The pension name's tail 24P02T0007_240302 is shown as year 24, period 02, number 0007
        ' and date 240302.
        Assert.Equal("      Jaar=24.  Tijdvak=02.  Volgnummer=0007.  Datum=240302.", overig)
    End Sub

    <Fact>
    Public Sub ChecklistBoekingen_PerPeriodeEnAlsCsv()
        MaakWerkgever()
        Dim t As String()() = Nothing
        ' Print on the choice form opens the bookings list. The export gets boek.csv from the save
        ' dialog and OK closes the following message, then Back leaves.
        Draai("29", {Stap(Of frm_CheckBoekingenKies)(Sub(f) f.cmd_Print.PerformClick()),
                     Stap(Of frm_CheckBoekingen)(Sub(f)
                                                     t = Kop(f, "Wg")
                                                     f.CmdExport.PerformClick()
                                                 End Sub),
                     Stap(Of frm_CheckBoekingen)(Sub(f) f.cmd_Terug.PerformClick())}, Pad & "boek.csv", "OK")
        ' Jansen has slips in periods 1 and 3 only, so P1 and P3 hold 1 and the CSV total is 2;
        ' Pietersen has none.
        Assert.Equal({"001", "0001 Jansen, J.", "1", "", "1"}, t(1).Take(5))
        Assert.Equal({"", "0002 Pietersen, P.", "", "", ""}, t(2).Take(5))
        Assert.Equal({"001", "Totaal per werkgever", "1", " ", "1"}, t(3).Take(5))
        Dim csv = File.ReadAllLines(Pad & "boek.csv")
        Assert.Equal("wg;Werknemer;Nw;P1;P2;P3;P4;P5;P6;P7;P8;P9;P10;P11;P12;P13", csv(0))
        Assert.Equal("001 Werkgever Test;0001 Jansen J.;3;1;;1;;;;;;;;;;", csv(2))
        Assert.Equal(";Totalen;;1; ;1; ; ; ; ; ; ; ; ; ; ;2", csv.Last)
    End Sub

    <Fact>
    Public Sub BranchemasterFondsen_KoppelingenPerBranche()
        MaakWerkgever()
        Dim bra = File.ReadAllLines(Pad & "ALGEMEEN.BRA")
        ' BOUW.BRA is a copy of ALGEMEEN.BRA with the name Bouw, deduction 1 named Pensioen PGB,
        ' rate 15.5 and fund 4.
        bra(0) = "Bouw" : bra(49) = "Pensioen PGB" : bra(54) = "15.5" : bra(72) = "4"
        File.WriteAllLines(Pad & "BOUW.BRA", bra)
        Dim t As String()() = Nothing
        Draai("30", {Stap(Of frm_BrancheMasterFondsen)(Sub(f) t = Kop(f, "Nr"))})
        ' The unchanged Algemeen branch fills rows 2 to 32, showing "-" for its unlinked deduction
        ' 1, and Bouw starts at row 33.
        Assert.Equal({"", "Algemeen"}, t(1).Take(2))
        Assert.Equal({"1", "", "-", "", "", ""}, t(2))
        Assert.Equal({"", "Bouw"}, t(32).Take(2))
        Assert.Equal({"1", "Pensioen PGB", "PGB pensioen", "15.5", "", "2024"}, t(33))
    End Sub
    <Fact>
    Public Sub BranchemasterFondsen_SluitvakjeBeeindigtHetProgramma()
        MaakWerkgever()
        ' Closing the branch form with its close box must set quitingApplication.
        Draai("30", {Stap(Of frm_BrancheMasterFondsen)(Sub(f) f.Close())})
        Assert.True(quitingApplication)
    End Sub

    <Fact>
    Public Sub Verwijderen_LaatstGeopendeWerkgever_WordtEenAndere()
        MaakWerkgever()
        Directory.CreateDirectory(Pad & "002")
        File.Copy(Pad & W & "wg.dat", Pad & "002" & Sep & "002wg.dat")
        File.WriteAllText(Pad & "002" & Sep & "002emdex.dat", "")
        File.AppendAllText(Pad & "DEXWG.KOP", "002 Tweede Werkgever" & vbCrLf)
        Zet("instel.kop", 8, """001""") : instellingen.ReadFile()
        Draai("16", {Stap(Of frm_DeleteWerkgever)(Sub(f) GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lst_WerkGevers, {EventArgs.Empty})),
                     Stap(Of frm_Reorg)(Sub(f) f.Close(), Function() Gezien.Count = 2)}, "OK", "001")
        Assert.False(Directory.Exists(Pad & Wg))
        Assert.Equal("""002""", File.ReadAllLines(Pad & "instel.kop")(7))
    End Sub
End Class
