' Shows one printable cost-price specification document in a preview window and lets the user
' print it, save it as PDF or hand it to a separate mail program. Load styles the form and calls
' PrintActions, which fills the shared report with one section per specification. Only after that
' is the report attached to the preview. Print, setup, PDF and e-mail buttons all reuse that same
' report and the specification list that was passed in through the setter properties. Closing the
' form may trim the last booking from the employee's slip file, and it returns to whichever form
' opened this one unless the application is quitting.
Imports C1.Win.C1Preview
Imports C1.C1Preview
Imports System.Drawing.Printing
Imports C1.C1Preview.Export
Imports System.IO
Imports SelnoDor

Public Class frm_01PrintKostPrijs
    ''' <summary>
    ''' Report helper used to set margins, header and footer, preview buttons and page breaks on the
    ''' shared report.
    ''' </summary>
    Dim rptFunctions As New ReportFunctions
    ''' <summary>
    ''' The single document that PrintActions builds once in Load; printing, PDF export and mailing
    ''' all use it as it is, without rebuilding it.
    ''' </summary>
    Dim report As New C1PrintDocument
    ''' <summary>
    ''' Specifications to print, one per section. This must be set before the form loads, because
    ''' PrintActions loops over it and the PDF and mail handlers read its Count.
    ''' </summary>
    Private listKostprijsSpecs As List(Of objSalarisSpecificatie)
    ''' <summary>
    ''' Booking key that DeleteLaatsteBoeking looks for on a STARTSLIP line when the form closes.
    ''' </summary>
    Private boekingToPrint As String
    Dim ErIsZvwLaag As Boolean
    Dim TweedeKeerDoc As Boolean
    Dim ErZijnErMeer As Boolean
    ''' <summary>
    ''' Running height counter used to work out how many page breaks follow a specification;
    ''' PrintActions sets it to 50 before each one and to 0 after the breaks.
    ''' </summary>
    Dim MMteller As Integer
    ''' <summary>
    ''' True while Ctrl is held down; KeyDown sets it, KeyUp clears it, and MouseWheel zooms only
    ''' while it is True.
    ''' </summary>
    Private CtrlIsIn As Boolean

    'Setter Properties
    Public WriteOnly Property SetBoekingToPrint As String
        Set(value As String)
            ' Kept for DeleteLaatsteBoeking, which runs when the form closes.
            boekingToPrint = value
        End Set
    End Property

    Public WriteOnly Property SetkostPrijsSpecificatie As List(Of objSalarisSpecificatie)
        Set(value As List(Of objSalarisSpecificatie))
            ' Only the reference is stored, so PrintActions reads the caller's list at load time.
            listKostprijsSpecs = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on every close, including the Close calls in cmd_Terug_Click and cmd_Einde_Click. It
    ''' may remove the printed booking, saves the window position and, unless the application is
    ''' quitting, shows the source form again.
    ''' </summary>
    Private Sub frm_PrintKostPrijs_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Fase and ErBnaam are shared globals that the handlers reset on entry and update step
            ' by step; the catch blocks set ErModule and then call ErPres.
            Fase = 0
            ErBnaam = ""
            ' Cleared here so the next print run starts in single-employer mode unless a caller
            ' sets the flag again.
            printVerschillendeWerkGevers = False

            'Als meerdere werknemers nog wel in de file staan dan slipidprinten met xxpl toevoegen
            ' zie ook achtergrond worden slipids al weer verwijderd?
            Dim SlipIdToUse As String
            ' When multiUser holds this exact value, the slip id is taken from the current user;
            ' otherwise it comes from the settings.
            If instellingen.multiUser = "199959" Then
                SlipIdToUse = gebruiker.slipIdPrinten
            Else
                SlipIdToUse = instellingen.SlipIDPrinten
            End If

            ' The booking is removed only for a slip id of at least 8 characters. Both stored ids
            ' are then cleared, so a second close does not delete again.
            If SlipIdToUse <> Nothing AndAlso SlipIdToUse.Length >= 8 Then
                DeleteLaatsteBoeking()
                instellingen.SlipIDPrinten = ""
                gebruiker.slipIdPrinten = ""
                ' Setting quitingApplication here means the block below does not show the source
                ' form again.
                quitingApplication = True
            End If

            ' Saves the window position and size; GetReportPosition in Load reads them back.
            SetReportPosition(Me)

            If Not quitingApplication Then

                'De bron pagina weer zichtbaar maken
                If SourceFormName = "Keuze" Then
                    ' SourceFormName records which form opened this one. Any value other than
                    ' these three leaves every source form hidden.
                    frm_01Keuze.Visible = True
                ElseIf SourceFormName = "Datum" Then
                    frm_01Datum.Visible = True
                ElseIf SourceFormName = "WerkGeverOpties" Then
                    frm_01WerkgeverOpties.Visible = True
                End If

            End If

        Catch ex As Exception
            ErModule = "PrintenSlips-frm_PrintKostPrijs-frm_PrintKostPrijs_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKostPrijs_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            ' Repeats the reset two lines above.
            Fase = 0
            ErBnaam = ""
            'Settings keys
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control by sending a Tab key, and is marked
                ' handled so it does nothing else.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/printen-logisal")
                e.Handled = True
            ElseIf e.KeyCode = Keys.ControlKey Then

                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then         'PageDown
                ' PageDown and PageUp each scroll the preview 113 single steps rather than jumping
                ' straight to the next page.
                For i As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True

            ElseIf e.KeyCode = Keys.PageUp Then         'PageUp
                For i As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True

            ElseIf e.KeyCode = Keys.Add Then            'Plus
                ' Plus and minus zoom the preview. They are not marked handled, so the key event
                ' continues as normal.
                cpp_PrintPreview.PreviewPane.DoZoomIn()

            ElseIf e.KeyCode = Keys.Subtract Then       'Min
                cpp_PrintPreview.PreviewPane.DoZoomOut()

            End If


        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_PrintKostprijs_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Als je in werknemersKeuze vaak erin en uit springt, blijft anders control ingedrukt hangen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frm_PrintKostPrijs_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' Releasing Ctrl clears the flag so that wheel zooming stops.
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If

        Catch ex As Exception
            ' Uses the same ErModule text as the KeyDown handler.
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_PrintKostprijs_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Bij het laden van het formulier
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frm_PrintKostPrijs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Order matters here: colours and tooltips are set first, then the saved position is
        ' restored, then the report is built, and only then is it given to the preview.
        Try
            Fase = 0
            ErBnaam = ""

            'Het default jaartal selecteren
            Oude = ditJaar.ToString             'Dit is het jaartal van de gebruikersinstelling
            ' The year for the title falls back from the user's year to AP(33), and then to blank.
            ' For example, ditJaar 0 with AP(33) "2" gives the title "Printen kostprijs 2".
            If Val(Oude) = 0 Then
                Oude = AP(33).ToString
            End If
            If Val(Oude) = 0 Then
                Oude = ""
            End If
            Me.Text = "Printen kostprijs " & Oude

            Cursor = Cursors.WaitCursor

            'Kleurinvullen knoppen
            Fase = 123
            Dim KnoppenHoofdmenu As String = instellingen.KnoppenHoofdmenu 'Kleur  van knoppen selecteren
            ' InStr is 1-based while Substring is 0-based, so Eerste points at the first character
            ' after "/KNO". For "/KNO255/…", Eerste is 4 and Tweede is 8, and Substring(4, 3)
            ' gives "255".
            Dim Eerste As Integer = InStr(KnoppenHoofdmenu, "/KNO") + 3
            Dim Tweede As Integer = InStr(Eerste + 1, KnoppenHoofdmenu, "/")
            Dim Kleur As Integer = ConvertToInt32(KnoppenHoofdmenu.Substring(Eerste, Tweede - Eerste - 1))

            ' When the /KNO value is 123456, the colour is read from the /PRI entry in the same
            ' way instead.
            If Kleur = 123456 Then
                'Kleur oude knoppen gebruikersinstelling  
                Eerste = InStr(KnoppenHoofdmenu, "/PRI") + 3
                Tweede = InStr(Eerste + 1, KnoppenHoofdmenu, "/")
                Kleur = ConvertToInt32(KnoppenHoofdmenu.Substring(Eerste, Tweede - Eerste - 1))
            End If

            'Kleurinvullen van de knoppen
            cmd_Print.BackColor = ColorTranslator.FromOle(Kleur)
            ' All six buttons get the same colour, as an OLE colour value.
            cmd_Setup.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(Kleur)

            Fase = 129
            'Te wijzigen knoppen 
            Me.BackColor = Color.White
            ' Sets every panel, toolbar and view of the preview control to white so it matches the
            ' form.
            cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            cpp_PrintPreview.PreviewPane.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ContentPanel.BackColor = Color.White

            'Tooltips en direct print icoon
            SetToolTips()

            'Buttons op preview venster plaatsen
            rptFunctions.SetPreviewControlButtons(cpp_PrintPreview)

            'Report grootte herstellen
            GetReportPosition(Me)

            'Start the print preview dialog
            PrintActions()

            ' The preview receives the report only after PrintActions has filled it, so it opens
            ' on the finished document.
            cpp_PrintPreview.Document = report
            cpp_PrintPreview.PreviewPane.Focus()

            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "PrintenSlips-frm_PrintKostPrijs-frm_PrintKostPrijs_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKostPrijs_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            ' The wheel zooms only while Ctrl is held. A negative delta (wheel toward the user)
            ' zooms out, and any other delta zooms in.
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_PrintKostPrijs-frm_PrintKostPrijs_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKostPrijs_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Keeps the preview 60 pixels narrower and 100 pixels shorter than the form, so the
            ' buttons around it stay visible.
            cpp_PrintPreview.Width = Width - 60
            cpp_PrintPreview.Height = Height - 100
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_PrintKostPrijs-frm_PrintKostPrijs_Resize"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Layout laden en printen
    ''' </summary>
    Private Sub PrintActions()

        'Report variabelen
        Dim rptLayOutItems As ReportLayOutItems
        ' Marks the first specification, which does not get a leading page break.
        Dim Eerste As Boolean = True
        ' 1-based number of the specification being printed. It is passed to
        ' PrintKostPrijsGegevens and compared with the list count to decide on trailing breaks.
        Dim SlipTeller As Integer

        ' Any exception stops the loop, and the report keeps the sections built so far.
        Try

            Fase = 0
            ErBnaam = ""

            'Algemene instellingen   
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Prints  "
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, PageScalingEnum)
            report.PageLayout.PageSettings.Landscape = False
            ' The document is always portrait A4, whatever layout is loaded later.
            report.PageLayout.PageSettings.PaperKind = PaperKind.A4

            'Report settings
            rptLayOutItems = rptFunctions.GetReportDefaultItems
            rptFunctions.SetReportMargins(report, rptLayOutItems)
            ' Header and footer data are read into Kop once, so every section shares the same
            ' header and footer.
            GetHeaderFooterGegevens(Kop, False)
            rptFunctions.SetHeaderFooter(report, rptLayOutItems, Kop, Nothing)

            'Werknemer - Loop door werknemers (indien meerdere) en print de specificaties'
            For Each kostprijsSpec As objSalarisSpecificatie In listKostprijsSpecs

                ' When several employers are printed, each specification reloads its employer's
                ' master data, reservations, departments and layout before its section is drawn.
                If printVerschillendeWerkGevers Then
                    WgNr = kostprijsSpec.werkGeverNummer
                    LeesWgStam()
                    LeesReserveringen(WgNr)
                    LeesWgAfd()
                    'Layout code ophalen
                    If WG(17).Length >= 3 Then
                        ' The layout code is the first three characters of WG(17). Codes shorter
                        ' than three characters, or outside 101–130, fall back to 101; for
                        ' example, "115…" gives 115 and "099…" gives 101.
                        instellingen.layOutCode = ConvertToInt32(WG(17).Substring(0, 3))
                    Else
                        instellingen.layOutCode = 101
                    End If
                    If instellingen.layOutCode < 101 Or instellingen.layOutCode > 130 Then
                        instellingen.layOutCode = 101
                    End If
                    'Layout laden
                    GetLayout(instellingen.layOutCode)
                End If

                SlipTeller += 1

                'Nieuwe pagina afbreken
                If Not Eerste Then
                    ' Every specification after the first starts with a page break, added before
                    ' its own content.
                    rptFunctions.AddPageBreak(report, False)
                Else
                    Eerste = False
                End If

                'Basis gegevens werknemer en werkgever
                PrintenSlipsGeneral.PrintBasisGegevensKostPrijs(report, rptLayOutItems, kostprijsSpec)

                ''Initializeer tellers voor slip dikte en het aantal regels op basis van de lettergrootte'
                MMteller = 50

                'Print de kostprijsspecificaties'
                PrintenSlipsGeneral.PrintKostPrijsGegevens(report, rptLayOutItems, kostprijsSpec, SlipTeller)

                'Pagina afbreken als er nog specificaties volgen
                If SlipTeller < listKostprijsSpecs.Count Then

                    Fase = 44

                    ' 297 is the height in millimetres of the A4 page set above. With MMteller at
                    ' 50 the ratio is about 0.17, and the loop adds ConvertToInt32 of that plus
                    ' one breaks. These come on top of the break added at the start of the next
                    ' specification.
                    For i As Double = 1 To ConvertToInt32(MMteller / 297) + 1
                        PrintPageBreakAfter()
                    Next
                    MMteller = 0
                End If

            Next

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - PrintActions"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Pagina afkapping 
    ''' </summary>
    Private Sub PrintPageBreakAfter()

        'Initialiseer variables
        Dim NewLine = New C1.C1Preview.RenderText()

        Try

            ' An empty text element with a page break after it forces the content that follows
            ' onto a new page.
            NewLine.BreakAfter = C1.C1Preview.BreakEnum.Page
            report.Body.Children.Add(NewLine)

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - PrintPageBreakAfter"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Works like PrintPageBreakAfter, but the break comes before the empty element.
    ''' </summary>
    Private Sub PrintPageBreakVoor()

        'Initialiseer variables
        Dim NewLine = New C1.C1Preview.RenderText()

        Try

            NewLine.BreakBefore = C1.C1Preview.BreakEnum.Page
            report.Body.Children.Add(NewLine)

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - PrintPageBreakVoor"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' De laatste boeking opslaan in een strings variabele en dan de file herschrijven zonder die boeking.
    ''' </summary>
    Private Sub DeleteLaatsteBoeking()

        'Initialiseer variables
        Dim ListOfBoekingen As List(Of String)
        ' Both stay 0 when no matching block is found. An EindeHier of 0 then skips the removal
        ' below.
        Dim StartHier As Integer = 0
        Dim EindeHier As Integer = 0

        Try

            Fase = 0
            ErBnaam = ""


            Dim BestandsNaam As String = ""

            ' The slip file path is built from Pad, the employer number and the employee number.
            ' It is stored in ErBnaam so an error report names the file.
            BestandsNaam = Pad & WgNr & "\" & WgNr & "sl" & EmpNr & ".dat"
            ErBnaam = BestandsNaam  'Voor de logboek file

            'Lees file in  
            ListOfBoekingen = New List(Of String)(System.IO.File.ReadAllLines(BestandsNaam))

            'Vind eerste boeking die geprint is   
            For i As Integer = 0 To ListOfBoekingen.Count - 1
                ' The block starts at the first line that holds both "STARTSLIP" and the booking
                ' key, and ends at the first "EINDESLIP" at or after it.
                If ListOfBoekingen(i).IndexOf("STARTSLIP") <> -1 And ListOfBoekingen(i).IndexOf(boekingToPrint) <> -1 Then
                    StartHier = i 'Eerste startgevonden met juiste boeking 
                    For u As Integer = i To ListOfBoekingen.Count - 1
                        If ListOfBoekingen(u).IndexOf("EINDESLIP") <> -1 Then
                            EindeHier = u + 1 'Eindeslip gevonden
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next

            'Alle regels verwijderen die bij de boeking horen 
            If EindeHier <> 0 Then
                ' Only the first matching block is removed; later blocks for the same booking stay
                ' in the file.
                ListOfBoekingen.RemoveRange(StartHier, EindeHier - StartHier) 'Haal regels uit 
            End If

            ' De file wegschrijven
            System.IO.File.WriteAllLines(BestandsNaam, ListOfBoekingen.ToArray)

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - DeleteLaatsteBoeking"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click

        'Initialiseer objecten'
        Dim inputForm As New SelnoDor.InputBox
        Dim Msg As String = ""
        Dim choiceWW As String = ""
        Dim folderName As String = ""

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 3
            ' A single specification is saved as one PDF. Oude is cleared first because SaveEenPdf
            ' sets it to "Niets opgeslagen" when the dialog is cancelled; otherwise ErBnaam holds
            ' the chosen path.
            If listKostprijsSpecs.Count = 1 Then
                Fase = 11
                Dim fileNaam As String = GetNewPdfFileName(False)
                Oude = ""
                SaveEenPdf(fileNaam)
                If Oude <> "Niets opgeslagen" Then
                    Msg = "Opgeslagen als " & ErBnaam
                Else
                    Msg = Oude
                End If
            Else
                Fase = 15
                If printVerschillendeWerkGevers Then
                    'Als we meerdere werkgevers hebben dan vragen waar te printen
                    Fase = 17
                    ' With several employers, the user picks a folder, starting from WG(36).
                    ' Cancelling either the folder choice or the save leaves without showing a
                    ' message.
                    If Not SelectFolder("Pdf(s) opslaan in", folderName, WG(36)) Then Exit Sub
                    If Not SaveSalarisSpecificatieAsPdf(False, listKostprijsSpecs, folderName, report, True) Then Exit Sub
                    Msg = "Pdf bestanden opgeslagen in '" & folderName & "'"
                Else
                    'Alleen maar 1 werkgever dus pdf maken per wn met ww uit wgstam en ww kiezen
                    Fase = 21
                    Msg = "Maak uw keuze:" & Environment.NewLine &
                        "1 = Eén pdf zonder wachtwoord" & Environment.NewLine &
                        "2 = Eén pdf met wachtwoord werkgever (mits ingevuld)" & Environment.NewLine &
                        "3 = Per wn met wachtwoord werkgever (mits ingevuld)" & Environment.NewLine &
                        "4 = Per wn met wachtwoord werknemer (mits ingevuld)" & Environment.NewLine &
                        "5 = Per wn zonder wachtwoord"
                    ' The dialog keeps asking until the answer is 1 to 5. Cancel leaves the
                    ' handler with nothing saved.
                    Do While choiceWW <> "1" And choiceWW <> "2" And choiceWW <> "3" And choiceWW <> "4" And choiceWW <> "5"
                        If inputForm.ShowDialog("Opslaan als PDF", Msg, "1", choiceWW, False, Nothing, Nothing) = DialogResult.Cancel Then Exit Sub
                    Loop
                    Fase = 23
                    If choiceWW = "1" Then
                        'Keer 1 een pdf in èèn file wegschrijven zonder wachtwoord
                        Fase = 25
                        ' Choices 1 and 2 suggest a file name made of the employer number and
                        ' "Kostprijsspecificaties.pdf".
                        Dim fileNaam As String = WgNr & "Kostprijsspecificaties.pdf"
                        Oude = ""
                        SaveEenPdf(fileNaam, True)
                        If Oude <> "Niets opgeslagen" Then
                            Msg = "Opgeslagen als " & ErBnaam
                        Else
                            Msg = Oude
                        End If
                    ElseIf choiceWW = "2" Then
                        'Keer 2 een pdf in èèn file wegschrijven met wachtwoord werkgever
                        Fase = 2025
                        Dim fileNaam As String = WgNr & "Kostprijsspecificaties.pdf"
                        Oude = ""
                        Dim SaveWithPw As Boolean = False
                        Dim ffWW As String = WG(39)
                        ' WG(40) is padded so that Substring(39, 1), its 40th character, cannot
                        ' run past the end. A "1" there means the stored password WG(39) is used
                        ' without asking.
                        If WG(40).Length < 40 Then
                            WG(40) &= Space(40)
                        End If
                        If WG(40).Substring(39, 1) = "1" Then
                            If WG(39).Trim = "" Then
                                SaveWithPw = False
                            Else
                                SaveWithPw = True
                            End If
                        Else
                            'Wachtwoord vragen formulier want de gebruiker veranderd nooit het wachtwoord
                            Fase = 2030
                            ' The dialog opens with the stored password filled in. Its options
                            ' decide whether to ask again next time and whether to keep a changed
                            ' password.
                            Dim WwForm As New frm_PdfWachtwoord
                            Fase = 12
                            WwForm.txtWw.Text = WG(39).Trim 'ff ww niet zichtbaar
                            WwForm.ShowDialog()
                            Fase = 2040
                            Dim WgStamWijzig As Boolean = False 'Mogelijk moeten we de wachtwoord weergave aanpassen
                            Dim GebruiktFf As String = "0"
                            If WwForm.ChkNietVragen.Checked Then
                                GebruiktFf = "1"
                            End If
                            ' The 40th character of WG(40) becomes "1" or "0" to match the
                            ' don't-ask checkbox. A change marks the employer record for saving.
                            If WG(40).Substring(39, 1) <> GebruiktFf Then
                                WG(40) = VervangDeelString(WG(40), 40, GebruiktFf)
                                WgStamWijzig = True
                            End If
                            ' The employer record is written at most once: either with a new
                            ' password when it changed and saving was chosen, or only for the
                            ' changed ask flag.
                            If WwForm.txtWw.Text.Trim <> WG(39).Trim And WwForm.chkOpslaan.Checked Then
                                WG(39) = WwForm.txtWw.Text.Trim 'Nieuwe ff ww opslaan
                                Call SchrijfWgStam()
                            ElseIf WgStamWijzig Then
                                Call SchrijfWgStam() 'Alleen opslaan als we een pw weergave aanpassing hebben
                            End If
                            ' A non-blank password typed in the dialog is used for this save, even
                            ' when it was not stored.
                            If WwForm.txtWw.Text.Trim <> "" Then
                                Fase = 16
                                SaveWithPw = True
                                ffWW = WwForm.txtWw.Text.Trim
                            End If
                            WwForm.Dispose()
                        End If
                        Fase = 2060
                        Dim welkePassword As Boolean = True
                        ' SaveEenPdf's second parameter means "no password", so it is True exactly
                        ' when no password is to be applied.
                        If Not SaveWithPw Then
                            welkePassword = True
                        Else
                            welkePassword = False
                        End If
                        Fase = 2070
                        SaveEenPdf(fileNaam, welkePassword, ffWW)
                        If Oude <> "Niets opgeslagen" Then
                            Msg = "Opgeslagen als " & ErBnaam
                        Else
                            Msg = Oude
                        End If
                    Else
                        Dim werknemerWachtwoord As Boolean = False
                        Dim werkgeverWachtwoord As String = ""
                        ' Choice 5 sets werknemerWachtwoord, choice 3 passes the trimmed employer
                        ' password, and choice 4 leaves both at their defaults.
                        If choiceWW = "5" Then
                            werknemerWachtwoord = True            'Zonder wachtwoord
                        ElseIf choiceWW = "3" Then
                            'Eventueel wachtwoord werkgever gebruiken kan nog leeg  zijn
                            werkgeverWachtwoord = WG(39).Trim
                        End If

                        Fase = 29
                        With fbd_FolderPdf
                            .SelectedPath = WG(36)
                            ' Cancelling the folder dialog leaves without a message. Otherwise a
                            ' trailing backslash is added so file names can be appended directly.
                            If .ShowDialog = DialogResult.Cancel Then
                                Cursor = Cursors.Default
                                Exit Sub
                            Else
                                folderName = fbd_FolderPdf.SelectedPath & "\"
                            End If
                        End With
                        If Not SaveSalarisSpecificatieAsPdf(False, listKostprijsSpecs, folderName, report, True, False, False, werknemerWachtwoord, werkgeverWachtwoord) Then Exit Sub
                        Msg = "Pdf bestanden opgeslagen in '" & folderName & "'"
                    End If
                End If
            End If

            Fase = 33
            ' Every path that gets here shows one message: either the saved path or folder, or
            ' "Niets opgeslagen" when the save dialog was cancelled.
            MessageBox.Show(Msg, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostprijs - cmd_PDF_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a target file and exports the shared report to it, with a password only when ffWW
    ''' is non-empty and GeenWachtwoord is False. On cancel it sets Oude to "Niets opgeslagen";
    ''' otherwise ErBnaam ends up holding the chosen path.
    ''' </summary>
    Private Sub SaveEenPdf(Voorstelnaam As String, Optional GeenWachtwoord As Boolean = False, Optional ffWW As String = "")

        Try

            ErBnaam = Voorstelnaam

            Fase = 3
            With sfd_SaveAs
                .AddExtension = True
                .DefaultExt = "PDF"
                .Filter = "(*.pdf)|*.pdf"
                .FileName = ErBnaam

                Fase = 4
                ' The dialog starts in WG(36) when that folder exists, and otherwise in the root
                ' of drive C.
                If Directory.Exists(WG(36)) Then
                    .InitialDirectory = WG(36)
                Else
                    .InitialDirectory = "C:\"
                End If
            End With

            Fase = 7
            If sfd_SaveAs.ShowDialog() = DialogResult.OK Then
                Dim FileNaam As String = sfd_SaveAs.FileName
                ErBnaam = FileNaam
                If ffWW <> "" And Not GeenWachtwoord Then
                    Fase = 8
                    ' The password export needs an open password and blocks editing of content and
                    ' annotations, but allows copying. The options dialog is suppressed so the
                    ' settings here are used as they are.
                    Dim pdfExport As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
                    pdfExport.Document = report
                    pdfExport.Security.UserPassword = ffWW
                    pdfExport.Security.AllowEditContent = False
                    pdfExport.Security.AllowEditAnnotations = False
                    pdfExport.Security.AllowCopyContent = True
                    pdfExport.ShowOptions = False
                    pdfExport.Export(FileNaam)
                Else
                    Fase = 9
                    ' Without a password, the report picks its export format from the file
                    ' extension, which the dialog forces to .pdf.
                    report.Export(FileNaam)
                End If
            Else
                Oude = "Niets opgeslagen"
            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostprijs - SaveEenPdf"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click

        Try

            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            ' The button is disabled while printing so it cannot be clicked twice. Both the normal
            ' path and the catch block enable it again and reset the cursor.
            cmd_Print.Enabled = False

            report.Print()

            Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            ErModule = "PrintenSlips-frm_PrintKostPrijs-cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click

        Try

            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False

            ' Lets the user pick a printer and number of copies, then prints the shared report.
            report.PrintDialog()

            cmd_Setup.Enabled = True
            Cursor = Cursors.Default

        Catch ex As Exception
            ' Uses the same ErModule text as the Print button handler.
            ErModule = "PrintenSlips-frm_PrintKostPrijs-cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0
            ErBnaam = ""
            ' Setting quitingApplication first means FormClosing, which runs on the Close below,
            ' does not show a source form again. The four related forms are closed as well.
            quitingApplication = True
            CloseForm("frm_01Datum")
            CloseForm("frm_01Keuze")
            CloseForm("frm_01WerkgeverOpties")
            CloseForm("frm_01EmployeeKies")
            Close()
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click

        Dim inputForm As New SelnoDor.InputBox
        Dim Msg As String = ""
        Dim choiceMail As String = ""
        Dim choiceMulti As String = ""

        Try
            Fase = 0
            ErBnaam = ""
            If listKostprijsSpecs.Count = 1 Then
                ' The prompt repeats until the answer is 1, 2 or an address that CheckEmail
                ' accepts. Cancel leaves before any PDF is made or program started.
                Do While Not (choiceMail = "1" Or choiceMail = "2" Or CheckEmail(choiceMail, False))
                    Msg = "Kostprijsspecificaties mailen naar:" & Environment.NewLine &
                        "1 = Werknemer " & Emp(26).Trim & Environment.NewLine &
                        "2 = Werkgever " & WG(10).Trim & Environment.NewLine &
                        Environment.NewLine &
                        "Kies 1 of 2 of voer een e-mailadres in."
                    If inputForm.ShowDialog(applicationTitle, Msg, "1", choiceMail, False, 0, 0) = DialogResult.Cancel Then
                        Exit Sub
                    End If
                Loop
                ' A single specification is always sent as one file to the chosen recipient, with
                ' False as the last argument.
                CreatePdfAndEmeelFile(False, report, choiceMail, False)
            Else
                ' From the Datum screen several specifications cannot be mailed, so the method
                ' stops before SyteRex is started.
                If SourceFormName = "Datum" Then
                    MessageBox.Show("Het versturen van kostprijsspecificaties vanuit dit scherm is niet mogelijk.", "Kostprijsspecificaties e-mailen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                ' The prompt text depends on isMultipleEmployees. With several employees, option 1
                ' mails each employee separately instead of naming one address.
                If isMultipleEmployees Then
                    Msg = "kostprijsspecificatie(s) mailen naar:" & Environment.NewLine &
                          "1 = Werknemer (per stuk)" & Environment.NewLine &
                          "2 = Werkgever " & WG(10).Trim & Environment.NewLine &
                          Environment.NewLine &
                          "Kies 1 of 2 of voer een e-mailadres in."
                Else
                    Msg = "Kostprijsspecificatie(s) mailen naar:" & Environment.NewLine &
                          "1 = Werknemer " & Emp(26).Trim & Environment.NewLine &
                          "2 = Werkgever " & WG(10).Trim & Environment.NewLine &
                          Environment.NewLine &
                          "Kies 1 of 2 of voer een e-mailadres in."
                End If
                Do While Not (choiceMail = "1" Or choiceMail = "2" Or CheckEmail(choiceMail, False))
                    If inputForm.ShowDialog(applicationTitle, Msg, "1", choiceMail, False, 0, 0) = DialogResult.Cancel Then
                        Exit Sub
                    End If
                Loop
                If choiceMail = "1" Then
                    ' Option 1 prepares a mail per employee from the specification list, while
                    ' option 2 and a typed address create one PDF. Only option 2 passes True as
                    ' the last argument.
                    MailActiesMeerdereWerkNemers(False, listKostprijsSpecs, report)
                    ' The per-employee mail run is marked with this word, which SyteRex receives
                    ' after the login name.
                    choiceMulti = "SeriePrintenKostPrijs"
                ElseIf choiceMail = "2" Then
                    CreatePdfAndEmeelFile(False, report, choiceMail, True)
                Else
                    CreatePdfAndEmeelFile(False, report, choiceMail, False)
                End If
            End If
            ' The program's argument is the login name, followed by the marker word when there is
            ' one. For example, login "abc" with option 1 gives "abc SeriePrintenKostPrijs", and
            ' otherwise just "abc".
            choiceMulti = (gebruiker.loginNaam + " " + choiceMulti).Trim

            Fase = 40
            ErBnaam = Pad & "SyteRex.exe"
            ' SyteRex is started from Pad on every path that did not leave earlier, so the PDF
            ' must be created before this call.
            System.Diagnostics.Process.Start(ErBnaam, choiceMulti)

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - cmd_Email_Click"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click

        Try
            Fase = 0
            ErBnaam = ""
            ' FormClosing does the rest: it saves the position and shows the source form again.
            Close()

        Catch ex As Exception
            ErModule = "PrintenSlips-frm_PrintKostPrijs-cmd_Terug_Click"
            ErPres()
        End Try

    End Sub

    Private Sub SetToolTips()

        'initializeer objecten'
        Dim toolTips As New ToolTip

        Try
            Fase = 0
            ErBnaam = ""

            'Een tooltip toevoegen aan een knop
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTips.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTips.SetToolTip(cmd_Print, "Print")
            End If
            toolTips.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTips.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTips.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTips.SetToolTip(cmd_Terug, "Terug")
            toolTips.SetToolTip(cmd_Einde, "Einde")

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintKostPrijs - SetToolTips"
            ErPres()
        End Try

    End Sub

    Private Sub frm_01PrintKostPrijs_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Brings the form to the front and gives the Print button focus, so Enter or Space
            ' prints straight away. Any exception here is ignored.
            Me.BringToFront()
            cmd_Print.Focus()
        Catch ex As Exception

        End Try
    End Sub

End Class
