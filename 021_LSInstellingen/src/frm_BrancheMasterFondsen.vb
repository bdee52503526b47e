' Shows a print preview of a report that lists branch masters with their deductions and linked
' funds, and lets the user print it, save it as PDF or pass it with mail data to an external
' program. The caller supplies the data through SetPrintGegevens before the form loads. Load then
' colours the buttons from the saved main-menu settings, turns the preview control white, restores
' the window position and calls PrintActions. PrintActions builds the one C1PrintDocument that
' every button works on. Ctrl, tracked by KeyDown and KeyUp, turns the mouse wheel into zoom, and
' closing the form or either exit button calls QuitApplication.
Option Explicit On

Imports C1.C1Preview
Imports SelnoDor

Partial Public Class frm_BrancheMasterFondsen

#Region "Globale Variabelen invullen "

    ''' <summary>
    ''' The single document that PrintActions fills; the Print, Setup, PDF and Email buttons all
    ''' print or export this same instance, so it must be built before any of them is used.
    ''' </summary>
    Dim report As New C1PrintDocument
    Dim reportFunctions As New ReportFunctions  'Vm Logisal.dll

    Dim KopCo As Integer
    Dim PLlaatste As Integer

    ''' <summary>
    ''' Holds the report data: title, print date, info line and the list of deductions. It is set
    ''' only through SetPrintGegevens. If it is still Nothing when PrintActions runs, reading
    ''' reportTitel throws, the Catch reports it and the preview gets no document.
    ''' </summary>
    Dim printGegevens As objBrancheMasterFondsen

#End Region


#Region "Constructor"
    ''' <summary>
    ''' Must be called before the form is shown, because Load calls PrintActions, which reads this
    ''' data straight away.
    ''' </summary>
    Public WriteOnly Property SetPrintGegevens() As objBrancheMasterFondsen
        Set(value As objBrancheMasterFondsen)
            printGegevens = value
        End Set
    End Property

#End Region


#Region "Form events"

    Private Sub frm_BrancheMasterFondsen_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Each handler first clears Fase and ErBnaam and, in its Catch, names itself in
            ' ErModule before calling ErPres, so an error is reported against the handler that
            ' failed.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' The window position is stored and the settings file written before QuitApplication,
            ' so the next report opens where this one was left.
            GeneralFunctions.SetReportPosition(Me)
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_BrancheMasterFondsen_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, as Tab would.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/fondsenlijst")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Only records that Ctrl is down; the MouseWheel handler reads this flag to zoom
                ' instead of scroll, and KeyUp clears it.
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One PageDown press runs DoScrollDown 113 times; PageUp below mirrors this with
                ' DoScrollUp.
                For i As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next i
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next i
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_BrancheMasterFondsen_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Releasing Ctrl ends wheel zooming; without this reset the wheel would keep zooming
            ' after Ctrl is let go.
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_BrancheMasterFondsen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim positieKNOstart, positieKNOend As Integer
            ' The button colour is parsed from the KnoppenHoofdmenu settings string. InStr is
            ' 1-based while Substring is 0-based, so adding 3 to the position of "/KNO" gives the
            ' 0-based index of the first character after the marker. For example, with
            ' "/KNO255/JOU..." InStr returns 1, so start is 4; the next "/" is found at 8, so the
            ' length is 8-4-1 = 3 and the text is "255".
            GeneralFunctions.Fase = 123
            Dim KNOstr As String = GeneralFunctions.instellingen.KnoppenHoofdmenu
            positieKNOstart = InStr(KNOstr, "/KNO") + 3
            ' If no "/" follows the number, InStr returns 0, the length passed to Substring is
            ' negative, Substring throws and the Catch reports the error.
            positieKNOend = InStr(positieKNOstart + 1, KNOstr, "/")
            Dim backKleur As Integer = GeneralFunctions.ConvertToInt32(KNOstr.Substring(positieKNOstart, positieKNOend - positieKNOstart - 1))
            ' When the KNO value equals 123456, the colour is taken from the "/JOU" entry instead,
            ' using the same parsing.
            If backKleur = 123456 Then
                positieKNOstart = InStr(KNOstr, "/JOU") + 3
                positieKNOend = InStr(positieKNOstart + 1, KNOstr, "/")
                backKleur = GeneralFunctions.ConvertToInt32(KNOstr.Substring(positieKNOstart, positieKNOend - positieKNOstart - 1))
            End If
            ' FromOle reads the stored integer as an OLE colour value, so all six buttons get the
            ' same colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(backKleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(backKleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(backKleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(backKleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(backKleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(backKleur)

            GeneralFunctions.Fase = 129

            ' Every panel, toolbar and view of the preview control is set to white individually,
            ' each part having its own BackColor.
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

            InstellingenAlgemeen.SetToolTips(Me) 'vm instellingen.vb

            'Settoolbar buttons when all needed values are known and the report is generated
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)

            'Tenslotte toch maar de hele runn-time van het form uitsturen naar voorgrond
            GeneralFunctions.GetReportPosition(Me)
            ' The report is built only after the preview buttons are set up and the window
            ' position is restored.
            PrintActions()

            'Focus naar voorgrond (kan niet in designer, vandaar geplaatst op load)
            cpp_PrintPreview.PreviewPane.Focus()

            ' The wait cursor is reset in both the normal path and the Catch, so an error never
            ' leaves the form showing it.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_Load"
            GeneralFunctions.ErPres()
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Builds the list of the branch masters (*BRA) with their deductions and linked funds: title,
    ''' info line and one table filled by FillTableRangeBrancheMaster.
    ''' </summary>
    Private Sub PrintActions()
        ' items is a shared layout object; each AddText or AddTable call uses whatever position,
        ' font and table settings it holds at that moment, so the order of the assignments below
        ' matters.
        Dim items As ReportLayOutItems
        Dim headerFooter(6) As String
        Try
            GeneralFunctions.Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Branches en Fondsen "
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.PageBestFit
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            items = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, items)
            GeneralFunctions.GetHeaderFooterGegevens(headerFooter, False)
            ' Margins and header/footer are applied before the body position is set to 10 by 40
            ' for the title.
            reportFunctions.SetHeaderFooter(report, items, headerFooter, Nothing)
            items.positionLeft = 10
            items.positionTop = 40
            reportFunctions.AddText(report, items, printGegevens.reportTitel & " " & printGegevens.printDatum)
            ' From here each element is placed below the previous one, so the info line follows
            ' the title and the table follows the info line.
            items.positionToPreviousControl = True
            reportFunctions.AddText(report, items, printGegevens.info)
            GeneralFunctions.Fase = 20
            items.tableName = "TabelBrancheMaster"
            items.fontSize = 7
            ' Headers and widths are matched by position and both arrays have six entries. The
            ' widths add up to 8+50+70+18+18+12 = 176 mm on a portrait A4 page.
            items.tableColumnHeaders = New String() {"Nr", "Inhouding", "Koppeling met", "Werkgever", "Werknemer", "Jaar"}
            items.tableColumnWidths = New String() {"8mm", "50mm", "70mm", "18mm", "18mm", "12mm"}
            reportFunctions.AddTable(report, items)
            ' The table is looked up by the name set in items.tableName, so that name and the one
            ' passed here must stay equal.
            PrintFunctions.FillTableRangeBrancheMaster(report, items.tableName, printGegevens.listInhoudingen)
            ' The preview gets the document only after it is completely filled.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - PrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Set by KeyDown and cleared by KeyUp for the Ctrl key.
    ''' </summary>
    Private CtrlIsIn As Boolean 'MouseWheel bij geïngedrukte CTRL-toets laat rapport in en uitzoomen

    Private Sub frm_BrancheMasterFondsen_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If CtrlIsIn Then
                ' A negative Delta (wheel turned towards the user) zooms out and any other value
                ' zooms in; without Ctrl held the wheel does nothing here.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_MouseWheel"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub frm_BrancheMasterFondsen_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Keeps the preview 60 pixels narrower and 100 pixels shorter than the form, for
            ' example 940 by 600 for a form of 1000 by 700.
            cpp_PrintPreview.Width = Me.Width - 60
            cpp_PrintPreview.Height = Me.Height - 100
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_Resize"
            GeneralFunctions.ErPres()
        End Try

    End Sub
#End Region

#Region "Button events"

    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' The button stays disabled while Print runs, so repeated clicks cannot start a second
            ' print. The Catch re-enables it as well.
            cmd_Print.Enabled = False
            report.Print()

            Me.Cursor = System.Windows.Forms.Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Print_Click"
            GeneralFunctions.ErPres()
            Cursor = System.Windows.Forms.Cursors.Default
            cmd_Print.Enabled = True
        End Try

    End Sub

    Private Sub cmd_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            'speciaal voor setup, want dat werkt alleen via de preview oplossing
            cmd_Setup.Enabled = False
            ' Calls report.Print just as cmd_Print does, with the same disable-and-restore pattern
            ' around it.
            report.Print()

            Me.Cursor = System.Windows.Forms.Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Setup_Click"
            GeneralFunctions.ErPres()
            Cursor = System.Windows.Forms.Cursors.Default
            cmd_Setup.Enabled = True
        End Try

    End Sub


    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            'save dialoog opzetten
            sfd_SaveAsPdf.Title = "Controle Fondskoppelingen in PDF opslaan als"
            sfd_SaveAsPdf.FileName = "Fondskoppelingen.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1

            'Initialdir invullen
            Dim filestring1 As String = GeneralFunctions.instellingen.leeg4
            If IO.Directory.Exists(filestring1) Then 'init dir is prefered dir
                sfd_SaveAsPdf.InitialDirectory = filestring1
            Else
                sfd_SaveAsPdf.InitialDirectory = GeneralFunctions.Pad 'a second choice
            End If

            'een pad moet nu in sfd_SaveAsPdf.FilePath aanwezig zijn
            Dim filestring2 As String
            If sfd_SaveAsPdf.ShowDialog = Windows.Forms.DialogResult.OK Then
                filestring2 = sfd_SaveAsPdf.FileName
            Else
                ' Cancelling the dialog leaves without exporting and without changing the stored
                ' folder.
                Exit Sub
            End If

            GeneralFunctions.Fase = 30
            report.Export(filestring2, True)

            'waar geëxporteerd is moet vast worden opgeslagen
            Dim tempStr As String = IO.Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            ' The settings file is written only when the user picked a different folder than the
            ' one the dialog opened in, so the next export starts there.
            If tempStr <> sfd_SaveAsPdf.InitialDirectory Then
                GeneralFunctions.instellingen.leeg4 = tempStr
                GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
            End If

            MessageBox.Show("Document is opgeslagen als '" & filestring2 & "'.", GeneralFunctions.applicationTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_PDF_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim objMailGegevensCollection As New List(Of objMailGegevens)
            Dim objMailGegevens As New objMailGegevens

            GeneralFunctions.Fase = 10
            ' A fixed file name in GeneralFunctions.Pad is used, so every click exports to the
            ' same path.
            Dim PdfLokatie As String = GeneralFunctions.Pad & "LMailBranchesFondsen.pdf"
            report.Export(PdfLokatie, True) 'zelfde subdirectory als LogiReports.exe

            ' A single mail entry is built with the PDF as its only attachment, the address from
            ' WG(10) and a body of "Bijgaand uw branches en fondsen".
            objMailGegevens.Email = GeneralFunctions.WG(10)
            objMailGegevens.Onderwerp = "Branches en Fondsen"
            objMailGegevens.BodyTekst = "Bijgaand uw " & objMailGegevens.Onderwerp.ToLower
            objMailGegevens.listAttachments.Add(PdfLokatie)
            objMailGegevensCollection.Add(objMailGegevens)

            '.dat bestand opzetten voor lm.exe
            objMailGegevens.WriteFile(objMailGegevensCollection, SelnoDor.objMailGegevens.eOptie.VanRapportage4, GeneralFunctions.gebruiker.loginNaam)
            'de pdf is opgeslagen, .dat en .pdf klaar dus nu doorgeven aan Syterex
            GeneralFunctions.Fase = 30
            ' ErBnaam holds the executable path, so if Process.Start fails, the Catch runs with
            ' that path still set. The login name is passed as the only argument, the same name
            ' the data file was written under.
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SyteRex.exe"
            Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Email_Click"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Terug and Einde both end the application through QuitApplication rather than just
            ' closing this form.
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Terug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

#End Region


End Class
