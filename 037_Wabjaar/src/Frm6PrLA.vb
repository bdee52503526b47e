' Builds a C1 print-preview document titled "WAB AWf 30% herzienings-toets" from figures already
' held in shared arrays such as Bsn, Tot and MasLstAangiften, then lets the user print it, export
' it to PDF or e-mail it. Load styles the buttons and preview panes and then calls PrintCumlaDoc.
' PrintCumlaDoc sets up the page, header and footer and appends the report blocks in a fixed
' order. Each block places itself at "prev.bottom", so the call order is the page order, and
' CP.Generate runs last. The PDF and e-mail handlers share one password flow, driven by WG(39) and
' the character at position 40 of WG(40), and both can write those settings back. Closing the form
' may show a backup reminder and always writes the user settings file.
Option Explicit On
Imports SelnoDor.GeneralFunctions
Imports SelnoDor
Imports System.Data.OleDb
Imports System.Drawing.Text

Public Class Frm6PrLA
    ''' <summary>
    ''' Helper that sets the preview buttons, the preview size, the margins and the header and
    ''' footer; it holds no document of its own and works on Prev and CP passed in.
    ''' </summary>
    Dim ReportFunctions As New ReportFunctions
    ''' <summary>
    ''' Replaced in Load by the default layout; it must be filled before SetReportMargins there and
    ''' before SetHeaderFooter in PrintCumlaDoc read it.
    ''' </summary>
    Dim reportItems As New ReportLayOutItems
    Dim Lhnrtje As String
    Dim Trijen As Integer
    Dim JeBentInPrintCorr As Boolean
    ''' <summary>
    ''' Set by the KeyDown handler when Ctrl goes down and cleared by KeyUp on release; MouseWheel
    ''' zooms only while it is True.
    ''' </summary>
    Dim CtrlIsIn As Boolean
    Dim IntrekkingenInAangiftetijdvak As Boolean = False
    Dim ETotTeBetalen As String
    Dim SepaBetaalDd As String

    ''' <summary>
    ''' Runs on every close, including the one started by CmdEinde, so the reminder and the settings
    ''' write finish before that handler goes on to quit.
    ''' </summary>
    Private Sub Frm6PrLA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SelnoDor.GeneralFunctions.SetReportPosition(Me)

            ' The backup reminder appears only when none of the three ModLA flags is set and the
            ' fifth character of WG(43) is not "1".
            If ModLA.CumulatiefLA = False _
                    AndAlso ModLA.JopBel = False _
                    AndAlso ModLA.SjowLevNiet = False Then
                ' Padding with five spaces gives a space instead of an empty result for short
                ' values; either way anything but "1" shows the reminder, e.g. WG(43) = "10"
                ' yields a space. Oude is then overwritten with the message text.
                Oude = Mid(WG(43) & "     ", 5, 1)
                If Mid(WG(43) & "     ", 5, 1) <> "1" Then
                    Oude = "Volgens de leveringsvoorwaarden bent u verplicht en in uw eigen belang adviseren wij u"
                    Oude &= Chr(13)
                    Oude &= "een niet-overschrijfbare kopie te maken van deze administratie."
                    Oude &= Chr(13)
                    Oude &= "U kunt een zip-kopie maken via het menu Beheer."
                    ModLA.MessKop = "Kopie"
                    ModLA.MessBody = Oude
                    ' OK-only information box; the answer lands in ModLA.Antw but closing
                    ' continues whatever it is.
                    ModLA.Antw = MessageBox.Show(ModLA.MessBody, ModLA.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' AlleVarLeeg runs before the settings are saved, whether or not the reminder
            ' appeared.
            AlleVarLeeg()

            ' Only when multiUser equals this fixed value are the last-opened employer and
            ' employee settings, their order and the start-screen setting copied from instellingen
            ' into gebruiker; WriteFile is called with gebruiker in both cases.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - FormClosed"
            ErPres()
        End Try

    End Sub

    Private Sub FrmPrLA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so focus moves on, and it is suppressed so no control also
            ' receives the Enter itself.
            If e.KeyCode = Keys.Enter Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' Both F1 and F2 open the help at Helplink.
                Help.ShowHelp(Me, Helplink)
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Recorded for Ctrl + mouse-wheel zoom; Frm6PrLA_KeyUp clears it again.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One key press scrolls the preview pane 113 single steps, and PageUp mirrors this
                ' upwards; suppressing the key keeps the default page handling from adding its own
                ' move.
                For idx As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For idx As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Numeric keypad plus and minus zoom the preview; unlike the keys above, these are
                ' not suppressed.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "WabJaar - Frm6PrLA - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: the default report items are loaded before the margins are set from
    ''' them, and both are in place before PrintCumlaDoc at the end builds the document with
    ''' reportItems for its header and footer.
    ''' </summary>
    Private Sub FrmPrLA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Try
                ' A failure to bring the form to the front is caught and ignored, so loading still
                ' continues.
                Me.BringToFront()
            Catch ex As Exception

            End Try
            ErBnaam = ""
            Fase = 0
            Fase = 3
            SetToolTips()
            Fase = 5
            ' The preview toolbar buttons are configured before the saved window position is
            ' restored and before any content exists.
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)
            Fase = 7

            'buttonbackcolor
            Fase = 123
            Dim inst As String, Start As Integer, Stopp As Integer, InstBackColor As Integer
            inst = instellingen.KnoppenHoofdmenu
            ' Reads the number between "/KNO" and the next "/" in KnoppenHoofdmenu. InStr is
            ' 1-based and Substring 0-based, so Start + 3 lands on the first digit: for
            ' "/KNO8421504/" InStr gives 1, Start = 4, Stopp = 12 and Substring(4, 12 - 4 - 1)
            ' returns "8421504".
            Start = InStr(inst, "/KNO", CompareMethod.Binary) + 3
            Stopp = InStr(Start + 1, inst, "/", CompareMethod.Binary)
            InstBackColor = ConvertToInt32(inst.Substring(Start, Stopp - Start - 1))
            ' When the "/KNO" value equals 123456, the same parsing is repeated on the "/LOA"
            ' entry and that number is used instead.
            If InstBackColor = 123456 Then
                Start = InStr(inst, "/LOA", CompareMethod.Binary) + 3
                Stopp = InStr(Start + 1, inst, "/", CompareMethod.Binary)
                InstBackColor = ConvertToInt32(inst.Substring(Start, Stopp - Start - 1))
            End If

            ' FromOle reads the integer as an OLE colour, so its low byte is the red part; all six
            ' buttons get the same colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(InstBackColor)
            cmdSetup.BackColor = ColorTranslator.FromOle(InstBackColor)
            cmdPDF.BackColor = ColorTranslator.FromOle(InstBackColor)
            cmdEmail.BackColor = ColorTranslator.FromOle(InstBackColor)
            cmdTerug.BackColor = ColorTranslator.FromOle(InstBackColor)
            CmdEinde.BackColor = ColorTranslator.FromOle(InstBackColor)


            Fase = 129
            ' The form and every part of the preview control, each toolbar strip included, are set
            ' to white.
            Me.BackColor = Color.White
            Me.Prev.LeftToolStripPanel.BackColor = Color.White
            Me.Prev.PreviewNavigationPanel.BackColor = Color.White
            Me.Prev.PreviewOutlineView.BackColor = Color.White
            Me.Prev.PreviewPane.BackColor = Color.White
            Me.Prev.PreviewStatusText.BackColor = Color.White
            Me.Prev.PreviewStatusBar.BackColor = Color.White
            Me.Prev.PreviewTextSearchPanel.BackColor = Color.White
            Me.Prev.PreviewThumbnailView.BackColor = Color.White
            Me.Prev.RightToolStripPanel.BackColor = Color.White
            Me.Prev.TopToolStripPanel.BackColor = Color.White
            Me.Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.Prev.BottomToolStripPanel.BackColor = Color.White
            Me.Prev.ContentPanel.BackColor = Color.White
            Fase = 10

            ' These two shared totals are zeroed just before the report is built.
            WgWghZvw = 0
            WgBijdrZvw = 0

            PrintCumlaDoc()

        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            Fase = 2
            ' The cursor is reset to the default each time the form is activated.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - FormActivated"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ' Called on every resize, so the preview control follows the window size.
            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - FrmPrLA_Resize"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole preview. Every section is appended to CP.Body and positioned relative to
    ''' the element before it, so the order PrintKop, PrintWABMatrix1, PrintWABMatrixResult,
    ''' PrintBetrokkenLA is the order on paper. CP.Generate must come after the last one.
    ''' </summary>
    Private Sub PrintCumlaDoc()
        Try
            ErBnaam = ""
            Fase = 0
            ' Millimetres become the document's default measuring unit; A4 portrait is set just
            ' below.
            CP.DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm    'Units of measurement
            Fase = 5
            CP.DocumentInfo.Title = "Renvofen "
            CP.DocumentInfo.Subject = "WabJaar"
            Prev.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.FitWidth  'Pagina wordt gekrompen naar " enige regel op laatste pagina"
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            Fase = 7
            ' Kop is filled by GetHeaderFooterGegevens and then passed to SetHeaderFooter,
            ' together with the reportItems loaded in Load.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            ' When the first character of WG(21) is not "0", the thirteen vla entries are copied
            ' one place up: vla(0) goes to tijdVak(1), through vla(12) to tijdVak(13). An empty
            ' WG(21) makes Substring throw, and the catch below reports it.
            If WG(21).Substring(0, 1) <> "0" Then
                For n As Integer = 0 To 12
                    tijdVak(n + 1) = vla(n)
                Next
            End If
            PrintKop()
            PrintWABMatrix1()
            PrintWABMatrixResult()
            PrintBetrokkenLA()
            ' Generate lays out everything appended above; the print, setup, PDF and e-mail
            ' buttons later work on this generated CP.
            CP.Generate()
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - PrintCumlaDoc"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an empty text element Milm millimetres below the previous element; whatever is appended
    ''' next starts below that gap.
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try
            'lege ruimte
            Dim rt As New C1.C1Preview.RenderText(CP)
            rt.Y = "prev.bottom + " & Milm.ToString & "mm"
            rt.X = "20mm"
            rt.Text = vbCr
            CP.Body.Children.Add(rt)
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The button stays disabled and the wait cursor stays shown while CP.Print sends the generated
    ''' document to the printer; Refresh makes both visible first.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - CmdPrint_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as printing, but CP.PrintDialog lets the user choose a printer and its settings
    ''' first.
    ''' </summary>
    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmdSetup.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - CmdSetup_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The suggested file name joins WgNr, "WABherzieningstoets" and ModLA.XmlAangTijdvak. The
    ''' dialog starts in WG(36) when that folder exists, otherwise in C:\.
    ''' </summary>
    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            ErBnaam = WgNr & "WABherzieningstoets" & ModLA.XmlAangTijdvak & ".pdf"
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            If IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            ' The title mentions the password when the flag set from ChkNietVragen (character 40
            ' of WG(40)) is "1" and WG(39) is not blank. Padding with 40 spaces keeps
            ' Substring(39, 1) valid for short values.
            If (WG(40) & Space(40)).Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If

            Fase = 5
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Fase = 10

                Dim Vulww As Boolean = False
                Dim ww As String = WG(39)
                ' This padding changes WG(40) itself, so a later SchrijfWgStam stores the padded
                ' value.
                If WG(40).Length < 40 _
                        Then
                    WG(40) &= Space(40)
                End If
                ' With the flag at "1" no dialog appears: a non-blank stored WG(39) protects the
                ' PDF, otherwise it is written without a password.
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        Vulww = False
                    Else
                        Vulww = True
                    End If
                Else
                    ' Otherwise the password dialog opens prefilled with WG(39). Whatever is typed
                    ' is used for this export, but it is stored only when chkOpslaan is checked
                    ' and the text differs from WG(39).
                    Dim FrmWw As New frm_PdfWachtwoord
                    Fase = 12
                    FrmWw.txtWw.Text = WG(39).Trim
                    FrmWw.ShowDialog()
                    Dim SchrijfWeg As Boolean = False
                    Dim Vraag As String = "0"
                    If FrmWw.ChkNietVragen.Checked Then
                        Vraag = "1"
                    End If
                    ' The ChkNietVragen state is written into WG(40) at position 40 only when it
                    ' differs from the current flag.
                    If WG(40).Substring(39, 1) <> Vraag Then
                        WG(40) = VervangDeelString(WG(40), 40, Vraag)
                        SchrijfWeg = True
                    End If
                    ' A single SchrijfWgStam call covers both a changed password and a changed
                    ' flag, so the settings are written at most once per click.
                    If FrmWw.txtWw.Text.Trim <> WG(39).Trim And FrmWw.chkOpslaan.Checked Then
                        WG(39) = FrmWw.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf SchrijfWeg Then
                        SchrijfWgStam()
                    End If
                    ' A blank entry leaves Vulww False, and the file is exported without
                    ' protection.
                    If FrmWw.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        Vulww = True
                        ww = FrmWw.txtWw.Text.Trim
                    End If
                    FrmWw.Dispose()
                End If

                ' The protected path creates a PdfExporter with a user password. It forbids
                ' editing of content and annotations, allows copying, and hides its options dialog
                ' so it writes straight to the chosen file.
                If Vulww Then
                    Fase = 18
                    Dim exp = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    exp.Document = CP
                    exp.Security.UserPassword = ww
                    exp.Security.AllowEditContent = False
                    exp.Security.AllowEditAnnotations = False
                    exp.Security.AllowCopyContent = True
                    exp.ShowOptions = False
                    exp.Export(SaveFileDialog1.FileName)
                Else
                    ' Without a password, CP exports directly to the file name picked in the
                    ' dialog.
                    Fase = 27
                    ErBnaam = SaveFileDialog1.FileName
                    Fase = 29
                    CP.Export(ErBnaam)
                End If

                ' Pause(2) runs before the cursor returns to the default.
                Pause(2)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        ' When VanHist is set the form only closes; otherwise Frm0WgKies is shown first and then
        ' this form closes.
        If VanHist Then
            Me.Close()
        Else
            Frm0WgKies.Show()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same password flow as cmdPDF, but with no save dialog, and then hands a mail
    ''' request with the exported PDF to an external program.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10

            Dim Vulww As Boolean = False
            Dim ww As String = WG(39)
            ' Same padding and flag handling as in cmdPDF: a "1" at position 40 of WG(40) skips
            ' the dialog and uses the stored WG(39) when it is not blank.
            If WG(40).Length < 40 _
                        Then
                WG(40) &= Space(40)
            End If
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    Vulww = False
                Else
                    Vulww = True
                End If
            Else
                Dim FrmWw As New frm_PdfWachtwoord
                Fase = 12
                FrmWw.txtWw.Text = WG(39).Trim
                FrmWw.ShowDialog()
                Dim SchrijfWeg As Boolean = False
                Dim Vraag As String = "0"
                If FrmWw.ChkNietVragen.Checked Then
                    Vraag = "1"
                End If
                If WG(40).Substring(39, 1) <> Vraag Then
                    WG(40) = VervangDeelString(WG(40), 40, Vraag)
                    SchrijfWeg = True
                End If
                If FrmWw.txtWw.Text.Trim <> WG(39).Trim And FrmWw.chkOpslaan.Checked Then
                    WG(39) = FrmWw.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf SchrijfWeg Then
                    SchrijfWgStam()
                End If
                If FrmWw.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    Vulww = True
                    ww = FrmWw.txtWw.Text.Trim
                End If
                FrmWw.Dispose()
            End If


            Dim _ListMailGegevens As New List(Of objMailGegevens)
            Dim _MailGegevens As New objMailGegevens
            Fase = 10

            'bijlage maken
            Dim PdfLoonAangiften As String = Pad & WgNr & "\LMail" & WgNr & "WABHerzieningstoets.pdf"
            ' The attachment path under Pad and the WgNr folder is fixed per WgNr, so each send
            ' replaces the file from the previous one. The protected export mirrors cmdPDF: user
            ' password, no editing of content or annotations, copying allowed, no options dialog.
            If Vulww Then
                Fase = 18
                Dim exp = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                exp.Document = CP
                exp.Security.UserPassword = ww
                exp.Security.AllowEditContent = False
                exp.Security.AllowEditAnnotations = False
                exp.Security.AllowCopyContent = True
                exp.ShowOptions = False
                exp.Export(PdfLoonAangiften)
            Else
                CP.Export(PdfLoonAangiften, True)
            End If

            ' Addressed to the trimmed WG(10). The body reuses the subject in lower case, giving
            ' "Bijgaand uw wab 30% herzieningstoets ".
            _MailGegevens.Email = WG(10).Trim
            _MailGegevens.Onderwerp = "WAB 30% herzieningstoets "
            _MailGegevens.BodyTekst = "Bijgaand uw " & _MailGegevens.Onderwerp.ToLower
            _MailGegevens.listAttachments.Add(PdfLoonAangiften)

            ' CheckBijlages runs after the attachment path is added and before the entry is put
            ' into the list that is written out.
            _MailGegevens.CheckBijlages()

            _ListMailGegevens.Add(_MailGegevens)


            ' The mail list is written first, under the same login name that is then passed to
            ' SyteRex.exe. Keep this order.
            _MailGegevens.WriteFile(_ListMailGegevens, objMailGegevens.eOptie.Verzenden, gebruiker.loginNaam)
            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"
            ' Process.Start returns without waiting for the started program, so the handler ends
            ' while the mail is still being processed elsewhere.
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Loonaangifte-frm_6PrLA-cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a table sized with a header row plus one row for each employee index from 1 to 9999
    ''' whose EmpsDone flag is set.
    ''' </summary>
    Private Sub PrintWABTabelCumulatievenPerWerkn()
        Try
            ErBnaam = ""

            Fase = 90
            'dit is de tabel cumulatieven per werknemer
            Dim rt8 As New C1.C1Preview.RenderTable(CP)
            Dim rw, cl, idx As Integer
            Dim KolommenApr As Integer
            Dim RegelsApr As Integer
            Dim WnCou As Integer
            Fase = 91
            RegelsApr = 1
            KolommenApr = 4

            Dim Regelstel As Integer
            ' Counts the flagged employees to size the table. With three flags set, RegelsApr is
            ' 3, so ApprTAB(3, 4) gives rows 0 to 3 and columns 0 to 4.
            For WnCou = 1 To 9999
                If EmpsDone(WnCou) = True Then
                    Regelstel += 1
                End If
            Next
            RegelsApr = Regelstel
            Regelstel = 0
            'columns1 -> regel 0; kolom 0 tm 5
            '         -> Reguliereregel 1 ; terug naar nul
            Fase = 92
            '* dit is de opmaak van de tabel (kopregel)
            Dim ApprTAB(RegelsApr, KolommenApr) As String
            ApprTAB(0, 0) = "Totalen p wn"
            ApprTAB(0, 1) = "PrAwfLaag"
            ApprTAB(0, 2) = "VerloondeUren"
            ApprTAB(0, 3) = "ContractUren"
            ApprTAB(0, 4) = "Kaldagen"

            '* dit zijn de werkelijke gegevens
            Fase = 76

            For WnCou = 1 To 9999
                If EmpsDone(WnCou) Then
                    Regelstel += 1
                End If
            Next
            Regelstel += 1

            With rt8
                .BreakAfter = C1.C1Preview.BreakEnum.Page  'Bottum Value
                .X = "20mm"
                .Y = "prev.bottom + 6mm" 'Off Sets From Bottom
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center  'Centers Text Vertically
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right  'Aligns Text Right Side
                ' The header row is shaded light grey unless character 17 of WG(40) is "1". Mid
                ' returns an empty string for shorter values, so those are shaded too.
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = System.Drawing.Color.LightGray 'Template For Kop 
                End If

                .Width = C1.C1Preview.Unit.Auto 'Sets Size of table to auto
                ' Column 0 is 44mm wide and columns 1 to 4 are 25mm each, giving 144mm for the
                ' five labelled columns.
                .Cols(0).Width = "44mm"
                For i As Integer = 1 To KolommenApr
                    .Cols(i).Width = "25mm"
                Next
                .Cols(5).Width = "0mm"
                .CellStyle.Padding.All = "1mm" 'Padding of 1mm On Each Side
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left  'Aligns Departments To Left
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Gray) 'Adds The Borders
            End With
            'kopregel
            For rw = 0 To RegelsApr
                For cl = 0 To KolommenApr
                    rt8.Cells(rw, cl).Text = ApprTAB(rw, cl)
                Next
            Next

            CP.Body.Children.Add(rt8)
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - Sub PrintWABTabelCumulatievenPerWerkn"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows BetaaldPP as a 13 by 13 grid under a caption: each row is one aangifte (D1) and each
    ''' column the tijdvak it covers (D2), followed by a totals row.
    ''' </summary>
    Private Sub PrintCumlaTabelMatrix()
        Try
            ErBnaam = ""
            Fase = 90

            'dit is de tabel bedragen in tijdvak

            Dim rtx2 As New C1.C1Preview.RenderText(CP)
            rtx2.Y = "prev.bottom + 6mm"
            With rtx2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Verticaal de aangiften en horizontaal de tijdvakken waarover."
            End With
            CP.Body.Children.Add(rtx2)

            Dim rtbel10 As New C1.C1Preview.RenderTable(CP)
            Dim Kolommen10 As Integer = 15
            Dim Regels10 As Integer = 13
            Dim rw10, cl10 As Integer
            Dim Kopreg As Integer = 0

            ' Declared upper bounds make 16 rows by 14 columns. Row 0 holds "P" and the tijdvak
            ' numbers 1 to 13.
            Dim ChartT10(Kolommen10, Regels10) As String
            ChartT10(0, 0) = "P"
            ChartT10(0, 1) = "1"
            ChartT10(0, 2) = "2"
            ChartT10(0, 3) = "3"
            ChartT10(0, 4) = "4"
            ChartT10(0, 5) = "5"
            ChartT10(0, 6) = "6"
            ChartT10(0, 7) = "7"
            ChartT10(0, 8) = "8"
            ChartT10(0, 9) = "9"
            ChartT10(0, 10) = "10"
            ChartT10(0, 11) = "11"
            ChartT10(0, 12) = "12"
            ChartT10(0, 13) = "13"
            Fase = 76

            ' Rows 1 to 13 hold the aangifte number D1 + 1 in column 0 and the thirteen amounts
            ' BetaaldPP(D1, 0..12) in columns 1 to 13, each formatted through FormatNumber.
            For D1 = 0 To 12
                Kopreg += 1
                ChartT10(Kopreg, 0) = (D1 + 1).ToString
                For D2 = 0 To 12
                    ChartT10(Kopreg, D2 + 1) = FormatNumber(BetaaldPP(D1, D2), 0, False, False, False, 0)
                Next
            Next
            Fase = 791
            Getal = 0
            ' Kopreg is 14 after the loop above, so the totals row sits directly below the
            ' thirteen aangiften. Each column D2 sums BetaaldPP over all thirteen D1 values, with
            ' the shared Getal reset per column. Column 0 of this row gets no label.
            Kopreg += 1
            For D2 = 0 To 12
                Fase = 792
                Fase = 793
                Getal = 0
                For D1 = 0 To 12
                    Getal += BetaaldPP(D1, D2)
                Next
                Fase = 794
                ErBnaam = Kopreg
                ChartT10(Kopreg, D2 + 1) = FormatNumber(Getal, 0, False, False, False, 0)
            Next

            Fase = 803

            With rtbel10
                .BreakAfter = C1.C1Preview.BreakEnum.Page  'Bottum Value
                .X = "20mm"
                .Y = "prev.bottom + 1mm" 'Off Sets From Bottom
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)  'Font & Font Size
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center  'Centers Text Vertically
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right 'Aligns Text Right Side
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = System.Drawing.Color.LightGray 'Template For Kop 
                End If
                .Width = C1.C1Preview.Unit.Auto 'Sets Size of table to auto
                ' Column 0 is 6mm and columns 1 to 13 are 13mm each, 6 + 13 × 13 = 175mm in total.
                ' Here Regels10 serves as the column bound.
                .Cols(0).Width = "6mm"      'Col 0 
                For c = 1 To Regels10
                    .Cols(c).Width = "13mm" 'Col1 .. kolom.. x
                Next
                .CellStyle.Padding.All = "1mm" 'Padding of 1mm On Each Side
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Gray) 'Adds The Borders
            End With

            ' Rows 0 to Kolommen10 - 1 = 14 are copied: the header, the thirteen aangiften and the
            ' totals row.
            For rw10 = 0 To Kolommen10 - 1
                For cl10 = 0 To Regels10
                    rtbel10.Cells(rw10, cl10).Text = ChartT10(rw10, cl10)
                Next
            Next

            CP.Body.Children.Add(rtbel10)
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - Sub PrintCumlaTabelMatrix"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Close runs FormClosing first, with the reminder and the settings write. Then
    ''' SchrijfOpenModuleFix is called with False for "Wabjaar" plus the login name, and the
    ''' application quits.
    ''' </summary>
    Private Sub CmdEinde_Click(sender As Object, e As EventArgs) Handles CmdEinde.Click
        Try
            Me.Close()
            SchrijfOpenModuleFix(False, "Wabjaar" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - CmdEinde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub Frm6PrLA_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            CtrlIsIn = False
        End If

    End Sub

    Private Sub Frm6PrLA_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' Ctrl + wheel zooms the preview. A negative Delta (wheel turned toward the user) zooms
        ' out and any other value zooms in; without Ctrl this handler does nothing.
        If CtrlIsIn Then
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the e-mail button gets a tooltip.
    ''' </summary>
    Private Sub SetToolTips()
        Try
            Dim emailToolTip As New ToolTip()
            ' Set up the ToolTip text for the object
            emailToolTip.SetToolTip(cmdEmail, "Email naar derden ")
        Catch ex As Exception
            ErModule = "WabJaar - Frm6PrLa - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The title uses an absolute Y of 20mm rather than prev.bottom, so it heads the body. The
    ''' three legend lines each follow 2mm below the one before.
    ''' </summary>
    Private Sub PrintKop()
        Try
            Dim rt As New C1.C1Preview.RenderText(CP)
            rt.Y = "20mm"

            With rt
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "WAB AWf 30% herzienings-toets "
            End With
            CP.Body.Children.Add(rt)
            Dim rt2 As New C1.C1Preview.RenderText(CP)
            rt2.Y = "prev.bottom + 2mm"
            With rt2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "ContrUren = contracturen van contracten waarop AWf Laag van toepassing"
            End With
            CP.Body.Children.Add(rt2)
            Dim rt3 As New C1.C1Preview.RenderText(CP)
            rt3.Y = "prev.bottom + 2mm"
            With rt3
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "VerlU = verloonde uren "
            End With
            CP.Body.Children.Add(rt3)
            Dim rt7 As New C1.C1Preview.RenderText(CP)
            rt7.Y = "prev.bottom + 2mm"
            With rt7
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "UitzUren = verloonde uren die onder uitzondering vallen (BBL/21(hoog ook)/WgBetaling) "
            End With
            CP.Body.Children.Add(rt7)
        Catch ex As Exception
            ErModule = "WabJaar - Frm6PrLa - PrintKop"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the entries 1 to bsnL of the shared Bsn array, one per row, under a bold caption 10mm
    ''' below the legend.
    ''' </summary>
    Private Sub PrintWABMatrix1()
        Try
            ErBnaam = ""
            Fase = 0
            Dim rt0 As New C1.C1Preview.RenderText(CP)

            rt0.Y = "prev.bottom + 10mm"

            With rt0
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Cumulatieven per dienstverband (inkomstenverhouding)"
            End With

            CP.Body.Children.Add(rt0)
            Fase = 10

            Dim rt9 As New C1.C1Preview.RenderTable(CP)
            Dim RegelsApr As Integer = 1
            Dim KolommenApr As Integer = 8

            Fase = 91

            RegelsApr = bsnL


            Dim Regelstel As Integer = 0
            Fase = 92
            '* dit is de opmaak van de tabel (kopregel)
            Dim ApprTAB(RegelsApr, KolommenApr) As String
            ' Upper bounds (bsnL, 8) give a header row plus bsnL data rows, in nine columns.
            ApprTAB(0, 0) = "BSN"
            ApprTAB(0, 1) = "Wg"
            ApprTAB(0, 2) = "Emp"
            ApprTAB(0, 3) = "ContrUren"
            ApprTAB(0, 4) = "VerlUren"
            ApprTAB(0, 5) = "UitzUren"
            ApprTAB(0, 6) = "AwfL"
            ApprTAB(0, 7) = "DatAanv"
            ApprTAB(0, 8) = "DatEind"

            ' Bsn columns are taken out of order: columns 1, 2, 3, 6, 7, 17, 8, 14 and 15 fill
            ' display columns 0 to 8, so the value from Bsn column 17 appears before the one from
            ' column 8.
            For wn = 1 To bsnL
                Regelstel += 1
                ApprTAB(Regelstel, 0) = Bsn(wn, 1)
                ApprTAB(Regelstel, 1) = Bsn(wn, 2)
                ApprTAB(Regelstel, 2) = Bsn(wn, 3)
                ApprTAB(Regelstel, 3) = Bsn(wn, 6)
                ApprTAB(Regelstel, 4) = Bsn(wn, 7)
                ApprTAB(Regelstel, 5) = Bsn(wn, 17)
                ApprTAB(Regelstel, 6) = Bsn(wn, 8)
                ApprTAB(Regelstel, 7) = Bsn(wn, 14)
                ApprTAB(Regelstel, 8) = Bsn(wn, 15)
            Next
            Regelstel += 1


            With rt9
                .BreakAfter = C1.C1Preview.BreakEnum.Page  'Bottum Value
                .X = "20mm"
                .Y = "prev.bottom + 2mm" 'Off Set From Top
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center  'Centers Text Vertically
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right  'Aligns Text Right Side
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = System.Drawing.Color.LightGray 'Template For Kop 
                End If
                .Width = C1.C1Preview.Unit.Auto 'Sets Size of table to auto

                ' All nine columns start at 16mm, then Wg and Emp are narrowed to 10mm: 7 × 16 + 2
                ' × 10 = 132mm wide.
                For ck As Integer = 0 To KolommenApr
                    .Cols(ck).Width = "16mm"
                Next
                .Cols(1).Width = "10mm"
                .Cols(2).Width = "10mm"
                .CellStyle.Padding.All = "1mm" 'Padding of 1mm On Each Side
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left  'Aligns Departments To Left
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Gray) 'Adds The Borders
            End With
            ' Rows 0 to bsnL are copied, exactly the rows allocated in ApprTAB.
            For r = 0 To bsnL
                For c = 0 To KolommenApr
                    rt9.Cells(r, c).Text = ApprTAB(r, c)
                Next
            Next

            CP.Body.Children.Add(rt9)
        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - Sub PrintWABMatrix1"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Prints the per-BSN results from the shared Tot array below two lines that explain the tests,
    ''' and colours the cells whose values pass the limits named there.
    ''' </summary>
    Private Sub PrintWABMatrixResult()
        Try
            ErBnaam = ""
            Fase = 10
            Dim rt0 As New C1.C1Preview.RenderText(CP)
            rt0.Y = "prev.bottom + 10mm"
            With rt0
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Resultaten per BSN"
            End With
            CP.Body.Children.Add(rt0)

            Dim rt1 As New C1.C1Preview.RenderText(CP)
            rt1.Y = "prev.bottom + 2mm"
            With rt1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Toets 1 gemCUW = Gemiddelde contracturen per week = ContrUrenLaag/(KaldagenLaag/7). De grens van toets 1 ligt bij 35."
            End With
            CP.Body.Children.Add(rt1)

            Dim rt2 As New C1.C1Preview.RenderText(CP)
            rt2.Y = "prev.bottom + 2mm"
            With rt2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Toets 2 Overschr% = % Overschrijding verloonde uren tov ContrUrenAlles. De grens van toets 2 ligt bij 30."
            End With
            CP.Body.Children.Add(rt2)

            Dim rt9 As New C1.C1Preview.RenderTable(CP)
            Dim RegelsApr As Integer = 1
            Dim KolommenApr As Integer = 8

            Fase = 91
            RegelsApr = totL

            Dim Regelstel As Integer = 0
            Fase = 92
            '* dit is de opmaak van de tabel (kopregel)
            Dim ApprTAB(RegelsApr, KolommenApr) As String
            ' One header row plus totL data rows. Tot columns 1, 5, 3, 4, 8, 10, 6, 9 and 7 fill
            ' display columns 0 to 8 in that order.
            ApprTAB(0, 0) = "BSN"
            ApprTAB(0, 1) = "AwfLaag"
            ApprTAB(0, 2) = "VerlUren"
            ApprTAB(0, 3) = "UitzUren"
            ApprTAB(0, 4) = "ContrUren Laag"
            ApprTAB(0, 5) = "Kaldagen laag"
            ApprTAB(0, 6) = "Toets1 gemCUW"
            ApprTAB(0, 7) = "ContrUren Alles"
            ApprTAB(0, 8) = "Toets2 Overschr%"

            For wn = 1 To totL
                Regelstel += 1
                ApprTAB(Regelstel, 0) = Tot(wn, 1)
                ApprTAB(Regelstel, 1) = Tot(wn, 5)
                ApprTAB(Regelstel, 2) = Tot(wn, 3)
                ApprTAB(Regelstel, 3) = Tot(wn, 4)
                ApprTAB(Regelstel, 4) = Tot(wn, 8)
                ApprTAB(Regelstel, 5) = Tot(wn, 10)
                ApprTAB(Regelstel, 6) = Tot(wn, 6)
                ApprTAB(Regelstel, 7) = Tot(wn, 9)
                ApprTAB(Regelstel, 8) = Tot(wn, 7)

            Next

            With rt9
                .BreakAfter = C1.C1Preview.BreakEnum.Page  'Bottum Value
                .X = "20mm"
                .Y = "prev.bottom + 2mm" 'Off Set From Top
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center  'Centers Text Vertically
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right  'Aligns Text Right Side
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = System.Drawing.Color.LightGray 'Template For Kop 
                End If
                .Width = C1.C1Preview.Unit.Auto 'Sets Size of table to auto

                For ck As Integer = 0 To KolommenApr
                    .Cols(ck).Width = "16mm"
                Next
                .CellStyle.Padding.All = "1mm" 'Padding of 1mm On Each Side
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left  'Aligns Departments To Left
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Gray) 'Adds The Borders
            End With
            ' After a row is copied, its values are compared through ConvertToInt32. A Toets1
            ' value above 35 turns green: 1820 ContrUren Laag over 364 Kaldagen laag gives 1820 /
            ' (364 / 7) = 35, which is not above 35 and stays uncoloured. A Toets2 value above 30
            ' turns yellow.
            For r = 0 To totL
                For c = 0 To KolommenApr
                    rt9.Cells(r, c).Text = ApprTAB(r, c)
                Next
                If ConvertToInt32(ApprTAB(r, 6)) > 35 Then
                    rt9.Cells(r, 6).CellStyle.BackColor = Color.LightGreen
                End If
                ' In data rows, a zero AwfLaag turns green, and when VerlUren equals UitzUren both
                ' of those cells turn green.
                If r <> 0 And ConvertToInt32(ApprTAB(r, 1)) = 0 Then
                    rt9.Cells(r, 1).CellStyle.BackColor = Color.LightGreen
                End If
                If r <> 0 And ConvertToInt32(ApprTAB(r, 2)) = ConvertToInt32(ApprTAB(r, 3)) Then
                    rt9.Cells(r, 2).CellStyle.BackColor = Color.LightGreen
                    rt9.Cells(r, 3).CellStyle.BackColor = Color.LightGreen
                End If
                If ConvertToInt32(ApprTAB(r, 8)) > 30 Then
                    rt9.Cells(r, 8).CellStyle.BackColor = Color.Yellow
                End If

            Next


            CP.Body.Children.Add(rt9)

        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - Sub PrintWabMatrixResult"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the aangiften involved in a one-column table, one row per MasLstAangiften entry, under
    ''' a bold caption.
    ''' </summary>
    Private Sub PrintBetrokkenLA()
        Try
            Dim rtB1 As New C1.C1Preview.RenderTable(CP)
            Dim rtB0 As New C1.C1Preview.RenderText(CP)
            rtB0.Y = "prev.bottom + 10mm"
            With rtB0
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7) 'Font & Font Size
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Loonaangiften die betrokken zijn"
            End With
            CP.Body.Children.Add(rtB0)

            ' MasLstAangiften is 1-based and the table is 0-based. With MLAlaatste = 3, Regels is
            ' 2, so MasT(2, 0) has rows 0 to 2, and entries 1 to 3 land in rows 0 to 2.
            Dim Regels = MLAlaatste - 1
            Dim Kolommen = 0
            Dim rw, cl As Integer

            Dim MasT(Regels, Kolommen) As String
            For fill = 1 To MLAlaatste
                MasT(fill - 1, 0) = MasLstAangiften(fill)
            Next

            With rtB1
                .BreakAfter = C1.C1Preview.BreakEnum.Page  'Bottum Value
                .X = "20mm"
                .Y = "prev.bottom + 2mm" 'Off Set From Top
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center  'Centers Text Vertically
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left  'Aligns Text Left Side
                .CellStyle.Padding.All = "1mm" 'Padding of 1mm On Each Side
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto 'Sets Size of table to auto
                .Cols(0).Width = "60mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Gray) 'Adds The Borders
                ' Row 0, the first listed aangifte, is marked as a page header, so it repeats at
                ' the top of each page the table runs onto.
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
            End With
            For rw = 0 To Regels
                For cl = 0 To Kolommen
                    rtB1.Cells(rw, cl).Text = MasT(rw, cl)
                Next
            Next
            CP.Body.Children.Add(rtB1)

        Catch ex As Exception
            ErModule = "WabJaar - FrmPrLa - Sub PrintBetrokkenLA"
            ErPres()
        End Try
    End Sub

End Class
