' Shows a preview of a sector list with its linked premium funds, and lets the user print it, open
' print setup, export it to PDF or mail it. Load colours the buttons from a settings string, reads
' and sorts the data, and then calls PrintActions. PrintActions fills the one document held in
' report and hands it to the preview, and every later button acts on that same document. The key
' and mouse-wheel handlers share CtrlIsIn to drive scrolling and zoom in the preview. Each handler
' resets Fase and ErBnaam, and its Catch sets ErModule before calling ErPres.
Imports C1.C1Preview
Imports SelnoDor
Imports System.Drawing.Printing
Imports C1.C1Report
Imports System.IO
Imports System.Windows.Forms

Public Class frm_SectorCodesLijst
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One document per form. It is built once by PrintActions during Load and then reused by
    ''' print, print setup, PDF export and mail, so none of these rebuild the content.
    ''' </summary>
    Dim report As New C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    ''' <summary>
    ''' True while the Ctrl key is held. KeyDown sets it and KeyUp clears it, and MouseWheel reads
    ''' it to decide between zooming and doing nothing.
    ''' </summary>
    Dim CtrlIsIn As Boolean

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Print_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Opens the print dialog of the already built document, so the settings chosen there
            ' apply to that same report instance.
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Setup_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = "Sectorlijst in Pdf opslaan als"
            sfd_SaveAsPdf.FileName = "Sectorlijst.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The folder saved in leeg4 by an earlier export is used only if it still exists;
            ' otherwise the dialog falls back to Pad.
            Dim initDirectory As String = instellingen.leeg4
            If Directory.Exists(initDirectory) Then
                sfd_SaveAsPdf.InitialDirectory = initDirectory
            Else
                sfd_SaveAsPdf.InitialDirectory = Pad
            End If
            Dim documentName As String
            ' On Cancel the Sub exits before anything is exported or written to the settings.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                documentName = sfd_SaveAsPdf.FileName
            Else
                ' Cancel de dialoog
                Exit Sub
            End If
            Fase = 30
            report.Export(documentName, True)
            ' Directory onthouden
            Fase = 31
            Dim folderName As String = Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            ' This is a plain string comparison, so the same folder written with and without a
            ' trailing separator counts as different and gets stored. The settings file is written
            ' only when the folder actually changed.
            If folderName <> sfd_SaveAsPdf.InitialDirectory Then
                instellingen.leeg4 = folderName
                instellingen.WriteFile(gebruiker)
            End If
            MessageBox.Show("Document is opgeslagen als '" & documentName & "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim myGegevens As New List(Of objMailGegevens)
            Dim m As New objMailGegevens
            Fase = 10
            ' A fixed file name in Pad is used, so each mail overwrites the PDF left by the
            ' previous one.
            Dim reportName As String = Pad & "LMailSectorlijstLogiSal.pdf"
            report.Export(reportName, True)
            m.Email = ""
            m.Onderwerp = "Sectorlijst LogiSal"
            m.BodyTekst = "Bijgaand uw " & m.Onderwerp.ToLower
            ' We gaan ervan uit dat altijd 1 attachment wordt verstuurd
            m.listAttachments.Add(reportName)
            myGegevens.Add(m)
            ' The PDF is exported before the mail data is written and SyteRex is started, so the
            ' attachment exists when the mail helper reads it.
            m.WriteFile(myGegevens, objMailGegevens.eOptie.ExploitantMail, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam is set to the executable path before Process.Start, so a failure to start it
            ' reaches ErPres with that name in place.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' FormClosing writes the settings only when this flag is set. Closing the form any
            ' other way skips that write.
            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_SectorCodesLijst_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' quitingApplication is set only by the Terug and Einde handlers in this form.
            If quitingApplication Then
                instellingen.WriteFile(gebruiker)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_SectorCodesLijst_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab, so pressing Enter moves focus to the next control
                ' instead of activating a button.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/sectorlijst-logisal")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' The key press is suppressed, and the flag lets MouseWheel treat Ctrl+wheel as
                ' zoom.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' A page step is done as 113 single scroll-down steps on the preview pane, and
                ' PageUp mirrors it with the same count.
                For ix = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For ix = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_SectorCodesLijst_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub frm_SectorCodesLijst_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor
            '  Algemeen
            Fase = 123
            Dim startPos As Integer
            Dim endPos As Integer
            Dim Logboek As String
            Logboek = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based while Substring is 0-based, so adding 3 makes startPos the 0-based
            ' index of the first digit. Example: for "/KNO255/", InStr gives 1, so startPos is 4
            ' and endPos is 8; Substring(4, 8-4-1) then gives "255".
            startPos = InStr(Logboek, "/KNO", CompareMethod.Binary) + 3
            ' If there is no "/" after the value, endPos is 0 and the length passed to Substring
            ' becomes negative. Substring then throws, and the Catch resets the cursor.
            endPos = InStr(startPos + 1, Logboek, "/", CompareMethod.Binary)
            Dim knopkleurLogisal As Integer = ConvertToInt32(Logboek.Substring(startPos, endPos - startPos - 1))
            ' Kleur Logisal of aangepast
            If knopkleurLogisal = 123456 Then
                startPos = InStr(Logboek, "/JOU", CompareMethod.Binary) + 3
                endPos = InStr(startPos + 1, Logboek, "/", CompareMethod.Binary)
                knopkleurLogisal = ConvertToInt32(Logboek.Substring(startPos, endPos - startPos - 1))
            End If
            ' FromOle reads the integer as an OLE BGR colour, so 255 gives red and 16711680 gives
            ' blue.
            cmd_Print.BackColor = ColorTranslator.FromOle(knopkleurLogisal)
            cmd_Setup.BackColor = ColorTranslator.FromOle(knopkleurLogisal)
            cmd_PDF.BackColor = ColorTranslator.FromOle(knopkleurLogisal)
            cmd_Email.BackColor = ColorTranslator.FromOle(knopkleurLogisal)
            cmd_Terug.BackColor = ColorTranslator.FromOle(knopkleurLogisal)
            cmd_Einde.BackColor = ColorTranslator.FromOle(knopkleurLogisal)
            Dim mycolor As System.Drawing.Color = System.Drawing.Color.White

            Fase = 129
            '  Kleur van achtergrond van preview (wit)
            BackColor = mycolor
            cpp_PrintPreview.LeftToolStripPanel.BackColor = mycolor
            cpp_PrintPreview.PreviewNavigationPanel.BackColor = mycolor
            cpp_PrintPreview.PreviewOutlineView.BackColor = mycolor
            cpp_PrintPreview.PreviewPane.BackColor = mycolor
            cpp_PrintPreview.PreviewStatusText.BackColor = mycolor
            cpp_PrintPreview.PreviewStatusBar.BackColor = mycolor
            cpp_PrintPreview.PreviewTextSearchPanel.BackColor = mycolor
            cpp_PrintPreview.PreviewThumbnailView.BackColor = mycolor
            cpp_PrintPreview.RightToolStripPanel.BackColor = mycolor
            cpp_PrintPreview.TopToolStripPanel.BackColor = mycolor
            cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = mycolor
            cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = mycolor
            cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = mycolor
            cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = mycolor
            cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = mycolor
            cpp_PrintPreview.BottomToolStripPanel.BackColor = mycolor
            cpp_PrintPreview.ContentPanel.BackColor = mycolor
            SetToolTips(Me)
            ' The data steps below run in order: the sort needs the loaded codes, and PrintActions
            ' walks lvp6 and Sectoren. Because of the sort, the funds inside each sector come out
            ' in the sorted order of lvp6.
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            LeesSectorCodes()
            ' sorteer pas na het laden van het sectorenbestand
            SortMultiArray(lvp6, 15, 23, LvpLaatste)
            LeesSectoren()
            GetReportPosition(Me)
            PrintActions()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_Load"
            ErPres()
            ' The cursor is reset here as well, so a failed Load does not leave the wait cursor
            ' showing.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the sector list: each sector of sectoren.fix with the WHK premium funds linked to it
    ''' (fondsen.fix column 15 is "HK=" and the sector code), with their employer and employee
    ''' percentages and year. A sector without such a fund gets a row of its own.
    ''' </summary>
    Private Sub PrintActions()
        Dim items As ReportLayOutItems
        Dim headerFooter(6) As String
        ' Table rows are filled from index 1 onward. rij only moves forward, so each sector's rows
        ' follow the rows of the previous sector.
        Dim rij As Integer = 1
        Try
            Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Sectorlijst "
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.PageBestFit
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = PaperKind.A4
            items = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, items)
            ' The page text is placed at positionLeft 10 and positionTop 40. The table then starts
            ' at positionTop 50, below that text.
            GetHeaderFooterGegevens(headerFooter, False)
            reportFunctions.SetHeaderFooter(report, items, headerFooter, Nothing)
            items.positionLeft = 10
            items.positionTop = 40
            reportFunctions.AddText(report, items, "Sectoren en WHK premies. Geprint op " & Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString)
            Fase = 20
            items.tableName = "TabelSectoren"
            items.fontSize = 7
            items.positionTop = 50
            items.tableColumnHeaders = New String() {"Sector", "Omschrijving", "WHK premie", "% Werkgever", "% Werknemer", "Jaar"}
            items.tableColumnWidths = New String() {"14mm", "60mm", "60mm", "18mm", "18mm", "12mm"}
            reportFunctions.AddTable(report, items)
            Dim tabel As RenderTable = reportFunctions.FindTable(report, items.tableName)
            ' Every sector is checked against every fund row, so the work grows as sectors times
            ' funds.
            For s = 1 To Sectlaatste
                ' The first three characters are the sector code. The description starts at the
                ' fifth character, which skips the fourth.
                Dim code As String = Strings.Left(Sectoren(s), 3)
                Dim eersteRij As Integer = rij
                ' Code and description go only in a sector's first row; any further fund rows for
                ' that sector fill columns 2 to 5 only.
                tabel.Cells(rij, 0).Text = code
                tabel.Cells(rij, 1).Text = Mid(Sectoren(s), 5)
                For f = 1 To LvpLaatste
                    ' A fund belongs to a sector only on an exact string match of column 15 with
                    ' "HK=" followed by the three-character code.
                    If lvp6(f, 15) = "HK=" & code Then
                        tabel.Cells(rij, 2).Text = lvp6(f, 2)
                        tabel.Cells(rij, 3).Text = FormatNumber(lvp6(f, 7), 4, False, False, False, 0)
                        tabel.Cells(rij, 4).Text = FormatNumber(lvp6(f, 8), 4, False, False, False, 0)
                        tabel.Cells(rij, 5).Text = lvp6(f, 3)
                        rij += 1
                    End If
                Next
                ' A sector with no matching fund has not moved rij, so it is advanced by one to
                ' keep the code and description row. Example: sector A with funds at f=3 and f=7
                ' fills rows 1 and 2, a sector B with none takes row 3, and the next sector starts
                ' at row 4.
                If rij = eersteRij Then rij += 1
            Next
            ' The preview shows the document only after the table is filled. If an exception is
            ' raised earlier, this line is skipped.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - PrintActions"
            ErPres()
        End Try
    End Sub

    Private Sub frm_SectorCodesLijst_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            If CtrlIsIn Then
                ' A negative Delta (wheel turned toward the user, e.g. -120) zooms out. Any other
                ' value, including 0, zooms in.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub frm_SectorCodesLijst_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' The preview keeps a fixed margin from the form's outer size. For a 1000 by 800 form
            ' it becomes 940 by 700.
            cpp_PrintPreview.Width = Width - 60
            cpp_PrintPreview.Height = Height - 100
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_Resize"
            ErPres()
        End Try

    End Sub
End Class
