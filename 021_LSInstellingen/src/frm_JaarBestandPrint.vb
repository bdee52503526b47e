' Shows a yearly overview of deductions and their linked funds in a print preview, then lets the
' user print it, choose a printer, save it as PDF or hand it to an external mail step. The caller
' passes the data through SetPrintgegevens before the form loads, because Load builds the whole
' report at once through PrintActions. Every event handler resets the shared Fase and ErBnaam
' values first. On an exception it sets ErModule and calls ErPres, so failures are reported rather
' than thrown. One C1PrintDocument field is built once and reused by the preview, printing and
' both exports.
Imports SelnoDor

Public Class frm_JaarBestandPrint
    ''' <summary>
    ''' The single document shared by the preview, Print, PrintDialog and the two Export calls, so
    ''' every output shows exactly what the preview shows.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFuncties As New ReportFunctions
    ''' <summary>
    ''' Stays Nothing until SetPrintgegevens is called; PrintActions reads its title, date, info and
    ''' deduction list without a check, so the setter must run before Load.
    ''' </summary>
    Private printGegevens As objJaarBestand


    Public WriteOnly Property SetPrintgegevens() As objJaarBestand
        Set(ByVal value As objJaarBestand)
            printGegevens = value
        End Set
    End Property

    Private Sub frm_JaarBestandPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Saves the window position and writes the user settings before QuitApplication runs.
            ' Both the Terug and Einde buttons call Close, so they also pass through this handler.
            SetReportPosition(Me)
            instellingen.WriteFile(gebruiker)

            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - frm_JaarBestandPrint_FormClosing"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' True between a Control key-down and key-up; the MouseWheel handler reads it so that only
    ''' Ctrl+wheel zooms the preview.
    ''' </summary>
    Private CtrlIsIn As Boolean
    Private Sub frm_JaarBestandPrint_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter acts like Tab and moves focus to the next control.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.renvofen.example/kennisbank/fondsenlijst")
                e.Handled = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.Next Then
                Dim i As Integer
                ' PageDown and PageUp repeat the preview's single-step scroll 113 times, so one
                ' key press moves the view much further than one step.
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Prior Then
                Dim i As Integer
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If

        Catch Ex As Exception
            ErModule = "Journaal(DN) - FrmPrJourn - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch Ex As Exception
            ErModule = "Journaal(DN) - FrmPrJourn - frm_JaarBestandPrint_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            Fase = 123
            Dim n As Integer
            Dim m As Integer
            Dim string1 As String = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so m ends up as the 0-based index just
            ' after "/KNO". The substring of length n-m-1 is the number up to the next "/". For
            ' example, "/KNO255/…" gives m=4, n=8, and Substring(4,3)="255".
            m = InStr(string1, "/KNO", CompareMethod.Binary) + 3

            n = InStr(m + 1, string1, "/", CompareMethod.Binary)

            Dim kleur As Integer = ConvertToInt32(string1.Substring(m, n - m - 1))

            ' Als de standaardkleur gekozen is kijkt hij naar de jourkleur
            If kleur = 123456 Then
                ' Same parse as above, using the number after "/JOU" instead.
                m = InStr(string1, "/JOU", CompareMethod.Binary) + 3

                n = InStr(m + 1, string1, "/", CompareMethod.Binary)

                kleur = ConvertToInt32(string1.Substring(m, n - m - 1))
            End If
            ' The parsed integer is read as an OLE colour (BGR byte order) and applied to all six
            ' buttons.
            cmd_Print.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(kleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(kleur)
            Fase = 129
            BackColor = Color.White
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
            InstellingenAlgemeen.SetToolTips(Me)

            ' Preview buttons and the saved window position are set before PrintActions. Focus
            ' goes to the preview pane last, so PageUp, PageDown and the zoom keys act on the
            ' document straight away.
            reportFuncties.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)

            PrintActions()

            cpp_PrintPreview.PreviewPane.Focus()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - frm_JaarBestandPrint_Load"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the control list of the links between the deductions of each employer and the funds:
    ''' title, info line and one table filled by FillTableRangeJaarBestand.
    ''' </summary>
    Private Sub PrintActions()
        Dim items As ReportLayOutItems
        Dim headerFooter(6) As String
        Try
            Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Controle koppelingen "
            ' Sets up the page before any content is added: best-fit scaling in the preview,
            ' portrait A4, default margins and the header/footer from GetHeaderFooterGegevens.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.PageBestFit
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            items = reportFuncties.GetReportDefaultItems()
            reportFuncties.SetReportMargins(report, items)
            GetHeaderFooterGegevens(headerFooter, False)
            reportFuncties.SetHeaderFooter(report, items, headerFooter, Nothing)
            ' The title is placed at a fixed offset of 10 left and 40 down. Setting
            ' positionToPreviousControl afterwards stacks the info line and the table below the
            ' element before them.
            items.positionLeft = 10
            items.positionTop = 40
            reportFuncties.AddText(report, items, printGegevens.reportTitel & " " & printGegevens.printDatum)
            items.positionToPreviousControl = True
            reportFuncties.AddText(report, items, printGegevens.info)
            Fase = 20
            ' The table is created under this name and then filled through the same name. If the
            ' two differ, FillTableRangeJaarBestand cannot find the table.
            items.tableName = "TabelJaarBestand"
            items.fontSize = 7
            items.tableColumnHeaders = New String() {"Nr", "Inhouding", "Gekoppeld aan", "Actief", "Wg-deel wg", "Wn-deel wg", "Wg-deel fonds", "Wn-deel fonds", "Jaar"}
            ' Nine widths match the nine headers one to one. They total 178mm, which fits within
            ' the 210mm width of portrait A4.
            items.tableColumnWidths = New String() {"8mm", "42mm", "42mm", "10mm", "16mm", "16mm", "16mm", "16mm", "12mm"}
            reportFuncties.AddTable(report, items)
            PrintFunctions.FillTableRangeJaarBestand(report, items.tableName, printGegevens.listInhoudingen)
            ' The document goes to the preview only after it is fully built, so the preview
            ' renders the finished report.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - PrintActions"
            ErPres()
        End Try
    End Sub
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Einde and Terug both just close the form; the shutdown work happens in FormClosing.
            Me.Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - cmdX_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0
            ErBnaam = ""
            If CtrlIsIn Then
                ' A negative delta (wheel towards the user) zooms out; zero or positive zooms in.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If

        Catch Ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - frm_JaarBestandPrint_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ' Keeps a fixed margin around the preview. For example, a 1000×800 form gives a
            ' 940×700 preview.
            cpp_PrintPreview.Width = Me.Width - 60
            cpp_PrintPreview.Height = Me.Height - 100
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - frm_JaarBestandPrint_Resize"
            ErPres()
        End Try
    End Sub
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - mdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' The button stays disabled while printing so a second click cannot start another
            ' print. It is re-enabled on both the success path and the error path.
            cmd_Print.Enabled = False
            report.Print()

            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - cmdPrint_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub
    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Opens the printer dialog on the same document, so the user can pick a printer and
            ' settings before printing. The button is locked during this the same way as Print.
            report.PrintDialog()

            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - cmdPrint_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim listCommands As New List(Of objMailGegevens)
            Dim command As New objMailGegevens
            Fase = 10

            ' Exports to a fixed file name in Pad, so each mail run replaces the previous
            ' attachment.
            Dim printnaam As String = Pad + "LMailControleKoppelingen.pdf"
            report.Export(printnaam, True)

            ' One mail entry is built with no recipient, a subject, and a body made from the
            ' lowercased subject ("Bijgaand uw controle koppelingen"). The exported PDF is its
            ' only attachment.
            command.Email = ""
            command.Onderwerp = "Controle Koppelingen"
            command.BodyTekst = "Bijgaand uw " & command.Onderwerp.ToLower()
            command.listAttachments.Add(printnaam)

            listCommands.Add(command)

            ' The entry list is written under the user's login name before the external program
            ' starts. That program receives the same login name as its argument, which links it to
            ' what was written.
            command.WriteFile(listCommands, objMailGegevens.eOptie.DirectMailMetSelectieMet_1attachment, gebruiker.loginNaam)

            Fase = 30
            ' ErBnaam holds the executable path so the error context names the program if
            ' Process.Start fails.
            ErBnaam = Pad + "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - cmdEmail_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Dim pdfBestand As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            sfd_SaveAsPdf.FileName = "Fondskoppelingen.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1

            ' The dialog opens in the folder remembered in leeg4 when it still exists, and
            ' otherwise in Pad.
            Dim voorsteldeMap As String = instellingen.leeg4
            If IO.Directory.Exists(voorsteldeMap) = True Then
                sfd_SaveAsPdf.InitialDirectory = voorsteldeMap
            Else
                sfd_SaveAsPdf.InitialDirectory = Pad
            End If

            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                pdfBestand = sfd_SaveAsPdf.FileName
            Else
                ' Cancelling the dialog leaves without exporting or changing any setting.
                Exit Sub
            End If

            Fase = 30
            report.Export(pdfBestand, True)
            Fase = 31
            Dim map As String = IO.Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            ' Only a folder different from the starting one is saved to leeg4 and written to the
            ' settings file. The next PDF save then starts in the folder the user last chose.
            If map <> sfd_SaveAsPdf.InitialDirectory Then
                instellingen.leeg4 = map
                instellingen.WriteFile(gebruiker)
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarbestandPrint - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub
End Class
