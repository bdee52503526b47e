' Shows a checklist report in a print preview, with one table row for each entry in the shared
' WGdex array, and lets the user print it, open the print dialog, save it as PDF or pass it to an
' external mail program. Load colours the buttons from the main-menu settings string and restores
' the window position. It can narrow WGdex to a single entry for the user, then calls
' PrintActions, which builds the one report document that every button afterwards prints or
' exports. Every handler first resets the shared Fase and ErBnaam, and on failure stores its own
' name in ErModule before calling ErPres.
Imports SelnoDor

Public Class frm_CheckList
    ''' <summary>
    ''' The single document filled once by PrintActions during Load; print, setup, PDF and email all
    ''' use it as built then, without rebuilding, so later changes to WGdex do not show up.
    ''' </summary>
    Private report As C1.C1Preview.C1PrintDocument = New C1.C1Preview.C1PrintDocument
    Private rptFunctions As ReportFunctions = New ReportFunctions
    ''' <summary>
    ''' Set when the Control key goes down and cleared when it comes up; while it is True the mouse
    ''' wheel zooms the preview instead of doing nothing.
    ''' </summary>
    Private CtrlIsIn As Boolean

    Private Sub frm_CheckList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' The window position is saved before the settings are written, so the written
            ' settings include it.
            GeneralFunctions.SetReportPosition(Me)
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_FormClosing"
            ErPres()
        End Try
    End Sub
    Private Sub frm_CheckList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab, so it moves focus to the next control.
                SendKeys.Send("{TAB}")
                Exit Sub
            End If
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/checklist")
                Exit Sub
            End If
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                ' The Ctrl press is swallowed here; the flag stays True until the KeyUp handler
                ' sees the same key.
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.PageDown Then
                ' One Page Down is carried out as 113 single scroll steps of the preview pane, and
                ' the key is suppressed so the pane does not scroll a second time on its own.
                For i = 1 To 113
                    cpp_PrintChecklist.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
                Exit Sub
            End If

            If e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    cpp_PrintChecklist.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
                Exit Sub
            End If
            ' Numeric keypad plus and minus zoom the preview one step each.
            If e.KeyCode = Keys.Add Then
                cpp_PrintChecklist.PreviewPane.DoZoomIn()
                Exit Sub
            End If
            If e.KeyCode = Keys.Subtract Then
                cpp_PrintChecklist.PreviewPane.DoZoomOut()
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub frm_CheckList_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_KeyUp"
            ErPres()
        End Try

    End Sub
    Private Sub frm_CheckList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0 : ErBnaam = ""
            InstellingenAlgemeen.SetToolTips(Me)

            rptFunctions.SetPreviewControlButtons(cpp_PrintChecklist)
            Fase = 123
            ' kleurtinten
            Dim position1, position2, RGBkleur As Integer
            Dim tmp As String

            tmp = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based, so adding 3 to the position of "/KNO" gives the 0-based index just
            ' after it. For "/KNO255/x", position1 is 4, the next "/" is found at 8, and
            ' Substring(4, 8-4-1) returns "255".
            position1 = InStr(tmp, "/KNO") + 3
            position2 = InStr(position1 + 1, tmp, "/")
            RGBkleur = ConvertToInt32(tmp.Substring(position1, position2 - position1 - 1))

            ' When the /KNO value is exactly 123456, the colour is read from the /JOU entry with
            ' the same parsing.
            If RGBkleur = 123456 Then
                position1 = InStr(tmp, "/JOU") + 3
                position2 = InStr(position1 + 1, tmp, "/")
                RGBkleur = ConvertToInt32(tmp.Substring(position1, position2 - position1 - 1))
            End If
            ' FromOle reads the integer as an OLE colour, with red in the lowest byte and blue in
            ' the third byte.
            cmd_Print.BackColor = ColorTranslator.FromOle(RGBkleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(RGBkleur)
            cmd_Pdf.BackColor = ColorTranslator.FromOle(RGBkleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(RGBkleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(RGBkleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(RGBkleur)

            Fase = 129
            GeneralFunctions.GetReportPosition(Me)
            ' If the flag is set, it is cleared and Load stops here, so no report is built and the
            ' preview gets no document.
            If emailGemaakt Then
                emailGemaakt = False : Exit Sub
            End If
            If instellingen.multiUser = "199959" Then
                ' Only a value of exactly three characters that Val reads as 1 to 999 applies; for
                ' example "042" passes, while "42" fails the length test.
                If Val(gebruiker.alleenToegangTot) > 0 And Val(gebruiker.alleenToegangTot) < 1000 Then
                    If Len(gebruiker.alleenToegangTot) = 3 Then
                        Oude = ""
                        For x = 1 To WGDexlaatste
                            ' The first WGdex entry whose first three characters equal that value
                            ' is kept; if none matches, WGdex is left unchanged.
                            If WGdex(x).Substring(0, 3) = gebruiker.alleenToegangTot Then
                                Oude = WGdex(x) : Exit For
                            End If
                        Next x
                        If Not Oude = "" Then
                            ' The shared array is cut down to this one entry by making it item 1
                            ' and setting the last index to 1, so the report and every later user
                            ' of WGdex see only it.
                            WGdex(1) = Oude
                            WGDexlaatste = 1
                        End If
                    End If
                End If
            End If
            PrintActions()
            cpp_PrintChecklist.PreviewPane.Focus()


        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_CheckList_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintChecklist.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintChecklist.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_MouseWheel"
            ErPres()
        End Try
    End Sub


    Private Sub frm_CheckList_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' The preview follows the form size, staying 60 pixels narrower and 100 pixels
            ' shorter.
            cpp_PrintChecklist.Width = Me.Width - 60
            cpp_PrintChecklist.Height = Me.Height - 100
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckList - frm_CheckList_Resize"
            ErPres()
        End Try
    End Sub
    Private Sub PrintActions()
        Dim ReportGegevens As SelnoDor.ReportLayOutItems
        Dim HeaderFooterGegevens(6) As String
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Checklist  "
            cpp_PrintChecklist.PreviewPane.PrintOptions.PageScaling = CType(1, C1.C1Preview.PageScalingEnum)
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            Fase = 3
            ' Margins and header/footer come from the default layout items, and the same item
            ' object is then changed step by step for each text that follows.
            ReportGegevens = rptFunctions.GetReportDefaultItems()
            rptFunctions.SetReportMargins(report, ReportGegevens)
            GetHeaderFooterGegevens(HeaderFooterGegevens, False)
            rptFunctions.SetHeaderFooter(report, ReportGegevens, HeaderFooterGegevens, Nothing)
            ReportGegevens.positionTop = 40
            ReportGegevens.fontBold = True
            rptFunctions.AddText(report, ReportGegevens, "Checklist")
            ' The date and time go on the same line as the bold title, 50 units further right and
            ' not bold.
            ReportGegevens.positionOnSameLine = True
            ReportGegevens.positionLeft = 50
            ReportGegevens.fontBold = False
            rptFunctions.AddText(report, ReportGegevens, Date.Today.ToLongDateString + " " + TimeOfDay.ToLongTimeString)
            ' The "Activiteit:" label is placed relative to the previous text at left 10, followed
            ' by one empty line before the table.
            ReportGegevens.positionToPreviousControl = True
            ReportGegevens.positionLeft = 10
            ReportGegevens.positionOnSameLine = False
            rptFunctions.AddText(report, ReportGegevens, "Activiteit:")
            rptFunctions.AddLegeRegel(report, ReportGegevens, 1)
            ReportGegevens.tableName = "Checklist"
            ReportGegevens.tableHeaderFontBold = True
            ReportGegevens.lineWidth = "0.5pt"
            ReportGegevens.tableColumnHeaders = New String() {"Check", "Werkgever"}
            ReportGegevens.tableColumnWidths = New String() {"30mm", "50mm", "30mm", "30mm", "30mm"}
            rptFunctions.AddTable(report, ReportGegevens)
            ' Entries 1 to WGDexlaatste go into column 1 of rows 2 upward, so entry i lands in row
            ' i+1; if WGDexlaatste is 0 the table stays without entries.
            For i = 1 To WGDexlaatste
                rptFunctions.FillTableCell(report, "Checklist", WGdex(i), i + 1, 1, False)
            Next
            ' The document is handed to the preview only after it is fully built.
            cpp_PrintChecklist.Document = report

        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckList - PrintActions"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button stays disabled while printing and is re-enabled both after success and in
            ' the error path, so a repeated click cannot start a second print.
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Print_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub
    Private Sub cmd_Setup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Setup_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub
    Private Sub cmd_Pdf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Pdf.Click
        Dim Bestandsnaam As String
        Dim LeeggemaakteStappendossier, folder As String

        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.FileName = "Checklist.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The folder last used for a PDF is suggested first; if it no longer exists, Pad is
            ' used instead.
            LeeggemaakteStappendossier = instellingen.leeg4
            If IO.Directory.Exists(LeeggemaakteStappendossier) Then
                sfd_SaveAsPdf.InitialDirectory = LeeggemaakteStappendossier
            Else
                sfd_SaveAsPdf.InitialDirectory = Pad
            End If
            If sfd_SaveAsPdf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Bestandsnaam = sfd_SaveAsPdf.FileName
            Else
                ' Cancelling the dialog exports nothing and leaves the settings untouched.
                Exit Sub
            End If
            Fase = 30
            report.Export(Bestandsnaam, True)
            Fase = 32
            folder = IO.Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            ' The settings are written only when the chosen folder differs from the one offered,
            ' so saving again in the same folder causes no write.
            If Not folder = sfd_SaveAsPdf.InitialDirectory Then
                instellingen.leeg4 = folder
                instellingen.WriteFile(gebruiker)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Email_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Email.Click
        Dim bestandsnaam As String
        Try
            Fase = 0 : ErBnaam = ""
            Dim MailGegevens As List(Of objMailGegevens) = New List(Of objMailGegevens)
            Dim oMailGegevens As objMailGegevens = New objMailGegevens
            Fase = 10
            ' The attachment always has the same name in Pad, so each email export overwrites the
            ' previous one.
            bestandsnaam = Pad & "LMailChecklist.pdf"
            report.Export(bestandsnaam, True)
            ' The recipient address is left empty.
            oMailGegevens.Email = ""
            oMailGegevens.Onderwerp = "Checklist"
            ' ToLower makes the body "Bijgaand uw checklist".
            oMailGegevens.BodyTekst = "Bijgaand uw " & oMailGegevens.Onderwerp.ToLower
            oMailGegevens.listAttachments.Add(bestandsnaam)
            MailGegevens.Add(oMailGegevens)
            ' The mail data is written under the login name, and the same name is passed to
            ' SyteRex.exe.
            oMailGegevens.WriteFile(MailGegevens, objMailGegevens.eOptie.MailControleRegistratieAteliers, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam holds the program path while it is started, so a failure here is reported
            ' with that path.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Email_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Terug_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Terug and Einde both just call QuitApplication.
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
End Class
