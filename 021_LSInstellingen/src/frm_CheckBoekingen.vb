' Shows a booking checklist as a print preview and lets the user print it, save it as PDF, mail it
' or export it as CSV. The caller hands over the booking data through SetPrintGegevens, and this
' must happen before the form loads, because Load builds the report from it at once. The report
' document is built once in PrintActions and then shared by the preview, print, PDF and e-mail
' handlers. Every handler resets the shared Fase and ErBnaam on entry and sets ErModule before
' calling ErPres when it fails. Closing the form shows the selection form again unless the whole
' application is quitting.
Imports System.Drawing.Printing
Imports SelnoDor
Imports LogiSal.ReportFunctions
Imports System.Data.SqlClient
Imports C1.C1Report
Imports System.Globalization
Public Class frm_CheckBoekingen
    ''' <summary>
    ''' Built once by PrintActions during Load; the print, printer-setup, PDF and e-mail handlers
    ''' all reuse this same document rather than rebuilding it.
    ''' </summary>
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New SelnoDor.ReportFunctions
    Private BK As New List(Of String)
    ''' <summary>
    ''' Holds the employer and employee booking totals that are printed and exported. It is filled
    ''' only through SetPrintGegevens, so it is Nothing until the caller sets it.
    ''' </summary>
    Private boekingen As objListBoekingen
    ''' <summary>
    ''' Tracks whether Ctrl is held down, set in KeyDown and cleared in KeyUp, so that the mouse
    ''' wheel zooms instead of scrolling.
    ''' </summary>
    Dim CtrlIsIn As Boolean
    Public WriteOnly Property SetPrintGegevens() As objListBoekingen
        Set(ByVal value As objListBoekingen)
            ' Stores only the reference; nothing is drawn until Load calls PrintActions.
            boekingen = value
        End Set
    End Property

    Private Sub frm_CheckBoekingen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saves the form position before closing so that GetReportPosition in Load can restore
            ' it the next time.
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : GeneralFunctions.SetReportPosition(Me)
            ' cmd_Einde sets quitingApplication before it closes this form, so the selection form
            ' is not made visible again while the application shuts down.
            If Not GeneralFunctions.quitingApplication Then
                Application.OpenForms("frm_CheckBoekingenKies").Visible = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_FormClosing" : GeneralFunctions.ErPres()
        End Try
    End Sub


    Private Sub frm_CheckBoekingen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Turns Enter into Tab so that Enter moves focus to the next control.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/checklist-logisal")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Suppressing the key press keeps the Ctrl press itself from reaching the focused
                ' control; the flag is read by the MouseWheel handler.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' PageDown and PageUp move the preview with a fixed batch of 113 single scroll
                ' steps, and the key press is then suppressed so the preview pane does not handle
                ' it a second time.
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The numeric keypad plus and minus keys zoom the preview pane.
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_KeyDown" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                ' Releasing Ctrl ends wheel zooming, so the wheel scrolls normally again.
                CtrlIsIn = False
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_KeyUp" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor

            GeneralFunctions.Fase = 123
            'haalt de tweede kleur op bij Image (lichte kleur)
            Dim sl As String = GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' InStr is 1-based while Substring is 0-based, so I1 works as the 0-based start of the
            ' number after the marker. For example, with sl = "/KNO255/", InStr gives 1, so I1 =
            ' 4; i2 = InStr(5, sl, "/") = 8; and the length 8 - 4 - 1 = 3 takes "255".
            Dim I1 As Integer = InStr(sl, "/KNO") + 3
            Dim i2 As Integer = InStr(I1 + 1, sl, "/")
            Dim ok As Integer = GeneralFunctions.ConvertToInt32(sl.Substring(I1, i2 - I1 - 1))
            ' When the value read after "/KNO" equals 123456, the colour is read from the "/JOU"
            ' segment instead, using the same offset arithmetic.
            If ok = 123456 Then
                I1 = InStr(sl, "/JOU") + 3
                i2 = InStr(I1 + 1, sl, "/")
                ok = GeneralFunctions.ConvertToInt32(sl.Substring(I1, i2 - I1 - 1))
            End If
            ' FromOle reads the integer as an OLE colour value, and the same colour is applied to
            ' all seven buttons.
            cmd_Print.BackColor = ColorTranslator.FromOle(ok)
            cmd_Setup.BackColor = ColorTranslator.FromOle(ok)
            cmd_PDF.BackColor = ColorTranslator.FromOle(ok)
            cmd_Email.BackColor = ColorTranslator.FromOle(ok)
            CmdExport.BackColor = ColorTranslator.FromOle(ok)
            cmd_Terug.BackColor = ColorTranslator.FromOle(ok)
            cmd_Einde.BackColor = ColorTranslator.FromOle(ok)

            GeneralFunctions.Fase = 129

            ' if image is used in preview control, using a transparent image may 
            ' prevent the control from getting custom back colors properly
            Me.BackColor = Color.White
            ' Every panel, tool strip and view of the preview control is set to white one by one,
            ' so that no part keeps its default background.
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

            InstellingenAlgemeen.SetToolTips(Me) : reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GeneralFunctions.GetReportPosition(Me)  'V7 positie van form 

            ' Builds the report for the period range that is currently selected in
            ' InstellingenAlgemeen, and then gives focus to the preview pane so the keys and mouse
            ' wheel act on it straight away.
            PrintActions(InstellingenAlgemeen.periode1, InstellingenAlgemeen.periode2)
            cpp_PrintPreview.PreviewPane.Focus()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_Load" : GeneralFunctions.ErPres() : Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the bookings checklist in landscape: title with print date and one table with a
    ''' column for each period from eerstePeriode to laatstePeriode (at most 13), filled by
    ''' FillTableRangeBoekingen.
    ''' </summary>
    Private Sub PrintActions(ByVal eerstePeriode As Integer, ByVal laatstePeriode As Integer)
        Dim items As SelnoDor.ReportLayOutItems
        Dim headerFooter(6) As String
        Try
            GeneralFunctions.Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Checklist boekingen "
            ' Best-fit scaling lets the landscape A4 table fit on the printed page.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.PageBestFit
            report.PageLayout.PageSettings.Landscape = True
            report.PageLayout.PageSettings.PaperKind = PaperKind.A4
            items = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, items)
            GeneralFunctions.GetHeaderFooterGegevens(headerFooter, False)
            reportFunctions.SetHeaderFooter(report, items, headerFooter, Nothing)
            ' The title goes 10 from the left and 40 from the top. The table is placed further
            ' down, at 50.
            items.positionLeft = 10
            items.positionTop = 40
            reportFunctions.AddText(report, items, boekingen.reportTitel & " " & boekingen.printDatum)
            GeneralFunctions.Fase = 20
            Dim koppen As New List(Of String) From {"Wg", "Werknemer"}
            ' Always adds 13 period headings and leaves the ones after laatstePeriode blank. For
            ' example, a range of 3 to 5 gives "3", "4", "5" and then ten empty headings. With
            ' "Wg", "Werknemer" and "Totaal" this makes 16 columns, matching the 16 widths below.
            For d = 0 To 12
                koppen.Add(If(eerstePeriode + d <= laatstePeriode, (eerstePeriode + d).ToString, ""))
            Next
            koppen.Add("Totaal")
            items.tableName = "TabelBoekingen"
            items.fontSize = 7
            items.positionTop = 50
            items.tableColumnHeaders = koppen.ToArray
            items.tableColumnWidths = New String() {"10mm", "60mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "15mm"}
            reportFunctions.AddTable(report, items)
            ' The table has to exist, added by AddTable under the name in items.tableName, before
            ' FillTableRangeBoekingen can fill it by that name starting at eerstePeriode. Only
            ' after that is the document handed to the preview.
            PrintFunctions.FillTableRangeBoekingen(report, items.tableName, eerstePeriode, boekingen)
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - PrintActions" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            If CtrlIsIn = True Then
                ' A negative Delta means the wheel was turned towards the user, which zooms out.
                ' Any other value zooms in. Nothing happens unless Ctrl is held.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_Load" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Keeps the preview 60 narrower and 100 lower than the form so the buttons stay
            ' visible.
            cpp_PrintPreview.Width = Me.Width - 60
            cpp_PrintPreview.Height = Me.Height - 100

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_Resize" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' The flag must be set before Me.Close, because FormClosing reads it to decide whether
            ' to show the selection form again. The selection form is closed first, and then the
            ' application quits.
            GeneralFunctions.quitingApplication = True
            GeneralFunctions.CloseForm("frm_CheckBoekingenKies")
            Me.Close()
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Einde_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Closing triggers FormClosing, which makes the selection form visible again.
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Terug_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub


    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' The button is disabled while printing so it cannot be clicked twice. The catch turns
            ' it back on, so a failed print does not leave it disabled.
            Me.Cursor = Cursors.WaitCursor : cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default : cmd_Print.Enabled = True

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Print_Click" : GeneralFunctions.ErPres() : Me.Cursor = Cursors.Default : cmd_Print.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor : cmd_Setup.Enabled = False
            ' Opens the print dialog for the same document, so the user can choose a printer and
            ' settings before printing.
            report.PrintDialog()
            Me.Cursor = Cursors.Default : cmd_Setup.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Setup_Click" : GeneralFunctions.ErPres() : Me.Cursor = Cursors.Default : cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Dim PdfNaam As String : Dim b As Integer = 0
            ' Counts the employers, stopping at 2, so b ends up as 0, 1 or 2. Only the case of
            ' exactly one employer is treated separately below.
            For Each emp As objBoekingenPerWerkgever In boekingen.listBoekingenPerWerkgever
                b += 1 : If b > 1 Then Exit For
            Next
            sfd_SaveAsPdf.Title = "Checklist in Pdf opslaan als" : sfd_SaveAsPdf.FileName = "ChecklistBoekingen.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf" : sfd_SaveAsPdf.FilterIndex = 1
            If b = 1 Then
                ' With exactly one employer, LeesWgStam is called after Oude is set from WgNr, and
                ' the folder in WG(36) is offered if it exists. Otherwise the Pad folder is used.
                GeneralFunctions.Oude = GeneralFunctions.WgNr : GeneralFunctions.LeesWgStam()
                If IO.Directory.Exists(GeneralFunctions.WG(36)) Then
                    sfd_SaveAsPdf.InitialDirectory = GeneralFunctions.WG(36)
                Else : sfd_SaveAsPdf.InitialDirectory = GeneralFunctions.Pad
                End If
            Else
                ' With zero or several employers, the folder remembered in instellingen.leeg4 is
                ' offered, with Pad as the fallback if that folder no longer exists.
                Dim ok As String = GeneralFunctions.instellingen.leeg4
                If IO.Directory.Exists(ok) Then
                    sfd_SaveAsPdf.InitialDirectory = ok
                Else : sfd_SaveAsPdf.InitialDirectory = GeneralFunctions.Pad
                End If
            End If
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                PdfNaam = sfd_SaveAsPdf.FileName
            Else : Exit Sub
            End If
            GeneralFunctions.Fase = 30 : report.Export(PdfNaam, True)
            Dim ok1 As String = IO.Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            ' When the user saved to a different folder than the one offered, that folder is
            ' stored in leeg4 and written to the user's settings file, so it is offered next time.
            If ok1 <> sfd_SaveAsPdf.InitialDirectory Then
                GeneralFunctions.instellingen.leeg4 = ok1 : GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
            End If
            MessageBox.Show("Document is opgeslagen als '" & PdfNaam & "'.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Pdf_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Dim EmList As New List(Of objMailGegevens)
            Dim Mld As New objMailGegevens

            ' Always uses the same file name under Pad, so each e-mail export overwrites the
            ' previous PDF.
            GeneralFunctions.Fase = 10 : Dim PdfNaaam As String = GeneralFunctions.Pad & "LMailCheckBoekingen.pdf"
            report.Export(PdfNaaam, True) : Mld.Email = GeneralFunctions.WG(10)
            Mld.Onderwerp = "Checklist boekingen" : Mld.BodyTekst = "Bijgaand uw " & Mld.Onderwerp.ToLower
            Mld.listAttachments.Add(PdfNaaam) : EmList.Add(Mld)
            ' One mail record is built, with the address taken from WG(10), and the PDF as its
            ' only attachment. It is written to a mail file for the logged-in user, and the
            ' external program started below receives that login name as its argument.
            Mld.WriteFile(EmList, objMailGegevens.eOptie.Mail, GeneralFunctions.gebruiker.loginNaam)
            ' ErBnaam holds the executable path, so an error from Process.Start is reported with
            ' that file name.
            GeneralFunctions.Fase = 30 : GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SyteRex.exe"
            Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Email_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the shared array GeneralFunctions.WGdex over the range 0 to WGDexlaatste. It assumes
    ''' each entry from index 1 on starts with a 3-character number followed by one separator
    ''' character.
    ''' </summary>
    Private Sub WerkGeverSorteer(ByVal SorteerOpNummer As Boolean)
        ' Deze routine voert de daadwerkelijke sorteerroutine uit:
        ' - eerst op naam
        ' - daarna op nummer
        ' De trucendoos:
        ' - zet eerst de naam vooraan (5 posities incl spatie)
        ' - sorteert daarna op de naam
        ' - zet daarna de naam weer op zijn plaats
        ' - sorteert daarna op nummer
        ' - laat daarna de naam staan (is immers sortKey
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            If SorteerOpNummer Then
                ' Sorting the entries as they stand orders them by their 3-character number
                ' prefix.
                Array.Sort(GeneralFunctions.WGdex, 0, GeneralFunctions.WGDexlaatste + 1)
            Else
                ' Entries are reshaped only from index 1, but the sorts below also include index
                ' 0. The 5 padding spaces keep the later Length - 8 cut within range.
                For i = 1 To GeneralFunctions.WGDexlaatste
                    GeneralFunctions.WGdex(i) = GeneralFunctions.WGdex(i) & "     " ' naam staat nu achteraan
                Next
                For i = 1 To GeneralFunctions.WGDexlaatste
                    ' Moves the number behind the name. For example, "012 Jansen" padded to "012
                    ' Jansen     " becomes "Jansen      012".
                    GeneralFunctions.WGdex(i) = GeneralFunctions.WGdex(i).Substring(4) & " " & GeneralFunctions.WGdex(i).Substring(0, 3) ' naam nu vooraan hernoemd
                Next
                Array.Sort(GeneralFunctions.WGdex, 0, GeneralFunctions.WGDexlaatste + 1)
                For i = 1 To GeneralFunctions.WGDexlaatste
                    ' Puts the number back in front. Continuing the example, the length is 15, so
                    ' Substring(0, 7) gives "Jansen " and the entry becomes "012 Jansen " with one
                    ' trailing space left.
                    GeneralFunctions.WGdex(i) = GeneralFunctions.WGdex(i).Substring(GeneralFunctions.WGdex(i).Length - 3) & " " & GeneralFunctions.WGdex(i).Substring(0, GeneralFunctions.WGdex(i).Length - 8) ' naam nu achteraan hernoemd 
                Next
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - WerkGeverSorteer" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub ExportCSV(ByVal eerstePeriode As Integer, ByVal laatsteperiode As Integer, ByVal boekingen As objListBoekingen, ByVal Bnaam As String)
        Dim sw As IO.StreamWriter = Nothing
        Try
            GeneralFunctions.Fase = 3 : GeneralFunctions.ErBnaam = Bnaam
            ' Passing False overwrites an existing file instead of appending to it.
            sw = My.Computer.FileSystem.OpenTextFileWriter(Bnaam, False)

            GeneralFunctions.Fase = 5
            Dim titels As String = "wg;Werknemer;Nw"
            ' Writes one "P" heading for each period in the range, numbered from 1 and not by the
            ' actual period number. For example, periods 4 to 6 give P1, P2 and P3.
            For d = 1 To (1 + laatsteperiode - eerstePeriode)
                titels &= ";P" & d.ToString
            Next
            sw.WriteLine(titels) : sw.WriteLine("")
            Dim regel As String = ""
            '
            GeneralFunctions.Fase = 10

            For Each Wgr As objBoekingenPerWerkgever In boekingen.listBoekingenPerWerkgever
                regel = ""
                For Each Nw As objBoekingenPerWerknemer In Wgr.listBoekingenPerWerknemer
                    regel &= Wgr.nummer & " " & Wgr.naam & ";" & Nw.nummer & " " & Nw.naam.Replace(",", "")
                    ' A creation period of 0 is written as a single space, so the column count
                    ' stays the same.
                    If Nw.periodeWerknemerAangemaakt <> 0 Then
                        regel &= ";" & Nw.periodeWerknemerAangemaakt.ToString
                    Else
                        regel &= "; "
                    End If
                    ' Each row fills periode1 onward by position in the range. A zero value is
                    ' written as an empty field. Only positions 1 to 13 have a matching field.
                    For d = 1 To (1 + laatsteperiode - eerstePeriode)
                        Select Case d
                            Case 1 : regel &= ";" & If(Nw.periode1 = 0, "", Nw.periode1.ToString) : Continue For
                            Case 2 : regel &= ";" & If(Nw.periode2 = 0, "", Nw.periode2.ToString) : Continue For
                            Case 3 : regel &= ";" & If(Nw.periode3 = 0, "", Nw.periode3.ToString) : Continue For
                            Case 4 : regel &= ";" & If(Nw.periode4 = 0, "", Nw.periode4.ToString) : Continue For
                            Case 5 : regel &= ";" & If(Nw.periode5 = 0, "", Nw.periode5.ToString) : Continue For
                            Case 6 : regel &= ";" & If(Nw.periode6 = 0, "", Nw.periode6.ToString) : Continue For
                            Case 7 : regel &= ";" & If(Nw.periode7 = 0, "", Nw.periode7.ToString) : Continue For
                            Case 8 : regel &= ";" & If(Nw.periode8 = 0, "", Nw.periode8.ToString) : Continue For
                            Case 9 : regel &= ";" & If(Nw.periode9 = 0, "", Nw.periode9.ToString) : Continue For
                            Case 10 : regel &= ";" & If(Nw.periode10 = 0, "", Nw.periode10.ToString) : Continue For
                            Case 11 : regel &= ";" & If(Nw.periode11 = 0, "", Nw.periode11.ToString) : Continue For
                            Case 12 : regel &= ";" & If(Nw.periode12 = 0, "", Nw.periode12.ToString) : Continue For
                            Case 13 : regel &= ";" & If(Nw.periode13 = 0, "", Nw.periode13.ToString) : Continue For
                        End Select
                    Next
                    sw.WriteLine(regel) : regel = ""
                Next
                '
                GeneralFunctions.Fase = 100
                ' Writing "Totaal;" and then ";" per period leaves an empty field under Nw, so the
                ' totals line up with the period columns. Totals of zero are written as a single
                ' space rather than empty.
                regel &= Wgr.nummer & ";" & "Totaal" & ";"
                For d = 1 To (1 + laatsteperiode - eerstePeriode)
                    Select Case d
                        Case 1 : regel &= ";" & If(Wgr.totaalPeriode1 = 0, " ", Wgr.totaalPeriode1.ToString) : Continue For
                        Case 2 : regel &= ";" & If(Wgr.totaalPeriode2 = 0, " ", Wgr.totaalPeriode2.ToString) : Continue For
                        Case 3 : regel &= ";" & If(Wgr.totaalPeriode3 = 0, " ", Wgr.totaalPeriode3.ToString) : Continue For
                        Case 4 : regel &= ";" & If(Wgr.totaalPeriode4 = 0, " ", Wgr.totaalPeriode4.ToString) : Continue For
                        Case 5 : regel &= ";" & If(Wgr.totaalPeriode5 = 0, " ", Wgr.totaalPeriode5.ToString) : Continue For
                        Case 6 : regel &= ";" & If(Wgr.totaalPeriode6 = 0, " ", Wgr.totaalPeriode6.ToString) : Continue For
                        Case 7 : regel &= ";" & If(Wgr.totaalPeriode7 = 0, " ", Wgr.totaalPeriode7.ToString) : Continue For
                        Case 8 : regel &= ";" & If(Wgr.totaalPeriode8 = 0, " ", Wgr.totaalPeriode8.ToString) : Continue For
                        Case 9 : regel &= ";" & If(Wgr.totaalPeriode9 = 0, " ", Wgr.totaalPeriode9.ToString) : Continue For
                        Case 10 : regel &= ";" & If(Wgr.totaalPeriode10 = 0, " ", Wgr.totaalPeriode10.ToString) : Continue For
                        Case 11 : regel &= ";" & If(Wgr.totaalPeriode11 = 0, " ", Wgr.totaalPeriode11.ToString) : Continue For
                        Case 12 : regel &= ";" & If(Wgr.totaalPeriode12 = 0, " ", Wgr.totaalPeriode12.ToString) : Continue For
                        Case 13 : regel &= ";" & If(Wgr.totaalPeriode13 = 0, " ", Wgr.totaalPeriode13.ToString) : Continue For
                    End Select
                Next
                '
                GeneralFunctions.Fase = 200
                ' The all-periods total is added as one more field after the last period; it has
                ' no heading in the header line.
                regel &= ";" & Wgr.totaalAllePeriodes.ToString
                ' A blank line follows each employer's totals line, separating the employers in
                ' the file.
                sw.WriteLine(regel) : sw.WriteLine("") : regel = ""

            Next
            GeneralFunctions.Fase = 300
            ' The grand totals row starts with an empty employer field and follows the same column
            ' layout as the employer totals rows.
            Dim regel2 As String = ";" & "Totalen" & ";"
            For d = 1 To (1 + laatsteperiode - eerstePeriode)
                Select Case d
                    Case 1 : regel2 &= ";" & If(boekingen.totaalPeriode1 = 0, " ", boekingen.totaalPeriode1.ToString) : Continue For
                    Case 2 : regel2 &= ";" & If(boekingen.totaalPeriode2 = 0, " ", boekingen.totaalPeriode2.ToString) : Continue For
                    Case 3 : regel2 &= ";" & If(boekingen.totaalPeriode3 = 0, " ", boekingen.totaalPeriode3.ToString) : Continue For
                    Case 4 : regel2 &= ";" & If(boekingen.totaalPeriode4 = 0, " ", boekingen.totaalPeriode4.ToString) : Continue For
                    Case 5 : regel2 &= ";" & If(boekingen.totaalPeriode5 = 0, " ", boekingen.totaalPeriode5.ToString) : Continue For
                    Case 6 : regel2 &= ";" & If(boekingen.totaalPeriode6 = 0, " ", boekingen.totaalPeriode6.ToString) : Continue For
                    Case 7 : regel2 &= ";" & If(boekingen.totaalPeriode7 = 0, " ", boekingen.totaalPeriode7.ToString) : Continue For
                    Case 8 : regel2 &= ";" & If(boekingen.totaalPeriode8 = 0, " ", boekingen.totaalPeriode8.ToString) : Continue For
                    Case 9 : regel2 &= ";" & If(boekingen.totaalPeriode9 = 0, " ", boekingen.totaalPeriode9.ToString) : Continue For
                    Case 10 : regel2 &= ";" & If(boekingen.totaalPeriode10 = 0, " ", boekingen.totaalPeriode10.ToString) : Continue For
                    Case 11 : regel2 &= ";" & If(boekingen.totaalPeriode11 = 0, " ", boekingen.totaalPeriode11.ToString) : Continue For
                    Case 12 : regel2 &= ";" & If(boekingen.totaalPeriode12 = 0, " ", boekingen.totaalPeriode12.ToString) : Continue For
                    Case 13 : regel2 &= ";" & If(boekingen.totaalPeriode13 = 0, " ", boekingen.totaalPeriode13.ToString) : Continue For
                End Select
            Next
            regel2 &= ";" & boekingen.totaalAllePeriodes.ToString
            sw.WriteLine(regel2) : sw.Close()
            '
            MessageBox.Show("Export is gedaan naar " + Bnaam)

        Catch ex As Exception
            ' Here the writer is closed and the exception message is shown directly, instead of
            ' being reported through ErPres as in the other handlers.
            If sw IsNot Nothing Then sw.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub CmdExport_Click(sender As Object, e As EventArgs) Handles CmdExport.Click
        Try
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "csv"
            SaveFileDialog1.Filter = "(*.csv)|*.csv"
            ' Only suggests a file name. The export uses whatever path the user confirms.
            SaveFileDialog1.FileName = "ExportBoekingen.csv"
            GeneralFunctions.ErBnaam = "ExportBoekingen.csv"
            Dim dr As DialogResult = SaveFileDialog1.ShowDialog()
            GeneralFunctions.Fase = 7
            If dr = System.Windows.Forms.DialogResult.OK Then
                GeneralFunctions.Fase = 9
                ' Exports the same period range and booking data that the preview shows.
                ' Cancelling the dialog does nothing.
                Me.ExportCSV(InstellingenAlgemeen.periode1, InstellingenAlgemeen.periode2, Me.boekingen, SaveFileDialog1.FileName)
            Else
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - CmdExport_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
