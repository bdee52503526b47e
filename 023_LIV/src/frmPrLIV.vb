' Builds a print preview of a per-employee subsidy specification (LIV, LKV and youth LIV) and lets
' the user print it, save it as PDF or mail it. On load the form styles its buttons and preview,
' zeroes a set of shared totals and calls PrintCumlaDoc. PrintCumlaDoc adds a heading, a legend
' and a per-employee table to the document CP, adds a table of flagged bookings when VerzStatusTlr
' is positive, and then generates the document. Layout depends on call order, because most blocks
' are placed relative to the bottom of the block added before them. All figures are read from
' shared arrays and thresholds such as EmpsDone, LnSV, the hour arrays and AP; none are loaded
' here.
Imports C1.C1Report
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.IO
Imports C1.C1Preview
Imports C1.C1Pdf
Imports System.Drawing.Printing
Imports C1.Win.C1Preview
Imports SelnoDor
''' <summary>
''' Preview form for the subsidy specification; the rendered document is CP and the viewer showing
''' it is Prev.
''' </summary>
Public Class FrmPrLiv

    ''' <summary>
    ''' Helper that styles Prev, sizes it on resize and applies margins and header/footer to CP from
    ''' reportItems.
    ''' </summary>
    Private ReportFunctions As New SelnoDor.ReportFunctions()
    ''' <summary>
    ''' Replaced in Load by the default layout items, which must happen before PrintCumlaDoc uses it
    ''' for the header and footer.
    ''' </summary>
    Private reportItems As New SelnoDor.ReportLayOutItems()
    Private Lhnrtje As String
    Private Trijen As Integer
    Private JeBentInPrintCorr As Boolean
    ''' <summary>
    ''' True while Ctrl is held: KeyDown sets it, KeyUp clears it, and the mouse-wheel handler zooms
    ''' only while it is set.
    ''' </summary>
    Private CtrlIsIn As Boolean

    Private Sub FrmPrLA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so it moves focus to the next control, and suppressed so
            ' the focused control never sees the Enter.
            If e.KeyCode = Keys.Enter Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/specificatie-lkv-liv-en-jeugd-liv-logisal")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Only records that Ctrl is down, so Ctrl plus the mouse wheel can zoom the
                ' preview.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One keypress repeats the preview's small scroll step many times to move by
                ' roughly a page; suppressing the key stops the focused control from also handling
                ' it.
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The numeric keypad plus and minus keys zoom the preview in and out.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLA - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A failure to bring the form to the front is swallowed on purpose, so the rest of the
            ' load still runs.
            Try
                Me.BringToFront()
            Catch ex As Exception

            End Try
            ErBnaam = ""
            Fase = 0
            Fase = 3
            SetToolTips()
            Fase = 5
            ' Prev must be styled and the margins and default items applied before PrintCumlaDoc
            ' builds the document; GetReportPosition runs in between with this form.
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)

            Fase = 7
            Me.Text = "LIV " & ModLA.Jaar
            Fase = 9
            Dim Lm As Integer
            Fase = 123
            ' The button colour is parsed from a settings string by tag. Example: for
            ' "/KNO255/LOA..." InStr gives 1, so Teken is 4 (0-based, just after "/KNO"), T2 is 8
            ' (1-based position of the next "/"), and Substring(4, 3) yields "255".
            Dim knoppen = GeneralFunctions.instellingen.KnoppenHoofdmenu
            Dim Teken = InStr(knoppen, "/KNO") + 3
            Dim T2 = InStr(Teken + 1, knoppen, "/")
            Lm = ConvertToInt32(knoppen.Substring(Teken, T2 - Teken - 1))
            ' If the /KNO value parses as 123456, the value after "/LOA" is read the same way and
            ' used instead.
            If Lm = 123456 Then
                Teken = InStr(knoppen, "/LOA") + 3
                T2 = InStr(Teken + 1, knoppen, "/")
                Lm = ConvertToInt32(knoppen.Substring(Teken, T2 - Teken - 1))
            End If
            ' FromOle reads Lm as an OLE colour value; all five buttons get the same colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(Lm)
            cmdSetup.BackColor = ColorTranslator.FromOle(Lm)
            cmdPDF.BackColor = ColorTranslator.FromOle(Lm)
            cmdEmail.BackColor = ColorTranslator.FromOle(Lm)
            CmdEinde.BackColor = ColorTranslator.FromOle(Lm)

            Fase = 129
            ' Every panel and toolbar of the preview is set to white so they all match the form
            ' background.
            Me.BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White


            Fase = 10
            ' These shared accumulators are reset before the document is built so that totals from
            ' an earlier run cannot carry over.
            ETIngLbPh = 0
            ETPrWaoAof = 0
            ETPrWgaWhk = 0
            ETPrAwf = 0
            ETPrWgf = 0
            ETBijdrZvw = 0
            WgIngLbPh = 0
            WgPrWaoAof = 0
            WgPrWgaWhk = 0
            WgPrAwf = 0
            WgPrWgf = 0
            ETBijdrZvw = 0
            WgWghZvw = 0
            WgBijdrZvw = 0
            ' Builds and generates the whole document while the form is still loading, so the
            ' preview is filled when it first appears.
            PrintCumlaDoc()
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - FormLoad"
            ErPres()
        End Try

    End Sub

    Private Sub FrmPrLA_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Resets a wait cursor that a button handler may have left on the form.
            Fase = 2
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - FormActivated"
            ErPres()
        End Try

    End Sub

    Private Sub FrmPrLA_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ' Refits the preview to the form on every resize.
            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - FrmPrLA_Resize"
            ErPres()
        End Try
    End Sub
    Private Sub PrintCumlaDoc()
        Try
            ErBnaam = ""
            Fase = 0
            ' Sets millimetres as the default unit for CP.
            CP.DefaultUnit = UnitTypeEnum.Millimeter
            Fase = 5
            CP.DocumentInfo.Title = "Renvofen "
            CP.DocumentInfo.Subject = "Specificatie LIV"
            ' AutoOverflow lets the print options scale pages that do not fit the paper.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.AutoOverflow
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = PaperKind.A4
            Fase = 7
            ' Fills Kop with header/footer data and applies it to CP before any body content is
            ' added.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            ' When the first character of WG(21) is not "0", vla(0..12) is copied into
            ' tijdVak(1..13), shifted one place up.
            If WG(21).Substring(0, 1) <> "0" Then
                For q = 0 To 12
                    tijdVak(q + 1) = vla(q)
                Next
            End If
            ' Order matters: the heading is placed first at fixed positions, the legend and table
            ' follow it, and the flagged-bookings table is added last because each block is
            ' positioned from the one before it.
            PrintCumlaKop()
            PrintCumlaTabelCumulatievenPerWerkn()
            Fase = 91
            ' The flagged-bookings section is added only when VerzStatusTlr counts at least one
            ' entry.
            If VerzStatusTlr > 0 Then
                PrintTabelAfwijkingen()
            End If
            ' Generate must run after all children are added; blocks added later would not appear
            ' in the rendered pages.
            CP.Generate()

        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - PrintCumlaDoc"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds an empty text block Milm millimetres below the previous block, which serves as vertical
    ''' white space of that height.
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try
            Dim obenL = New C1.C1Preview.RenderText(CP)
            ' "prev.bottom + n" positions the block relative to the bottom of the previously added
            ' sibling.
            obenL.Y = "prev.bottom + " & Milm.ToString & "mm"
            obenL.X = "20mm"
            obenL.Text = vbCr
            CP.Body.Children.Add(obenL)

        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button stays disabled while CP.Print runs so a second click cannot start another
            ' print job.
            cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As System.Exception
            ErModule = "Liv - FrmPrLiv - CmdPrint_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmdSetup.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()
            ' Opens the print dialog so the user can choose a printer and the number of copies
            ' before printing.
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - CmdSetup_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            ' Proposes a default file name made of the employer number, "LIV" and the declaration
            ' period, for example "123LIV" plus the period plus ".pdf".
            ErBnaam = WgNr & "LIV" & XmlAangTijdvak + ".pdf"
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            ' Starts in the folder held in WG(36) when that folder exists, otherwise in C:\.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Fase = 7
                ErBnaam = SaveFileDialog1.FileName
                Fase = 9
                ' Exports only when the dialog returns OK; cancelling leaves no file. The dialog's
                ' filter and DefaultExt keep the chosen name ending in .pdf.
                CP.Export(ErBnaam)
            End If
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - CmdPDF_Click"
            ErPres()
        End Try

    End Sub

    Private Sub FrmPrLA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' User settings are written on close only when the whole application is quitting.
            If quitingApplication Then
                instellingen.WriteFile(gebruiker)
            End If
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim MailLijst As List(Of SelnoDor.objMailGegevens) = New List(Of SelnoDor.objMailGegevens)
            Dim Mail As New SelnoDor.objMailGegevens
            Fase = 10
            ' The attachment is written into the employer's subfolder under Pad, with a fixed name
            ' per employer, so each mail run overwrites the previous file.
            Dim BnaamPdf = Pad & WgNr & "\LMail" & WgNr & "LIV.pdf"
            CP.Export(BnaamPdf, True)
            Mail.Email = WG(10)
            Mail.Onderwerp = "LIV "
            ' The body reuses the subject in lower case, giving "Bijgaand uw liv ".
            Mail.BodyTekst = "Bijgaand uw " & Mail.Onderwerp.ToLower
            Mail.listAttachments.Add(BnaamPdf)
            ' Validates the attachment list of Mail before Mail is queued.
            Mail.CheckBijlages()
            MailLijst.Add(Mail)
            ' The mail list is written to file with the automatic-send option before the external
            ' program in Pad is started with the login name as its argument.
            Mail.WriteFile(MailLijst, objMailGegevens.eOptie.enmVerzendAutomatisch, gebruiker.loginNaam)
            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Specificatie LIV-frm_6PrLA-cmd_Email_Click"
            ErPres()
        End Try

    End Sub
    Private Sub PrintCumlaKop()
        Try
            ErBnaam = ""
            Fase = 0
            ' The employer line sits at a fixed 20 mm from the top, and the subtitle follows 2 mm
            ' below it.
            Dim hulp As New C1.C1Preview.RenderText(CP)
            hulp.Y = "20mm"
            With hulp
                ' Every text block in this report uses a 7-point font of the document's own font
                ' family.
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Werkgever " & WgNaam
            End With
            CP.Body.Children.Add(hulp)
            Dim obenL = New C1.C1Preview.RenderText(CP)
            obenL.Y = "prev.bottom + 2mm"
            With obenL
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "LKV en LIV opstelling subsidie via de gemaakte loonaangiften."
            End With
            CP.Body.Children.Add(obenL)

        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - PrintCumLaKop"
            ErPres()
        End Try


    End Sub
    Private Sub PrintCumlaTabelCumulatievenPerWerkn()
        Try
            ErBnaam = ""
            Fase = 10

            ' The legend starts at a fixed 40 mm rather than relative to the heading; every block
            ' after it is placed relative to the block before it.
            Dim obenL1 = New C1.C1Preview.RenderText(CP)
            obenL1.Y = "40mm"
            With obenL1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Deze specificatie is alleen zinvol als u alle loonaangiften gemaakt heeft."
            End With
            CP.Body.Children.Add(obenL1)
            Dim obenL2 = New C1.C1Preview.RenderText(CP)
            obenL2.Y = "prev.bottom + 1mm"
            With obenL2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Uren komen uit de loonaangiften en kunnen door afronding (behoorlijk) afwijken van de loonstaat."
            End With
            CP.Body.Children.Add(obenL2)
            Fase = 20
            Dim obenL3 = New C1.C1Preview.RenderText(CP)
            obenL3.Y = "prev.bottom + 1mm"
            With obenL3
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Meerdere dienstverbanden worden samengeteld. Zie kolom IKV (= aantal inkomstenverhoudingen)."
            End With
            CP.Body.Children.Add(obenL3)
            Fase = 25
            Dim obenLIV = New C1.C1Preview.RenderText(CP)
            obenLIV.Y = "prev.bottom + 3mm"
            With obenLIV
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "LIV (Lage InkomensVoordeel):"
            End With
            CP.Body.Children.Add(obenLIV)
            Fase = 30
            Dim obenIV1 = New C1.C1Preview.RenderText(CP)
            obenIV1.Y = "prev.bottom + 1mm"
            With obenIV1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                ' Builds the legend line from the same thresholds (GrensHoogOnder, GrensHoogBoven,
                ' SubsHoog, MaxHoog) that the per-employee LIV calculation below uses.
                .Text = "LIV: Uurloongrenzen " & Mooigetal(GrensHoogOnder) & " t/m " & Mooigetal(GrensHoogBoven) & " = " & Mooigetal(SubsHoog) & " Max " & Mooigetal(MaxHoog) & "."
            End With
            CP.Body.Children.Add(obenIV1)
            Fase = 40


            Dim obenIV3 = New C1.C1Preview.RenderText(CP)
            obenIV3.Y = "prev.bottom + 1mm"
            With obenIV3
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                ' Jaaruren is the minimum total of regular plus AOW hours an employee needs before
                ' any LIV is computed.
                .Text = "Minimaal " & Jaaruren.ToString() & " uren. Uren kolom AOW zijn na AOW gerechtigde leeftijd."
            End With
            CP.Body.Children.Add(obenIV3)
            Fase = 50

            Dim obenIV4 = New C1.C1Preview.RenderText(CP)
            obenIV4.Y = "prev.bottom + 1mm"
            With obenIV4
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Aow in loop van het jaar: dan tellen uren hele jaar maar subsidie alleen over niet-aow uren."
            End With
            CP.Body.Children.Add(obenIV4)
            Fase = 55
            Dim obenLKV = New C1.C1Preview.RenderText(CP)
            obenLKV.Y = "prev.bottom + 3mm"
            With obenLKV
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "LKV (LoonKostenVoordeel):"
            End With
            CP.Body.Children.Add(obenLKV)
            Fase = 60
            Dim obenLKV1 = New C1.C1Preview.RenderText(CP)
            obenLKV1.Y = "prev.bottom + 1mm"
            With obenLKV1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                ' Shows the rate AP(120) and maximum AP(121) that the calculation below uses for
                ' LKVO.
                .Text = "LKVO=Oudere LKVA=Arbeidsgehandicapte LKVH=Herplaatst: Subs per uur " & Mooigetal(AP(120)) & " Max " & Mooigetal(AP(121)) & "."
            End With
            CP.Body.Children.Add(obenLKV1)
            Fase = 70
            Dim obenLKV2 = New C1.C1Preview.RenderText(CP)
            obenLKV2.Y = "prev.bottom + 1mm"
            With obenLKV2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                ' Shows the rate AP(124) and maximum AP(125) that the calculation below uses for
                ' LKVD.
                .Text = "LKVD=Doelgroep: Subs per uur " & Mooigetal(AP(124)) & " Max " & Mooigetal(AP(125)) & "."
            End With
            CP.Body.Children.Add(obenLKV2)
            Fase = 80
            Dim obenJG = New C1.C1Preview.RenderText(CP)
            obenJG.Y = "prev.bottom + 3mm"
            With obenJG
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Jeugd LIV:"
            End With
            CP.Body.Children.Add(obenJG)
            Fase = 84
            Dim obenJG1 = New C1.C1Preview.RenderText(CP)
            obenJG1.Y = "prev.bottom + 1mm"
            With obenJG1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Leeftijd op 31 december vorig jaar: zie kolom Lft VJ."
            End With
            CP.Body.Children.Add(obenJG1)
            Fase = 86

            Fase = 88
            Dim obenIV5 = New C1.C1Preview.RenderText(CP)
            obenIV5.Y = "prev.bottom + 1mm"
            With obenIV5
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                ' Each age line shows four consecutive AP entries: lower and upper hourly-wage
                ' bound, subsidy per hour and maximum (135-138 for age 20, 140-143 for 19, 145-148
                ' for 18).
                .Text = "20 jaar uurloongrenzen: " & Mooigetal(AP(135)) & " t/m " & Mooigetal(AP(136)) & ". Subsidie/uur " & Mooigetal(AP(137)) & ". Max " & Mooigetal(AP(138)) & "."
            End With
            CP.Body.Children.Add(obenIV5)
            Fase = 90
            Dim obenIV6 = New C1.C1Preview.RenderText(CP)
            obenIV6.Y = "prev.bottom + 1mm"
            With obenIV6
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "19 jaar uurloongrenzen: " & Mooigetal(AP(140)) & " t/m " & Mooigetal(AP(141)) & ". Subsidie/uur " & Mooigetal(AP(142)) & ". Max " & Mooigetal(AP(143)) & "."
            End With
            CP.Body.Children.Add(obenIV6)
            Fase = 86
            Dim obenIV7 = New C1.C1Preview.RenderText(CP)
            obenIV7.Y = "prev.bottom + 1mm"
            With obenIV7
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "18 jaar uurloongrenzen: " & Mooigetal(AP(145)) & " t/m " & Mooigetal(AP(146)) & ". Subsidie/uur " & Mooigetal(AP(147)) & ". Max " & Mooigetal(AP(148)) & "."

            End With
            CP.Body.Children.Add(obenIV7)
            Fase = 170
            Dim obenP = New C1.C1Preview.RenderText(CP)
            obenP.Y = "prev.bottom + 3mm"
            With obenP
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Deze bedragen worden door LogiSal niet in een journaal verwerkt. "
            End With
            CP.Body.Children.Add(obenP)
            Fase = 190

            ' The table has 15 columns (0 to 14) and one row per processed employee, plus a header
            ' row and a total row.
            Dim table1 As New RenderTable(CP)
            Dim RijAant = 1
            Dim KolAant = 14

            Dim EmpAant As Integer
            ' Counts the employee numbers 1 to 9999 flagged in EmpsDone; that count, plus one for
            ' the total row, sets the last row index. Example: 3 employees give RijAant 4, with
            ' the header in row 0, employees in rows 1-3 and the total in row 4.
            For q = 1 To 9999
                If EmpsDone(q) Then EmpAant += 1
            Next
            RijAant = EmpAant + 1

            ' EmpAant is reused as the row counter for the fill loop, so it must be reset to zero
            ' here.
            EmpAant = 0
            Fase = 91
            Dim rapPrint(RijAant, KolAant) As String
            Fase = 92
            rapPrint(0, 0) = "Naam"
            rapPrint(0, 1) = "Lft VJ"
            rapPrint(0, 2) = "ikv"
            rapPrint(0, 3) = "SV-loon"
            rapPrint(0, 4) = "Uren"
            rapPrint(0, 5) = "Uren AOW"
            rapPrint(0, 6) = "Gem Uurl"
            rapPrint(0, 7) = "uren LKVO"
            rapPrint(0, 8) = "uren LKVA"
            rapPrint(0, 9) = "uren LKVD"
            rapPrint(0, 10) = "uren LKVH"
            rapPrint(0, 11) = "Subs uur"
            rapPrint(0, 12) = "Subs tot"
            rapPrint(0, 13) = "Jeugd Liv uur"
            rapPrint(0, 14) = "Jeugd Liv subs"

            Fase = 172
            Dim TotSubs As Double = 0

            ' The loop runs in employee-number order, so rows appear sorted by employee number,
            ' not by name.
            For q = 1 To 9999
                If EmpsDone(q) Then
                    EmpAant += 1
                    Oude = ""
                    ' Finds the name by searching EmpDex for this number; if no entry matches,
                    ' Oude stays empty and the name cell is blank.
                    For S = 1 To EmpLaatste
                        If ConvertToInt32(EmpDex(S)) = q Then
                            Oude = Naamdex(S).Trim
                            ' Names longer than 33 characters are cut to 32; a name of exactly 33
                            ' characters is kept whole.
                            If Oude.Length > 33 Then Oude = Oude.Substring(0, 32)
                            Exit For
                        End If
                    Next S

                    Fase = 173
                    rapPrint(EmpAant, 0) = Oude
                    rapPrint(EmpAant, 1) = FormatNumber(Jlft(q), 0, False, False, False, 0)
                    rapPrint(EmpAant, 2) = FormatNumber(AantIKV(q), 0, False, False, False, 0)
                    rapPrint(EmpAant, 3) = FormatNumber(LnSV(1, q, 0), 2, False, False, False, 0)
                    rapPrint(EmpAant, 4) = FormatNumber(AantVerlUGew(1, q, 0), 0, False, False, False, 0)
                    rapPrint(EmpAant, 5) = FormatNumber(AantVerlUAow(1, q, 0), 0, False, False, False, 0)

                    rapPrint(EmpAant, 7) = FormatNumber(UrenLkvOud(q, 14), 0, False, False, False, 0)
                    rapPrint(EmpAant, 8) = FormatNumber(UrenLkvAgh(q, 14), 0, False, False, False, 0)
                    rapPrint(EmpAant, 9) = FormatNumber(UrenLkvDgr(q, 14), 0, False, False, False, 0)
                    rapPrint(EmpAant, 10) = FormatNumber(UrenLkvHer(q, 14), 0, False, False, False, 0)
                    Dim Uurloon As Double = 0

                    ' The average hourly wage is SV wage divided by all hours (regular plus AOW),
                    ' rounded to 2 decimals, and it stays 0 when either the wage or the hours are
                    ' zero. Example: 30000 over 1500 hours gives 20.00.
                    If LnSV(1, q, 0) > 0 And (AantVerlUGew(1, q, 0) + AantVerlUAow(1, q, 0)) > 0 Then
                        Fase = 762
                        Uurloon = AfrondXDec(LnSV(1, q, 0) / (AantVerlUGew(1, q, 0) + AantVerlUAow(1, q, 0)), 2)

                    End If

                    rapPrint(EmpAant, 6) = FormatNumber(Uurloon, 2, False, False, False, 0)
                    Dim SubsLiv As Double = 0
                    Dim LomLgLiv As Double = 0
                    ' LIV applies only when total hours reach Jaaruren and the hourly wage lies
                    ' within the inclusive bounds. Only non-AOW hours are paid, capped at MaxHoog.
                    ' Example with made-up figures: 1200 hours at 0.50 gives 600, which a cap of
                    ' 500 reduces to 500.
                    If ((AantVerlUGew(1, q, 0) + AantVerlUAow(1, q, 0)) >= Jaaruren) Then
                        If (Uurloon >= GrensHoogOnder And Uurloon <= GrensHoogBoven) Then
                            LomLgLiv = SubsHoog
                            Getal = (AantVerlUGew(1, q, 0) * SubsHoog)
                            If Getal > MaxHoog Then Getal = MaxHoog
                        Else
                            Getal = 0
                        End If
                        ' Getal is a shared variable, so its value is copied into the local
                        ' SubsLiv at once; when the hour minimum is not met, SubsLiv stays 0.
                        SubsLiv = Getal

                    End If
                    If q = 9 Then Fase = 123
                    Dim SubsLivJg As Double = 0
                    Dim UurJgLiv As Double = 0
                    ' Youth LIV is computed only for ages 18, 19 and 20 (the age from Jlft), each
                    ' with its own bounds, rate and cap; any other age gets none. Like LIV it is
                    ' paid only over non-AOW hours.
                    If Jlft(q) = 20 Then
                        If Uurloon >= AP(135) And Uurloon <= AP(136) Then
                            SubsLivJg = AantVerlUGew(1, q, 0) * AP(137)
                            UurJgLiv = AP(137)
                            If SubsLivJg > AP(138) Then SubsLivJg = AP(138)
                        End If
                    ElseIf Jlft(q) = 19 Then
                        If Uurloon >= AP(140) And Uurloon <= AP(141) Then
                            SubsLivJg = AantVerlUGew(1, q, 0) * AP(142)
                            UurJgLiv = AP(142)
                            If SubsLivJg > AP(143) Then SubsLivJg = AP(143)
                        End If
                    ElseIf Jlft(q) = 18 Then
                        If Uurloon >= AP(145) And Uurloon <= AP(146) Then
                            SubsLivJg = AantVerlUGew(1, q, 0) * AP(147)
                            UurJgLiv = AP(147)
                            If SubsLivJg > AP(148) Then SubsLivJg = AP(148)
                        End If
                    End If
                    ' Youth LIV cells are filled only when it is non-zero, otherwise they stay
                    ' blank. The amount is added to the total on top of the LIV or LKV amount
                    ' chosen below.
                    If SubsLivJg <> 0 Then
                        rapPrint(EmpAant, 14) = FormatNumber(SubsLivJg, 2, False, False, False, 0)
                        rapPrint(EmpAant, 13) = FormatNumber(UurJgLiv, 2, False, False, False, 0)
                        TotSubs = TotSubs + SubsLivJg
                    End If
                    'LKV

                    If UrenLkvOud(q, 14) > 0 Then
                        SubsLkvOud = AfrondXDec(UrenLkvOud(q, 14) * AP(120), 2)
                        If SubsLkvOud > AP(121) Then SubsLkvOud = AP(121)
                    End If
                    If UrenLkvAgh(q, 14) > 0 Then
                        SubsLkvAgh = AfrondXDec(UrenLkvAgh(q, 14) * AP(122), 2)
                        If SubsLkvAgh > AP(123) Then SubsLkvAgh = AP(123)
                    End If
                    If UrenLkvHer(q, 14) > 0 Then
                        SubsLkvHer = AfrondXDec(UrenLkvHer(q, 14) * AP(126), 2)
                        If SubsLkvHer > AP(127) Then SubsLkvHer = AP(127)
                    End If
                    If UrenLkvDgr(q, 14) > 0 Then
                        SubsLkvDgr = AfrondXDec((UrenLkvDgr(q, 14) * AP(124)), 2)
                        If SubsLkvDgr > AP(125) Then SubsLkvDgr = AP(125)
                    End If
                    If EN = 3 Then
                        Fase = 123
                    End If
                    ' Only the largest of LIV and the four LKV amounts is counted per employee,
                    ' together with the hourly rate that produced it. LKVO wins a tie with LIV
                    ' (>=), while the later categories must be strictly larger. Example: LIV 500
                    ' and LKVO 500 give LKVO; if LKVD is then 600, it replaces LKVO.
                    Dim Lkv As Double = SubsLiv
                    Dim LkvUur As Double = LomLgLiv

                    If SubsLkvOud >= Lkv Then
                        Lkv = SubsLkvOud
                        LkvUur = AP(120)
                    End If
                    If SubsLkvDgr > Lkv Then
                        LkvUur = AP(124)
                        Lkv = SubsLkvDgr
                    End If

                    If SubsLkvAgh > Lkv Then
                        Lkv = SubsLkvAgh
                        LkvUur = AP(122)
                    End If
                    If SubsLkvHer > Lkv Then
                        LkvUur = AP(126)
                        Lkv = SubsLkvHer
                    End If


                    rapPrint(EmpAant, 12) = FormatNumber(Lkv, 2, False, False, False, 0)
                    TotSubs = TotSubs + Lkv
                    ' The rate column is left blank when nothing is counted, so a zero rate is
                    ' never shown.
                    If Lkv = 0 Then
                        rapPrint(EmpAant, 11) = ""
                    Else
                        rapPrint(EmpAant, 11) = Mooigetal(LkvUur)
                    End If
                    ' These category amounts are shared variables that are set only when the
                    ' employee has hours in that category, so they must be cleared here or the
                    ' next employee would inherit them.
                    SubsLkvHer = 0
                    SubsLkvOud = 0
                    SubsLkvDgr = 0
                    SubsLkvAgh = 0
                End If
            Next q
            ' The total row goes at index EmpAant + 1, which equals RijAant, the last row of
            ' rapPrint. Only its name and "Subs tot" cells are filled.
            EmpAant = EmpAant + 1
            rapPrint(EmpAant, 12) = FormatNumber(TotSubs, 2, False, False, False, 0)
            rapPrint(EmpAant, 0) = "Totaal alle subsidies dus incl jeugdliv"
            With table1
                ' BreakAfter forces whatever is added after this table onto a new page.
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 10mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ' The header row is shaded grey unless the 17th character of WG(40) is "1".
                If Mid(WG(40), 17, 1) <> "1" Then
                    table1.Rows(0).Style.BackColor = Color.LightGray
                End If

                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "30mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "5mm"
                .Cols(3).Width = "16mm"
                ' Columns 4 to 14 get 10 mm each, then columns 12 and 14 are widened to 14 mm; the
                ' order of these two steps matters.
                For Z = 4 To 14
                    .Cols(Z).Width = "10mm"
                Next
                .Cols(12).Width = "14mm"
                .Cols(14).Width = "14mm"
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoHeight
                ' All cells are right-aligned for numbers, except the name column, which is
                ' left-aligned.
                table1.Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                Dim k As Integer
                ' Copies the whole string grid into the table cells, header and total row
                ' included; cells never filled stay Nothing.
                For d As Integer = 0 To RijAant
                    For k = 0 To KolAant
                        .Cells(d, k).Text = rapPrint(d, k)
                    Next
                Next

            End With

            CP.Body.Children.Add(table1)
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - Sub PrintCumlaTabelCumulatievenPerWerkn"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Lists the bookings collected in VerzStatusFout, one row each below an explanatory line; it
    ''' is called only when VerzStatusTlr is positive.
    ''' </summary>
    Private Sub PrintTabelAfwijkingen()
        Try
            Fase = 20
            Dim heenL = New C1.C1Preview.RenderText(CP)
            heenL.Y = "prev.bottom + 20mm"
            With heenL
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "Controleer hierop: Boekingen uit LA waarbij ZW uit staat en 1 van de andere werknemersverzekeringen AAN staat."
            End With
            CP.Body.Children.Add(heenL)
            Dim table1 As New RenderTable(CP)
            ' Row 0 holds the headers, so VerzStatusTlr entries fill rows 1 to VerzStatusTlr.
            Dim RijAant = VerzStatusTlr
            Dim KolAant = 2
            Dim RijNu = 0
            Dim KolNu As Integer
            Fase = 91
            Dim hulp(RijAant, KolAant) As String
            hulp(0, 0) = "WnNr"
            hulp(0, 2) = "Inzake Periode"
            hulp(0, 1) = "Aangiftetijdvak"
            Fase = 76
            For i = 1 To VerzStatusTlr
                hulp(i, 0) = VerzStatusFout(i, 0)
                ' The source columns are swapped: VerzStatusFout column 2 goes under
                ' "Aangiftetijdvak" and column 1 under "Inzake Periode".
                hulp(i, 1) = VerzStatusFout(i, 2)
                hulp(i, 2) = VerzStatusFout(i, 1)
            Next i
            With table1
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 10mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                ' Uses the same header-shading switch in WG(40) as the main table.
                If Mid(WG(40), 17, 1) <> "1" Then
                    table1.Rows(0).Style.BackColor = Color.LightGray
                End If

                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "20mm"
                .Cols(1).Width = "20mm"
                .Cols(2).Width = "20mm"
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoHeight
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                For RijNu = 0 To RijAant
                    For KolNu = 0 To KolAant
                        .Cells(RijNu, KolNu).Text = hulp(RijNu, KolNu)
                    Next
                Next
            End With

            CP.Body.Children.Add(table1)
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - Sub PrintTabelAfwijkingen"
            ErPres()
        End Try
    End Sub

    Private Sub CmdEinde_Click(sender As Object, e As EventArgs) Handles CmdEinde.Click
        Try
            ' Ends the whole application, not just this form; FormClosed then writes the settings
            ' when quitingApplication is set.
            QuitApplication()
        Catch ex As Exception
            ErModule = "Liv - FrmPrLiv - CmdEinde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub Frm6PrLA_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Clears the Ctrl flag so the mouse wheel stops zooming once Ctrl is released.
        If e.KeyCode = Keys.ControlKey Then
            CtrlIsIn = False
        End If

    End Sub

    Private Sub Frm6PrLA_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then
            ' A negative wheel delta (scrolling towards the user) zooms out, and any other delta
            ' zooms in.
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub
    Private Sub SetToolTips()
        Try
            Dim toolTip1 As New ToolTip()

            ' The tooltip shows the printer name only when it is set and is not "0"; VB treats
            ' Nothing and an empty string as equal here.
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTip1.SetToolTip(cmdPrint, "Print naar " & instellingen.printerNaam)
            Else
                toolTip1.SetToolTip(cmdPrint, "Print")
            End If
            toolTip1.SetToolTip(cmdEmail, "Email naar derden ")
            toolTip1.SetToolTip(cmdSetup, "Print na instellen keuze en aantallen ")
            toolTip1.SetToolTip(cmdPDF, "Maak een pdf ")
            toolTip1.SetToolTip(CmdEinde, "Sluit deze module ")
        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLa - SetToolTips"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub
End Class
