' Shows a payroll summary statement in a print preview and lets the user print it, save it as a
' PDF, or mail it as a PDF attachment. The caller hands in the data through
' SetVerzamelLoonstaatPrint before the form loads. Load then styles the form, builds the whole
' C1PrintDocument through PrintActions and FillTableRange, and only after that attaches it to the
' preview control. That one document field is reused by every output button. The PDF and e-mail
' buttons share the same password decision, which reads and may rewrite the flag and password
' entries in WG.
Imports SelnoDor
Imports C1.C1Preview
Imports System.IO
Imports System.Drawing.Printing
Imports SelnoDorDataClasses

Public Class frm_04Print
    ''' <summary>
    ''' Built once during Load and never rebuilt, so printing, PDF export and e-mail all output
    ''' exactly what the preview shows.
    ''' </summary>
    Private report As New C1PrintDocument
    Private reportFunctions As New ReportFunctions
    ''' <summary>
    ''' True only between a KeyDown and a KeyUp of the Ctrl key; MouseWheel uses it so that the
    ''' wheel zooms only while Ctrl is held.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' Must be assigned through SetVerzamelLoonstaatPrint before the form loads; if it is Nothing,
    ''' PrintActions throws on the first access and ends in its Catch with an empty report.
    ''' </summary>
    Private printData As objVerzamelLoonstaatPrint
    Public WriteOnly Property SetVerzamelLoonstaatPrint As objVerzamelLoonstaatPrint
        Set(value As objVerzamelLoonstaatPrint)
            printData = value
        End Set
    End Property
#Region "--- Eventen ---------------------------------------------------------"
    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Each handler resets Fase and ErBnaam first, so a failure in the Catch is reported
            ' with this handler's own values rather than with whatever an earlier handler left
            ' behind.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Set before Me.Close so that FormClosing sees True and does not make
            ' frm_04KeuzePeriode visible again; the two earlier forms are closed as well, which
            ' ends the whole chain.
            GeneralFunctions.quitingApplication = True
            GeneralFunctions.CloseForm("frm_04KeuzePeriode")
            GeneralFunctions.CloseForm("frm_04KiesWerkgever")
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - cmdX_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_Print_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Runs on every close path, whether Terug, Einde or the window's close box.
            SetReportPosition(Me)
            ' Terug leaves the flag False, so only then does the period-choice form reappear.
            ' Application.OpenForms returns Nothing for a name that is not open, and the resulting
            ' exception lands in the Catch.
            If quitingApplication = False Then

                Application.OpenForms("frm_04KeuzePeriode").Visible = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - frm_Print_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_Print_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Turns Enter into Tab so that Enter moves focus to the next control instead of
                ' pressing the focused button.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/verzamelloonstaat")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' PageDown and PageUp each repeat the single-step scroll 113 times and mark the
                ' key handled, so the preview control does not also act on the key.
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
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - frm_Print_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_Print_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - frm_Print_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_Print_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            GetReportPosition(Me)
            Fase = 711 'Gegevens in rapport zetten en rapport tonen
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Verzamellooonstaat  "

            ' Fixes the preview's page scaling and the report's paper as A4 portrait before any
            ' content is added, so the table widths set in PrintActions are laid out against that
            ' page.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, PageScalingEnum)
            report.PageLayout.PageSettings.Landscape = False

            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            GeneralFunctions.Fase = 3 'Kleuren van de weergave vastleggen op basis van de kleuren van de knoppen op het hoofdmenu
            GeneralFunctions.Fase = 123
            Dim j As Integer
            Dim k As Integer
            Dim s As String
            s = GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so j lands on the first digit after the
            ' tag. For s = "/KNO12345/", InStr gives 1, so j = 4 and k = 10, and Substring(4, 5)
            ' returns "12345".
            j = InStr(s, "/KNO") + 3
            k = InStr(j + 1, s, "/")
            Dim intColor As Integer = GeneralFunctions.ConvertToInt32(s.Substring(j, k - j - 1))
            ' A KNO value of 123456 makes the same parse run on the JOU entry instead, and that
            ' colour is used for all six buttons.
            If intColor = 123456 Then
                j = InStr(s, "/JOU") + 3
                k = InStr(j + 1, s, "/")
                intColor = GeneralFunctions.ConvertToInt32(s.Substring(j, k - j - 1))
            End If
            ' ColorTranslator.FromOle reads the integer as an OLE colour value, which is in BGR
            ' order, not ARGB.
            Me.cmd_Print.BackColor = System.Drawing.ColorTranslator.FromOle(intColor)
            Me.cmd_Setup.BackColor = System.Drawing.ColorTranslator.FromOle(intColor)
            Me.cmd_PDF.BackColor = System.Drawing.ColorTranslator.FromOle(intColor)
            Me.cmd_Email.BackColor = System.Drawing.ColorTranslator.FromOle(intColor)
            Me.cmd_Terug.BackColor = System.Drawing.ColorTranslator.FromOle(intColor)
            Me.cmd_Einde.BackColor = System.Drawing.ColorTranslator.FromOle(intColor)

            GeneralFunctions.Fase = 129
            Me.BackColor = Color.White

            ' Every panel and toolbar of the preview control is set to white explicitly, so the
            ' preview matches the form's white background.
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

            SetToolTips()
            reportFunctions.SetPreviewControlButtons(Me.cpp_PrintPreview)
            ' PrintActions fills the report before it is assigned to the preview, so the preview
            ' opens on the finished document.
            PrintActions()
            Me.cpp_PrintPreview.Document = report
            cpp_PrintPreview.Focus()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - frm_Print_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_Print_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If CtrlIsIn = True Then
                ' A negative Delta means the wheel was turned toward the user, which zooms out;
                ' any other value, including zero, zooms in.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - frm_Print_MouseWheel"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_Print_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Keeps the preview control's size in step with the form on every resize.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)

        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - frm_Print_Resize"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmd_Terug_Click(sender As Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Leaves quitingApplication unchanged, so FormClosing brings frm_04KeuzePeriode back.
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - cmd_Terug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmd_Print_Click(sender As Object, e As System.EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button stays disabled while report.Print runs so that a second click cannot
            ' start another print job; the Catch re-enables it and restores the cursor if printing
            ' throws.
            Me.cmd_Print.Enabled = False
            report.Print()
            Me.cmd_Print.Enabled = True
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - cmd_Print_Click"
            GeneralFunctions.ErPres()
            Me.cmd_Print.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub cmd_Setup_Click(sender As Object, e As System.EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.Default
            Me.cmd_Setup.Enabled = False
            ' Opens the print dialog for choosing a printer and number of copies, with the button
            ' disabled for the duration just as in cmd_Print_Click.
            report.PrintDialog()
            Me.cmd_Setup.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - cmd_Setup_Click"
            GeneralFunctions.ErPres()
            Me.cmd_Setup.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub cmd_PDF_Click(sender As Object, e As System.EventArgs) Handles cmd_PDF.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' The default file name is the WgNr value followed by a fixed suffix; for WgNr =
            ' "0042" it is "0042VerzamelLoonstaat.pdf".
            ErBnaam = WgNr & "VerzamelLoonstaat.pdf"
            sfd_SaveAsPdf.FileName = ErBnaam
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' Starts in the folder held at WG index 36 only if that folder exists, and falls back
            ' to the root of C: otherwise.
            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "c:\"
            End If
            ' If the user cancels the save dialog, nothing is exported and the cursor is left
            ' unchanged.
            If sfd_SaveAsPdf.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Dim blnVraagWachtwoord As Boolean
                Dim strWachtwoord As String
                Fase = 10
                blnVraagWachtwoord = False
                strWachtwoord = WG(39)
                ' Padding guarantees at least 40 characters, so Substring(39, 1), the 40th
                ' character, cannot throw on a short value.
                If WG(40).Length < 40 Then WG(40) += Space(40)
                ' A "1" at position 40 skips the dialog. The PDF is then protected exactly when
                ' the stored value at index 39 is not blank, and that stored value is used as the
                ' password.
                If WG(40).Substring(39, 1) = "1" Then 'Er hoeft niet gevraagd te worden om wachtwoord
                    If WG(39).Trim = "" Then 'Geen wachtwoord; er is geen beveiliging
                        blnVraagWachtwoord = False
                    Else 'Er is een wachtwoord
                        blnVraagWachtwoord = True
                    End If
                Else 'Er moet telkens gevraagd worden om wachtwoord
                    Dim frmW As New frm_PdfWachtwoord
                    Fase = 12
                    ' The dialog opens prefilled with the stored password, so pressing OK without
                    ' edits keeps the current password.
                    frmW.txtWw.Text = WG(39).Trim
                    frmW.ShowDialog()
                    Dim blnOpslaan As Boolean = False
                    Dim strOpslagWaarde As String = "0"
                    If frmW.ChkNietVragen.Checked = True Then strOpslagWaarde = "1"
                    ' The "ask again" choice is written back only when it differs from the current
                    ' flag; blnOpslaan records that change so the save below runs once.
                    If WG(40).Substring(39, 1) <> strOpslagWaarde Then
                        WG(40) = VervangDeelString(WG(40), 40, strOpslagWaarde)
                        blnOpslaan = True
                    End If
                    ' A changed password is stored only when chkOpslaan is checked. That branch
                    ' also calls SchrijfWgStam, so a flag change made at the same time is saved by
                    ' the same call.
                    If frmW.txtWw.Text.Trim <> WG(39).Trim And frmW.chkOpslaan.Checked = True Then
                        WG(39) = frmW.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf blnOpslaan = True Then
                        SchrijfWgStam()
                    End If
                    ' A blank entry leaves blnVraagWachtwoord False, so the PDF is exported
                    ' without protection even if a password is stored.
                    If frmW.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        blnVraagWachtwoord = True
                        strWachtwoord = frmW.txtWw.Text.Trim
                    End If
                    frmW.Dispose()
                End If
                If blnVraagWachtwoord = True Then
                    Fase = 18
                    ' The protected PDF opens only with the password, cannot be edited or
                    ' annotated, and still allows copying; ShowOptions False exports without
                    ' showing the exporter's options dialog.
                    Dim exporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    exporter.Document = report
                    exporter.Security.UserPassword = strWachtwoord
                    exporter.Security.AllowEditContent = False
                    exporter.Security.AllowEditAnnotations = False
                    exporter.Security.AllowCopyContent = True
                    exporter.ShowOptions = False
                    exporter.Export(sfd_SaveAsPdf.FileName)
                Else
                    Fase = 27
                    ErBnaam = sfd_SaveAsPdf.FileName
                    Fase = 29
                    ' Unprotected export goes through the document's own Export using the chosen
                    ' file name.
                    report.Export(ErBnaam, True)
                End If
                Pause(2)
                Me.Cursor = Cursors.Default
            End If
            Fase = 99
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - cmd_PDF_Click"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub cmd_Email_Click(sender As Object, e As System.EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim listMailGegevens As New List(Of objMailGegevens)
            Dim objMail As New objMailGegevens
            Fase = 10
            ' The attachment always goes to a fixed path under the WgNr folder, so each e-mail
            ' overwrites the previous file. With Pad = "D:\Data\" and WgNr = "0042" the path is
            ' "D:\Data\0042\LMail0042VerzamelLoonstaat.pdf".
            Dim strPDFbestand As String = GeneralFunctions.Pad & WgNr & "\LMail" & WgNr & "VerzamelLoonstaat.pdf"
            Fase = 10
            Dim blnVraagWachtwoord As Boolean
            Dim strWachtwoord As String
            blnVraagWachtwoord = False
            strWachtwoord = WG(39)
            ' Same password decision as in cmd_PDF_Click, including the padding, the flag and the
            ' SchrijfWgStam write-back; a change made in one handler must be made in the other
            ' too.
            If WG(40).Length < 40 Then WG(40) += Space(40)
            If WG(40).Substring(39, 1) = "1" Then 'Er hoeft niet gevraagd te worden om wachtwoord
                If WG(39).Trim = "" Then 'Geen wachtwoord; er is geen beveiliging
                    blnVraagWachtwoord = False
                Else 'Er is een wachtwoord
                    blnVraagWachtwoord = True
                End If
            Else 'Er moet telkens gevraagd worden om wachtwoord
                Dim frmW As New frm_PdfWachtwoord
                Fase = 12
                frmW.txtWw.Text = WG(39).Trim
                frmW.ShowDialog()
                Dim blnOpslaan As Boolean = False
                Dim strOpslagWaarde As String = "0"
                If frmW.ChkNietVragen.Checked = True Then strOpslagWaarde = "1"
                If WG(40).Substring(39, 1) <> strOpslagWaarde Then
                    WG(40) = VervangDeelString(WG(40), 40, strOpslagWaarde)
                    blnOpslaan = True
                End If
                If frmW.txtWw.Text.Trim <> WG(39).Trim And frmW.chkOpslaan.Checked = True Then
                    WG(39) = frmW.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf blnOpslaan = True Then
                    SchrijfWgStam()
                End If
                If frmW.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    blnVraagWachtwoord = True
                    strWachtwoord = frmW.txtWw.Text.Trim
                End If
                frmW.Dispose()
            End If
            If blnVraagWachtwoord = True Then
                Fase = 18
                Dim exporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                exporter.Document = report
                exporter.Security.UserPassword = strWachtwoord
                exporter.Security.AllowEditContent = False
                exporter.Security.AllowEditAnnotations = False
                exporter.Security.AllowCopyContent = True
                exporter.ShowOptions = False
                exporter.Export(strPDFbestand)
            Else
                Fase = 27
                ErBnaam = strPDFbestand
                Fase = 29
                report.Export(ErBnaam, True)
            End If
            ' The recipient address comes from WG index 10. The body becomes "Bijgaand uw
            ' verzamelloonstaat" because the subject is lower-cased.
            objMail.Email = WG(10)
            objMail.Onderwerp = "Verzamelloonstaat"
            objMail.BodyTekst = "Bijgaand uw " & objMail.Onderwerp.ToLower

            objMail.listAttachments.Add(strPDFbestand)
            listMailGegevens.Add(objMail)
            ' The mail data is written through objMailGegevens.WriteFile together with the option
            ' value and the login name, before the external program is started.
            objMail.WriteFile(listMailGegevens, objMailGegevens.eOptie.MailsturenVerzamelLoonstaat, GeneralFunctions.gebruiker.loginNaam)
            Fase = 30
            ' Starts an executable from the program folder and passes the login name as its only
            ' argument; a file missing from Pad makes Process.Start throw into the Catch.
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SyteRex.exe"
            Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam)
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - cmd_Email_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region
#Region "--- Procedures ------------------------------------------------------"
    Private Sub SetToolTips()
        Dim toolTip1 As New System.Windows.Forms.ToolTip()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' In VB, comparing a String with Nothing treats Nothing as "", so a printer name that
            ' is Nothing, empty or "0" all produce the plain "Print" tooltip.
            If GeneralFunctions.instellingen.printerNaam <> Nothing And GeneralFunctions.instellingen.printerNaam <> "0" Then
                toolTip1.SetToolTip(Me.cmd_Print, "Print naar " & GeneralFunctions.instellingen.printerNaam)
            Else
                toolTip1.SetToolTip(Me.cmd_Print, "Print")
            End If
            toolTip1.SetToolTip(Me.cmd_Setup, "Printerkeuze en aantal")
            toolTip1.SetToolTip(Me.cmd_PDF, "Maak pdf-bestand")
            toolTip1.SetToolTip(Me.cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip1.SetToolTip(Me.cmd_Terug, "Terug")
            toolTip1.SetToolTip(Me.cmd_Einde, "Einde")
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - SetToolTips"
            GeneralFunctions.ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Builds the statement: the title lines, then one table with a row per employee and the totals.
    ''' </summary>
    Private Sub PrintActions()
        Dim rptItems As ReportLayOutItems
        ' Upper bound 6 gives seven slots, which GetHeaderFooterGegevens fills before
        ' SetHeaderFooter reads them.
        Dim rptReportSettings(6) As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            rptItems = reportFunctions.GetReportDefaultItems()
            ' Margins and header/footer are set before any text is added, so all content that
            ' follows is placed inside those margins.
            reportFunctions.SetReportMargins(report, rptItems)
            GeneralFunctions.GetHeaderFooterGegevens(rptReportSettings, False)
            reportFunctions.SetHeaderFooter(report, rptItems, rptReportSettings, Nothing)

            rptItems.fontSize = 10
            rptItems.positionLeft = 10
            reportFunctions.AddText(report, rptItems, printData.reportTitle & "   " & printData.printTijd)
            ' From this point each text is placed relative to the previous one. A value line sets
            ' positionOnSameLine and moves to left position 55, so it prints beside its label at
            ' position 10.
            rptItems.positionToPreviousControl = True
            reportFunctions.AddText(report, rptItems, "Werkgever:")
            rptItems.fontBold = True
            rptItems.positionLeft = 55
            rptItems.positionOnSameLine = True
            reportFunctions.AddText(report, rptItems, printData.werkGeverNaam)
            rptItems.positionLeft = 10
            reportFunctions.AddText(report, rptItems, "Loonheffingennummer:")
            rptItems.fontBold = True
            rptItems.positionLeft = 55
            rptItems.positionOnSameLine = True
            reportFunctions.AddText(report, rptItems, printData.loonHeffingsNummer)
            rptItems.positionLeft = 10
            reportFunctions.AddText(report, rptItems, printData.periodeRegel)
            reportFunctions.AddLegeRegel(report, rptItems, 1)

            With printData
                rptItems.tableName = "VerzamelLoonstaat"
                rptItems.fontSize = 6
                ' The column order here fixes the column indexes that FillTableRange writes to.
                ' The 14 headers, 14 widths and 14 alignments must stay in the same order and
                ' count.
                rptItems.tableColumnHeaders = New String() {.headerWerknemerNummer, .headerWerknemerNaam, .headerBsn, .headerGeboorteDatum, .headerGeslacht, .headerPeriodeVan, .headerPeriodeTot,
                                                            .headerAantalDagen, .headerAantalUren, .headerPartTime, .headerLoonInGeld, .headerSvwLoon, .headerHeffingsLoon, .headerPensioen}
            End With
            ' The widths add up to 180 mm against the 210 mm width of portrait A4. The seven text
            ' columns are left-aligned and the seven number columns are right-aligned.
            rptItems.tableColumnWidths = New String() {"8mm", "28mm", "14mm", "14mm", "6mm", "8mm", "8mm", "8mm", "12mm", "11mm", "16mm", "16mm", "16mm", "15mm"}
            rptItems.alignment = {AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left,
                                  AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right}
            reportFunctions.AddTable(report, rptItems)
            ' The table is looked up again by name after AddTable, so tableName must match the
            ' value set above.
            FillTableRange(report, rptItems.tableName, printData)
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - PrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub FillTableRange(report As C1PrintDocument, tableName As String, printData As objVerzamelLoonstaatPrint)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim rt As C1.C1Preview.RenderTable = Nothing
            ' Data starts at row 1, so row 0 is left untouched.
            Dim dataTableRow As Integer = 1
            'Zoek in het rapport de gevraagde tabel.
            rt = reportFunctions.FindTable(report, tableName)
            ' If no table with that name exists, the method returns silently and the report has no
            ' rows.
            If rt Is Nothing Then Return

            'Alle leden worden in de rijen gezet in de lege tabel.
            With rt
                For Each oData In printData.listData
                    .Cells(dataTableRow, 0).Text = oData.werkNemerNummer
                    .Cells(dataTableRow, 1).Text = oData.werknemerNaam
                    ' Mid is 1-based, so this tests the 41st character of WG index 40. On a value
                    ' exactly 40 characters long, Mid returns "", which is not "1", so the BSN is
                    ' printed.
                    If Mid(WG(40), 41, 1) <> "1" Then 'De BSN wordt niet vertoond, dus ook niet afgedrukt
                        .Cells(dataTableRow, 2).Text = oData.bsn
                    Else
                        .Cells(dataTableRow, 2).Text = ""
                    End If
                    .Cells(dataTableRow, 3).Text = oData.geboorteDatum
                    .Cells(dataTableRow, 4).Text = oData.geslacht
                    .Cells(dataTableRow, 5).Text = oData.periodeVan
                    .Cells(dataTableRow, 6).Text = oData.periodeTot
                    ' FormatNumber uses the current culture, so with Dutch settings 1234.5 at two
                    ' decimals prints as "1.234,50"; days use 0 decimals and part-time uses 4.
                    .Cells(dataTableRow, 7).Text = FormatNumber(oData.aantalDagen, 0)
                    .Cells(dataTableRow, 8).Text = FormatNumber(oData.aantalUren, 2)
                    ' When VLperiodeKeuze is True, the part-time column stays empty for each
                    ' employee and for the totals row.
                    If VLperiodeKeuze = False Then .Cells(dataTableRow, 9).Text = FormatNumber(oData.partTime, 4)
                    .Cells(dataTableRow, 10).Text = FormatNumber(oData.loonInGeld, 2)
                    .Cells(dataTableRow, 11).Text = FormatNumber(oData.svwLoon, 2)
                    .Cells(dataTableRow, 12).Text = FormatNumber(oData.heffingsLoon, 2)
                    ' When SectorID is "003", the pension column stays empty in both the employee
                    ' rows and the totals row.
                    If SectorID <> "003" Then .Cells(dataTableRow, 13).Text = FormatNumber(oData.pensioen, 2)
                    dataTableRow += 1
                Next
                'Toevoegen regel totalen
                .Cells(dataTableRow, 0).Text = " "
                dataTableRow += 1
                .Cells(dataTableRow, 0).Text = "Totalen"
                ' The totals are taken from the precomputed fields of printData, not summed from
                ' the rows above, so they print as supplied even if they differ from the listed
                ' rows.
                .Cells(dataTableRow, 7).Text = FormatNumber(printData.aantalDagenTotaal, 0)
                .Cells(dataTableRow, 8).Text = FormatNumber(printData.aantalUrenTotaal, 2)
                If VLperiodeKeuze = False Then .Cells(dataTableRow, 9).Text = FormatNumber(printData.partTimeTotaal, 4)
                .Cells(dataTableRow, 10).Text = FormatNumber(printData.loonInGeldTotaal, 2)
                .Cells(dataTableRow, 11).Text = FormatNumber(printData.svwLoonTotaal, 2)
                .Cells(dataTableRow, 12).Text = FormatNumber(printData.heffingsLoonTotaal, 2)
                If SectorID <> "003" Then .Cells(dataTableRow, 13).Text = FormatNumber(printData.pensioenTotaal, 2)
            End With
        Catch ex As Exception
            GeneralFunctions.ErModule = "VerzamelLoonstaat - frm_Print - FillTableRange"
            GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region
End Class
