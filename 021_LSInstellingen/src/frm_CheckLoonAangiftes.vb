' Shows a checklist of wage or pension declarations in a print preview, from which the user can
' print it, export it to PDF or hand it to an external mail step. A caller must supply the data
' through SetPrintGegevens before the form loads. On Load the form colours its buttons from a
' settings string and picks wage or pension mode from keuzeMenu; PrintActions then builds one
' C1PrintDocument with a period table and a single-column table and assigns it to the preview. The
' print, print-setup, PDF and e-mail buttons all reuse that one document, and the mode chosen at
' load decides the title, file names and mail subject. Closing the form saves its position and
' settings and then calls QuitApplication.
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports SelnoDor

Public Class frm_CheckLoonAangiftes

    ''' <summary>
    ''' The single document that PrintActions fills once during Load; printing, the print dialog,
    ''' the PDF export and the mail export all act on this same instance.
    ''' </summary>
    Private report As C1.C1Preview.C1PrintDocument = New C1.C1Preview.C1PrintDocument()
    Private reportFunctions As SelnoDor.ReportFunctions = New SelnoDor.ReportFunctions()
    ''' <summary>
    ''' Set only in Load: 2 when keuzeMenu is "32", otherwise 1. Every later branch tests for 2, so
    ''' any other value is handled as the wage variant.
    ''' </summary>
    Private LaOfPa As Integer
    Private sectorNaam As String
    Private regelAangifte As New List(Of String)
    Private scherm(500, 13) As String
    Private schermLaatste As Integer
    Private regelIndex As Integer
    ''' <summary>
    ''' Read by PrintActions for the title, the print date and both table lists. If it is still
    ''' Nothing when Load runs, the first access throws, PrintActions reports the error through its
    ''' catch, and the preview is left without a document.
    ''' </summary>
    Private printGegevens As objChecklistPensioenLoon
    ''' <summary>
    ''' True from a Ctrl key-down until the matching key-up. The mouse-wheel handler zooms only
    ''' while this is set.
    ''' </summary>
    Private CtrlIsIn As Boolean
    Public WriteOnly Property SetPrintGegevens() As objChecklistPensioenLoon
        Set(ByVal value As objChecklistPensioenLoon)
            printGegevens = value
        End Set
    End Property

    ''' <summary>
    ''' Both cmd_Terug and cmd_Einde end up here through Close. The form position and the user's
    ''' settings file are saved before quitingApplication is set and QuitApplication is called, so
    ''' any setting changed in this form is written first.
    ''' </summary>
    Private Sub frm_CheckLoonAangiftes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try 'FBE-76
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.SetReportPosition(Me)
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
            GeneralFunctions.quitingApplication = True
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'KeyPreview True maken
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Enter is turned into a Tab keystroke, so it moves focus to the next control instead
            ' of acting on the focused one.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                'id FBE-514
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/checklist-logisal")

            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Setting Handled keeps the focused control from also acting on the Ctrl key. The
                ' flag is cleared again in the KeyUp handler.
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' A page key is emulated as 113 single scroll steps of the preview pane. Handled
                ' is set so that the control does not scroll a second time.
                For index As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next index
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For index As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next index
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_CheckLoonAangiftes_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Only releasing Ctrl clears the flag. If Ctrl is released while another window has
            ' focus, this event does not reach the form and the flag stays True.
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = Cursors.WaitCursor
            GeneralFunctions.Fase = 123
            Dim start As Integer, eind As Integer
            Dim string1 As String
            string1 = GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' InStr is 1-based but Substring is 0-based, so adding 3 to the 1-based position of
            ' "/KNO" gives the 0-based index of the first character after it. Example: with
            ' "/KNO12345/" at the start, InStr gives 1 and start becomes 4. The search from
            ' position 5 finds "/" at 10, so Substring(4, 10-4-1) = Substring(4, 5) returns
            ' "12345".
            start = InStr(string1, "/KNO") + 3
            eind = InStr(start + 1, string1, "/")
            Dim kleur As Integer = GeneralFunctions.ConvertToInt32(string1.Substring(start, (eind - start) - 1))
            ' When the /KNO value equals 123456, the colour is read from the /LOA field instead,
            ' using the same position arithmetic.
            If kleur = 123456 Then
                start = InStr(string1, "/LOA") + 3
                eind = InStr(start + 1, string1, "/")
                kleur = GeneralFunctions.ConvertToInt32(string1.Substring(start, (eind - start) - 1))
            End If
            ' The integer is read as an OLE colour value, and all six buttons get the same colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(kleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(kleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(kleur)

            GeneralFunctions.Fase = 129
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
            InstellingenAlgemeen.SetToolTips(Me)
            '
            'id FBE-219 fob pens na tijd bezig wegens kantelend tarief tav 2022 => 2023 
            'LaOfPa = 1 = Loon 2 = Pensioen
            If GeneralFunctions.instellingen.keuzeMenu = "32" Then
                LaOfPa = 2
            Else
                LaOfPa = 1
            End If
            '
            'titel aanpassen adhv LaOfPa
            If LaOfPa = 2 Then
                Me.Text = "Checklist Pensioenaangiften."
            Else
                Me.Text = "Checklist Loonaangiften."
            End If
            '
            'de preview control
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            '
            GeneralFunctions.GetReportPosition(Me)
            ' If the shared emailGemaakt flag is set, it is cleared and Load returns before
            ' PrintActions. The preview then gets no document, and the print and export buttons
            ' act on an empty report.
            If GeneralFunctions.emailGemaakt Then
                GeneralFunctions.emailGemaakt = False
                Cursor = Cursors.Default
                Exit Sub
            End If
            '
            'printen
            PrintActions()
            '
            cpp_PrintPreview.PreviewPane.Focus()
            Cursor = Cursors.Default

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_Load"
            GeneralFunctions.ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub PrintActions()
        ' One layout item is reused for every element added below. A property set for an earlier
        ' element, such as fontSize 7 or the header columns, stays in force for later ones unless
        ' it is assigned again.
        Dim ItemVoorbewerking As New SelnoDor.ReportLayOutItems 'Constructor voor voorbewerking
        Dim rptReportSettings(6) As String
        Dim naam As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            'Eigenschappen
            '************************************************************************************************************************
            GeneralFunctions.Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Checklist Loonaangiften  "
            'Zo: alles op 1 pagina te krijgen
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.PageBestFit
            'Landscape of portrait
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            GeneralFunctions.Fase = 3
            'Reportsettings 1 (aanpassen margins)
            ItemVoorbewerking = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, ItemVoorbewerking)
            'Reportsettings 2 (Header & Footer)
            GeneralFunctions.GetHeaderFooterGegevens(rptReportSettings, False)
            reportFunctions.SetHeaderFooter(report, ItemVoorbewerking, rptReportSettings, Nothing)
            '
            'Inhoud
            'Periode
            '*************************************************************************************************************
            'Titelregel
            ItemVoorbewerking.positionLeft = 10
            ItemVoorbewerking.positionTop = 40
            reportFunctions.AddText(report, ItemVoorbewerking, printGegevens.reportTitel & " " & printGegevens.printDatum)
            GeneralFunctions.Fase = 20
            '
            'De tabel
            naam = "TabelPeriode"
            ItemVoorbewerking.tableName = naam
            ItemVoorbewerking.fontSize = 7
            ItemVoorbewerking.positionLeft = 10
            ItemVoorbewerking.positionTop = 55
            ' The period table has 15 columns: a 50mm name column, 13 period columns and a
            ' correction column of 9mm each. That gives 50 + 14 × 9 = 176mm on portrait A4.
            ItemVoorbewerking.tableColumnHeaders = New String() {"Bedrijfsnaam", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "Cor"}
            ItemVoorbewerking.tableColumnWidths = New String() {"50mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm"}
            ' The table is created empty under the name "TabelPeriode". The fill call must follow
            ' AddTable and must use the same name, because the name is what links the two calls.
            reportFunctions.AddTable(report, ItemVoorbewerking)
            PrintFunctions.FillTableRangePensioenLoonAangiftePeriode(report, naam, printGegevens.listCheckListPeriode)
            reportFunctions.AddLegeRegel(report, ItemVoorbewerking, 1)
            '*************************************************************************************************************
            'Overig
            '*************************************************************************************************************
            'De tabel
            GeneralFunctions.Fase = 30
            ItemVoorbewerking.fontSize = 7
            naam = "TabelOverig"
            ItemVoorbewerking.tableName = naam
            'positie
            ItemVoorbewerking.positionToPreviousControl = True
            ItemVoorbewerking.positionLeft = 10
            ItemVoorbewerking.positionTop = 15
            '
            'breedte
            ItemVoorbewerking.tableColumnWidths = New String() {"167mm"}
            '
            ItemVoorbewerking.tableHeaderFontBold = False
            '
            'wit (verwijderen lijnen)
            ItemVoorbewerking.backColor = System.Drawing.Color.White
            '
            reportFunctions.AddTable(report, ItemVoorbewerking)
            PrintFunctions.FillTableRangePensioenLoonAangifteOverig(report, naam, printGegevens.listCheckListOverig)
            '
            '*************************************************************************************************************
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - PrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' The button stays disabled while printing runs, which blocks a second click. The
            ' catch enables it again, so it is never left disabled after an error.
            cmd_Print.Enabled = False
            report.Print()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            cmd_Print.Enabled = True
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Print_Click"
            GeneralFunctions.ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Unlike cmd_Print, this opens the print dialog on the same document, so the user can
            ' choose the printer and its settings.
            report.PrintDialog()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            cmd_Setup.Enabled = True
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Setup_Click"
            GeneralFunctions.ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            sfd_SaveAsPdf.Title = "Checklist in Pdf opslaan als"
            If LaOfPa = 2 Then
                sfd_SaveAsPdf.FileName = "ChecklistPA.pdf"
            Else
                sfd_SaveAsPdf.FileName = "ChecklistLA.pdf"
            End If
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            Dim strPath As String
            ' leeg4 holds the folder that was last used for a PDF export. If that folder no longer
            ' exists, the dialog starts in Pad.
            Dim path_Pdf As String = GeneralFunctions.instellingen.leeg4
            If System.IO.Directory.Exists(path_Pdf) = True Then
                sfd_SaveAsPdf.InitialDirectory = path_Pdf
            Else
                sfd_SaveAsPdf.InitialDirectory = GeneralFunctions.Pad
            End If
            If sfd_SaveAsPdf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strPath = sfd_SaveAsPdf.FileName
            Else
                ' If the dialog is cancelled, the handler returns before exporting, and neither
                ' the settings nor the stored folder are changed.
                Exit Sub
            End If
            GeneralFunctions.Fase = 30
            report.Export(strPath, True)
            '
            GeneralFunctions.Fase = 31
            Dim dirSave As String = System.IO.Path.GetDirectoryName(sfd_SaveAsPdf.FileName)
            ' The chosen folder is saved to the settings file only when it differs from the folder
            ' the dialog started in. Example: if the dialog started in leeg4 and the user saved
            ' into another folder, that other folder becomes leeg4 and is offered next time.
            If dirSave <> sfd_SaveAsPdf.InitialDirectory Then
                GeneralFunctions.instellingen.leeg4 = dirSave
                GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
            End If
            'Melden
            Windows.Forms.MessageBox.Show("Document is opgeslagen als '" & strPath & "'.", GeneralFunctions.applicationTitle, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_PDF_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim lijstMailen As New List(Of objMailGegevens)
            Dim EmailRecord As New objMailGegevens
            GeneralFunctions.Fase = 10
            'onderwerp
            Dim strPath As String, onderwerp As String
            If LaOfPa = 2 Then
                onderwerp = "Checklist Pensioenaangiftes"
                ' The attachment always goes to a fixed name under Pad that depends on the mode,
                ' so each mail export overwrites the previous file.
                strPath = GeneralFunctions.Pad & "LMailCheckPA.pdf"
            Else
                onderwerp = "Checklist Loonaangiftes"
                strPath = GeneralFunctions.Pad & "LMailCheckLA.pdf"
            End If
            '
            'bestand maken
            GeneralFunctions.Fase = 20
            report.Export(strPath, True)
            '
            EmailRecord.Email = ""
            EmailRecord.Onderwerp = onderwerp
            EmailRecord.BodyTekst = "Bijgaand uw " & EmailRecord.Onderwerp.ToLower
            EmailRecord.listAttachments.Add(strPath)
            lijstMailen.Add(EmailRecord)
            'werkbestand
            EmailRecord.WriteFile(lijstMailen, objMailGegevens.eOptie.Rapportage, GeneralFunctions.gebruiker.loginNaam)
            'naar email
            GeneralFunctions.Fase = 40
            ' The executable path is stored in ErBnaam before the start call. If Process.Start
            ' throws, the catch runs while ErBnaam still holds that path.
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SyteRex.exe"
            ' SyteRex receives the same login name that WriteFile used, so both refer to the same
            ' user.
            Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam) 'id FBE-54
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Email_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' The wheel zooms only while Ctrl is held. A negative delta zooms out, and a zero or
            ' positive delta zooms in.
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_MouseWheel"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Sizing of the preview control on each resize is delegated entirely to
            ' SetPreviewControlSize.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_Resize"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Closing runs FormClosing, which saves the settings and calls QuitApplication, so
            ' this button and cmd_Terug lead to the same result.
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Terug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
