''' <summary>
''' Shows a payment statement in a print preview and lets the user print it, choose a printer, save
''' it as PDF or send it by mail. The caller first assigns the two write-only properties with the
''' print options and the statement data. Load then builds the single C1PrintDocument in report
''' through PrintActies and FillTableRange, and attaches it to the preview. The print, setup, PDF
''' and mail handlers all act on that same document, and the PDF and mail paths make the same
''' password decision from WG(39) and WG(40). Closing the form either opens a new
''' frmBetaalSlipPeriode or, after Einde, closes the other forms.
''' </summary>
Public Class frmPrintKasStaat
    ''' <summary>
    ''' Options that decide the optional lines, the extra Gemaakt column and the SEPA footer. It
    ''' must be assigned before Load runs, because PrintActies, FillTableRange and cmd_Email_Click
    ''' read it directly.
    ''' </summary>
    Private kasStaatPrintOpties As objBetalenPrintOpties
    ''' <summary>
    ''' Statement data: title, employer, period line, per-employee rows and totals. Like the
    ''' options, it has to be set before the form loads.
    ''' </summary>
    Private kasStaatGegevens As objBetalenPrintGegevens
    ''' <summary>
    ''' Shared layout helper. Every AddText, AddTable and FindTable call against report goes through
    ''' it.
    ''' </summary>
    Dim reportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' The one document built in Load and reused by the preview, Print, PrintDialog and both PDF
    ''' exports, so every output carries the same content.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    ''' <summary>
    ''' True while Ctrl is held. KeyDown sets it, KeyUp clears it, and MouseWheel reads it to turn
    ''' wheel movement into zooming.
    ''' </summary>
    Dim CtrlIsIn As Boolean

    ''' <summary>
    ''' Write-only entry point for the statement data. The form keeps the reference and reads it
    ''' when Load builds the report.
    ''' </summary>
    Public WriteOnly Property SetKasstaatData As objBetalenPrintGegevens
        Set
            kasStaatGegevens = Value
        End Set
    End Property
    ''' <summary>
    ''' Write-only entry point for the print options, read during Load and again when mailing.
    ''' </summary>
    Public WriteOnly Property PrintOpties As objBetalenPrintOpties
        Set
            kasStaatPrintOpties = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs for both Terug and Einde. Einde sets quitingApplication to True first, so this takes
    ''' the Else branch and closes frmBetaalSlipPeriode and frmWerkgeverKies. Any other close shows
    ''' a new frmBetaalSlipPeriode instead.
    ''' </summary>
    Private Sub frm_PrintKasStaat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Counterpart of the GetReportPosition call made in Load.
            Call SelnoDor.GeneralFunctions.SetReportPosition(Me)
            If SelnoDor.GeneralFunctions.quitingApplication = False Then
                Dim frmBetaalSlipPeriode As New frmBetaalSlipPeriode
                frmBetaalSlipPeriode.Show()
            Else
                frmBetaalSlipPeriode.Close()
                frmWerkgeverKies.Close()
            End If

        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_FormClosing"
            SelnoDor.GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the preview: Enter acts as Tab, F1 or F2 opens the help page, PageUp
    ''' and PageDown scroll, keypad plus and minus zoom, and Ctrl is tracked for wheel zooming.
    ''' </summary>
    Private Sub frm_PrintKasStaat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each handler resets Fase and ErBnaam on entry so values left by earlier steps do not
            ' linger. In every Catch, ErModule names the handler just before ErPres is called.
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Sends a Tab keystroke so Enter moves focus to the next control.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://help.example/kennisbank/betalen")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Ctrl is ingedrukt
                CtrlIsIn = True
                ' SuppressKeyPress keeps the key from reaching the focused control once it has
                ' been handled here.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One PageDown press is carried out as 113 single DoScrollDown steps. Change this
                ' count to change how far one press moves.
                For index = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                ' Mirror of PageDown with the same count, so up and down presses move equal
                ' distances away from the document edges.
                For index = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Keys.Add and Keys.Subtract are the numeric keypad plus and minus keys.
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If

        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Only clears CtrlIsIn. Without this, the wheel would keep zooming after Ctrl is released.
    ''' </summary>
    Private Sub frm_PrintKasStaat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                ' Ctrl is losgelaten
                CtrlIsIn = False
            End If
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_KeyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Styles the buttons and the preview, then builds the whole report before handing it to the
    ''' preview control. Both data properties must already be set.
    ''' </summary>
    Private Sub frm_PrintKasStaat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Replaced by the defaults from GetReportDefaultItems below. PrintActies then changes this
        ' same object step by step.
        Dim reportItems As New SelnoDor.ReportLayOutItems
        Try
            Me.Cursor = Cursors.WaitCursor

            SelnoDor.GeneralFunctions.Fase = 123

            Dim StrKnoppen As String
            Dim p1, p2, Kleur As Integer

            ' The button colour is read from the KnoppenHoofdmenu settings string: it is the
            ' number after the /KNO marker, up to the next slash.
            StrKnoppen = SelnoDor.GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' InStr is 1-based while Substring is 0-based, so p1 (marker position plus 3) lands on
            ' the first character after the marker. Example: for "/KNO255/", InStr gives 1, so p1
            ' = 4 and p2 = InStr(5, ..., "/") = 8. Substring(4, 8 - 4 - 1) then yields "255".
            p1 = InStr(StrKnoppen, "/KNO") + 3
            p2 = InStr(p1 + 1, StrKnoppen, "/")
            Kleur = SelnoDor.GeneralFunctions.ConvertToInt32(StrKnoppen.Substring(p1, p2 - p1 - 1))
            ' When the parsed value equals 123456, the colour is taken from the /EUR marker
            ' instead, parsed the same way.
            If Kleur = 123456 Then
                p1 = InStr(StrKnoppen, "/EUR") + 3
                p2 = InStr(p1 + 1, StrKnoppen, "/")
                Kleur = SelnoDor.GeneralFunctions.ConvertToInt32(StrKnoppen.Substring(p1, p2 - p1 - 1))
            End If

            ' FromOle reads the integer as an OLE colour value. All six buttons get the same
            ' colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(Kleur)

            SelnoDor.GeneralFunctions.Fase = 129
            ' Every part of the preview control is set to white, so no default control colour
            ' shows through.
            Me.BackColor = Color.White
            Me.cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewPane.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            Me.cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ContentPanel.BackColor = Color.White

            ' Order matters here: margins are applied to report before PrintActies adds content,
            ' and the preview gets the document only after it is complete.
            SetToolTips()
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            Call SelnoDor.GeneralFunctions.GetReportPosition(Me)
            reportItems = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, reportItems)
            Call PrintActies(reportItems)
            cpp_PrintPreview.Document = report
            ' The Catch restores the cursor as well, so a failed load does not leave the wait
            ' cursor behind.
            Me.Cursor = Cursors.Default
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_Load"
            SelnoDor.GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Without Ctrl held the wheel event does nothing here. With Ctrl held, the sign of Delta picks
    ''' zoom out or zoom in.
    ''' </summary>
    Private Sub frm_PrintKasStaat_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If CtrlIsIn Then
                ' ctrl is ingedrukt
                If e.Delta < 0 Then
                    ' Als e.delta negatief maak de voorbeeldweergave kleiner
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    ' Is e.delta positief maak de voorbeeldweergave groter
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_MouseWheel"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKasStaat_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Recomputes the preview size from the form on every resize.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_Resize"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the report content into report. reportItems works as a running set of layout
    ''' settings: each AddText or AddTable uses the current left position, font, size and
    ''' positioning flags, and those values persist until changed. Reordering these steps therefore
    ''' changes the layout.
    ''' </summary>
    Private Sub PrintActies(reportItems As SelnoDor.ReportLayOutItems)
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.Fase = 711
            report.DocumentInfo.Title = "LogiSal Betalen"
            report.DocumentInfo.Subject = "Betaalstaat"
            ' Preview at actual size on an A4 portrait page. The column widths below are sized for
            ' this page.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.ActualSize
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            SelnoDor.GeneralFunctions.Fase = 3
            ' Loads header and footer data into Kop, using the trimmed SV(10) and SV(20) joined
            ' together. SetHeaderFooter then applies Kop and SV to the report.
            Call SelnoDor.GeneralFunctions.GetHeaderFooterGegevens(SelnoDor.GeneralFunctions.Kop, Trim(SelnoDor.GeneralFunctions.SV(10)) & Trim(SelnoDor.GeneralFunctions.SV(20)), "", False)
            reportFunctions.SetHeaderFooter(report, reportItems, SelnoDor.GeneralFunctions.Kop, SelnoDor.GeneralFunctions.SV)

            reportItems.positionLeft = 20
            reportItems.fontBold = True
            ' Title line with the current date and time appended.
            reportFunctions.AddText(report, reportItems, kasStaatGegevens.titel & "           Geprint " & Date.Today.ToShortDateString & " " & Date.Now.ToShortTimeString)

            ' From here on, each text is placed relative to the previous one. fontBold is still
            ' True from the title line, so the Werkgever label is printed bold too.
            reportItems.positionToPreviousControl = True
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.fontBold = True
            reportItems.positionLeft = 36
            ' positionOnSameLine together with positionLeft 36 puts the employer name on the
            ' label's line, to its right.
            reportItems.positionOnSameLine = True
            reportFunctions.AddText(report, reportItems, kasStaatGegevens.naamWerkgever)
            reportItems.fontBold = False

            reportItems.positionLeft = 20
            ' Back to separate lines at the left position for the period line and the optional
            ' department line.
            reportItems.positionOnSameLine = False
            reportFunctions.AddText(report, reportItems, kasStaatGegevens.printPeriodeRegel)
            If kasStaatPrintOpties.afdeling <> 0 Then
                reportFunctions.AddText(report, reportItems, "Beperkt tot afdeling " & kasStaatPrintOpties.afdeling)
            End If

            ' FillTableRange looks the table up again by this name, so both places must use the
            ' same string.
            Dim tableName As String = "Kasstaat"

            reportItems.tableName = tableName

            reportItems.positionLeft = 10
            reportItems.positionToPreviousControl = False
            reportItems.fontSize = 6
            ' The table is placed at an absolute top position. It sits 10 units lower when the
            ' extra department line was printed, which keeps it clear of that line.
            If kasStaatPrintOpties.afdeling = 0 Then
                reportItems.positionTop = 50
            Else
                reportItems.positionTop = 60
            End If

            ' Widths, headers and alignments are parallel arrays with one entry per column, so
            ' they must keep the same length and order. Only Bedrag (index 6) is right-aligned.
            ' The widths add up to 190 mm with kolomMaakDatum and 172 mm without, both within the
            ' 210 mm width of the A4 portrait page set above.
            If kasStaatPrintOpties.kolomMaakDatum = True Then
                reportItems.tableColumnWidths = New String() {"10mm", "8mm", "18mm", "30mm", "25mm", "30mm", "16mm", "35mm", "18mm"}
                reportItems.tableColumnHeaders = New String() {"Wn", "Per", "PerDatum", "Naam", "Woonplaats", "Rekening", "Bedrag", "Omschrijving", "Gemaakt"}
                reportItems.alignment = New C1.C1Preview.AlignHorzEnum() {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left}
            Else
                reportItems.tableColumnWidths = New String() {"10mm", "8mm", "18mm", "30mm", "25mm", "30mm", "16mm", "35mm"}
                reportItems.tableColumnHeaders = New String() {"Wn", "Per", "PerDatum", "Naam", "Woonplaats", "Rekening", "Bedrag", "Omschrijving"}
                reportItems.alignment = New C1.C1Preview.AlignHorzEnum() {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left}
            End If

            ' AddTable creates the table from these settings, and FillTableRange then writes the
            ' rows into it. Filling must come after creation, because it finds the table by name.
            reportFunctions.AddTable(report, reportItems)
            FillTableRange(report, tableName, kasStaatGegevens)
            reportItems.positionToPreviousControl = True
            ' Two empty lines after the table, placed relative to it, before the totals block.
            reportFunctions.AddLegeRegel(report, reportItems, 2)


            reportItems.fontSize = 8
            ' The SEPA file location is printed only when both maakSepabestand and
            ' sepaPrintBestandsLocatie are set. The payment date is printed whenever a SEPA file
            ' is made.
            If kasStaatPrintOpties.maakSepabestand Then
                If kasStaatPrintOpties.sepaPrintBestandsLocatie Then
                    reportFunctions.AddText(report, reportItems, "SEPA-bestand naam en locatie " & kasStaatPrintOpties.sepaBestandsNaam)
                End If
                reportFunctions.AddText(report, reportItems, "Betaaldatum: " & kasStaatPrintOpties.sepaBetaalDatum)
            End If
            ' The cash and bank totals are always printed, formatted with two decimals.
            reportFunctions.AddText(report, reportItems, "Per kas: " & SelnoDor.GeneralFunctions.FormatNumber(kasStaatGegevens.totaalPerKas, 2, False, False, False, 0))
            reportFunctions.AddText(report, reportItems, "Per bank: " & SelnoDor.GeneralFunctions.FormatNumber(kasStaatGegevens.totaalPerBank, 2, False, False, False, 0))
            If kasStaatPrintOpties.maakSepabestand Then
                reportFunctions.AddText(report, reportItems, "Aantal posten: " & kasStaatGegevens.aantalPostenSepa)
                reportFunctions.AddText(report, reportItems, "IBAN werkgever: " & kasStaatGegevens.ibanWerkgever)
                ' The skipped-items warning and the *** legend are printed only when
                ' aantalOvergeslagenInSepa evaluates as True.
                If kasStaatGegevens.aantalOvergeslagenInSepa Then
                    reportFunctions.AddText(report, reportItems, "Er zijn 1 of meer posten overgeslagen! Zie kolom bankrekening.")
                    reportFunctions.AddText(report, reportItems, "*** = Werknemer uitgezonderd van Sepa")
                End If
                reportFunctions.AddText(report, reportItems, "Let op: Als u betaalt met Rabo dan kiest u bij Telebankieren niet voor SEPA-xml maar voor Eurobestanden.")
            End If

        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - PrintActies"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The button is disabled while report.Print runs and re-enabled on both the normal and the
    ''' error path, so it cannot be clicked again during a print.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Print_Click"
            SelnoDor.GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Closes without setting quitingApplication, so FormClosing shows frmBetaalSlipPeriode again.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - cmdTerug_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the report as a PDF to a fixed file under Pad and WgNr. It then writes a mail
    ''' request with that PDF and, when a SEPA file is made, the SEPA file as attachments, and
    ''' starts the external mail program.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.Fase = 3
            ' A Nothing or empty name becomes an empty string, so the Trim below can run.
            If kasStaatPrintOpties.sepaBestandsNaam = Nothing Then kasStaatPrintOpties.sepaBestandsNaam = ""
            Dim sepaBijlage As String = kasStaatPrintOpties.sepaBestandsNaam
            If kasStaatPrintOpties.sepaBestandsNaam.Trim <> "" Then
                ' The copy goes to Pad & WgNr & "\cc" & the original file name, overwriting any
                ' earlier copy. Example: with WgNr "12" and a file betaal.xml, the copy is Pad &
                ' "12\ccbetaal.xml".
                Dim bestandsNaam As String = System.IO.Path.GetFileName(kasStaatPrintOpties.sepaBestandsNaam)
                Dim sepaBest As String = SelnoDor.GeneralFunctions.Pad + SelnoDor.GeneralFunctions.WgNr + "\cc" + bestandsNaam
                ' ErBnaam holds the target path while the copy runs and is cleared right after it.
                SelnoDor.GeneralFunctions.ErBnaam = sepaBest
                System.IO.File.Copy(kasStaatPrintOpties.sepaBestandsNaam, sepaBest, True)
                ' From here on sepaBijlage points to the copy, and the copy is what gets
                ' attached below.
                sepaBijlage = sepaBest
            End If
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.Fase = 10
            ' Password decision, the same as in cmd_PDF_Click. If character 40 of WG(40) is "1",
            ' no question is asked and the stored WG(39) is used when it is not blank. Otherwise
            ' the password dialog is shown.
            Dim heeftPw As Boolean = False
            Dim pw As String = SelnoDor.GeneralFunctions.WG(39)
            ' Pads WG(40) so that Substring(39, 1) exists; for example, a 10-character value
            ' becomes 50 characters. The padded value stays in WG(40) and is written back if
            ' SchrijfWgStam runs.
            If SelnoDor.GeneralFunctions.WG(40).Length < 40 Then SelnoDor.GeneralFunctions.WG(40) += Space(40)
            If SelnoDor.GeneralFunctions.WG(40).Substring(39, 1) = "1" Then
                ' Neemt pdf-ww. uit WG.ww als gevuld
                If SelnoDor.GeneralFunctions.WG(39).Trim = "" Then
                    heeftPw = False
                Else
                    heeftPw = True
                End If
            Else
                ' The dialog is prefilled with the stored password. Its ChkNietVragen box becomes
                ' the new character 40, and chkOpslaan decides whether a changed password is
                ' stored.
                Dim fPdfPw As New frm_PdfWachtwoord
                SelnoDor.GeneralFunctions.Fase = 12
                fPdfPw.txtWw.Text = SelnoDor.GeneralFunctions.WG(39).Trim
                fPdfPw.ShowDialog()
                Dim NieuweNietVragen As Boolean = False
                Dim NietVragen As String = "0"
                If fPdfPw.ChkNietVragen.Checked Then
                    NietVragen = "1"
                End If
                If SelnoDor.GeneralFunctions.WG(40).Substring(39, 1) <> NietVragen Then
                    SelnoDor.GeneralFunctions.WG(40) = SelnoDor.GeneralFunctions.VervangDeelString(SelnoDor.GeneralFunctions.WG(40), 40, NietVragen)
                    NieuweNietVragen = True
                End If
                ' SchrijfWgStam is called at most once: either for a changed password that is to
                ' be saved, which also stores any changed flag, or for a changed flag alone.
                If fPdfPw.txtWw.Text.Trim <> SelnoDor.GeneralFunctions.WG(39).Trim And fPdfPw.chkOpslaan.Checked = True Then
                    SelnoDor.GeneralFunctions.WG(39) = fPdfPw.txtWw.Text.Trim
                    SelnoDor.GeneralFunctions.SchrijfWgStam()
                ElseIf NieuweNietVragen = True Then
                    SelnoDor.GeneralFunctions.SchrijfWgStam()
                End If
                ' A typed password is used for this export even when it is not saved. An empty box
                ' leaves heeftPw False, and the PDF is written unprotected.
                If fPdfPw.txtWw.Text.Trim <> "" Then
                    SelnoDor.GeneralFunctions.Fase = 16
                    heeftPw = True
                    pw = fPdfPw.txtWw.Text.Trim
                End If
                fPdfPw.Dispose()
            End If

            Dim listMail As New List(Of SelnoDor.objMailGegevens)
            Dim maildata As New SelnoDor.objMailGegevens


            SelnoDor.GeneralFunctions.Fase = 10
            ' Fixed name per employer, so every mail run writes to the same PDF path.
            Dim strBestand As String = SelnoDor.GeneralFunctions.Pad + SelnoDor.GeneralFunctions.WgNr + "\LMail" + SelnoDor.GeneralFunctions.WgNr + "Betalen.pdf"
            If heeftPw = True Then
                SelnoDor.GeneralFunctions.Fase = 18
                ' Protected export: the user password is needed to open the file, content and
                ' annotations cannot be edited, and copying stays allowed. ShowOptions False skips
                ' the exporter's options dialog.
                Dim exp As C1.C1Preview.Export.PdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                exp.Document = report
                exp.Security.UserPassword = pw
                exp.Security.AllowEditContent = False
                exp.Security.AllowEditAnnotations = False
                exp.Security.AllowCopyContent = True
                exp.ShowOptions = False
                exp.Export(strBestand)
            Else
                ' Without a password, the document's own Export writes the PDF.
                report.Export(strBestand, True)
            End If

            ' The recipient is the address in WG(10). The SEPA attachment is the copy made above,
            ' or the unchanged name when that name was blank.
            maildata.Email = SelnoDor.GeneralFunctions.WG(10)
            maildata.Onderwerp = "Betaalstaat/bestand"
            maildata.BodyTekst = "Bijgaand uw " + maildata.Onderwerp
            maildata.listAttachments.Add(strBestand)
            If kasStaatPrintOpties.maakSepabestand = True Then
                maildata.listAttachments.Add(sepaBijlage)
            End If
            listMail.Add(maildata)
            ' The mail request is written under the login name, and SyteRex.exe is then started
            ' with that same login name as its argument, so the two must match.
            maildata.WriteFile(listMail, SelnoDor.objMailGegevens.eOptie.MaakMail, SelnoDor.GeneralFunctions.gebruiker.loginNaam)

            SelnoDor.GeneralFunctions.Fase = 30
            SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & "SyteRex.exe"
            Process.Start(SelnoDor.GeneralFunctions.ErBnaam, SelnoDor.GeneralFunctions.gebruiker.loginNaam)
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Email_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the report as a PDF at a location the user picks, with the same password rules as
    ''' cmd_Email_Click. Cancelling the save dialog skips everything else.
    ''' </summary>
    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Dim bestandsNaam As String = ""
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The default file name is WgNr followed by Betaalstaat.pdf. The dialog opens in
            ' WG(36) when that folder exists and in C:\ otherwise.
            sfd_SaveAsPdf.FileName = SelnoDor.GeneralFunctions.WgNr & "Betaalstaat.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            If System.IO.Directory.Exists(SelnoDor.GeneralFunctions.WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = SelnoDor.GeneralFunctions.WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "C:\"
            End If
            ' The title mentions a password only when the stored password will be used without
            ' asking. The padding here is applied to a temporary string, so WG(40) itself is not
            ' changed at this point.
            If (SelnoDor.GeneralFunctions.WG(40) + Space(40)).Substring(39, 1) = "1" And SelnoDor.GeneralFunctions.WG(39).Trim <> "" Then
                sfd_SaveAsPdf.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                sfd_SaveAsPdf.Title = "Opslaan PDF"
            End If
            If sfd_SaveAsPdf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                bestandsNaam = sfd_SaveAsPdf.FileName
                SelnoDor.GeneralFunctions.ErBnaam = bestandsNaam
                SelnoDor.GeneralFunctions.Fase = 10

                ' Same rules as in cmd_Email_Click. Flag "1" with a non-blank WG(39) uses that
                ' password without asking; otherwise the dialog decides, and any settings change
                ' is written through SchrijfWgStam.
                Dim heeftPw As Boolean = False
                Dim pw As String = SelnoDor.GeneralFunctions.WG(39)
                If SelnoDor.GeneralFunctions.WG(40).Length < 40 Then SelnoDor.GeneralFunctions.WG(40) += Space(40)
                If SelnoDor.GeneralFunctions.WG(40).Substring(39, 1) = "1" Then
                    ' Nooit vragen om pdf-ww. Neemt pdf-ww. uit WG.ww als gevuld
                    If SelnoDor.GeneralFunctions.WG(39).Trim = "" Then
                        heeftPw = False
                    Else
                        heeftPw = True
                    End If
                Else
                    Dim fPdfPw As New frm_PdfWachtwoord
                    SelnoDor.GeneralFunctions.Fase = 12
                    fPdfPw.txtWw.Text = SelnoDor.GeneralFunctions.WG(39).Trim
                    fPdfPw.ShowDialog()
                    Dim NieuweNietVragen As Boolean = False
                    Dim NietVragen As String = "0"
                    If fPdfPw.ChkNietVragen.Checked Then
                        NietVragen = "1"
                    End If
                    If SelnoDor.GeneralFunctions.WG(40).Substring(39, 1) <> NietVragen Then
                        SelnoDor.GeneralFunctions.WG(40) = SelnoDor.GeneralFunctions.VervangDeelString(SelnoDor.GeneralFunctions.WG(40), 40, NietVragen)
                        NieuweNietVragen = True
                    End If
                    If fPdfPw.txtWw.Text.Trim <> SelnoDor.GeneralFunctions.WG(39).Trim And fPdfPw.chkOpslaan.Checked = True Then
                        SelnoDor.GeneralFunctions.WG(39) = fPdfPw.txtWw.Text.Trim
                        SelnoDor.GeneralFunctions.SchrijfWgStam()
                    ElseIf NieuweNietVragen = True Then
                        SelnoDor.GeneralFunctions.SchrijfWgStam()
                    End If
                    If fPdfPw.txtWw.Text.Trim <> "" Then
                        SelnoDor.GeneralFunctions.Fase = 16
                        heeftPw = True
                        pw = fPdfPw.txtWw.Text.Trim
                    End If
                    fPdfPw.Dispose()
                End If

                ' Encrypted export with the same permissions as the mail path; without a password,
                ' a plain export.
                If heeftPw = True Then
                    SelnoDor.GeneralFunctions.Fase = 18
                    Dim exp As C1.C1Preview.Export.PdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    exp.Document = report
                    exp.Security.UserPassword = pw
                    exp.Security.AllowEditContent = False
                    exp.Security.AllowEditAnnotations = False
                    exp.Security.AllowCopyContent = True
                    exp.ShowOptions = False
                    exp.Export(bestandsNaam)
                Else
                    SelnoDor.GeneralFunctions.Fase = 30
                    report.Export(bestandsNaam, True)
                End If

                SelnoDor.GeneralFunctions.Pause(2) ' wachten tot bestand klaar is 

                Me.Cursor = Cursors.Default
            End If
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - cmd_PDF_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the print dialog for report. The button stays disabled while the dialog is open and is
    ''' re-enabled on both paths.
    ''' </summary>
    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Setup_Click"
            SelnoDor.GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Sets quitingApplication before closing, so FormClosing closes frmBetaalSlipPeriode and
    ''' frmWerkgeverKies instead of showing a new period form.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.quitingApplication = True
            Me.Close()
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Einde_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one table row per entry of listKasstaatGegevens, then a spacer row and a total row.
    ''' </summary>
    Private Sub FillTableRange(report As C1.C1Preview.C1PrintDocument, tableName As String, kasStaatGegevens As objBetalenPrintGegevens)
        Dim rt As C1.C1Preview.RenderTable = Nothing
        ' Data rows start at 1. Row 0 is not written here, since the headers were passed to
        ' AddTable.
        Dim rowIndex As Integer = 1
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            rt = reportFunctions.FindTable(report, tableName)
            ' If the named table is not found, no rows are written and no error is raised.
            If rt Is Nothing Then Exit Sub
            For Each werknemer As objWerknemerGegevens In kasStaatGegevens.listKasstaatGegevens
                With rt
                    .Cells(rowIndex, 0).Text = werknemer.nummer
                    .Cells(rowIndex, 1).Text = werknemer.periode
                    ' Slashes in the dates become dashes, so a value in the form dd/mm/yyyy is
                    ' shown as dd-mm-yyyy.
                    .Cells(rowIndex, 2).Text = werknemer.periodeDatum.Replace("/", "-")
                    .Cells(rowIndex, 3).Text = werknemer.naam
                    .Cells(rowIndex, 4).Text = werknemer.woonPlaats
                    .Cells(rowIndex, 5).Text = werknemer.iban
                    .Cells(rowIndex, 6).Text = werknemer.bedrag
                    .Cells(rowIndex, 7).Text = werknemer.omschrijving
                    ' Column 8 exists only when PrintActies defined nine columns; the same
                    ' kolomMaakDatum flag guards both places.
                    If kasStaatPrintOpties.kolomMaakDatum = True Then
                        .Cells(rowIndex, 8).Text = werknemer.gemaaktOp.Replace("/", "-")
                    End If
                End With
                rowIndex += 1
            Next
            ' After the loop, rowIndex is one past the last data row. Example: 3 employees fill
            ' rows 1 to 3; row 4 gets a blank in column 5, and row 5 gets Totaal in column 5 with
            ' nettoTotaal in the Bedrag column 6. An empty list puts the blank in row 1 and the
            ' total in row 2.
            rt.Cells(rowIndex, 5).Text = " "
            rt.Cells(rowIndex + 1, 5).Text = "Totaal"
            rt.Cells(rowIndex + 1, 6).Text = SelnoDor.GeneralFunctions.FormatNumber(kasStaatGegevens.nettoTotaal, 2, False, False, False, 0)
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - FillTableRange"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets tooltips for the six buttons. The print tooltip names the configured printer.
    ''' </summary>
    Private Sub SetToolTips()
        Dim toolTip1 As New ToolTip()
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' In VB, <> Nothing is False for both Nothing and an empty string. A missing or empty
            ' printer name, or "0", therefore gives the plain Print tooltip.
            If SelnoDor.GeneralFunctions.instellingen.printerNaam <> Nothing And SelnoDor.GeneralFunctions.instellingen.printerNaam <> "0" Then
                toolTip1.SetToolTip(cmd_Print, "Print naar " & SelnoDor.GeneralFunctions.instellingen.printerNaam)
            Else
                toolTip1.SetToolTip(cmd_Print, "Print")
            End If
            toolTip1.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTip1.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTip1.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip1.SetToolTip(cmd_Terug, "Terug")
            toolTip1.SetToolTip(cmd_Einde, "Einde")
        Catch objException As Exception
            SelnoDor.GeneralFunctions.ErModule = "Kasstaat - frm_PrintKasStaat - SetToolTips"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub


End Class
