' Shows a ledger account chart in a print preview and lets the user print it, pick a printer, save
' it as PDF or send it by e-mail. On load the form colours its buttons from a settings string,
' restores its saved position and margins, then builds one C1PrintDocument through
' ReportFunctions. It adds a header, footer and frame, then two side-by-side tables of ledger
' entries. Every print, PDF and e-mail action reuses that same document. Each handler resets Fase
' and ErBnaam first and sends any exception to ErPres with its own ErModule name.
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports SelnoDor
Imports System.Drawing.Printing
Imports SelnoDor.GeneralFunctions
''' <summary>
''' Preview and output form for the ledger chart; it is reached from frm_GrootBoek and hands control
''' back to it.
''' </summary>
Public Class frm_GrootboekPrinten
    ''' <summary>
    ''' The one report document: Load builds it and the print, setup, PDF and e-mail handlers all
    ''' read it.
    ''' </summary>
    Dim report As New C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    ''' <summary>
    ''' True while the Control key is held down, set in KeyDown and cleared in KeyUp; MouseWheel
    ''' zooms only while it is True.
    ''' </summary>
    Dim CtrlIsIn As Boolean


    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The flag is set before QuitApplication is called, so the closing code that runs
            ' during shutdown already sees it.
            quitingApplication = True
            'release objects and leave application
            QuitApplication()
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmdX_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            'goto grootBoek form
            Close()
            Application.OpenForms("frm_GrootBoek").Visible = True
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

'store form position & close form

    Private Sub frm_GrootboekPrinten_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            'store this screens position
            SetReportPosition(Me)
            'close grootBoek form
            SluitGrootboek()
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-frm_GrootboekPrinten_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_GrootboekPrinten_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            'handle enter as tab
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control by sending a Tab keystroke.
                SendKeys.Send("{TAB}")
                ' else help pressed show help
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/grootboek")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Marked handled so the Control key press does nothing more than set the flag used
                ' by the mouse-wheel zoom.
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One PageDown issues 113 single scroll steps in the preview pane; e.Handled keeps
                ' the default key handling from also running.
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then

                ' The numeric keypad plus and minus keys zoom in and out; unlike the scroll keys
                ' they are not marked handled.
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then

                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-frm_GrootboekPrinten_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_GrootboekPrinten_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-frm_GrootboekPrinten_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub frm_GrootboekPrinten_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim reportItems As ReportLayOutItems
        Dim kno As Integer
        Dim intPos1, intPos2 As Integer
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 123
            'set button colors 
            intPos1 = InStr(GeneralFunctions.instellingen.KnoppenHoofdmenu, "/KNO") + 3
            intPos2 = InStr(intPos1 + 1, GeneralFunctions.instellingen.KnoppenHoofdmenu, "/")
            kno = ConvertToInt32(GeneralFunctions.instellingen.KnoppenHoofdmenu.Substring(intPos1, (intPos2 - intPos1) - 1))
            ' When the /KNO value equals 123456, the colour is read from the /JOU entry instead,
            ' using the same positions.
            If kno = 123456 Then
                intPos1 = InStr(GeneralFunctions.instellingen.KnoppenHoofdmenu, "/JOU") + 3
                intPos2 = InStr(intPos1 + 1, GeneralFunctions.instellingen.KnoppenHoofdmenu, "/")
                kno = ConvertToInt32(GeneralFunctions.instellingen.KnoppenHoofdmenu.Substring(intPos1, (intPos2 - intPos1) - 1))
            End If
            ' ConvertToInt32 output is read as an OLE colour value and applied to all six buttons.
            Me.cmd_Print.BackColor = ColorTranslator.FromOle(kno)
            Me.cmd_Setup.BackColor = ColorTranslator.FromOle(kno)
            Me.cmd_PDF.BackColor = ColorTranslator.FromOle(kno)
            Me.cmd_Email.BackColor = ColorTranslator.FromOle(kno)
            Me.cmd_Terug.BackColor = ColorTranslator.FromOle(kno)
            Me.cmd_Einde.BackColor = ColorTranslator.FromOle(kno)
            Fase = 129
            Me.BackColor = Color.White
            With Me.cpp_PrintPreview
                .LeftToolStripPanel.BackColor = Color.White
                .PreviewNavigationPanel.BackColor = Color.White
                .PreviewOutlineView.BackColor = Color.White
                .PreviewPane.BackColor = Color.White
                .PreviewStatusText.BackColor = Color.White
                .PreviewStatusBar.BackColor = Color.White
                .PreviewTextSearchPanel.BackColor = Color.White
                .PreviewThumbnailView.BackColor = Color.White
                .RightToolStripPanel.BackColor = Color.White
                .TopToolStripPanel.BackColor = Color.White
                .ToolBars.Navigation.ToolStrip.BackColor = Color.White
                .ToolBars.File.ToolStrip.BackColor = Color.White
                .ToolBars.Page.ToolStrip.BackColor = Color.White
                .ToolBars.Text.ToolStrip.BackColor = Color.White
                .ToolBars.Zoom.ToolStrip.BackColor = Color.White
                .BottomToolStripPanel.BackColor = Color.White
                .ContentPanel.BackColor = Color.White
            End With

            'set buttons buttons and buttons constants
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            SetToolTips()
            'get this screens saved position
            GeneralFunctions.GetReportPosition(Me)
            'get standard report items from LogiSal settings
            reportItems = reportFunctions.GetReportDefaultItems()
            'paint report

            reportFunctions.SetReportMargins(report, reportItems)

            PrintActions(reportItems)
            ' Focus moves to the preview pane once it holds the finished document.
            cpp_PrintPreview.PreviewPane.Focus()
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-frm_GrootboekPrinten_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_GrootboekPrinten_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' A negative wheel delta (scrolling toward the user) zooms out; any other delta zooms in,
        ' but only while Control is held.
        If CtrlIsIn Then
            If e.Delta < 0 Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            Else
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub
'set preview and buttons to size
    Private Sub frm_GrootboekPrinten_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ' The preview control and buttons are resized to the form on every resize.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-frm_GrootboekPrinten_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The button stays disabled while Print runs; cursor and button are restored on both
            ' the normal path and the error path.
            Me.Cursor = Cursors.WaitCursor
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_Print_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole report into the shared document and attaches it to the preview at the end.
    ''' reportItems is one layout object changed step by step: positionOnSameLine, positionLeft,
    ''' positionTop and fontBold keep their values between AddText and AddTable calls, so each flag
    ''' is reset after the element that needed it.
    ''' </summary>
    Private Sub PrintActions(ByVal reportItems As ReportLayOutItems)
        ' Seven slots, indexes 0 to 6, filled by GetHeaderFooterGegevens before SetHeaderFooter
        ' reads them.
        Dim printHeaderFooter(6) As String
        Dim tableName As String
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 711
            report.DocumentInfo.Title = "LogiSal Grootboek"
            report.DocumentInfo.Subject = "Grootboek  "

            ' Print scaling applies only the margins, and the page is set to portrait A4.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.MarginsOnly
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = PaperKind.A4

            Fase = 3
            ' get header footer gegevens voor werkgever en datum betreffende
            GeneralFunctions.GetHeaderFooterGegevens(printHeaderFooter, False)
            'voeg header footer toe 
            reportFunctions.SetHeaderFooter(report, reportItems, printHeaderFooter, Nothing)

            'voeg kader toe 
            reportFunctions.AddKader(report, reportItems, False, 0, 0)
            reportItems.positionLeft = 40
            reportItems.positionTop = 30
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Grootboekrekeningschema")
            ' The print date text goes on the same line as the title, further right at position
            ' 80; the flag is then cleared so the employer line starts a new line.
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 80
            reportItems.fontBold = False

            reportFunctions.AddText(report, reportItems, "geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)
            reportItems.positionOnSameLine = False

            reportItems.positionToPreviousControl = True
            reportItems.positionLeft = 40
            reportFunctions.AddText(report, reportItems, "Werkgever")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 60
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, GrootBoekGeneral.wgNaam)
            reportItems.positionOnSameLine = False
            reportItems.fontBold = False

            tableName = "GrootboekDebet"
            reportItems.tableName = tableName
            reportItems.fontSize = 6
            reportItems.positionLeft = 40
            reportItems.positionTop = 40
            ' ReDim gives two slots (0 and 1) for the two column headers and widths.
            ReDim reportItems.tableColumnHeaders(1)
            reportItems.tableColumnHeaders(0) = "Nr."
            reportItems.tableColumnHeaders(1) = "Grootboek (debet)"
            ReDim reportItems.tableColumnWidths(1)
            reportItems.tableColumnWidths(0) = "10mm"
            reportItems.tableColumnWidths(1) = "50mm"
            reportFunctions.AddTable(report, reportItems)

            ' The debit table takes ledger entries 1 to 49, each in the row with the same number;
            ' entry 0 of grootBoek is never printed.
            For i = 1 To 49
                reportFunctions.FillTableCell(report, tableName, CStr(i), i, 0, False)
                reportFunctions.FillTableCell(report, tableName, GrootBoekGeneral.grootBoek(i), i, 1, False)
            Next

            ' The credit table sits on the same line as the debit table at position 120.
            ' positionToPreviousControl is turned off so that positionTop 40 is used as given.
            reportItems.positionOnSameLine = True
            reportItems.positionToPreviousControl = False
                tableName = "GrootboekCredit"
                reportItems.tableName = tableName
                reportItems.positionLeft = 120
                reportItems.positionTop = 40
                ReDim reportItems.tableColumnHeaders(1)
                reportItems.tableColumnHeaders(0) = "Nr."
                reportItems.tableColumnHeaders(1) = "Grootboek (credit)"
                ReDim reportItems.tableColumnWidths(1)
                reportItems.tableColumnWidths(0) = "10mm"
                reportItems.tableColumnWidths(1) = "50mm"
                reportFunctions.AddTable(report, reportItems)

            ' Entries 50 to 99 fill rows 1 to 50 of the credit table through i - 49; for example,
            ' entry 50 goes to row 1 and entry 99 to row 50.
            For i = 50 To 99
                reportFunctions.FillTableCell(report, tableName, CStr(i), (i - 49), 0, False)
                reportFunctions.FillTableCell(report, tableName, GrootBoekGeneral.grootBoek(i), (i - 49), 1, False)
            Next

            ' Assigned only after all content is added, so the preview shows the finished
            ' document.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-PrintActions"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Opens the document's print dialog for printer choice and copy count; cursor and
            ' button are restored on both paths.
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            ErModule = "Grootboek-frm_GrootboekPrinten-cmd_Setup_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click
        Dim file As String
        Try
            Fase = 0
            ErBnaam = ""

            sfd_SaveAsPdf.FileName = "Grootboek.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            'show DialogBox
            If System.IO.Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "C:\"
            End If
            If sfd_SaveAsPdf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                file = sfd_SaveAsPdf.FileName
            Else
                ' Cancelling the dialog leaves the handler without exporting anything.
                Exit Sub
            End If
            Fase = 30
            report.Export(file, True)
        Catch ex As Exception
            ErModule = "Grootboek-frm_GrootboekPrinten-cmd_PDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click
        Dim email As List(Of objMailGegevens)
        Dim mailgegevens As objMailGegevens
        Dim pdfBestand As String
        Try
            Fase = 0
            ErBnaam = ""
            'create mailGegevens object
            email = New List(Of objMailGegevens)
            mailgegevens = New objMailGegevens
            ' make pdf bestand 
            Fase = 10
            ' The PDF goes to a fixed path built from Pad and WgNr, for example WgNr "12" gives
            ' Pad & "12\12grootboek.pdf", so each send overwrites the previous file.
            pdfBestand = Pad & WgNr & "\" & WgNr & "grootboek.pdf"
            report.Export(pdfBestand, True)
            'set email gegevens 
            mailgegevens.Email = WG(10)
            mailgegevens.Onderwerp = "Grootboekrekeningschema"
            mailgegevens.BodyTekst = "Bijgaand uw " & mailgegevens.Onderwerp.ToLower
            mailgegevens.listAttachments.Add(pdfBestand)
            email.Add(mailgegevens)
            ' The mail data is written before SyteRex starts, so the mail tool finds the
            ' attachment and address when it opens.
            mailgegevens.WriteFile(email, objMailGegevens.eOptie.PDF, gebruiker.loginNaam)
            Fase = 30
            'start Syterex
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Grootboek-frm_GrootboekPrinten-cmd_Email_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new ToolTip and sets hover texts for the six buttons; it is called once from Load.
    ''' </summary>
    Private Sub SetToolTips()
        Dim tt As ToolTip = New ToolTip
        Try
            Fase = 0
            ErBnaam = ""
            ' In VB a string compared with Nothing is treated as empty, so the printer name is
            ' shown only when it is neither empty nor "0".
            If GeneralFunctions.instellingen.printerNaam <> Nothing And GeneralFunctions.instellingen.printerNaam <> "0" Then
                tt.SetToolTip(cmd_Print, "Print naar " & GeneralFunctions.instellingen.printerNaam)
            Else
                tt.SetToolTip(cmd_Print, "Print")
            End If
            tt.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            tt.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            tt.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            tt.SetToolTip(cmd_Terug, "Terug")
            tt.SetToolTip(cmd_Einde, "Einde")
        Catch ex As Exception
            ErModule = "Grootboek - frm_GrootboekPrinten - SetToolTips"
            ErPres()
        End Try
    End Sub
End Class
