''' <summary>The jobs of looncode.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class LoonCodesTests
    ''' <summary>
    ''' Reads the whole file again on each call and returns the zero-based line i, so index 5 is the
    ''' line that Regel(5, ...) describes for code 105; an index past the end throws.
    ''' </summary>
    Private Shared Function Lijn(bestand As String, i As Integer) As String
        Return File.ReadAllLines(Pad & bestand)(i)
    End Function

    ''' <summary>
    ''' The answers are used in the order the windows open: "OK" closes the overtime-factor reminder
    ''' that picking kind 5 brings up, and "Yes" answers the save question that Terug raises. The
    ''' expected line shows how the form stores values: the name padded to 30 characters, "1,5"
    ''' typed under nl-NL stored as "1.500000" and "12,50" stored as "12.5", both with a point.
    ''' </summary>
    <Fact>
    Public Sub Werkgever_SlaatNaamSoortGrootboekFactorEnBedragOp()
        MaakWerkgever()
        Dim keuze As frm_KiesWerkgever = Nothing
        MetVensters(Sub()
                        Dim lc = Open()
                        keuze = Application.OpenForms.OfType(Of frm_KiesWerkgever).Single
                        Assert.False(keuze.Visible)
                        Kies(lc, 5)
                        lc.txt_Naam.Text = "Overwerk" : Doe(lc.txt_Naam, "LostFocus")
                        lc.lst_Soort.SelectedIndex = 5 : Doe(lc.lst_Soort, "Click")
                        lc.lst_Debet.SelectedIndex = 3
                        lc.lgs_OverUren.Text = "1,5" : Doe(lc.lgs_OverUren, "Leave")
                        lc.lgs_LoonCodeBedrag.Text = "12,50" : Doe(lc.lgs_LoonCodeBedrag, "Leave")
                        lc.cmd_Terug.PerformClick()
                    End Sub, "OK", "Yes")
        ' Gezien holds "title: text" for every modal window MetVensters handled, in order, so this
        ' comparison also proves that no other window appeared.
        Assert.Equal({"LogiSal: Vergeet niet onderin de overurenfactor in te voeren.", "LogiSal: Gegevens zijn gewijzigd. Opslaan?"}, Gezien)
        Assert.Equal(Regel(5, "Overwerk".PadRight(30), "05", "1100101011NNNNJNNJNNNNNNNRRNP21", "3", "50", "1.500000", "12.5"), Lijn(Lk, 5))
        Assert.True(keuze.Visible)
    End Sub

    ''' <summary>
    ''' Employer 002 is added to DEXWG.KOP and blocked for the current user through multiUser and
    ''' administratieBlocked1. The two "OK" answers close the no-access message and then the prompt
    ''' to select an administration, and no main form may be open afterwards.
    ''' </summary>
    <Fact>
    Public Sub GeblokkeerdeWerkgever_OpentNietDeVorige()
        MaakWerkgever()
        File.AppendAllText(Pad & "DEXWG.KOP", """002 Zuid""" & vbCrLf)
        ' The Finally clears the shared user settings even when MetVensters rethrows, so that
        ' later tests do not run with 002 blocked.
        Try
            MetVensters(Sub()
                            Dim kies As New frm_KiesWerkgever : kies.Show()
                            instellingen.multiUser = "199959" : gebruiker.administratieBlocked1 = "002"
                            ' FindString returns the first item that starts with "002", or -1 when
                            ' there is none, which would leave nothing selected.
                            kies.lst_WerkGevers.SelectedIndex = kies.lst_WerkGevers.FindString("002")
                            kies.cmd_Openen.PerformClick()
                        End Sub, "OK", "OK")
        Finally
            instellingen.multiUser = "" : gebruiker.administratieBlocked1 = ""
        End Try
        Assert.Equal({"LogiSal: U heeft geen toegang tot deze administratie", "LogiSal: Selecteer de administratie die geopend moet worden."}, Gezien)
        Assert.Empty(Application.OpenForms.OfType(Of frm_LoonCode))
    End Sub

    ''' <summary>
    ''' Opening the master must edit maslk.fix and not the employer's own lk.dat. Exactly two
    ''' windows must appear, and both are answered "Yes".
    ''' </summary>
    <Fact>
    Public Sub Master_SchrijftMaslkFixEnLaatDeWerkgeverStaan()
        MaakWerkgever()
        MetVensters(Sub()
                        Dim lc = Open(master:=True)
                        Assert.Equal("Muteren Looncodes.", lc.Text)
                        Kies(lc, 1)
                        lc.txt_Naam.Text = "Toeslag" : Doe(lc.txt_Naam, "LostFocus")
                        lc.cmd_Terug.PerformClick()
                    End Sub, "Yes", "Yes")
        Assert.Equal(2, Gezien.Count)
        ' Regel(1) with its defaults is exactly the empty line LoonCodes wrote for index 1, so the
        ' equality on the employer file proves it was left untouched.
        Assert.Equal(Regel(1, "Toeslag".PadRight(30)), Lijn("maslk.fix", 1))
        Assert.Equal(Regel(1), Lijn(Lk, 1))
    End Sub

    ''' <summary>
    ''' "OK" closes the window that opens before the advanced dialog, and the Action then edits that
    ''' dialog. The final "Yes" saves when the form closes, so the flags land in the file only
    ''' through that answer.
    ''' </summary>
    <Fact>
    Public Sub Geavanceerd_ZetVlaggenDieMetDeLooncodeWordenOpgeslagen()
        MaakWerkgever()
        MetVensters(Sub()
                        Dim lc = Open()
                        lc.cmd_Geavanceerd.PerformClick()
                        lc.Close()
                    End Sub, "OK", CType(Sub(f As Form)
                                       Dim g = CType(f, frm_Geavanceerd)
                                       Assert.Equal("Loon", g.chk_Grondslag1.Text)
                                       g.chk_Grondslag3.Checked = True : g.chk_KostPrijs.Checked = False : g.chk_BijzonderLoon.Checked = True
                                       g.rdb_SoortUren3.Checked = True
                                       g.cmd_OK.PerformClick()
                                   End Sub, Action(Of Form)), "Yes")
        ' Compared with the Salaris line LoonCodes writes, only zero-based flag characters 2, 17,
        ' 27, 29 and 30 may change; name, kind and the debit 1 and credit 50 must stay as they
        ' were.
        Assert.Equal(Regel(0, "Salaris", "01", "1110101011JNNNNNNNNNNNNNNRRNP31", "1", "50"), Lijn(Lk, 0))
    End Sub

    ''' <summary>
    ''' Code 101 starts with a 2 at zero-based flag character 25, and code 102 starts with a K at
    ''' character 18. Each opening of the advanced dialog must show the typing that belongs to these
    ''' stored flags.
    ''' </summary>
    <Fact>
    Public Sub Geavanceerd_LeestKinderopvangEnWistEenOudeNetto3eBankrekening()
        MaakWerkgever()
        Dim regels = LoonCodes()
        regels(1) = Regel(1, "Bankrek", "00", "0000000001NNNNNNNNNNNNNNN2RNPR0")
        regels(2) = Regel(2, "Opvang", "00", "0000000001NNNNNNNNKNNNNNNRRNPR0")
        File.WriteAllLines(Pad & Lk, regels)
        MetVensters(Sub()
                        Dim lc = Open()
                        Kies(lc, 1) : lc.cmd_Geavanceerd.PerformClick()
                        Kies(lc, 2) : lc.cmd_Geavanceerd.PerformClick()
                        lc.Close()
                    End Sub, CType(Sub(f As Form)
                                       Dim g = CType(f, frm_Geavanceerd)
                                       Assert.Equal("Netto 3e bankrek.", g.lst_Typeringen.Text)
                                       g.lst_Typeringen.SelectedIndex = 1 : Doe(g.lst_Typeringen, "Click")
                                       g.cmd_OK.PerformClick()
                                   End Sub, Action(Of Form)), CType(Sub(f As Form)
                                                                        Dim g = CType(f, frm_Geavanceerd)
                                                                        Assert.Equal("Kinderopvang vergoeding", g.lst_Typeringen.Text)
                                                                        g.cmd_OK.PerformClick()
                                                                    End Sub, Action(Of Form)), "Yes")
        ' The fourth semicolon-separated field of the line is the flag string; quotes are trimmed
        ' and indexes are zero-based.
        Dim vlag = Function(i As Integer) Lijn(Lk, i).Split(";"c)(3).Trim(""""c)
        Assert.Equal("JR", vlag(1)(10) & vlag(1)(25))                          ' Bruto loon p periode, no 3rd bank account left
        ' Code 102 is confirmed unchanged in the dialog, yet its K is expected to move from
        ' character 18 to 27, and character 18 becomes N.
        Assert.Equal("NK", vlag(2)(18) & vlag(2)(27))
    End Sub

    ''' <summary>
    ''' Code 102 is given kind 15. Typ("1") answers the input window that follows. In the link
    ''' dialog, item 2 must be "Pensioenfonds", the name MaakWerkgever put in wg(79). Choosing item
    ''' 12 is refused, "OK" closes that message, and the dialog opens again so that item 2 can be
    ''' chosen.
    ''' </summary>
    <Fact>
    Public Sub Koppeling_HandmatigePremieKoppeltAanEenInhoudingMaarNietAanEenWerknemersverzekering()
        MaakWerkgever()
        MetVensters(Sub()
                        Dim lc = Open()
                        Kies(lc, 2)
                        lc.lst_Soort.SelectedIndex = 15 : Doe(lc.lst_Soort, "Click")
                        lc.Close()
                    End Sub, Typ("1"), CType(Sub(f As Form)
                                                 Dim k = CType(f, frm_Koppeling)
                                                 Assert.Equal("Pensioenfonds", k.lst_Koppelingen.Items(2))
                                                 ' No OK button is clicked here; the list Click alone
                                                 ' leads to the refusal message.
                                                 k.lst_Koppelingen.SelectedIndex = 12 : Doe(k.lst_Koppelingen, "Click")
                                             End Sub, Action(Of Form)), "OK",
                    CType(Sub(f As Form)
                              Dim k = CType(f, frm_Koppeling)
                              k.lst_Koppelingen.SelectedIndex = 2 : Doe(k.lst_Koppelingen, "Click")
                          End Sub, Action(Of Form)), "Yes")
        Assert.Contains("LogiSal: U mag geen koppeling maken met een werknemersverzekering.", Gezien)
        ' The stored link "902" equals the one LoonCodes gives code 106, and debit and credit come
        ' out as 70 and 50.
        Assert.Equal(Regel(2, "", "15", "0011111001NNNNNNNNNNNNNNJRRNNR0", "70", "50", "902"), Lijn(Lk, 2))
    End Sub

    ''' <summary>
    ''' The first "Yes" confirms the delete and the second saves on Close. The list must still show
    ''' "106", while its line in the file goes back to the default empty line.
    ''' </summary>
    <Fact>
    Public Sub Verwijderen_MaaktDeRegelLeeg()
        MaakWerkgever()
        MetVensters(Sub()
                        Dim lc = Open()
                        Kies(lc, 6)
                        lc.cmd_Verwijderen.PerformClick()
                        Assert.Equal("106", lc.lst_LoonCodes.Items(6).ToString)
                        lc.Close()
                    End Sub, "Yes", "Yes")
        Assert.Equal(Regel(6, f:="0"), Lijn(Lk, 6))
    End Sub

    ''' <summary>
    ''' A Terug answered "Cancel" must keep the form visible. The second Terug answered "No" closes
    ''' it without saving, so the file must equal what MaakWerkgever wrote.
    ''' </summary>
    <Fact>
    Public Sub Opslaan_AnnulerenHoudtHetSchermOpenEnNeeLaatHetBestandStaan()
        MaakWerkgever()
        Dim lc As frm_LoonCode = Nothing
        MetVensters(Sub()
                        lc = Open()
                        Kies(lc, 3)
                        lc.txt_Naam.Text = "Bonus" : Doe(lc.txt_Naam, "LostFocus")
                        lc.cmd_Terug.PerformClick()
                        Assert.True(lc.Visible)
                        lc.cmd_Terug.PerformClick()
                    End Sub, "Cancel", "No")
        Assert.False(lc.Visible)
        Assert.Equal(LoonCodes(), File.ReadAllLines(Pad & Lk))
    End Sub

    ''' <summary>
    ''' The unsaved rename of code 103 must survive two things: a kind Click with an unchanged
    ''' selection, and a switch to code 100 whose kind Click is answered "No". The final save
    ''' question must be the last window.
    ''' </summary>
    <Fact>
    Public Sub Soort_DezelfdeSoortOfNeeBijCode100HoudtEerdereWijzigingen()
        MaakWerkgever()
        MetVensters(Sub()
                        Dim lc = Open()
                        Kies(lc, 3)
                        lc.txt_Naam.Text = "Bonus" : Doe(lc.txt_Naam, "LostFocus")
                        Doe(lc.lst_Soort, "Click")
                        Kies(lc, 0) : Doe(lc.lst_Soort, "Click")
                        lc.cmd_Terug.PerformClick()
                    End Sub, "No", "Yes")
        Assert.Equal("LogiSal: Gegevens zijn gewijzigd. Opslaan?", Gezien.Last)
        Assert.Equal(Regel(3, "Bonus".PadRight(30)), Lijn(Lk, 3))
    End Sub

    ''' <summary>
    ''' Ten base names go into 001grsl.dat, and a recording program named SyteRex.exe is placed in
    ''' the data folder so the e-mail step can be checked through LokaleServer.Gestart. The only
    ''' step given, Typ, fills in the PDF path in the file dialog; any other window is closed.
    ''' </summary>
    <Fact>
    Public Sub Printen_ToontHetSchemaMaaktPdfEnMailtViaSyteRexEnKeertTerug()
        MaakWerkgever()
        File.WriteAllLines(Pad & Path.Combine("001", "001grsl.dat"), Enumerable.Range(1, 10).Select(Function(i) "Eigen " & i))
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))   ' where Mono's file dialog starts for "c:\"
        LokaleServer.MaakOpnameProgramma(Pad.TrimEnd(Path.DirectorySeparatorChar), "SyteRex.exe")
        Dim lc As frm_LoonCode = Nothing
        Dim pr As frm_PrintLoonCode = Nothing
        MetVensters(Sub()
                        lc = Open()
                        lc.cmd_Printen.PerformClick()
                        pr = Application.OpenForms.OfType(Of frm_PrintLoonCode).Single
                        Assert.False(lc.Visible)
                        pr.cmd_PDF.PerformClick()
                        pr.cmd_Email.PerformClick()
                        pr.cmd_Terug.PerformClick()
                    End Sub, Typ(Pad & "schema.pdf"))
        ' The document is read from the form's private field "report" through reflection, after
        ' the form was left with Terug.
        Dim doc = CType(GetType(frm_PrintLoonCode).GetField("report", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pr), C1.C1Preview.C1PrintDocument)
        Dim tabellen = doc.Body.Children.OfType(Of C1.C1Preview.RenderTable).ToList
        ' The first table lists the bases, and its row 1 shows the first line of 001grsl.dat. In
        ' the second table, row 1 is code 100 over 11 columns, with empty cells read as "".
        Assert.Equal("1 = Eigen 1", tabellen(0).Cells(1, 0).Text)
        Assert.Equal({"100", "Salaris", "4000 Lonen en s", "1600 Te betalen", "", "Bruto loon per periode", "1100101011", "", "x", "", ""},
                     Enumerable.Range(0, 11).Select(Function(c) If(tabellen(1).Cells(1, c).Text, "")))
        ' In row 2, code 106 must show in column 4 the link name taken from wg(79).
        Assert.Equal({"106", "Pensioen", "Pensioenfonds"}, {0, 1, 4}.Select(Function(c) tabellen(1).Cells(2, c).Text))
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "schema.pdf"))
        ' Both PDFs must exist: the one named in the file dialog and the employer's
        ' 001Looncode.pdf. Emeel.txt must start with the address from wg(9) and list that PDF's
        ' path.
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & Path.Combine("001", "001Looncode.pdf")))
        Assert.Equal("wg@test.example", File.ReadLines(Pad & "Emeel.txt").First)
        Assert.Contains(Pad & "001\001Looncode.pdf", File.ReadAllLines(Pad & "Emeel.txt"))
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
        Assert.True(lc.Visible)
        Assert.Equal(1, Application.OpenForms.OfType(Of frm_LoonCode).Count)
    End Sub

    ''' <summary>
    ''' Files with comma separators must be rewritten once with semicolons when the employer is
    ''' opened, both the employer file and maslk.fix. No window may appear, and the names must still
    ''' be read correctly.
    ''' </summary>
    <Fact>
    Public Sub Conversie_ZetKommaBestandenEenmaalOmNaarPuntkomma()
        MaakWerkgever()
        File.WriteAllLines(Pad & Lk, LoonCodes(","))
        File.WriteAllLines(Pad & "maslk.fix", LoonCodes(","))
        Dim lc As frm_LoonCode = Nothing
        MetVensters(Sub() lc = Open())
        Assert.Empty(Gezien)
        Assert.Equal("100 Salaris", lc.lst_LoonCodes.Items(0).ToString)
        Assert.Equal(LoonCodes(), File.ReadAllLines(Pad & Lk))
        Assert.Equal(LoonCodes(), File.ReadAllLines(Pad & "maslk.fix"))
    End Sub
    <Fact>
    Public Sub Einde_VraagtOpslaanSlaatOpEnBeeindigtHetProgramma()
        MaakWerkgever()
        ' The selection form is the main form of its own message loop, so Application.Run returns
        ' only when that loop ends. The Shown handler does the user's steps from inside the loop.
        Dim keuze As New frm_KiesWerkgever, lus As New ApplicationContext(keuze)
        AddHandler keuze.Shown, Sub()
                                    keuze.cmd_Openen.PerformClick()
                                    Dim lc = Application.OpenForms.OfType(Of frm_LoonCode).Single
                                    Kies(lc, 20)
                                    lc.txt_Naam.Text = "Fietsvergoeding" : Doe(lc.txt_Naam, "LostFocus")
                                    lc.cmd_Einde.PerformClick()
                                End Sub
        ' a loop left running after the quit (Mono posts its quit to the closed main form) is ended after 10 seconds
        Dim nood As New Windows.Forms.Timer With {.Interval = 10000, .Enabled = True}
        AddHandler nood.Tick, Sub()
                                  nood.Stop() : lus.MainForm = Nothing
                                  gegevensGewijzigd = False : Application.Exit()
                              End Sub
        ' The single "Yes" answers the save question raised by Einde. Afterwards code 120 must
        ' hold the new name and every form must be closed.
        MetVensters(Sub() Application.Run(lus), "Yes")
        nood.Dispose()
        ' the quit's flag and its idle handler stay behind in the runner; later message boxes would close at once
        GeneralFunctions.quitingApplication = False
        Assert.Equal({"LogiSal: Gegevens zijn gewijzigd. Opslaan?"}, Gezien)
        Assert.Equal(Regel(20, "Fietsvergoeding".PadRight(30)), Lijn(Lk, 20))
        Assert.Empty(Application.OpenForms)
    End Sub
    ''' <summary>
    ''' Einde answered "Cancel" must not quit. The following Terug answered "No" must bring back the
    ''' selection form, after exactly two windows.
    ''' </summary>
    <Fact>
    Public Sub EindeGeannuleerd_TerugToontDeWerkgeverKeuzeWeer()
        MaakWerkgever()
        MetVensters(Sub()
                        Dim lc = Open()
                        Kies(lc, 20)
                        lc.txt_Naam.Text = "Fietsvergoeding" : Doe(lc.txt_Naam, "LostFocus")
                        lc.cmd_Einde.PerformClick()
                        lc.cmd_Terug.PerformClick()
                    End Sub, "Cancel", "No")
        ' The flag is read and then reset before the asserts, so that a failing assert does not
        ' leave it set for later tests.
        Dim stopt = GeneralFunctions.quitingApplication : GeneralFunctions.quitingApplication = False
        Assert.False(stopt)
        Assert.Equal(2, Gezien.Count)
        Assert.True(Application.OpenForms.OfType(Of frm_KiesWerkgever).Single.Visible)
    End Sub
End Class
