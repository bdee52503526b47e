' Builds a one-time employee list report and shows it in a print preview, then lets the user
' print, pick a printer, save a PDF, e-mail it or export the rows. The caller hands the rows in
' through PrintGegevens before the form loads, because Load runs PrintActions, which fills the
' report's table from that list and attaches the finished document to the preview. The single
' report document is then reused by Print, Setup, PDF and Email, so every output matches what the
' preview shows. Every handler resets Fase and ErBnaam on entry and, on any exception, sets
' ErModule to its own name and calls ErPres.
Imports System.Drawing.Printing
Imports SelnoDor

Public Class frm_Print
    ''' <summary>
    ''' Shared report helper used for preview buttons, sizing, margins, header/footer, text and
    ''' table layout.
    ''' </summary>
    Dim reportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' One document per form, built once in Load; the output buttons all act on this same instance.
    ''' </summary>
    Dim report As New C1.C1Preview.C1PrintDocument
    ''' <summary>
    ''' True while Ctrl is held, set in KeyDown and cleared in KeyUp, so MouseWheel zooms only
    ''' during Ctrl plus wheel.
    ''' </summary>
    Dim CtrlIsIn As Boolean

    Private werknemerList As New List(Of objWerkNemerForPrint)

    ''' <summary>
    ''' Replaces the list reference; it must be set before the form loads, since PrintActions reads
    ''' the list during Load and later changes do not rebuild the report.
    ''' </summary>
    Public WriteOnly Property PrintGegevens As List(Of objWerkNemerForPrint)
        Set(value As List(Of objWerkNemerForPrint))
            Me.werknemerList = value
        End Set
    End Property

    Private Sub frm_Print_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Einde sets quitingApplication before closing, so it takes this branch; Terug closes
            ' without it, so the sorting options form is shown again.
            If quitingApplication Then
                CloseForm("frm_KiesWerkGever")
            Else
                Application.OpenForms("frm_SorteringOpties").Visible = True
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Print_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so it moves focus to the next control instead of acting on
            ' the current one.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/lijst-werknemers-diverse-sorteringen-logisal")
                e.Handled = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' PageDown and PageUp each scroll the preview by 113 single scroll steps rather
                ' than one.
                For x = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For x = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - FrmKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Print_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Print_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim reportLayOutItem As ReportLayOutItems = Nothing
        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = applicationTitle + " Print Gegevens."
            SetToolTips()
            Fase = 123
            Dim ini As String = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring 0-based, so for ini "/KNO255/" p1 is 4, p2 is
            ' InStr(5, ini, "/") = 8, and Substring(4, 3) yields "255", the digits between the tag
            ' and the next slash.
            Dim p1 As Integer = InStr(ini, "/KNO") + 3
            Dim p2 As Integer = InStr(p1 + 1, ini, "/")
            Dim kleur As Integer = ConvertToInt32(ini.Substring(p1, p2 - p1 - 1))
            ' When the value read after /KNO equals 123456, the colour is read the same way from
            ' the /WGE entry instead.
            If kleur = 123456 Then
                p1 = InStr(ini, "/WGE") + 3
                p2 = InStr(p1 + 1, ini, "/")
                kleur = ConvertToInt32(ini.Substring(p1, p2 - p1 - 1))
            End If
            ' FromOle reads the integer as an OLE colour, whose low byte is red, so 255 gives pure
            ' red.
            cmd_Print.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(kleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Export.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(kleur)
            Fase = 129
            ' The form and every preview panel and toolbar are forced to white so no default
            ' control colour shows.
            Me.BackColor = Color.White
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
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Werknemergegevens  "
            ' Page size and orientation are fixed here, before margins and content are added in
            ' the next steps.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, C1.C1Preview.PageScalingEnum)
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = PaperKind.A4
            Fase = 3
            reportLayOutItem = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, reportLayOutItem)
            PrintActions(reportLayOutItem)
            cpp_PrintPreview.PreviewPane.Focus()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_Load"
            ErPres()
        End Try
    End Sub

    Private Sub PrintActions(ByVal reportItems As ReportLayOutItems)
        ' Bound 6 gives seven slots, which GetHeaderFooterGegevens fills before SetHeaderFooter
        ' uses them.
        Dim printHeaderFooter(6) As String
        Dim tableName As String = "WerknemerGegevens"
        Try
            Fase = 0
            ErBnaam = ""
            GeneralFunctions.GetHeaderFooterGegevens(printHeaderFooter, False)
            reportFunctions.SetHeaderFooter(report, reportItems, printHeaderFooter, Nothing)
            ' Only the title is bold; the flag is cleared again so the following lines print in
            ' normal weight.
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Lijst werknemers")
            reportItems.fontBold = False
            ' From here on each added item is placed relative to the previous one, stacking the
            ' employer line, the sort line and the table under the title.
            reportItems.positionToPreviousControl = True
            reportFunctions.AddText(report, reportItems, "Werkgever: " & WgNr & " " & WG(1).Trim)
            reportFunctions.AddText(report, reportItems, "Gesorteerd op: " & gesorteerdOp)
            ' The table name links AddTable to FillTableRangeWerknemerGegevens, which fills rows
            ' into the table with this name.
            reportItems.tableName = tableName
            reportItems.tableColumnHeaders = {"Nr.", "Naam", "M/V", "Afd.", "BSN", "Geb.datum", "In dienst", "Uit dienst", "Einde contract"}
            ' Nine widths match the nine headers; they add up to 179 mm, which has to fit the
            ' portrait A4 width after margins.
            reportItems.tableColumnWidths = {"12mm", "50mm", "9mm", "14mm", "20mm", "18mm", "18mm", "18mm", "20mm"}
            reportFunctions.AddTable(report, reportItems)
            FillTableRangeWerknemerGegevens(report, tableName, werknemerList)
            ' The document is attached to the preview only after the table is filled.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - PrintActions"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Setting this flag makes FormClosing close the employer chooser form as well, instead
            ' of showing the sorting options again.
            quitingApplication = True
            Close()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmdX_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Print_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then
            ' A negative Delta comes from rolling the wheel toward the user and zooms out; zero or
            ' positive zooms in.
            If e.Delta < 0 Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            Else
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

    Private Sub frm_Print_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Export_Click(sender As Object, e As EventArgs) Handles cmd_Export.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim objExportGegevens As New frm_Export
            ' The export form receives the same list reference the report was built from, so both
            ' show the same rows.
            objExportGegevens.ExportGegevens = Me.werknemerList
            objExportGegevens.ShowDialog()
            ' The modal dialog has returned by now, so it is disposed right after use.
            objExportGegevens.Dispose()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Export_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' The button stays disabled during the blocking Print call to prevent a second job
            ' from a double click.
            cmd_Print.Enabled = False
            report.Print()
            cmd_Print.Enabled = True
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' PrintDialog lets the user choose a printer and copy count before printing the same
            ' document.
            cmd_Setup.Enabled = False
            report.PrintDialog()
            cmd_Setup.Enabled = True
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Setup_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' A new list with one mail entry is built on every click, so earlier clicks leave
            ' nothing behind in it.
            Dim MailList As New List(Of objMailGegevens)
            Dim MailGeg As New objMailGegevens
            Fase = 10
            ' With WgNr "12" the file is Pad followed by "12\Lmail12Werknemers.pdf", so each
            ' employer gets its own folder and file name.
            Dim pdfPad As String = Pad + WgNr + "\Lmail" + WgNr + "Werknemers.pdf"
            ' The PDF is exported first and the mail file written next, so both exist before
            ' SyteRex starts with the login name.
            report.Export(pdfPad, True)
            ' The recipient comes from WG(10), and the body reads "Bijgaand uw lijst werknemers",
            ' since the subject is lower-cased and appended.
            MailGeg.Email = WG(10)
            MailGeg.Onderwerp = "Lijst werknemers"
            MailGeg.BodyTekst = "Bijgaand uw " + MailGeg.Onderwerp.ToLower

            MailGeg.listAttachments.Add(pdfPad)
            MailList.Add(MailGeg)
            MailGeg.WriteFile(MailList, objMailGegevens.eOptie.Attachments, gebruiker.loginNaam)
            Fase = 30
            ' The executable path is stored in ErBnaam so that a failure to start it carries the
            ' path to ErPres.
            ErBnaam = Pad + "SyteRex.exe"
            ' The login name passed here is the same one WriteFile received, matching the process
            ' to its mail file.
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim tooltipPrint As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            ' VB treats a Nothing comparison on strings as a test for the empty string, so an
            ' empty printer name also gets the plain "Print" tip.
            If instellingen.printerNaam <> Nothing Then
                tooltipPrint.SetToolTip(cmd_Print, "Print naar " + instellingen.printerNaam)
            Else : tooltipPrint.SetToolTip(cmd_Print, "Print")
            End If
            tooltipPrint.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            tooltipPrint.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            tooltipPrint.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            tooltipPrint.SetToolTip(cmd_Terug, "Terug")
            tooltipPrint.SetToolTip(cmd_Einde, "Einde")
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - SetToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1
            Dim sd As New SaveFileDialog
            sd.AddExtension = True
            sd.DefaultExt = "PDF"
            sd.Filter = "(*.pdf)|*.pdf"
            ' With WgNr "12" the suggested name is "12Werknemergegevens", and AddExtension with
            ' DefaultExt makes it end in .pdf.
            sd.FileName = WgNr + "Werknemergegevens"
            Fase = 2
            ' WG(36) is used as the start folder only if it exists; otherwise the dialog opens at
            ' the C: root.
            If IO.Directory.Exists(WG(36)) Then
                sd.InitialDirectory = WG(36)
            Else
                sd.InitialDirectory = "c:\"
            End If
            Fase = 3
            ' On Cancel nothing is written; on OK the chosen path is kept in ErBnaam so an export
            ' failure reports that file.
            If sd.ShowDialog() = DialogResult.OK Then
                ErBnaam = sd.FileName
                report.Export(ErBnaam)
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_PDF_Click"
            ErPres()
        End Try

    End Sub

End Class
