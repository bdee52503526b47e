' Builds a per-employee wage statement as a C1 print document and shows it in the preview control.
' From there the user can print it, choose a printer, save it as PDF, or mail it as a PDF
' attachment through an external program. Load builds the single report field once, through
' PrintActions (a section per employee plus optional totals) or PrintActionsAlleenTotalen (totals
' only). Each block adds a title and an empty named table, which PrintFunctions then fills. Global
' flags choose the blocks, and the global WG array supplies settings and the PDF password.
' SetLoonStaatPrint must run before the form loads.
Imports SelnoDor
Imports C1.C1Report
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports C1.C1Preview.Word


Public Class frm_03PrintLoonStaat

    ''' <summary>
    ''' The one document the whole form works on. Load fills it and assigns it to the preview, and
    ''' the print, setup, PDF and e-mail buttons all act on this same instance, so they output
    ''' exactly what the preview shows.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFunctions As New ReportFunctions
    ''' <summary>
    ''' Data for the whole statement: title, print time, employer name, period text, the employee
    ''' list and the column captions for wage codes, reserves and bases. Stays Nothing until
    ''' SetLoonStaatPrint is called.
    ''' </summary>
    Private loonStaatPrint As objLoonStaatPrint
    ''' <summary>
    ''' True between the KeyDown and KeyUp of the Ctrl key; the mouse wheel zooms the preview only
    ''' while it is set.
    ''' </summary>
    Private CtrlIsIn As Boolean
    Private pageBreak As Boolean = False

    ''' <summary>
    ''' Write-only entry point for the data. The value is only stored here and the report is built
    ''' from it in Load, so setting it after the form has loaded changes nothing on screen.
    ''' </summary>
    Public WriteOnly Property SetLoonStaatPrint As objLoonStaatPrint
        Set(value As objLoonStaatPrint)
            loonStaatPrint = value
        End Set
    End Property


    ''' <summary>
    ''' Einde marks the application as quitting before closing, so FormClosing closes the earlier
    ''' selection forms instead of showing the period form again.
    ''' </summary>
    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click

        Try
            ' Fase and ErBnaam are shared globals that every handler resets on entry. Longer
            ' methods raise Fase to step numbers as they go, and in each Catch ErModule names the
            ' method before ErPres is called.
            Fase = 0
            ErBnaam = ""

            quitingApplication = True


            Me.Close()


        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - cmdX_Click"
            Call ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Terug clears the quitting flag, so FormClosing makes frm_03KeuzePeriode visible again.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click

        Try
            Fase = 0
            ErBnaam = ""

            quitingApplication = False

            Me.Close()

        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - cmd_Terug_Click"
            Call ErPres()
        End Try

    End Sub

    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click

        Try
            Fase = 0
            ErBnaam = ""

            ' Prints the already built document as it stands; nothing is regenerated.
            Call report.Print()

        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - cmd_Print_Click"
            Call ErPres()
        End Try

    End Sub

    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click

        Try
            Fase = 0
            ErBnaam = ""


            ' Opens the print dialog of the same document, where printer and number of copies are
            ' chosen.
            Call report.PrintDialog()

        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - cmd_Setup_Click"
            Call ErPres()
        End Try

    End Sub


    Private Sub frm_PrintLoonStaat_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            Fase = 0
            ErBnaam = ""

            ' The window position is stored before any branch, so it is kept whichever button, or
            ' the title bar, closed the form.
            Call GeneralFunctions.SetReportPosition(Me)

            ' quitingApplication is a global set by the Einde and Terug buttons. When it is False,
            ' the period form is made visible again; that form must still be open, because it is
            ' looked up by name in Application.OpenForms.
            If quitingApplication = False Then
                Application.OpenForms("frm_03KeuzePeriode").Visible = True
            Else
                ' When quitting, frm_03KeuzePeriode, frm_03LoonCodes and frm_03KiesWerknemer are
                ' closed by name through GeneralFunctions.
                Call GeneralFunctions.CloseForm("frm_03KeuzePeriode")
                Call GeneralFunctions.CloseForm("frm_03LoonCodes")
                Call GeneralFunctions.CloseForm("frm_03KiesWerknemer")
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - frm_PrintLoonStaat_FormClosing"
            Call ErPres()
        End Try

    End Sub

    Private Sub frm_PrintLoonStaat_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""
            ' Enter acts as Tab: a Tab key is sent to move focus to the next control, and Handled
            ' keeps the Enter itself from going on.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the same online help page.
                Call Help.ShowHelp(Me, "https://helpdesk.example/kennisbank/loonstaat")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Only records that Ctrl is down; the zoom itself happens in the MouseWheel
                ' handler.
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' Page Down and Page Up scroll the preview pane by calling the single-step scroll
                ' 113 times. Handled keeps the key from also reaching the focused control.
                For z As Integer = 1 To 113
                    Call cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For z As Integer = 1 To 113
                    Call cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                Call cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Call cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - frm_PrintLoonStaat_Keydown"
            Call ErPres()
        End Try
    End Sub

    Private Sub frm_PrintLoonStaat_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - frm_PrintLoonStaat_KeyUp"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs once when the form opens. It colours the controls, positions the window and sets up the
    ''' page, then builds the complete document before handing it to the preview.
    ''' </summary>
    Private Sub frm_PrintLoonStaat_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            ErBnaam = ""

            Me.Text = "Loonstaat " & CStr(AP(33))

            ' The wait cursor stays while the document is built and is set back to default at the
            ' end of the Try.
            Me.Cursor = Cursors.WaitCursor

            Fase = 123
            Dim KnoppenHoofdmenu As String = instellingen.KnoppenHoofdmenu
            Dim p1, lengte As Integer
            ' Reads the number after the /KNO tag up to the next slash. InStr is 1-based, so its
            ' result plus 3 is the 0-based index just past the four-character tag. Example: for
            ' "/KNO255/" InStr gives 1, so p1 is 4; the next slash is found at 1-based 8, and
            ' Substring(4, 8 - 4 - 1) yields "255".
            p1 = InStr(KnoppenHoofdmenu, "/KNO", CompareMethod.Binary) + 3
            lengte = InStr(p1 + 1, KnoppenHoofdmenu, "/", CompareMethod.Binary)
            Dim knopkleur As Integer = ConvertToInt32(KnoppenHoofdmenu.Substring(p1, lengte - p1 - 1))

            ' When the /KNO number is 123456, that value is not used as a colour; the number after
            ' /JOU is parsed the same way and used instead.
            If knopkleur = 123456 Then
                p1 = InStr(KnoppenHoofdmenu, "/JOU", CompareMethod.Binary) + 3
                lengte = InStr(p1 + 1, KnoppenHoofdmenu, "/", CompareMethod.Binary)
                knopkleur = ConvertToInt32(KnoppenHoofdmenu.Substring(p1, lengte - p1 - 1))
            End If

            ' FromOle reads the parsed integer as an OLE colour value, and the same colour goes to
            ' all six buttons.
            cmd_Print.BackColor = ColorTranslator.FromOle(knopkleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(knopkleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(knopkleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(knopkleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(knopkleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(knopkleur)
            Fase = 129

            ' Every panel, tool strip and view of the preview control is set to white so it
            ' matches the white form.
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


            Call SetToolTips()


            Me.Text = formCaption

            ' Starts the global MMteller at zero for the first employee. PrintActions raises it by
            ' 40 per employee and sets it back to zero after each one.
            MMteller = 0.0

            Call reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            ' Counterpart of the SetReportPosition call in FormClosing; both take the form itself.
            Call GeneralFunctions.GetReportPosition(Me)


            Fase = 711

            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Loonstaat  "

            ' No page scaling in the preview's print options, so the pages go to the printer
            ' without being scaled.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.None

            ' Portrait A4 is fixed here, before any content is added, so the table widths in the
            ' blocks are laid out on this page.
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            Fase = 3


            ' Either totals-only flag selects the totals-only build. Only one of the two builders
            ' runs, which keeps the fixed names of the totals tables unique within the document.
            If alleenTotalenWerkgever = True Or alleenTotalenAlleLooncodes = True Then
                Call PrintActionsAlleenTotalen()
            Else
                Call PrintActions()
            End If


            ' The document is given to the preview only after it is fully built, and focus goes to
            ' the preview pane so it can be scrolled at once.
            cpp_PrintPreview.Document = report
            cpp_PrintPreview.PreviewPane.Focus()

            Me.Cursor = Cursors.Default


        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-frm_PrintLoonStaat_Load"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zooms only while Ctrl is held. Turning the wheel towards the user gives a negative Delta and
    ''' zooms out; any other Delta, zero included, zooms in.
    ''' </summary>
    Private Sub frm_PrintLoonStaat_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0
            ErBnaam = ""

            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-frm_PrintLoonStaat_MouseWheel"
            Call ErPres()
        End Try
    End Sub

    Private Sub frm_PrintLoonStaat_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize

        Try
            Fase = 0
            ErBnaam = ""

            ' Passes the preview control and the form to ReportFunctions on every resize of the
            ' form.
            Call reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-frm_PrintLoonStaat_Resize"
            Call ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds the full statement: one section per employee in list order, each with the blocks
    ''' whose global flags are set, then a totals section when alleWerkNemers is set. An empty
    ''' employee list adds no sections.
    ''' </summary>
    Private Sub PrintActions()

        Dim rptitems As New ReportLayOutItems

        Dim werknemerTeller As Integer = 0

        Try
            Fase = 0
            ErBnaam = ""

            ' Margins, page header and page footer are set once for the whole document from the
            ' default layout items. Kop is filled by GetHeaderFooterGegevens before
            ' SetHeaderFooter reads it.
            rptitems = reportFunctions.GetReportDefaultItems()

            Call reportFunctions.SetReportMargins(report, rptitems)
            Call GetHeaderFooterGegevens(Kop, False)
            Call reportFunctions.SetHeaderFooter(report, rptitems, Kop, Nothing)


            For Each loonstaatWerknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer

                ' Layout items are fetched again for each employee. This stops the small table
                ' font, table name and position flags left by the previous employee's blocks from
                ' carrying over.
                rptitems = reportFunctions.GetReportDefaultItems()
                ' The counter is 1-based and goes into every table name of this employee, for
                ' example Mutaties3 for the third, so the tables of different employees never
                ' share a name.
                werknemerTeller = werknemerTeller + 1

                ' Every employee after the first starts on a new page, so the document does not
                ' open with a blank page. This break comes before the text.
                If werknemerTeller > 1 Then
                    Call PrintBeginNieuwePagina()
                End If
                rptitems.fontSize = 10
                rptitems.positionLeft = 10
                ' Each employee section repeats the report title and print time as its first line.
                reportFunctions.AddText(report, rptitems, loonStaatPrint.reportTitle + "   " + loonStaatPrint.printTijd)
                rptitems.positionToPreviousControl = True
                rptitems.positionLeft = 10
                reportFunctions.AddText(report, rptitems, "Werkgever:")
                rptitems.fontBold = True
                ' Labels start at left 10 and the bold values at left 30 on the same line, giving
                ' a two-column header.
                rptitems.positionLeft = 30
                rptitems.positionOnSameLine = True
                reportFunctions.AddText(report, rptitems, loonStaatPrint.werkGeverNaam)
                rptitems.fontBold = False

                rptitems.positionLeft = 10
                reportFunctions.AddText(report, rptitems, "Werknemer:")
                rptitems.fontBold = True
                rptitems.positionLeft = 30
                rptitems.positionOnSameLine = True
                reportFunctions.AddText(report, rptitems, loonstaatWerknemer.volledigeNaam + " " + loonstaatWerknemer.code)
                ' Comparing a String with Nothing in VB treats Nothing as an empty string, so the
                ' period line is skipped both when periodeString is Nothing and when it is empty.
                If loonStaatPrint.periodeString <> Nothing Then
                    rptitems.positionToPreviousControl = True
                    rptitems.positionLeft = 10
                    rptitems.fontBold = True
                    reportFunctions.AddText(report, rptitems, loonStaatPrint.periodeString)
                End If

                ' One blank line separates the header from the first block.
                reportFunctions.AddLegeRegel(report, rptitems, 1)


                MMteller = MMteller + 40

                ' The blocks are added in this fixed order, each only when its global flag is set.
                ' Every block takes the same layout items ByRef and leaves them changed for the
                ' next block.
                If blokLoonStaatWettelijk Then
                    Call PrintBlokLoonStaatWettelijk(rptitems, loonstaatWerknemer, werknemerTeller)
                End If

                If blokLoonStaatSelnoDor Then
                    Call PrintBlokLoonStaatSelnoDor(rptitems, loonstaatWerknemer, werknemerTeller)
                End If

                If blokInhoudingenWn Then
                    Call PrintBlokInhoudingenWn(rptitems, loonstaatWerknemer, werknemerTeller)
                End If

                If blokInhoudingenWg Then
                    Call PrintBlokInhoudingenWg(rptitems, loonstaatWerknemer, werknemerTeller)
                End If

                If blokDiversen Then
                    Call PrintBlokDiversen(rptitems, loonstaatWerknemer, werknemerTeller)
                End If

                If blokLoonCodes Then
                    ' The wage code, reserve and basis blocks take their column captions from
                    ' loonStaatPrint, and all employees share these captions.
                    Call PrintBlokLoonCodes(rptitems, loonstaatWerknemer, loonStaatPrint.loonCodeHeaders, werknemerTeller)
                End If

                If blokReserveringen Then
                    Call PrintBlokReserveringen(rptitems, loonstaatWerknemer, loonStaatPrint.reserveringHeaders, werknemerTeller)
                End If

                If blokGrondSlagen Then
                    Call PrintBlokGrondSlagen(rptitems, loonstaatWerknemer, loonStaatPrint.GrondSlagHeaders, werknemerTeller)
                End If

                If blokMutaties Then
                    Call PrintBlokMutaties(rptitems, loonstaatWerknemer, werknemerTeller)
                End If


                Fase = 44

                ' The next employee's break-before and the totals' own break already start new
                ' pages, so these breaks are added only when pageBreak is set.
                If pageBreak Then
                    For i As Double = 1 To ConvertToInt32(MMteller / 297) + 1
                        Call PrintPaginaBreak()
                    Next
                End If

                ' MMteller is cleared after each employee, so the next employee's count starts
                ' again from zero.
                MMteller = 0.0
            Next

            ' Totals over all employees are added only when alleWerkNemers is set, after the last
            ' employee's section.
            If alleWerkNemers Then

                ' The break after a blank text puts the totals on a fresh page. The layout items
                ' used here are the ones the last employee's blocks left behind.
                Call PrintPaginaBreak()
                Call PrintTotalenHeader(rptitems, loonStaatPrint)

                ' Seven of the nine employee blocks have totals here; grondslagen and mutaties
                ' have none. Each totals routine gets the whole employee list.
                If blokLoonStaatWettelijk Then
                    Call PrintBlokLoonStaatWettelijkTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer)
                End If

                If blokLoonStaatSelnoDor Then
                    ' Every totals block after the wettelijke one gets a blank line first. The
                    ' wettelijke block needs none, because PrintTotalenHeader already ends with
                    ' one.
                    Call reportFunctions.AddLegeRegel(report, rptitems, 1)
                    Call PrintBlokLoonStaatSelnoDorTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer)
                End If

                If blokInhoudingenWn Then
                    Call reportFunctions.AddLegeRegel(report, rptitems, 1)
                    Call PrintBlokInhoudingenWnTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer)
                End If

                If blokInhoudingenWg Then
                    Call reportFunctions.AddLegeRegel(report, rptitems, 1)
                    Call PrintBlokInhoudingenWgTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer)
                End If

                If blokDiversen Then
                    Call reportFunctions.AddLegeRegel(report, rptitems, 1)
                    Call PrintBlokDiversenTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer)
                End If

                If blokLoonCodes Then
                    Call reportFunctions.AddLegeRegel(report, rptitems, 1)
                    Call PrintBlokLoonCodesTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer, loonStaatPrint.loonCodeHeaders)
                End If

                If blokReserveringen Then
                    Call reportFunctions.AddLegeRegel(report, rptitems, 1)
                    Call PrintBlokReserveringenTotalen(rptitems, loonStaatPrint.listLoonStaatWerknemer, loonStaatPrint.reserveringHeaders)
                End If

            End If


        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintActions"
            Call ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Starts a new page by adding a text whose BreakBefore is Page, so the space itself is printed
    ''' at the top of the new page.
    ''' </summary>
    Private Sub PrintBeginNieuwePagina()

        Dim lijn As RenderText

        Try
            lijn = New RenderText(report)
            lijn.BreakBefore = BreakEnum.Page
            lijn.Text = " "
            report.Body.Children.Add(lijn)

        Catch ex As Exception
            ErModule = "LoonstaatDn - FrmPrintLsRob - PrintNieuwePagina"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the same one-space text, but with BreakAfter: the space stays at the end of the current
    ''' page, and whatever is added next starts on a new one.
    ''' </summary>
    Private Sub PrintPaginaBreak()

        Dim lijn As RenderText

        Try
            lijn = New RenderText(report)
            lijn.BreakAfter = BreakEnum.Page
            lijn.Text = " "
            report.Body.Children.Add(lijn)

        Catch ex As Exception
            ErModule = "LoonstaatDn - FrmPrintLsRob - PrintNieuwePagina"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the built document as a PDF chosen in a save dialog. The file is password-protected
    ''' when a password is stored or entered, and otherwise exported plainly. Cancel leaves without
    ''' writing anything.
    ''' </summary>
    Private Sub cmd_PDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click

        Dim pdfNaam As String

        Try
            Fase = 0
            ErBnaam = ""

            ' Suggests the employer number plus Loonstaat.pdf, for example 12Loonstaat.pdf when
            ' WgNr is 12; only *.pdf files are listed.
            sfd_SaveAsPdf.FileName = WgNr + "Loonstaat.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1

            ' The save dialog starts in WG(36) when that folder exists, and otherwise in c:\.
            Dim StartDir As String = WG(36)
            If System.IO.Directory.Exists(StartDir) Then
                sfd_SaveAsPdf.InitialDirectory = StartDir
            Else
                sfd_SaveAsPdf.InitialDirectory = "c:\"
            End If

            Fase = 41
            ' Padding with 40 spaces lets Substring(39, 1) read the 40th character even when
            ' WG(40) is shorter. The title announces a password when that flag is 1 and WG(39) is
            ' not blank, which is the same case in which the export below uses WG(39) without
            ' asking.
            If (WG(40) + Space(40)).Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                sfd_SaveAsPdf.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                sfd_SaveAsPdf.Title = "Opslaan PDF"
            End If

            ' Only an OK result writes a file; any other result leaves the method at once.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then

                pdfNaam = sfd_SaveAsPdf.FileName

                Fase = 42

                Dim toonWwForm As Boolean = False
                Dim pdfWachtwoord As String = WG(39)
                ' Unlike the title check, this pads WG(40) itself, so the longer value is what
                ' SchrijfWgStam stores if the settings are written below.
                If WG(40).Length < 40 Then WG(40) += Space(40)
                ' Flag 1 means the dialog is not shown. WG(39) is then the password when it is not
                ' blank, and a blank WG(39) gives an unprotected PDF.
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        toonWwForm = False
                    Else
                        toonWwForm = True
                    End If
                Else
                    ' Otherwise the password dialog opens, prefilled with WG(39). Its
                    ' ChkNietVragen box becomes the new flag, and its chkOpslaan box decides
                    ' whether a changed password is written back.
                    Dim ww As New frm_PdfWachtwoord

                    Fase = 12
                    ww.txtWw.Text = WG(39).Trim

                    ww.ShowDialog()

                    Dim watChanged As Boolean = False
                    Dim nieuwVraagInstelling As String = "0"
                    If ww.ChkNietVragen.Checked Then nieuwVraagInstelling = "1"

                    ' VervangDeelString gets position 40, the 1-based place of the character
                    ' Substring(39, 1) reads. watChanged records that the settings need writing
                    ' even if the password stays the same.
                    If WG(40).Substring(39, 1) <> nieuwVraagInstelling Then
                        WG(40) = VervangDeelString(WG(40), 40, nieuwVraagInstelling)
                        watChanged = True
                    End If

                    ' A changed password is stored only when chkOpslaan is checked, and that
                    ' single SchrijfWgStam call also writes the new flag. A changed flag alone
                    ' triggers a write through watChanged. Example: a new password with chkOpslaan
                    ' cleared and the flag unchanged writes nothing, yet the new password still
                    ' protects this PDF.
                    If ww.txtWw.Text.Trim <> WG(39).Trim And ww.chkOpslaan.Checked Then
                        WG(39) = ww.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf watChanged Then
                        SchrijfWgStam()
                    End If


                    ' Any non-blank text in the dialog protects the file, whether stored or not. A
                    ' blank text gives a plain export even when WG(39) holds a password.
                    If ww.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        toonWwForm = True
                        pdfWachtwoord = ww.txtWw.Text.Trim
                    End If
                    ww.Dispose()
                End If

                Fase = 491

                ' The protected path uses a PdfExporter directly so the security settings can be
                ' set. The user password is needed to open the file, content and annotations may
                ' not be edited, copying stays allowed, and with ShowOptions off no options dialog
                ' appears.
                If toonWwForm Then

                    Fase = 18

                    Dim pdf As C1.C1Preview.Export.PdfExporter

                    ' TryCast takes a new exporter from the PDF export provider, so each save gets
                    ' a fresh one.
                    pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter, C1.C1Preview.Export.PdfExporter)

                    pdf.Document = report
                    pdf.Security.UserPassword = pdfWachtwoord
                    pdf.Security.AllowEditContent = False
                    pdf.Security.AllowEditAnnotations = False
                    pdf.Security.AllowCopyContent = True
                    pdf.ShowOptions = False
                    pdf.Export(pdfNaam)
                Else
                    Fase = 27

                    ' ErBnaam holds the target file name while the plain export runs, so it is
                    ' already set if the export fails and the Catch runs.
                    ErBnaam = pdfNaam

                    Fase = 29

                    report.Export(pdfNaam)

                End If
            Else
                Exit Sub
            End If


            Fase = 30


        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-cmd_PDF_Click"
            Call ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Exports the document to a fixed PDF path under the employer folder, using the same password
    ''' rules as cmd_PDF_Click. It then writes the mail data and starts the external mail program
    ''' with the login name.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click

        Dim pdfAttachment As String

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 10
            Dim toonWwForm As Boolean = False
            Dim pdfWachtwoord As String = WG(39)
            ' Same steps as in cmd_PDF_Click: pad WG(40), follow the flag, or show the dialog and
            ' write back the flag and password under the same conditions. The two copies must be
            ' changed together to keep the PDF and e-mail behaviour alike.
            If WG(40).Length < 40 Then WG(40) += Space(40)
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    toonWwForm = False
                Else
                    toonWwForm = True
                End If
            Else
                Dim ww As New frm_PdfWachtwoord

                Fase = 12
                ww.txtWw.Text = WG(39).Trim

                ww.ShowDialog()

                Dim watChanged As Boolean = False
                Dim nieuwVraagInstelling As String = "0"
                If ww.ChkNietVragen.Checked Then nieuwVraagInstelling = "1"
                If WG(40).Substring(39, 1) <> nieuwVraagInstelling Then
                    WG(40) = VervangDeelString(WG(40), 40, nieuwVraagInstelling)
                    watChanged = True
                End If

                If ww.txtWw.Text.Trim <> WG(39).Trim And ww.chkOpslaan.Checked Then
                    WG(39) = ww.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf watChanged Then
                    SchrijfWgStam()
                End If

                If ww.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    toonWwForm = True
                    pdfWachtwoord = ww.txtWw.Text.Trim
                End If
                ww.Dispose()
            End If

            ' A list holding one mail entry is built, because WriteFile takes the whole list.
            Dim mailGegevens As List(Of objMailGegevens) = New List(Of objMailGegevens)
            Dim mail As New objMailGegevens

            Fase = 10

            ' No save dialog here; the attachment always goes to this path. Pad is joined without
            ' a separator, so it must end in one. For example, Pad C:\Data\ and WgNr 12 give
            ' C:\Data\12\LMail12Loonstaat.pdf.
            pdfAttachment = Pad + WgNr + "\LMail" + WgNr + "Loonstaat.pdf"

            If toonWwForm Then

                Fase = 18

                Dim pdf As C1.C1Preview.Export.PdfExporter

                pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter, C1.C1Preview.Export.PdfExporter)

                pdf.Document = report
                pdf.Security.UserPassword = pdfWachtwoord
                pdf.Security.AllowEditContent = False
                pdf.Security.AllowEditAnnotations = False
                pdf.Security.AllowCopyContent = True
                pdf.ShowOptions = False
                pdf.Export(pdfAttachment)
            Else
                ' Without a password the document's own Export writes the attachment; the extra
                ' True argument is the only difference from the plain save in cmd_PDF_Click.
                report.Export(pdfAttachment, True)

            End If

            ' The mail goes to the address in WG(10), with subject Loonstaat, body text "Bijgaand
            ' uw Loonstaat" and the exported PDF as its one attachment.
            mail.Email = WG(10)
            mail.Onderwerp = "Loonstaat"
            mail.BodyTekst = "Bijgaand uw " + mail.Onderwerp
            mail.listAttachments.Add(pdfAttachment)

            mailGegevens.Add(mail)

            ' The mail data is written first, because SyteRex.exe only receives the login name
            ' and must find that data itself.
            Call mail.WriteFile(mailGegevens, objMailGegevens.eOptie.email, gebruiker.loginNaam)

            Fase = 30
            ' ErBnaam holds the program path before the start, so it is set if Process.Start
            ' throws. The program in the Pad folder gets the login name as its only argument.
            ErBnaam = Pad + "SyteRex.exe"

            Call Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-cmd_Email_Click"
            Call ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the mutation list table of one employee: six fixed columns, four of text and two
    ''' amounts aligned right, filled from werkNemer.listMutaties.
    ''' </summary>
    Private Sub PrintBlokMutaties(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal werkNemerTeller As Integer)

        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.AddLegeRegel(report, reportItems, 1)

            reportItems.fontBold = True
            reportItems.positionLeft = 10
            reportItems.fontSize = 8
            reportFunctions.AddText(report, reportItems, "Mutatielijst")

            Dim tabelName As String = "Mutaties" & werkNemerTeller
            reportItems.tableName = tabelName

            reportItems.fontBold = False
            reportItems.fontSize = 6
            reportItems.positionLeft = 10
            ' The 17th character of WG(40) picks the table background: 1 gives white, and anything
            ' else gives light gray. Here WG(40) is not padded, so it must be at least 17
            ' characters long.
            If WG(40).Substring(16, 1) = "1" Then
                reportItems.backColor = Color.White
            Else
                reportItems.backColor = Color.LightGray
            End If

            reportItems.positionToPreviousControl = True
            reportItems.positionTop = 2

            ' The six widths add up to 142 mm.
            reportItems.tableColumnHeaders = {"Periode", "Datum", "Lk.nr", "Omschrijving", "Bedrag", "Aantal/%"}
            reportItems.tableColumnWidths = {"17mm", "17mm", "17mm", "55mm", "18mm", "18mm"}
            reportItems.alignment = {AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Right, AlignHorzEnum.Right}
            reportFunctions.AddTable(report, reportItems)

            Call PrintFunctions.FillTableRangeLoonStaatMutaties(report, tabelName, werkNemer.listMutaties)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokMutaties"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the title and the empty table of one block, laid out as in PrintBlokMutaties. The first
    ''' tekstBreedtes.Length columns hold text, aligned left with those widths; the other columns
    ''' hold amounts, aligned right, each bedragBreedte wide. The fill routine in PrintFunctions
    ''' finds the table by the name left in reportItems.tableName.
    ''' </summary>
    Private Sub AddBlokTabel(ByRef reportItems As ReportLayOutItems, ByVal titel As String, ByVal tabelName As String, ByVal headers As String(), ByVal tekstBreedtes As String(), ByVal bedragBreedte As String)

        ' The title is 8 pt bold at left 10; the table below it uses 6 pt text and is placed 2
        ' below the previous control.
        reportItems.fontBold = True
        reportItems.positionLeft = 10
        reportItems.fontSize = 8
        reportFunctions.AddText(report, reportItems, titel)

        reportItems.tableName = tabelName
        reportItems.fontBold = False
        reportItems.fontSize = 6
        reportItems.positionLeft = 10
        ' Padding WG(40) to at least 17 characters means a shorter value gives light gray.
        If (WG(40) + Space(17)).Substring(16, 1) = "1" Then
            reportItems.backColor = Color.White
        Else
            reportItems.backColor = Color.LightGray
        End If
        reportItems.positionToPreviousControl = True
        reportItems.positionTop = 2

        ' Widths and alignment are built per column from the header count, so the header array
        ' alone decides how many columns the table has.
        Dim breedtes(headers.Length - 1) As String
        Dim uitlijning(headers.Length - 1) As AlignHorzEnum
        For i As Integer = 0 To headers.Length - 1
            ' Example: 11 headers with three text widths give three left-aligned text columns and
            ' eight right-aligned amount columns of bedragBreedte. Extra text widths beyond the
            ' header count are ignored.
            breedtes(i) = If(i < tekstBreedtes.Length, tekstBreedtes(i), bedragBreedte)
            uitlijning(i) = If(i < tekstBreedtes.Length, AlignHorzEnum.Left, AlignHorzEnum.Right)
        Next
        reportItems.tableColumnHeaders = headers
        reportItems.tableColumnWidths = breedtes
        reportItems.alignment = uitlijning
        reportFunctions.AddTable(report, reportItems)
    End Sub

    ''' <summary>
    ''' The column titles of one group of ten deductions (0 = deductions 1-10, 1 = 11-20, 2 = 21-30)
    ''' behind the first column; deduction i is named in WG(30 * i + 20). Nothing when none of the
    ''' ten has a name, so an unused group is not printed.
    ''' </summary>
    Private Function InhoudingHeaders(ByVal eersteKolom As String, ByVal inhoudingTeller As Integer) As String()
        ' The first column caption comes first, so Skip(1) below looks only at the ten deduction
        ' names.
        Dim headers As New List(Of String) From {eersteKolom}
        For i As Integer = inhoudingTeller * 10 + 1 To inhoudingTeller * 10 + 10
            ' Example: group 0 reads WG(50), WG(80) up to WG(320); group 1 reads WG(350) to
            ' WG(620); group 2 reads WG(650) to WG(920). Trim turns a Nothing entry into an empty
            ' caption.
            headers.Add(Trim(WG(30 * i + 20)))
        Next
        ' A group with at least one name keeps all ten columns, with empty captions for the
        ' unnamed ones.
        If headers.Skip(1).All(Function(h) h = "") Then Return Nothing
        Return headers.ToArray
    End Function

    ''' <summary>
    ''' Prints the legal statement of one employee as two tables read from the same
    ''' listWettelijkeLoonStaat: wages, contributions and tax first, then paid and net amounts and
    ''' the credits.
    ''' </summary>
    Private Sub PrintBlokLoonStaatWettelijk(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            ' Three text columns of 12, 16 and 12 mm plus eight amounts of 17 mm give 176 mm in
            ' total.
            AddBlokTabel(reportItems, "Wettelijke loonstaat", "WettelijkA" & werkNemerTeller, {"Periode", "Datum", "NumIV", "Loon in geld", "Loon anders", "Aftrekposten", "SV-loon", "Zvw-loon", "LH-loon", "Loonheffing", "Bijdrage Zvw"}, {"12mm", "16mm", "12mm"}, "17mm")
            Call PrintFunctions.FillTableRangeWettelijkeLoonStaat1(report, reportItems.tableName, werkNemer.listWettelijkeLoonStaat)

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            ' Two text columns and eight 18 mm amounts give 172 mm. A different fill routine reads
            ' the same list as the first table.
            AddBlokTabel(reportItems, "Wettelijke loonstaat: betaald en kortingen", "WettelijkB" & werkNemerTeller, {"Periode", "Datum", "Betaald", "Netto", "Arb.korting", "LLV-korting", "Recht THK", "Tijd. LH-korting", "Jonggehand.", "Werkbonus"}, {"12mm", "16mm"}, "18mm")
            Call PrintFunctions.FillTableRangeWettelijkeLoonStaat2(report, reportItems.tableName, werkNemer.listWettelijkeLoonStaat)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokLoonStaatWettelijk"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokLoonStaatSelnoDor(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            ' Thirteen columns: two text columns of 12 and 16 mm and eleven 13 mm amounts, 171 mm
            ' in all.
            AddBlokTabel(reportItems, "Loonstaat", "LoonStaat" & werkNemerTeller, {"Periode", "Datum", "Dagen", "Grondslag loon", "Loon gewoon", "Loon bijzonder", "Overig", "SV-loon", "LH-loon", "Loonheffing", "Inhouding", "Netto", "Arb.korting"}, {"12mm", "16mm"}, "13mm")
            Call PrintFunctions.FillTableRangeLogiSalLoonStaat(report, reportItems.tableName, werkNemer.listWettelijkeLoonStaat)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokLoonStaatSelnoDor"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokInhoudingenWn(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            ' Each of the three groups of ten deductions gets its own table. InhoudingHeaders
            ' returns Nothing for a group without names, and then no blank line, title or table is
            ' added for it. The same group index goes to the fill routine.
            For inhoudingTeller As Integer = 0 To 2
                Dim headers As String() = InhoudingHeaders("Periode", inhoudingTeller)
                If headers IsNot Nothing Then
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                    ' Table names carry both group and employee, for example InhoudingenWn1_3 for
                    ' deductions 11-20 of the third employee.
                    AddBlokTabel(reportItems, "Specificatie van de inhoudingen", "InhoudingenWn" & inhoudingTeller & "_" & werkNemerTeller, headers, {"12mm"}, "16mm")
                    Call PrintFunctions.FillTableRangeLoonStaatInhoudingenWn(report, reportItems.tableName, werkNemer.listInhoudingenWn, inhoudingTeller)
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokInhoudingenWn"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokInhoudingenWg(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            For inhoudingTeller As Integer = 0 To 2
                ' Employer premiums use the same captions from WG as the employee deductions, so
                ' both blocks show and skip the same groups.
                Dim headers As String() = InhoudingHeaders("Periode", inhoudingTeller)
                If headers IsNot Nothing Then
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                    AddBlokTabel(reportItems, "Specificatie van de werkgeverspremies", "InhoudingenWg" & inhoudingTeller & "_" & werkNemerTeller, headers, {"12mm"}, "16mm")
                    Call PrintFunctions.FillTableRangeLoonStaatInhoudingenWG(report, reportItems.tableName, werkNemer.listInhoudingenWg, inhoudingTeller)
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokInhoudingenWg"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokDiversen(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            ' Period and department are the text columns (12 and 20 mm). Per/Cum, the third
            ' column, is already an amount column, right aligned and 13 mm like the other ten,
            ' giving 175 mm in all.
            AddBlokTabel(reportItems, "Diverse gegevens", "Diversen" & werkNemerTeller, {"Periode", "Afdeling", "Per/Cum", "Ziektedagen", "Kostprijs", "Leeftijd", "Uren", "Normuren", "Overuren", "Contracturen", "Parttimefactor", "LLV-korting", "Tabel LH-korting"}, {"12mm", "20mm"}, "13mm")
            Call PrintFunctions.FillTableRangeLoonstaatDiversen(report, reportItems.tableName, werkNemer.listDiversen)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokDiversen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokLoonCodes(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal headers As obj10LoonCodesHeaders, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            With headers
                ' The captions come from the shared obj10LoonCodesHeaders: a period caption and
                ' ten wage code captions, in a 12 mm column followed by ten 16 mm columns.
                AddBlokTabel(reportItems, "Looncodes", "LoonCodes" & werkNemerTeller, {.periodeHeader, .loonCode1Header, .loonCode2Header, .loonCode3Header, .loonCode4Header, .loonCode5Header, .loonCode6Header, .loonCode7Header, .loonCode8Header, .loonCode9Header, .loonCode10Header}, {"12mm"}, "16mm")
            End With
            Call PrintFunctions.FillTableRangeLoonStaatLoonCodes(report, reportItems.tableName, werkNemer.listLoonCodes)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokLoonCodes"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokReserveringen(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal headers As objReserveringHeaders, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            Dim kolommen As String()
            With headers
                ' The same ten captions serve both the build-up and the release tables, so they
                ' are gathered once.
                kolommen = {.periodeHeader, .reserveringHeader1, .reserveringHeader2, .reserveringHeader3, .reserveringHeader4, .reserveringHeader5, .reserveringHeader6, .reserveringHeader7, .reserveringHeader8, .reserveringHeader9}
            End With
            reportFunctions.AddLegeRegel(report, reportItems, 1)
            AddBlokTabel(reportItems, "Reserveringen: opbouw", "ReserveringenOpbouw" & werkNemerTeller, kolommen, {"12mm"}, "17mm")
            Call PrintFunctions.FillTableRangeLoonStaatReserveringenOpbouw(report, reportItems.tableName, werkNemer.listReserveringenOpbouw)

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            AddBlokTabel(reportItems, "Reserveringen: vrijval", "ReserveringenVrijval" & werkNemerTeller, kolommen, {"12mm"}, "17mm")
            Call PrintFunctions.FillTableRangeLoonStaatReserveringenVrijval(report, reportItems.tableName, werkNemer.listReserveringenVrijval)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokReserveringen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokGrondSlagen(ByRef reportItems As ReportLayOutItems, ByRef werkNemer As objWerkNemer, ByVal headers As objGrondSlagHeaders, ByVal werkNemerTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            With headers
                ' There are three text columns of 8, 8 and 30 mm. Kostprijs is the fourth column
                ' and therefore right aligned at 12 mm, like the ten basis columns, giving 178 mm
                ' in all.
                AddBlokTabel(reportItems, "De opbouw van de grondslagen", "GrondSlagen" & werkNemerTeller, {"Per", "Lk", "Omschrijving", "Kostprijs", .grondSlagHeader1, .grondSlagHeader2, .grondSlagHeader3, .grondSlagHeader4, .grondSlagHeader5, .grondSlagHeader6, .grondSlagHeader7, .grondSlagHeader8, .grondSlagHeader9, .grondSlagHeader10}, {"8mm", "8mm", "30mm"}, "12mm")
            End With
            ' Both the per-line list and the total list go to the fill routine of this one table.
            Call PrintFunctions.FillTableRangeLoonStaatGrondSlagen(report, reportItems.tableName, werkNemer.listGrondSlagen, werkNemer.listGrondSlagenTotaal)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokGrondSlagen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokLoonStaatWettelijkTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer))
        Try
            Fase = 0
            ErBnaam = ""

            ' Totals tables have fixed names without a counter. Each is added at most once,
            ' because Load runs only one of the two builders and PrintActions adds its totals
            ' once. The first column names the employee and is 35 mm wide.
            AddBlokTabel(reportItems, "Totalen wettelijke loonstaat", "WettelijkTotalenA", {"Werknemer", "Loon in geld", "Loon anders", "Aftrekposten", "SV-loon", "Zvw-loon", "LH-loon", "Loonheffing", "Bijdrage Zvw", "Betaald"}, {"35mm"}, "15mm")
            Call PrintFunctions.FillTableRangeWettelijkeLoonStaatTotalen1(report, reportItems.tableName, list)

            reportFunctions.AddLegeRegel(report, reportItems, 1)
            ' Only five columns here: 35 mm plus four 18 mm columns, 107 mm in all.
            AddBlokTabel(reportItems, "Totalen wettelijke loonstaat: betaald en kortingen", "WettelijkTotalenB", {"Werknemer", "Betaald", "Netto", "Arb.korting", "LLV-korting"}, {"35mm"}, "18mm")
            Call PrintFunctions.FillTableRangeWettelijkeLoonStaatTotalen2(report, reportItems.tableName, list)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokLoonStaatWettelijkTotalen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokLoonStaatSelnoDorTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer))
        Try
            Fase = 0
            ErBnaam = ""

            ' Eleven 13 mm amount columns follow the 35 mm employee column, 178 mm in all.
            AddBlokTabel(reportItems, "Totalen loonstaat", "LoonStaatTotalen", {"Werknemer", "Dagen", "Grondslag loon", "Loon gewoon", "Loon bijzonder", "Overig", "SV-loon", "LH-loon", "Loonheffing", "Inhouding", "Netto", "Arb.korting"}, {"35mm"}, "13mm")
            Call PrintFunctions.FillTableRangeLogiSalLoonStaatTotalen(report, reportItems.tableName, list)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokLoonStaatSelnoDorTotalen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokInhoudingenWnTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer))
        Try
            Fase = 0
            ErBnaam = ""

            For inhoudingTeller As Integer = 0 To 2
                Dim headers As String() = InhoudingHeaders("Werknemer", inhoudingTeller)
                If headers IsNot Nothing Then
                    ' Unlike the employee blocks, the blank line follows each totals table, so
                    ' consecutive groups are separated below rather than above.
                    AddBlokTabel(reportItems, "Totalen inhoudingen", "InhoudingenWnTotalen" & inhoudingTeller, headers, {"35mm"}, "14mm")
                    Call PrintFunctions.FillTableRangeInhoudingenWnTotalen(report, reportItems.tableName, list, inhoudingTeller)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokInhoudingenWnTotalen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokInhoudingenWgTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer))
        Try
            Fase = 0
            ErBnaam = ""

            For inhoudingTeller As Integer = 0 To 2
                Dim headers As String() = InhoudingHeaders("Werknemer", inhoudingTeller)
                If headers IsNot Nothing Then
                    AddBlokTabel(reportItems, "Totalen werkgeverspremies", "InhoudingenWgTotalen" & inhoudingTeller, headers, {"35mm"}, "14mm")
                    Call PrintFunctions.FillTableRangeInhoudingenWgTotalen(report, reportItems.tableName, list, inhoudingTeller)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokInhoudingenWgTotalen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokDiversenTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer))
        Try
            Fase = 0
            ErBnaam = ""

            ' Department and age are text columns here (20 and 10 mm) after the 35 mm employee
            ' column; the other seven are 15 mm amounts, 170 mm in all.
            AddBlokTabel(reportItems, "Totalen diverse gegevens", "DiversenTotalen", {"Werknemer", "Afdeling", "Leeftijd", "Ziektedagen", "Kostprijs", "Uren", "Normuren", "Overuren", "Contracturen", "Parttimefactor"}, {"35mm", "20mm", "10mm"}, "15mm")
            Call PrintFunctions.FillTableRangeDiversenTotalen(report, reportItems.tableName, list)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokDiversenTotalen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokLoonCodesTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer), ByVal headers As obj10LoonCodesHeaders)
        Try
            Fase = 0
            ErBnaam = ""

            With headers
                AddBlokTabel(reportItems, "Totalen looncodes", "LoonCodesTotalen", {"Werknemer", .loonCode1Header, .loonCode2Header, .loonCode3Header, .loonCode4Header, .loonCode5Header, .loonCode6Header, .loonCode7Header, .loonCode8Header, .loonCode9Header, .loonCode10Header}, {"35mm"}, "14mm")
            End With
            ' The totals use the same shared wage code captions as the employee block, so both
            ' tables carry the same ten captions.
            Call PrintFunctions.FillTableRangeLoonCodesTotalen(report, reportItems.tableName, list)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokLoonCodesTotalen"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrintBlokReserveringenTotalen(ByRef reportItems As ReportLayOutItems, ByVal list As List(Of objWerkNemer), ByVal headers As objReserveringHeaders)
        Try
            Fase = 0
            ErBnaam = ""

            With headers
                ' The employee column is 25 mm here, narrower than the 35 mm of the other totals
                ' tables; nine 15 mm columns follow.
                AddBlokTabel(reportItems, "Totalen reserveringen", "ReserveringenTotalen", {"Werknemer", .reserveringHeader1, .reserveringHeader2, .reserveringHeader3, .reserveringHeader4, .reserveringHeader5, .reserveringHeader6, .reserveringHeader7, .reserveringHeader8, .reserveringHeader9}, {"25mm"}, "15mm")
            End With
            Call PrintFunctions.FillTableRangeReserveringenTotalen(report, reportItems.tableName, list)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokReserveringenTotalen"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists every wage code with its description and total in one three-column table under a fixed
    ''' name. The header row is bold, and no background colour or alignment is set here.
    ''' </summary>
    Private Sub PrintBlokAlleenTotalenAlleLoonCodes(ByVal reportItems As ReportLayOutItems, ByVal list As List(Of objAlleLoonCodesTotalen))

        Try
            Fase = 0
            ErBnaam = ""

            reportItems.positionLeft = 10
            reportItems.fontBold = True
            reportItems.fontSize = 8
            reportFunctions.AddText(report, reportItems, "De looncodes en bijbehorende totalen")

            Dim tabelName As String = "AlleenTotalenAlleLoonCodes"
            reportItems.tableName = tabelName

            reportItems.fontBold = False
            reportItems.fontSize = 6
            reportItems.positionLeft = 10

            reportItems.positionToPreviousControl = True
            reportItems.positionTop = 2

            reportItems.tableHeaderFontBold = True
            reportItems.tableColumnHeaders = {"Looncode", "Omschrijving", "Bedragen"}
            reportItems.tableColumnWidths = {"20mm", "70mm", "40mm"}
            reportFunctions.AddTable(report, reportItems)

            ' The fill routine gets the same fixed name that was put in reportItems.tableName
            ' above.
            Call PrintFunctions.FillTableRangeAlleenTotalenAlleLoonCodes(report, tabelName, list)

        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintBlokAlleenTotalenAlleLoonCodes"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a totals-only document: one header with title, employer and period, then either the
    ''' all-wage-codes table or the totals of each flagged block. There are no per-employee sections
    ''' and no page breaks.
    ''' </summary>
    Private Sub PrintActionsAlleenTotalen()

        Dim reportItems As New ReportLayOutItems

        Try
            Fase = 0
            ErBnaam = ""

            reportItems = reportFunctions.GetReportDefaultItems

            Call reportFunctions.SetReportMargins(report, reportItems)
            Call GetHeaderFooterGegevens(Kop, False)
            Call reportFunctions.SetHeaderFooter(report, reportItems, Kop, Nothing)

            ' The layout items are taken from the defaults once and reused for every totals table,
            ' unlike PrintActions, which refreshes them per employee.
            reportItems.fontSize = 10
            reportItems.positionLeft = 10
            reportFunctions.AddText(report, reportItems, loonStaatPrint.reportTitle + "   " + loonStaatPrint.printTijd)
            reportItems.positionToPreviousControl = True
            reportItems.positionLeft = 10
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.fontBold = True
            reportItems.positionLeft = 30
            reportItems.positionOnSameLine = True
            reportFunctions.AddText(report, reportItems, loonStaatPrint.werkGeverNaam)
            reportItems.fontBold = False
            If loonStaatPrint.periodeString <> Nothing Then
                reportItems.positionToPreviousControl = True
                reportItems.positionLeft = 10
                reportItems.fontBold = True
                reportFunctions.AddText(report, reportItems, loonStaatPrint.periodeString)
            End If

            reportFunctions.AddLegeRegel(report, reportItems, 1)

            ' alleenTotalenAlleLooncodes wins over the block flags: when it is set, only the wage
            ' code table is printed.
            If alleenTotalenAlleLooncodes Then
                Call PrintBlokAlleenTotalenAlleLoonCodes(reportItems, loonStaatPrint.listAlleLoonCodesTotalen)
            Else
                If blokLoonStaatWettelijk Then
                    Call PrintBlokLoonStaatWettelijkTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer)
                    ' Each totals block is followed by its own blank line, so the header's blank
                    ' line already separates the first block.
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If

                If blokLoonStaatSelnoDor Then
                    Call PrintBlokLoonStaatSelnoDorTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If

                If blokInhoudingenWn Then
                    Call PrintBlokInhoudingenWnTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If

                If blokInhoudingenWg Then
                    Call PrintBlokInhoudingenWgTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If

                If blokDiversen Then
                    Call PrintBlokDiversenTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If

                If blokLoonCodes Then
                    Call PrintBlokLoonCodesTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer, loonStaatPrint.loonCodeHeaders)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If

                If blokReserveringen Then
                    Call PrintBlokReserveringenTotalen(reportItems, loonStaatPrint.listLoonStaatWerknemer, loonStaatPrint.reserveringHeaders)
                    reportFunctions.AddLegeRegel(report, reportItems, 1)
                End If
            End If


        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-PrintActionsAlleenTotalen"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets tooltips for the six buttons. The print button names the configured printer unless
    ''' printerNaam is empty, Nothing or "0".
    ''' </summary>
    Private Sub SetToolTips()
        Dim ToolTip1 As New ToolTip

        Try
            Fase = 0
            ErBnaam = ""

            ' A String compared with Nothing counts an empty string as Nothing, and "0" is treated
            ' the same as having no printer name.
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                ToolTip1.SetToolTip(cmd_Print, "Print naar " + instellingen.printerNaam)
            Else
                ToolTip1.SetToolTip(cmd_Print, "Print")
            End If
            ToolTip1.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            ToolTip1.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            ToolTip1.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            ToolTip1.SetToolTip(cmd_Terug, "Terug")
            ToolTip1.SetToolTip(cmd_Einde, "Einde")


        Catch ex As Exception
            ErModule = "LoonStaat-frm_PrintLoonStaat-SetToolTips"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The totals header shows title with print time, the employer, and the period line when
    ''' present, but no employee line, and it ends with a blank line. PrintActions calls it after
    ''' the page break that starts the totals.
    ''' </summary>
    Private Sub PrintTotalenHeader(ByVal reportItems As ReportLayOutItems, ByVal loonStaatPrint As objLoonStaatPrint)

        Try
            Fase = 0
            ErBnaam = ""

            reportItems.fontSize = 10
            reportItems.positionLeft = 10
            reportFunctions.AddText(report, reportItems, loonStaatPrint.reportTitle + "   " + loonStaatPrint.printTijd)
            reportItems.positionToPreviousControl = True
            reportItems.positionLeft = 10
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.fontBold = True
            reportItems.positionLeft = 30
            reportItems.positionOnSameLine = True
            reportFunctions.AddText(report, reportItems, loonStaatPrint.werkGeverNaam)
            reportItems.fontBold = False
            If loonStaatPrint.periodeString <> Nothing Then
                reportItems.positionToPreviousControl = True
                reportItems.positionLeft = 10
                reportItems.fontBold = True
                reportFunctions.AddText(report, reportItems, loonStaatPrint.periodeString)
            End If

            reportFunctions.AddLegeRegel(report, reportItems, 1)


        Catch ex As Exception
            ErModule = "LoonStaat - frm_PrintLoonStaat - PrintTotalenHeader"
            Call ErPres()
        End Try
    End Sub


End Class
