''' <summary>
''' Drives the annual-statement program end to end through the JaarOpgaafTestData helpers. Each test
''' first adjusts the fresh employer 001 folder. Print then opens the chooser, clicks print for one
''' employee or for all, and runs an action on the preview form. Queued answers handle the dialogs
''' the program raises. Results are read from preview tables through Tabel, from files the program
''' writes under Pad, from the dialog texts collected in Getoond, or from what LokaleServer or the
''' recording SyteRex.exe received. Answers are used in the order dialogs appear, so each answer
''' list must follow that order; a dialog beyond them is closed unanswered.
''' </summary>
Public Class JaarOpgaafTests
    ''' <summary>
    ''' xUnit creates a new instance for every test, so this rebuilds the data folder, resets the
    ''' program's shared flags and disposes leftover forms before each one.
    ''' </summary>
    Public Sub New()
        MaakWerkgever()
    End Sub

    <Fact>
    Public Sub EenWerknemer_ToontDeJaaropgaafMetGeronddeBedragen()
        ' Summed over Jansen's two slips, the wage is 2 × 3000,40 = 6000,80, shown as 6.000, and
        ' the tax is 2 × 500,30 = 1000,60, shown as 1.001.
        Dim cijfers As String() = Nothing, korting As String() = Nothing
        Print("0001", Sub(p)
                          cijfers = Tabel(p, "JaarOpgave1")
                          korting = Tabel(p, "Tariefgroep2")
                      End Sub)
        ' Two slips of 3000,40 wage and 500,30 tax: the wage is rounded down, the tax up.
        Assert.Equal({"Loon voor de loonheffing", "6.000", "Ingehouden loonheffing", "1.001"}, cijfers.Take(4))
        ' The date matches the 01/01/2024 that Werknemer writes into field 61 for every employee.
        Assert.Equal({"Loonheffingskorting", "Vanaf", "Ja", "01/01/2024"}, korting)
    End Sub

    <Fact>
    Public Sub Logo_VanDeWerkgeverStaatOpDeJaaropgaaf()
        Using logo As New Bitmap(200, 80) : logo.Save(Pad & "001/LOGO.JPG", Imaging.ImageFormat.Jpeg) : End Using
        ' WgNr and WG(17) are set in memory rather than through the data files; the last part of
        ' field 17 names the logo file written just above.
        WgNr = "001" : WG(17) = "101;1;10;10;50;LOGO.JPG"
        Dim report As New C1.C1Preview.C1PrintDocument
        ' No answers are queued, so this only restarts the dialog watcher, which then closes any
        ' dialog PrintLogo raises instead of leaving it blocking.
        Antwoord()
        JaarOpgaafGeneral.PrintLogo(report, Nothing, Nothing)
        ' The width 200 of the saved bitmap identifies the added image as the logo file.
        Assert.Equal(200, report.Body.Children.OfType(Of C1.C1Preview.RenderImage).Single().Image.Width)
    End Sub

    <Fact>
    Public Sub PrinterKeuze_OpentDePrintdialoog()
        Print("0001", Sub(p) p.cmd_Setup.PerformClick())
        ' The watcher records each dialog's caption, so the last entry is the caption of the
        ' printer dialog that the setup button opens.
        Assert.Equal("Print", Getoond.Last)
    End Sub

    <Fact>
    Public Sub Pdf_EenWerknemerMetZijnWachtwoord()
        Regels("001/001EM0001.dat", 0, {38, "geheim"})
        Print("0001", Sub(p) p.cmd_PDF.PerformClick(), Bestand(Pad & "jopg.pdf"))
        Dim pdf As String = File.ReadAllText(Pad & "jopg.pdf")
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("/Encrypt", pdf)
    End Sub

    <Fact>
    Public Sub Pdf_AlleWerknemersPerStukInDeMapVanDeWerkgever()
        ' With all employees selected, the answers click the buttons labelled 3, 4 and OK in the
        ' dialogs that follow, in that order.
        Print("", Sub(p) p.cmd_PDF.PerformClick(), "3", "4", "OK")
        ' Both names end in J because Werknemer writes J. into field 2 for every employee.
        Assert.Equal({"Jopg2024-0001-Jansen-J.pdf", "Jopg2024-0002-Bakker-J.pdf"}, Directory.GetFiles(Pad, "Jopg*.pdf").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Contains("Jaaropgaven opgeslagen naar PDF per werknemer apart zonder wachtwoord.", Getoond)
    End Sub

    <Fact>
    Public Sub Email_EenWerknemerViaSyteRex()
        ' SyteRex.exe is a recording program placed under Pad, so the mail hand-off can be checked
        ' through LokaleServer.Gestart and the files left behind.
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Print("0001", Sub(p) p.cmd_Email.PerformClick(), "1")
        Assert.EndsWith("SyteRex.exe" & vbLf, LokaleServer.Gestart(Pad))
        Dim pdf As String = Pad & "001\Jopg2024-Jansen-J.pdf"
        ' Emeel.txt holds address, subject, body and attachment path, one per line; the attachment
        ' is written into the employer folder.
        Assert.Equal({"jansen@example.org", "Jaaropgave 2024", "Bijgaand uw jaaropgave 2024", pdf}, File.ReadAllLines(Pad & "Emeel.txt"))
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
    End Sub

    <Fact>
    Public Sub Email_SerieNaarDeWerknemers()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Print("", Sub(p) p.cmd_Email.PerformClick(), "1", "1")
        ' The SerieJo argument opens the series list instead of a single mail; both dialogs before
        ' it got the button labelled 1.
        Assert.EndsWith("SyteRex.exe SerieJo" & vbLf, LokaleServer.Gestart(Pad))
        ' In name order, one PDF each; Bakker has no address.
        Assert.Equal({"0;0002 Bakker;" & Pad & "Jopg2024-W001E0002.pdf;", "0;0001 Jansen;" & Pad & "Jopg2024-W001E0001.pdf;jansen@example.org"}, File.ReadAllLines(Pad & "SyteRexJo.tmp"))
    End Sub

    <Fact>
    Public Sub Email_NaarDeWerkgeverMetHetBewaardeWachtwoordZonderTeVragen()
        Regels("001/001wg.dat", 0, {39, "wgww"}, {40, New String("0"c, 39) & "1"})
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Print("0001", Sub(p) p.cmd_Email.PerformClick(), "2")
        Dim mail As String() = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal("wg@example.org", mail(0))
        Assert.Contains("/Encrypt", File.ReadAllText(mail.Last()))
    End Sub

    <Fact>
    Public Sub WerkgeversdeelSocialeLasten_TeltDeWwPremieVanElkeSlip()
        Dim slips As New List(Of String)
        For Each regel In File.ReadAllLines(Pad & "001/001SL0001.dat")
            ' A 720 line with 30,50 is put before each 410 tax line, so Jansen's two slips give 2
            ' × 30,50 = 61,00, shown as 61.
            If regel.StartsWith("410;") Then slips.Add("720;;30.50;;WNSWE*" & New String(";"c, 10))
            slips.Add(regel)
        Next
        File.WriteAllLines(Pad & "001/001SL0001.dat", slips)
        Dim cijfers As String() = Nothing
        Print("0001", Sub(p) cijfers = Tabel(p, "JaarOpgave1"))
        ' The value is read from the cell right after its label, because its position depends on
        ' which rows are filled.
        Assert.Equal("61", cijfers(Array.IndexOf(cijfers, "Werkgeversdeel soc. lasten") + 1))
    End Sub

    <Fact>
    Public Sub MailLijst_OpentDeWachtendeSerieInSyteRex()
        Assert.False(Kies().cmd_MailLijst.Visible)
        ' MaakWerkgever disposes every open form, so the next Kies gets a newly built chooser that
        ' looks again for the waiting list file.
        MaakWerkgever()
        File.WriteAllText(Pad & "SyteRexJo.tmp", "")
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim kiesScherm As frm_KiesWerknemer = Kies()
        Assert.True(kiesScherm.cmd_MailLijst.Visible)
        kiesScherm.cmd_MailLijst.PerformClick()
        Assert.EndsWith("SyteRex.exe SerieJo" & vbLf, LokaleServer.Gestart(Pad))
    End Sub

    <Fact>
    Public Sub Upload_NaarDeMedewerkerApp()
        Using server As New LokaleServer
            ' The upload address setting points at the local server, whose received request bodies
            ' collect in Posts.
            LS_JaarOpgaaf.My.MySettings.Default("NorratecAdres") = server.Adres
            Dim log As String = ""
            Print("0001", Sub(p)
                              p.btnSendNorratec.PerformClick()
                              ' The log form waits on Volgende; its text is read while the preview
                              ' is still open, and the trailing OK answers the dialog after it.
                              LS_JaarOpgaaf.My.MyProject.Forms.frm_NorratecLog.cmd_Volgende.PerformClick()
                              log = LS_JaarOpgaaf.My.MyProject.Forms.frm_NorratecLog.txt_Log.Text
                          End Sub, "OK")
            Dim post As String = server.Posts.Single()
            ' The post is checked as raw text: a fixed value for the hashed BSN field, the
            ' annual-statement flag and the embedded PDF bytes.
            Assert.Contains("""EmpHashedBsnNr"":""MTExMjIyMzMz""", post)
            Assert.Contains("""IsJaaropgave"":true", post)
            Assert.Contains("%PDF", post)
            Assert.Contains("[OK] Werkgever: 001, werknemer: 0001, email: jansen@example.org", log)
        End Using
    End Sub

    <Fact>
    Public Sub Pdf_AllesInEenBestandMetHetBewaardeWachtwoordVanDeWerkgever()
        ' Three dialogs follow in turn: button 4, the save dialog for alle.pdf, then the program's
        ' own password form, which is filled in directly.
        Print("", Sub(p) p.cmd_PDF.PerformClick(), "4", Bestand(Pad & "alle.pdf"),
              CType(Sub(f As Form)
                        Dim ww = DirectCast(f, frm_PdfWachtwoord)
                        ww.txtWw.Text = "wgww"
                        ww.chkOpslaan.Checked = True
                        ww.cmd_OkKlein.PerformClick()
                    End Sub, Action(Of Form)))
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "alle.pdf"))
        Assert.Equal("""wgww""", File.ReadAllLines(Pad & "001/001WG.dat")(38))
    End Sub
End Class

Public Class KeuzeRegelTests
    Public Sub New()
        MaakWerkgever()
    End Sub

    <Theory>
    <InlineData(True, "0002")>
    <InlineData(False, "0001")>
    Public Sub AlleWerknemers_AlleenZonderEmailOfAlleenMetLoon(zonderEmail As Boolean, over As String)
        ' Without a slip file Bakker has no wage, and Bakker has no e-mail either, so each filter
        ' keeps a different single employee.
        File.Delete(Pad & "001/001SL0002.dat")
        ' Kies returns the program's default chooser instance, so the box ticked here is still set
        ' when Print opens the same form.
        If zonderEmail Then Kies().chk_AlleenZonderEmail.Checked = True Else Kies().chk_NulOverslaan.Checked = True
        Print("", Sub(p) Return)
        Assert.Equal({over}, listJaarOpgaveGegevens.Select(Function(j) j.werkNemerNummer))
    End Sub

    <Fact>
    Public Sub AlleWerknemers_NaAlleenZonderEmailWeerAllemaal()
        Kies().chk_AlleenZonderEmail.Checked = True
        Print("", Sub(p) Return)
        ' Clearing the box on the same chooser must bring Jansen back, so no filter state may
        ' linger from the earlier run.
        Kies().chk_AlleenZonderEmail.Checked = False
        Print("", Sub(p) Return)
        Assert.Contains("0001", listJaarOpgaveGegevens.Select(Function(j) j.werkNemerNummer))
    End Sub

    <Fact>
    Public Sub Voorbeeld_PaginaKnoppenGaanPerPaginaEnTonenHetNummer()
        Dim paginas As New List(Of String)
        Print("", Sub(p)
                      Dim nav = p.cpp_PrintPreview.ToolBars.Navigation
                      ' From page 1 the clicks go to 2, back to 1, to the last and to the first
                      ' page; the expected labels show a two-page document.
                      For Each knop In {nav.GoNext, nav.GoPrev, nav.GoLast, nav.GoFirst}
                          knop.PerformClick() : paginas.Add(nav.LblPage.Text & nav.LblOfPages.Text)
                      Next
                  End Sub)
        Assert.Equal({"2/ 2", "1/ 2", "2/ 2", "1/ 2"}, paginas)
    End Sub

    <Fact>
    Public Sub ConformModel_ZonderVergoedingenEnKorting()
        Kies().chkVlgsModel.Checked = True
        Dim cijfers As String() = Nothing, korting As C1.C1Preview.RenderTable = Nothing
        Print("0001", Sub(p)
                          cijfers = Tabel(p, "JaarOpgave1")
                          korting = New ReportFunctions().FindTable(p.cpp_PrintPreview.Document, "Tariefgroep2")
                      End Sub)
        ' With the model option only 14 filled cells remain, and FindTable returns Nothing because
        ' the credit table is left out.
        Assert.Equal(14, cijfers.Length)
        Assert.Null(korting)
    End Sub
End Class

Public Class UploadRegelTests
    Public Sub New()
        MaakWerkgever()
    End Sub

    <Fact>
    Public Sub Upload_SlaatWerknemerZonderEmailOverEnLogtDeFoutenVanDeServer()
        Using server As New LokaleServer
            LS_JaarOpgaaf.My.MySettings.Default("NorratecAdres") = server.Adres
            ' The server answers every post with 400 and a JSON object mapping a field to its
            ' messages; the log must carry the message text.
            server.AntwoordCode = 400
            server.Antwoord = "{""SelnodorKlantNr"":[""Onbekende klant""]}"
            Dim log As String = ""
            Print("", Sub(p)
                          p.btnSendNorratec.PerformClick()
                          LS_JaarOpgaaf.My.MyProject.Forms.frm_NorratecLog.cmd_Volgende.PerformClick()
                          log = LS_JaarOpgaaf.My.MyProject.Forms.frm_NorratecLog.txt_Log.Text
                      End Sub, "OK")
            ' Bakker is skipped before sending, so only Jansen's statement is posted, and that one
            ' failure ends the log with the warning.
            Assert.Contains("Werknemer 0002 heeft geen e-mailadres. Daarom kan de jaaropgave niet geüpload worden.", log)
            Assert.Contains("Klaar om 1 jaaropgaaf te uploaden.", log)
            Assert.Contains("[SERVER FOUT] wg: 001, wn: 0001, email: jansen@example.org, fout: Onbekende klant", log)
            Assert.Contains("Let op. Niet alles is goed gegaan!", log)
            Assert.Single(server.Posts)
        End Using
    End Sub

    <Fact>
    Public Sub Upload_AlleenAlsDeWerkgeverDeMedewerkerAppGebruikt()
        Regels("001/001wg.dat", 0, {44, "SendSlipMethod=EmailWithPdf"})
        Dim aan As Boolean = True
        ' The flag starts True so that the assert also fails if the action never ran.
        Print("0001", Sub(p) aan = p.btnSendNorratec.Enabled)
        Assert.False(aan)
    End Sub
End Class
