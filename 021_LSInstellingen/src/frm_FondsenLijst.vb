' Shows a funds list in a print preview form, with buttons to print, choose a printer, save as PDF
' or pass the list to a mail step, and with keyboard and mouse control of scrolling and zooming.
' On load the form colours its buttons from the main-menu settings string and whitens the preview
' control. PrintActions then lays out one C1PrintDocument with a title and a nine-column table and
' attaches it to the preview. The print, setup, PDF and mail buttons all act on that same report
' field, so they depend on Load having built it. Every handler first clears the shared Fase and
' ErBnaam values and, on an exception, sets ErModule to its own name before calling ErPres.
Imports C1.C1Preview
Imports SelnoDor.GeneralFunctions
Imports LogiSal.DataFuncties.DataFuncties
Imports System.IO
Public Class frm_FondsenLijst

    ''' <summary>
    ''' Single report shared by the preview and by the print, setup, PDF and mail handlers; only
    ''' PrintActions fills it.
    ''' </summary>
    Dim report As New C1PrintDocument
    Private reportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Source of the title, print date and fund rows. It starts as an empty object and is replaced
    ''' through SetPrintGegevens, which has to happen before Load builds the report.
    ''' </summary>
    Private printGegevens As New objFondsen
    ''' <summary>
    ''' True while the Control key is held. KeyDown sets it and KeyUp clears it, and the mouse wheel
    ''' zooms only in that state.
    ''' </summary>
    Private CtrlIsIn As Boolean

    ''' <summary>
    ''' Prints the report that is already built. The button is disabled during the call so a second
    ''' click cannot start another print, and both the normal path and the catch restore it along
    ''' with the cursor.
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor
            cmd_Print.Enabled = False

            report.Print()

            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - cmd_Print_Click"
            SelnoDor.GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Closing this form stores its position, writes the settings file for the current user and
    ''' then ends the whole application through QuitApplication, with quitingApplication set first.
    ''' </summary>
    Private Sub frm_FondsenLijst_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.SetReportPosition(Me)
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)

            SelnoDor.GeneralFunctions.quitingApplication = True
            SelnoDor.GeneralFunctions.QuitApplication()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_FormClosing"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Enter is turned into Tab so the key moves focus to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf (e.KeyCode = Keys.F1) Or (e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.vendor.example/kennisbank/fondsenlijst")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Suppressing the press keeps the Control key from reaching the controls; only the
                ' flag is kept, for the wheel handler.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                Dim _Step As Integer
                ' One page step is made of 113 single scroll steps of the preview pane, and the
                ' key press is suppressed so nothing else also handles it.
                For _Step = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                Dim _Step As Integer
                For _Step = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Releasing Control ends wheel zooming; other keys leave the flag as it is.
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_KeyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            Dim _i As Integer
            Dim _k As Integer
            ' Fase is moved to step numbers (123, then 129) during loading, so the error handling
            ' can be given the last step reached.
            SelnoDor.GeneralFunctions.Fase = 123
            Dim _sKnoppen As String = SelnoDor.GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' Reads the number that follows the "/KNO" marker up to the next slash. For a string
            ' starting with "/KNO12/", InStr gives 1, so _i is 4, the zero-based index of "1". The
            ' next slash is at one-based position 7, so the length is 7 - 4 - 1 = 2 and the text
            ' "12" is converted.
            _i = InStr(_sKnoppen, "/KNO") + 3
            _k = InStr(_i + 1, _sKnoppen, "/")
            Dim _ColorLabel As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(_sKnoppen.Substring(_i, _k - _i - 1))
            ' When the value read equals the alarm colour, the same parsing runs on the "/JOU"
            ' marker and that value is used instead.
            If _ColorLabel = 123456 Then
                '123456 is alarmkleur
                _i = InStr(_sKnoppen, "/JOU") + 3
                _k = InStr(_i + 1, _sKnoppen, "/")
                _ColorLabel = SelnoDor.GeneralFunctions.ConvertToInt32(_sKnoppen.Substring(_i, _k - _i - 1))
            End If
            ' The number is an OLE colour value, so FromOle turns it into a Color; all six buttons
            ' get the same colour.
            Me.cmd_Print.BackColor = ColorTranslator.FromOle(_ColorLabel)
            Me.cmd_Setup.BackColor = ColorTranslator.FromOle(_ColorLabel)
            Me.cmd_PDF.BackColor = ColorTranslator.FromOle(_ColorLabel)
            Me.cmd_Email.BackColor = ColorTranslator.FromOle(_ColorLabel)
            Me.cmd_Terug.BackColor = ColorTranslator.FromOle(_ColorLabel)
            Me.cmd_Einde.BackColor = ColorTranslator.FromOle(_ColorLabel)

            SelnoDor.GeneralFunctions.Fase = 129

            ' All panels and tool strips of the preview control are set to white to match the form
            ' background.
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

            SetToolTips(Me)
            Me.reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            ' The fund data is read and sorted before the saved form position is restored and the
            ' report is built.
            LeesFondsen()
            SortMultiArray(lvp6, 2, 23, LvpLaatste)
            GetReportPosition(Me)
            ' When emailGemaakt is set on arrival, the flag is reset and loading stops here, so
            ' PrintActions does not run and no report is built or shown.
            If emailGemaakt Then
                emailGemaakt = False
                Exit Sub
            End If
            PrintActions()
            ' Focus goes to the preview pane once the report is attached.
            cpp_PrintPreview.PreviewPane.Focus()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_Load"
            SelnoDor.GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the funds list: title with print date and one table filled by FillTableRangeFondsen.
    ''' </summary>
    Private Sub PrintActions()
        Dim items As SelnoDor.ReportLayOutItems
        ' Seven entries (indexes 0 to 6), filled by GetHeaderFooterGegevens and then passed to
        ' SetHeaderFooter.
        Dim headerFooter(6) As String
        Try
            SelnoDor.GeneralFunctions.Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Fondsenlijst "
            ' Portrait A4, with best-fit page scaling when printing from the preview.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.PageBestFit
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            ' Default layout items are fetched once and then changed step by step. Margins and
            ' header/footer are applied from the defaults before the position, font and table
            ' fields are changed for the body.
            items = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, items)
            GetHeaderFooterGegevens(headerFooter, False)
            reportFunctions.SetHeaderFooter(report, items, headerFooter, Nothing)
            items.positionLeft = 10
            items.positionTop = 40
            ' The title line joins the report title and the print date from printGegevens, placed
            ' at left 10 and top 40, above the table at top 50.
            reportFunctions.AddText(report, items, printGegevens.reportTitel & " " & printGegevens.printDatum)
            SelnoDor.GeneralFunctions.Fase = 20
            items.tableName = "TabelFondsen"
            items.fontSize = 7
            items.positionTop = 50
            ' The nine headers line up with the nine widths below; the widths add up to
            ' 55+22+18+18+16+16+12+10+10 = 177 mm.
            items.tableColumnHeaders = New String() {"Fonds", "Sector", "Franchise", "Maximum", "% Werkgever", "% Werknemer", "Leeftijd", "Jaar", "Nr"}
            items.tableColumnWidths = New String() {"55mm", "22mm", "18mm", "18mm", "16mm", "16mm", "12mm", "10mm", "10mm"}
            ' AddTable creates the table under items.tableName, and FillTableRangeFondsen finds it
            ' by that same name. The name therefore has to be set before both calls and stay the
            ' same.
            reportFunctions.AddTable(report, items)
            PrintFunctions.FillTableRangeFondsen(report, items.tableName, printGegevens.listFondsen)
            ' The document is attached to the preview only after it is complete. If any step above
            ' throws, the preview does not get this document.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - PrintActions"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Write-only entry point for the caller to pass in the funds data. It replaces the whole
    ''' object reference instead of setting single fields.
    ''' </summary>
    Public WriteOnly Property SetPrintGegevens As objFondsen
        Set(value As objFondsen)
            printGegevens = value
        End Set
    End Property

    Private Sub frm_FondsenLijst_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Without Control held, the wheel does nothing here. A negative delta (wheel turned
            ' toward the user) zooms out; zero or positive zooms in.
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_MouseWheel"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Keeps the preview 60 pixels narrower and 100 pixels shorter than the form on every
            ' resize.
            cpp_PrintPreview.Width = Me.Width - 60
            cpp_PrintPreview.Height = Me.Height - 100
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_Resize"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Einde and Terug both only close the form. Closing runs the FormClosing handler, which ends
    ''' the application.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - cmd_Einde_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - cmd_Terug_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Opens the report's print dialog, where the user picks a printer and prints; the
            ' button stays locked while the dialog is open.
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - cmd_Setup_Click"
            SelnoDor.GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Dim _FileLocation As String
            sfd_SaveAsPdf.FileName = "Fondsenlijst.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The folder remembered in leeg4 is offered first when it still exists; otherwise the
            ' general Pad folder is used.
            Dim _Pad As String = SelnoDor.GeneralFunctions.instellingen.leeg4
            If System.IO.Directory.Exists(_Pad) Then
                sfd_SaveAsPdf.InitialDirectory = _Pad
            Else
                sfd_SaveAsPdf.InitialDirectory = SelnoDor.GeneralFunctions.Pad
            End If

            ' Cancelling the dialog leaves without exporting.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                _FileLocation = Me.sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If

            SelnoDor.GeneralFunctions.Fase = 30
            report.Export(_FileLocation, True)
            SelnoDor.GeneralFunctions.Fase = 31

            ' When the user saved to another folder, that folder is stored in leeg4 and the
            ' settings are written, so the next save dialog opens there.
            Dim _sDir As String = System.IO.Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            If _sDir <> sfd_SaveAsPdf.InitialDirectory Then
                SelnoDor.GeneralFunctions.instellingen.leeg4 = _sDir
                SelnoDor.GeneralFunctions.instellingen.WriteFile(gebruiker)
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - cmd_PDF_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Dim _list As New List(Of SelnoDor.objMailGegevens)
            Dim _printGegevens As New SelnoDor.objMailGegevens
            SelnoDor.GeneralFunctions.Fase = 10
            ' The export goes to a fixed file name in Pad, so each mail overwrites the file from
            ' the previous one.
            Dim _FileLocation As String = Pad & "LMailFondsen.pdf"
            report.Export(_FileLocation, True)
            ' The mail record has no address. Its subject is "Lijst Fondsen", and the body ends
            ' with the lower-cased subject, giving "Bijgaand uw lijst fondsen".
            _printGegevens.Email = ""
            _printGegevens.Onderwerp = "Lijst Fondsen"
            _printGegevens.BodyTekst = "Bijgaand uw " & _printGegevens.Onderwerp.ToLower
            _printGegevens.listAttachments.Add(_FileLocation)
            _list.Add(_printGegevens)
            ' The list with this single record is written for the current login name before the
            ' external program is started.
            _printGegevens.WriteFile(_list, SelnoDor.objMailGegevens.eOptie.instellingen, gebruiker.loginNaam)

            SelnoDor.GeneralFunctions.Fase = 30

            ' ErBnaam holds the program path here, and the program in Pad is started with the
            ' login name as its only argument.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_FondsenLijst - cmd_Email_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
