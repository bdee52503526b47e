' Builds one C1PrintDocument that holds a salary specification for each objSalarisSpecificatie in
' listSalarisSpecs, shows it in the preview control, and offers print, printer setup, PDF export,
' e-mail and upload. The list must be handed in through SetSalarisSpecificatie before Load runs.
' Load then calls PrintActions, which sorts the list and has the PrintenSlipsGeneral routines
' render each spec into the shared report field; every button handler works on that same report
' afterwards. Most state is kept in GeneralFunctions globals: Fase and ErBnaam mark progress, and
' each Catch sets ErModule before calling ErPres. Uploading takes two steps in a fixed order:
' btnSendNorratec_Click filters and validates specs into frm_NorratecLog.NorratecSpecs, and
' UploadSlips later sends that list after the user confirms.
Imports C1.C1Preview.Export
Imports SelnoDor

Public Class frm_01PrintSlipFile
    ' Alle salarisspecificaties worden in een list geladen waar PrintActions (sub) de voor deze pdf benodigde data uit neemt.
    ' Deze list wordt via de property SetSalarisSpecificatie gevuld.

    Dim report As New C1.C1Preview.C1PrintDocument
    Dim rptFunctions As New ReportFunctions
    ''' <summary>
    ''' Set only through SetSalarisSpecificatie, and it must be set before the form loads. If it is
    ''' still Nothing, the sort and the For Each in PrintActions throw, and the error is reported
    ''' through ErPres. SorteerPrintGegevens replaces this field with a new sorted list.
    ''' </summary>
    Dim listSalarisSpecs As List(Of objSalarisSpecificatie)

    Dim maand(12) As String
    ''' <summary>
    ''' True while a Control key is held down; KeyDown sets it and KeyUp clears it. MouseWheel zooms
    ''' the preview only while it is True.
    ''' </summary>
    Dim CtrlIsIn As Boolean

    ''' <summary>
    ''' Full path picked in the save dialog of SaveEenPdf17. cmd_PDF_Click reads it back for its
    ''' confirmation text, so it is only meaningful after SaveEenPdf17 has returned True.
    ''' </summary>
    Dim PdfOpslagNaam As String

    Private Enum formatBestandNaam
        nummer = 1
        naam = 2
        bsn = 3
    End Enum
    Private Sub frm_PrintSlipFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called before the Try, so an exception thrown here is not handled by this method's
        ' Catch.
        InitNorratec()

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Batch mode: the report is built and handed straight to cmd_PDF_Click, skipping
            ' colours, tooltips and the preview. In this mode cmd_PDF_Click exports the files and
            ' closes the form itself.
            If LogiSalStartGeneral.VBLdoen Then
                PrintActions()
                Me.cmd_PDF_Click(sender, e)
                Exit Sub
            End If

            'naam form
            GeneralFunctions.Oude = GeneralFunctions.ditJaar.ToString
            If Val(GeneralFunctions.Oude) = 0 Then GeneralFunctions.Oude = GeneralFunctions.AP(33).ToString
            If Val(GeneralFunctions.Oude) = 0 Then GeneralFunctions.Oude = ""
            Me.Text = "LogiSal salarisspecificatie " & GeneralFunctions.Oude
            Me.Cursor = Cursors.WaitCursor


            cmd_Terug.Enabled = False
            cmd_Einde.Enabled = False

            LogiSalStartGeneral.GebruikerNaarInstelling()
            GeneralFunctions.ErBnaam = "KnopKleur " & GeneralFunctions.instellingen.KnoppenHoofdmenu
            GeneralFunctions.Fase = 123
            'kleur knoppen
            GeneralFunctions.Fase = 124
            Dim schermInstelling = GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so adding 3 to the position of "/KNO"
            ' gives the 0-based index of the first character after the marker. Example: for
            ' "/KNO255/", initp is 1+3=4, and the next "/" is found at 8. The length is 8-4-1=3,
            ' which yields "255". If the marker or the closing slash is missing, the start or
            ' length goes wrong, the exception lands in the Catch, and the rest of Load is
            ' skipped.
            Dim initp = InStr(schermInstelling, "/KNO", vbBinaryCompare) + 3
            Dim eindp = InStr((initp + 1), schermInstelling, "/", vbBinaryCompare)
            Dim knoppenKleur As Integer = GeneralFunctions.ConvertToInt32(schermInstelling.Substring(initp, (eindp - initp - 1)))
            GeneralFunctions.Fase = 125

            'als user niet later alleen een andere kleur kiest, kleur knoppen van printscherm
            If knoppenKleur = 123456 Then
                ' Same slicing as above, applied to the "/PRI" entry. When the /KNO value equals
                ' 123456, the value stored after /PRI becomes the button colour instead.
                initp = InStr(schermInstelling, "/PRI", vbBinaryCompare) + 3
                eindp = InStr((initp + 1), schermInstelling, "/", vbBinaryCompare)
                knoppenKleur = GeneralFunctions.ConvertToInt32(schermInstelling.Substring(initp, (eindp - initp - 1)))
            End If

            GeneralFunctions.Fase = 126
            ' FromOle reads the integer as an OLE colour, with red in the low byte. Example: 255
            ' gives pure red. Every button gets the same colour.
            Me.cmd_Print.BackColor = ColorTranslator.FromOle(knoppenKleur)
            Me.cmd_Setup.BackColor = ColorTranslator.FromOle(knoppenKleur)
            Me.cmd_PDF.BackColor = ColorTranslator.FromOle(knoppenKleur)
            Me.btnSendNorratec.BackColor = ColorTranslator.FromOle(knoppenKleur)
            Me.cmd_Email.BackColor = ColorTranslator.FromOle(knoppenKleur)
            Me.cmd_Terug.BackColor = ColorTranslator.FromOle(knoppenKleur)
            Me.cmd_Einde.BackColor = ColorTranslator.FromOle(knoppenKleur)
            GeneralFunctions.Fase = 129

            'Deze kleuren zijn nodig want als settings niet goed uitgelezen kunnen worden staat de
            ' kleur van de reporticoonkaders op grijs
            Me.BackColor = Color.White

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

            ' Stel toolTips in
            SetToolTips()
            ' Stel knoppen juist in
            rptFunctions.SetPreviewControlButtons(cpp_PrintPreview)

            ' Pairs with SetReportPosition, which cmd_Einde_Click calls before closing.
            GeneralFunctions.GetReportPosition(Me)

            'e-mail uitschakelen als er alleen zonder e-mail geprint wordt
            If PrintenSlipsGeneral.AlleenZonderEmail Then cmd_Email.Enabled = False

            'norratec
            If Not If(GeneralFunctions.WG(44), "").ToLower().Contains("norratec") Then
                Me.btnSendNorratec.BackColor = Color.Gray
                Me.btnSendNorratec.Enabled = False
            End If

            ' Print eigenlijk in sub PrintActions
            GeneralFunctions.ErBnaam = "Naar PrintActions"
            ' The report must be fully built before it is assigned to the preview's Document
            ' below. Otherwise the preview would show an incomplete or empty document.
            PrintActions()
            GeneralFunctions.ErBnaam = "PrintActions klaar"
            cpp_PrintPreview.Document = report
            cpp_PrintPreview.PreviewPane.Focus()
            Me.Cursor = Cursors.Default
            ' Terug and Einde stay disabled while the report is being built. They are re-enabled
            ' both here and in the Catch, so the user can always leave the form.
            cmd_Terug.Enabled = True
            cmd_Einde.Enabled = True
            GeneralFunctions.Fase = 299

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - frm_PrintSlipFile_Load"
            cmd_Terug.Enabled = True
            cmd_Einde.Enabled = True
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Met de setter wordt de List in deze class geladen
    ''' </summary>
    Public WriteOnly Property SetSalarisSpecificatie As List(Of objSalarisSpecificatie)
        Set(ByVal value As List(Of objSalarisSpecificatie))
            ' Stores a reference to the caller's list, not a copy, until PrintActions sorts it
            ' into a new list.
            listSalarisSpecs = value
        End Set
    End Property

    Private Sub frm_01PrintSlipFile_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub SetSchermInstellingen()
        Try
            GeneralFunctions.Fase = 862
            GeneralFunctions.ErBnaam = ""
            Dim MyReg As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser

            If Me.Visible And Me.WindowState <> FormWindowState.Minimized Then
                With MyReg.OpenSubKey("LogiSal2021", True).OpenSubKey("Settings", True)
                    .SetValue("WindowState", Me.WindowState.ToString)

                    If Me.WindowState = FormWindowState.Normal Then
                        .SetValue("Hoogte", Me.Height)
                        .SetValue("Breedte", Me.Width)
                        .SetValue("Top", Me.Top)
                        .SetValue("Links", Me.Left)
                    End If

                End With
            End If
            Dim initp As Integer = 0
            initp = InStr(GeneralFunctions.instellingen.schermInstelling, "@H", vbBinaryCompare)
            GeneralFunctions.Oude = GeneralFunctions.instellingen.schermInstelling.Substring(0, (initp - 1))
            GeneralFunctions.Oude = GeneralFunctions.Oude & "@H" & Me.Height.ToString
            GeneralFunctions.Oude = GeneralFunctions.Oude & "@B" & Me.Width.ToString & "@"
            GeneralFunctions.instellingen.schermInstelling = GeneralFunctions.Oude
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                GeneralFunctions.gebruiker.schermInstelling = GeneralFunctions.instellingen.schermInstelling
                GeneralFunctions.gebruiker.WriteFile(False)
            End If

        Catch ex As Exception
            '-> Af met de fout
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_PrintenSlipfile - SetSchermInstellingen"
            Err.Clear()
            Exit Sub
        End Try
    End Sub
    Private Sub frm_01PrintSlipFile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Which object holds the slip-print id depends on the multiUser value: gebruiker when
            ' it matches the fixed code, instellingen otherwise. The id is cleared on every close.
            GeneralFunctions.Fase = 3
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                GeneralFunctions.gebruiker.slipIdPrinten = ""
            Else
                GeneralFunctions.instellingen.SlipIDPrinten = ""
            End If


            GeneralFunctions.Fase = 5
            ' When the layout was opened from the employer screen, closing this form ends the
            ' whole application, unless a quit is already under way.
            If LogiSalStartGeneral.layOutFromWerkgever And Not GeneralFunctions.quitingApplication Then
                GeneralFunctions.QuitApplication()
                Exit Sub
            End If
            '================================================
            '  Terug naar het form van waaruit geprint werd
            GeneralFunctions.Fase = 7
            ' quitingApplication is set to True by cmdTerug_Click (date-id case) and
            ' cmd_Einde_Click before they close the form. In those cases the source form is not
            ' shown again.
            If Not GeneralFunctions.quitingApplication Then

                If PrintenSlipsGeneral.SourceFormName = "Keuze" Then
                    frm_01Keuze.Show()
                ElseIf PrintenSlipsGeneral.SourceFormName = "Datum" Then
                    ' Application.OpenForms returns Nothing for a form that is not open. In that
                    ' case this line throws and the error goes through ErPres.
                    Application.OpenForms("frm_01Datum").Visible = True
                ElseIf PrintenSlipsGeneral.SourceFormName = "WerkGeverOpties" Then
                    Application.OpenForms("frm_01WerkgeverOpties").Show()
                End If
            End If
            ' =========================================

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips-frmPrintSlipfile-frm_01PrintSlipFile_FormClosing"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub frm_PrintSlipFile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab, so pressing Enter moves focus to the next control.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/printen-logisal")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                Dim ctr As Integer
                ' One page key scrolls the preview pane by 113 single steps in that direction.
                For ctr = 1 To 113
                    Me.cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                Dim ctr As Integer
                For ctr = 1 To 113
                    Me.cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Add and Subtract are the numeric-keypad plus and minus keys; they zoom the
                ' preview pane.
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_EmployeeKies - frm_PrintSlipFile_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_PrintSlipFile_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_EmployeeKies - frm_PrintSlipFile_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' In employer-layout mode the Terug button quits the application instead of going
            ' back.
            If LogiSalStartGeneral.layOutFromWerkgever Then
                GeneralFunctions.quitingApplication = True
                GeneralFunctions.QuitApplication()
                Exit Sub
            End If
            Dim strDate As String
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                strDate = GeneralFunctions.gebruiker.slipIdPrinten
            Else
                strDate = GeneralFunctions.instellingen.SlipIDPrinten
            End If
            ' An id that parses as a date leads to SluitPrintenSlips, and quitingApplication is
            ' set so that FormClosing does not reshow the source form. An empty or non-date id
            ' simply closes this form, and FormClosing then returns to the form named in
            ' SourceFormName.
            If IsDate(strDate) Then
                GeneralFunctions.quitingApplication = True
                GeneralFunctions.instellingen.SlipIDPrinten = ""
                GeneralFunctions.gebruiker.slipIdPrinten = ""
                PrintenSlipsGeneral.SluitPrintenSlips()
            End If
            Me.Close()

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - cmdTerug_Click"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub frm_PrintSlipFile_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            If CtrlIsIn Then
                ' A negative Delta means the wheel turned toward the user; that zooms out, and any
                ' other value zooms in.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - frm_PrintSlipFile_MouseWheel"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_01PrintSlipFile_QueryAccessibilityHelp(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryAccessibilityHelpEventArgs) Handles Me.QueryAccessibilityHelp

    End Sub

    Private Sub frm_PrintSlipFile_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Called on every resize so the preview control keeps filling the form.
            rptFunctions.SetPreviewControlSize(Me.cpp_PrintPreview, Me)
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - frm_PrintSlipFile_Resize"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Public Enum TableSection
        cell = 0
        row = 1
        column = 2
        table = 3
        range = 4
    End Enum

    Private Sub SetAlignment(table As C1.C1Preview.RenderTable, section As TableSection, alignment As C1.C1Preview.AlignHorzEnum, index As Integer, Optional count As Integer = 1)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Select Case section
                Case TableSection.row
                    If count = 1 Then
                        table.Rows(index).Style.TextAlignHorz = alignment
                    Else
                        For i As Integer = index To index + count
                            table.Rows(i).Style.TextAlignHorz = alignment
                        Next
                    End If

                Case TableSection.column
                    If count = 1 Then
                        table.Cols(index).Style.TextAlignHorz = alignment
                    Else
                        For i As Integer = index To index + count
                            table.Cols(i).Style.TextAlignHorz = alignment
                        Next
                    End If
            End Select
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - SetAlignment"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetBorders(table As C1.C1Preview.RenderTable, lineColor As String, section As TableSection, index As Integer, Optional count As Integer = 1)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If lineColor = "XX" Then
                ' LS-2800
                lineColor = ColorTranslator.ToOle(Color.Gray).ToString()
            End If

            Select Case section
                Case TableSection.row
                    ' Voorlopig alleen een enkele rij
                    If count = 1 Then
                        table.CellStyle.GridLines.All = C1.C1Preview.LineDef.Default
                        table.CellStyle.GridLines.All = New C1.C1Preview.LineDef(ColorTranslator.FromOle(GeneralFunctions.ConvertToInt32(lineColor)))
                    End If
            End Select
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - SetBorders"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub SetCellSpacing(table As C1.C1Preview.RenderTable, Optional spacingLeft As String = Nothing, Optional spacingTop As String = Nothing, Optional spacingRight As String = Nothing, Optional spacingBottom As String = Nothing)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If spacingLeft = Nothing Then
                table.CellStyle.Spacing.Left = "1mm"
                table.CellStyle.Spacing.Top = "0.5mm"
                table.CellStyle.Spacing.Right = "1mm"
                table.CellStyle.Spacing.Bottom = "0.5mm"
            Else
                table.CellStyle.Spacing.Left = spacingLeft & "mm"
                table.CellStyle.Spacing.Top = spacingTop & "mm"
                table.CellStyle.Spacing.Right = spacingRight & "mm"
                table.CellStyle.Spacing.Bottom = spacingBottom & "mm"
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - SetCellSpacing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button is disabled while the dialog is open, so a second click cannot open
            ' another one. Both the normal path and the Catch restore the button and the cursor.
            cmd_Setup.Enabled = False
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True


        Catch ex As Exception

            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - cmd_Setup_Click"
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True

            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click


        Dim messageDialog As New InputBox
        Dim rv As DialogResult
        Dim keuze As String = ""
        Dim caption As String = GeneralFunctions.applicationTitle
        Dim prompt As String = ""
        Dim newFileName As String = ""
        Dim defString As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The settings file is written before any mail dialog appears.
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)

            'eerst de vraag naar wie er gemaild wordt
            If listSalarisSpecs.Count = 1 Then
                While keuze <> "1" And keuze <> "2" And Not GeneralFunctions.CheckEmail(keuze, False)
                    defString = "1"
                    prompt = "Salarisspecificatie mailen naar:" & Chr(13) & Chr(10) & "1 = Werknemer " & GeneralFunctions.Emp(26).Trim() & Chr(13) & Chr(10) & "2 = Werkgever " & GeneralFunctions.WG(10).Trim() & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Kies 1 of 2 of voer een e-mailadres in."
                    rv = messageDialog.ShowDialog(caption, prompt, defString, keuze, False, 0, 0)
                    If rv = DialogResult.Cancel Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End While
                Dim isWerkGever As Boolean = keuze = "2"
                PrintenSlipsGeneral.CreatePdfAndEmeelFile(True, report, keuze, isWerkGever)
            Else
                ' From the Datum screen the recipient is fixed to "1" and only an OK/Cancel
                ' confirmation is asked. Because keuze is already "1", the While loop below is
                ' skipped.
                If PrintenSlipsGeneral.SourceFormName = "Datum" Then
                    keuze = "1"
                    If MessageBox.Show("Er wordt per werknemer een mail gestuurd met een salarisspecificatie PDF. Dit kan even duren", "Salarisspecificaties e-mailen", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                ElseIf PrintenSlipsGeneral.isMultipleEmployees Then
                    prompt = "Salarisspecificatie(s) mailen naar:" & Chr(13) & Chr(10) & "1 = Werknemer (per stuk)" & Chr(13) & Chr(10) & "2 = Werkgever " & GeneralFunctions.WG(10).Trim() & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Kies 1 of 2 of voer een e-mailadres in."
                Else
                    prompt = "Salarisspecificatie(s) mailen naar:" & Chr(13) & Chr(10) & "1 = Werknemer " & GeneralFunctions.Emp(26).Trim() & Chr(13) & Chr(10) & "2 = Werkgever " & GeneralFunctions.WG(10).Trim() & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Kies 1 of 2 of voer een e-mailadres in."
                End If

                ' For multiple specs the suggested answer is 2 (employer), unlike the single-spec
                ' case, which suggests 1.
                defString = "2"
                While keuze <> "1" And keuze <> "2" And Not GeneralFunctions.CheckEmail(keuze, False)
                    rv = messageDialog.ShowDialog(caption, prompt, defString, keuze, False, 0, 0)
                    If rv = DialogResult.Cancel Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End While

                ' "1" mails per employee through MailActiesMeerdereWerkNemers, and a False result
                ' aborts before the external program is started. "2" sends one file to the
                ' employer. Any other answer is a typed address and is sent with isWerkGever
                ' False.
                If keuze = "1" Then
                    If Not PrintenSlipsGeneral.MailActiesMeerdereWerkNemers(True, listSalarisSpecs, report) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    newFileName = "SeriePrintenSlips"
                ElseIf keuze = "2" Then
                    PrintenSlipsGeneral.CreatePdfAndEmeelFile(True, report, keuze, True)
                Else
                    PrintenSlipsGeneral.CreatePdfAndEmeelFile(True, report, keuze, False)
                End If


            End If

            Me.Cursor = Cursors.Default
            ' The argument is the login name, followed by "SeriePrintenSlips" only in the
            ' per-employee case. Example: login "abc" gives "abc SeriePrintenSlips"; otherwise it
            ' gives just "abc", because Trim drops the trailing space.
            newFileName = (GeneralFunctions.gebruiker.loginNaam & " " & newFileName).Trim()
            ' The program file is looked up in the GeneralFunctions.Pad folder.
            System.Diagnostics.Process.Start(GeneralFunctions.Pad & "SyteRex.exe", newFileName)

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - cmd_Email_Click"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click

        'Bij de keuze PDF komt er eerst een messagedialog voor de keuze hoe de PDF-file(s) wordt opgeslagen.
        Dim MessageDlg As New InputBox
        Dim rv As DialogResult
        Dim melding As String = ""
        Dim prompt As String = ""
        Dim newString As String = ""
        Dim defString As String = ""

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 2

            'DOEN-ajes printen
            If LogiSalStartGeneral.VBLdoen Then
                ' Batch path: the report is first exported to a relative file name, so it lands in
                ' the current working directory. Example: WgNr 12, EmpNr 5 and SL(1,2) "3" give
                ' "W12E5P3.pdf". The per-spec files then go to folder WG(36). If that save fails,
                ' the method returns and the form stays open.
                Dim map As String = GeneralFunctions.WG(36)
                report.Export("W" & GeneralFunctions.WgNr & "E" & GeneralFunctions.EmpNr & "P" & GeneralFunctions.SL(1, 2) & ".pdf")
                If Not PrintenSlipsGeneral.SaveSalarisSpecificatieAsPdf(True, listSalarisSpecs, map, report, True, False, False, False, "") Then Exit Sub
                GeneralFunctions.quitingApplication = True
                Me.Close()
                Exit Sub
            End If

            ' A single employee of a single employer gets one file through SaveEenPdf17. There the
            ' password falls back to Emp(38), the employee's value, because an empty password is
            ' passed.
            If Not PrintenSlipsGeneral.isMultipleEmployees And Not PrintenSlipsGeneral.printVerschillendeWerkGevers Then

                ' Juiste naam doorgeven
                GeneralFunctions.Fase = 3010
                Dim fileName As String = PrintenSlipsGeneral.GetNewPdfFileName(True)
                If PrintenSlipsGeneral.isMultipleEmployees Or PrintenSlipsGeneral.printVerschillendeWerkGevers Then
                    fileName = GeneralFunctions.WgNr & "Salspecs.pdf"
                End If
                GeneralFunctions.Fase = 3015
                GeneralFunctions.ErBnaam = fileName

                If SaveEenPdf17(fileName, False, "") Then
                    ' The message looks at the trimmed Emp(38). A blank value reports a save
                    ' without a password.
                    If GeneralFunctions.Emp(38).Trim() <> "" Then
                        melding = "Opgeslagen (met wachtwoord) als " & PdfOpslagNaam
                    Else
                        melding = "Opgeslagen (zonder wachtwoord) als " & PdfOpslagNaam
                    End If
                Else
                    melding = "Niet opgeslagen."
                End If

            ElseIf PrintenSlipsGeneral.printVerschillendeWerkGevers Then
                GeneralFunctions.Fase = 3500
                If Not GeneralFunctions.SelectFolder("Pdf(s) opslaan in", prompt, GeneralFunctions.WG(36)) Then
                    Exit Sub
                End If

                If Not PrintenSlipsGeneral.SaveSalarisSpecificatieAsPdf(True, listSalarisSpecs, prompt, report, True, False, False, False, "") Then
                    Exit Sub
                End If

                melding = "Pdf bestanden opgeslagen in '" & prompt & "'"
            Else
                GeneralFunctions.Fase = 2010
                defString = "5"

                ' The last choice is stored as the 42nd character of WG(40) (index 41) and offered
                ' as the default. Example: with "3" at index 41, the dialog proposes 3. A shorter
                ' string or any character outside 1–5 falls back to 5.
                If GeneralFunctions.WG(40).Length >= 42 Then
                    defString = GeneralFunctions.WG(40).Substring(41, 1)
                    If defString <> "1" And defString <> "2" And defString <> "3" And defString <> "4" And defString <> "5" Then defString = "5"
                End If
                prompt = "Maak uw keuze:" & System.Environment.NewLine &
                    "1 = Per wn met wachtwoord werknemer (mits ingevuld)" & System.Environment.NewLine &
                    "2 = Per wn met wachtwoord werkgever (mits ingevuld)" & System.Environment.NewLine &
                    "3 = Per wn zonder wachtwoord" & System.Environment.NewLine &
                    "4 = Eén pdf met wachtwoord werkgever " & System.Environment.NewLine &
                    "5 = Eén pdf zonder wachtwoord "
                ' The dialog repeats until the answer is exactly 1 to 5; Cancel returns without
                ' saving anything.
                While newString <> "1" And newString <> "2" And newString <> "3" And newString <> "4" And newString <> "5"
                    rv = MessageDlg.ShowDialog("Opslaan als PDF", prompt, defString, newString, False, 0, 0)
                    If rv = DialogResult.Cancel Then
                        Exit Sub
                    End If
                End While
                ' WG(40) is padded to 42 characters, so position 42 (1-based in VervangDeelString,
                ' index 41 in Substring) always exists. The employer record is written only when
                ' the choice has changed.
                If GeneralFunctions.WG(40).Length < 42 Then GeneralFunctions.WG(40) = GeneralFunctions.WG(40).PadRight(42)
                If newString <> GeneralFunctions.WG(40).Substring(41, 1) Then
                    GeneralFunctions.WG(40) = GeneralFunctions.VervangDeelString(GeneralFunctions.WG(40), 42, newString)
                    GeneralFunctions.SchrijfWgStam()
                End If

                ' Options 4 and 5 produce one combined file named after the employer number, for
                ' example "12Salspecs.pdf".
                If newString = "4" Or newString = "5" Then
                    GeneralFunctions.Fase = 2020
                    Dim fileName As String = GeneralFunctions.WgNr & "Salspecs.pdf"

                    GeneralFunctions.ErBnaam = fileName

                    Dim WwWnoWgeigen As Boolean = False
                    Dim useWwWnoWgeigen As String = GeneralFunctions.WG(39)
                    If newString = "4" Then
                        GeneralFunctions.Fase = 2025
                        If GeneralFunctions.WG(40).Length < 40 Then GeneralFunctions.WG(40) &= Space(40)
                        ' Position 40 of WG(40) (index 39) holds the "don't ask again" flag. With
                        ' "1", the stored employer password WG(39) is used without a dialog; a
                        ' blank WG(39) then means no password at all.
                        If GeneralFunctions.WG(40).Substring(39, 1) = "1" Then
                            If GeneralFunctions.WG(39).Trim() = "" Then
                                WwWnoWgeigen = False
                            Else
                                WwWnoWgeigen = True
                            End If
                        Else
                            GeneralFunctions.Fase = 2030
                            ' The password dialog is prefilled with the stored employer password.
                            ' Its two checkboxes decide separately whether the flag and the
                            ' password are written back.
                            Dim ww As New frm_PdfWachtwoord
                            GeneralFunctions.Fase = 12
                            ww.txtWw.Text = GeneralFunctions.WG(39).Trim()
                            ww.ShowDialog()
                            GeneralFunctions.Fase = 2040
                            Dim schrijfWG As Boolean = False
                            Dim notAsk As String = "0"
                            If ww.ChkNietVragen.Checked Then
                                notAsk = "1"
                            End If

                            ' The checkbox state is stored as "1" or "0" at position 40. One
                            ' SchrijfWgStam call below writes the flag and, when chosen, the new
                            ' password together.
                            If GeneralFunctions.WG(40).Substring(39, 1) <> notAsk Then
                                GeneralFunctions.WG(40) = GeneralFunctions.VervangDeelString(GeneralFunctions.WG(40), 40, notAsk)
                                schrijfWG = True
                            End If

                            If ww.txtWw.Text.Trim <> GeneralFunctions.WG(39).Trim And ww.chkOpslaan.Checked Then
                                GeneralFunctions.WG(39) = ww.txtWw.Text.Trim
                                GeneralFunctions.SchrijfWgStam()
                            ElseIf schrijfWG Then
                                GeneralFunctions.SchrijfWgStam()
                            End If
                            ' A non-blank entry is used for this export even if it was not saved.
                            ' A blank entry leaves WwWnoWgeigen False, so the file is written
                            ' without any password.
                            If ww.txtWw.Text.Trim <> "" Then
                                GeneralFunctions.Fase = 16
                                WwWnoWgeigen = True
                                useWwWnoWgeigen = ww.txtWw.Text.Trim
                            End If
                            ww.Dispose()
                        End If
                    Else
                        GeneralFunctions.Fase = 2050
                        'pdf zonder wachtwoord. Kan er al wel in zitten en wordt uitgeschakeld in SaveEenPdf17.
                        WwWnoWgeigen = False
                        useWwWnoWgeigen = ""
                    End If
                    GeneralFunctions.Fase = 2060
                    ' geenWw is simply the inverse of WwWnoWgeigen. Passing True makes
                    ' SaveEenPdf17 skip its fallback to the employee password Emp(38).
                    Dim geenWw As Boolean = True
                    If Not WwWnoWgeigen Then
                        geenWw = True
                    Else
                        geenWw = False
                    End If
                    GeneralFunctions.Fase = 2070
                    If SaveEenPdf17(fileName, geenWw, useWwWnoWgeigen) Then
                        If WwWnoWgeigen Then
                            melding = "Opgeslagen (met wachtwoord = " & useWwWnoWgeigen & " ) als " & PdfOpslagNaam
                        Else
                            melding = "Opgeslagen (zonder wachtwoord) als " & PdfOpslagNaam
                        End If
                    Else
                        melding = "Niet opgeslagen."
                    End If

                Else
                    'Wachtwoordjes ?
                    GeneralFunctions.Fase = 2080
                    Dim geenWachtwoord As Boolean = False
                    Dim wachtwUitWgStam As String = ""

                    ' Per-employee files: option 3 turns passwords off and option 2 passes the
                    ' trimmed employer password WG(39). Option 1 passes neither a flag nor a
                    ' password.
                    If newString = "3" Then
                        geenWachtwoord = True
                    ElseIf newString = "2" Then
                        wachtwUitWgStam = GeneralFunctions.WG(39).Trim()
                    End If
                    ' The folder dialog starts in WG(36). A backslash is appended to the chosen
                    ' path so the value ends in a separator.
                    fbd_FolderPdf.SelectedPath = GeneralFunctions.WG(36)

                    If fbd_FolderPdf.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    prompt = fbd_FolderPdf.SelectedPath & "\"
                    GeneralFunctions.Fase = 2090
                    If Not PrintenSlipsGeneral.SaveSalarisSpecificatieAsPdf(True, listSalarisSpecs, prompt, report, True, False, False, geenWachtwoord, wachtwUitWgStam) Then
                        Exit Sub
                    End If
                    melding = "Pdf bestanden opgeslagen in '" & prompt & "'"
                    GeneralFunctions.Fase = 2099
                End If
            End If

            GeneralFunctions.Fase = 33
            ' Every branch that gets this far has set melding, so one message box reports the
            ' result of whichever save path ran.
            MessageBox.Show(melding, GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            GeneralFunctions.Fase = 99
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - Cmd_PDF_Click"
            GeneralFunctions.ErPres()
        End Try

    End Sub


    Private Sub btn_ESS_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Function SaveEenPdf17(ByVal voorstelnaam As String, Optional GeenWachtwoord As Boolean = False, Optional ffWW As String = "") As Boolean
        ' The result stays False unless the user confirms the save dialog and the export finishes
        ' without an exception.
        SaveEenPdf17 = False
        Try
            GeneralFunctions.ErBnaam = voorstelnaam
            GeneralFunctions.Fase = 1

            ' An empty ffWW is replaced by the employee password Emp(38). A caller passing ""
            ' together with GeenWachtwoord False therefore gets an employee-protected file
            ' whenever Emp(38) is set.
            If ffWW = "" Then
                ffWW = GeneralFunctions.Emp(38)
            End If

            GeneralFunctions.Fase = 3
            sfd_SaveAs.AddExtension = True
            sfd_SaveAs.DefaultExt = "PDF"
            sfd_SaveAs.Filter = "(*.pdf)|*.pdf"
            ' ErBnaam was set to voorstelnaam just above, so the proposed name in the dialog is
            ' the caller's suggestion.
            sfd_SaveAs.FileName = GeneralFunctions.ErBnaam
            GeneralFunctions.Fase = 4

            ' The dialog opens in WG(36) when that folder exists, and in C:\ otherwise.
            If System.IO.Directory.Exists(GeneralFunctions.WG(36)) Then
                sfd_SaveAs.InitialDirectory = GeneralFunctions.WG(36)
            Else
                sfd_SaveAs.InitialDirectory = "C:\"
            End If
            GeneralFunctions.Fase = 7

            If (sfd_SaveAs.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                PdfOpslagNaam = sfd_SaveAs.FileName
                GeneralFunctions.ErBnaam = PdfOpslagNaam
                ' The password path uses the C1 PDF exporter. UserPassword must be entered to open
                ' the file, content and annotation editing are blocked, and copying stays allowed.
                ' ShowOptions False keeps the exporter from showing its own options dialog.
                If ffWW <> "" And GeenWachtwoord = False Then
                    GeneralFunctions.Fase = 8
                    Dim pdfExport As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
                    pdfExport.Document = report
                    pdfExport.Security.UserPassword = ffWW  ' User Password = Open password
                    pdfExport.Security.AllowEditContent = False 'Verandering van de inhoud niet mogelijk
                    pdfExport.Security.AllowEditAnnotations = False
                    pdfExport.Security.AllowCopyContent = True
                    pdfExport.ShowOptions = False
                    pdfExport.Export(PdfOpslagNaam)
                    SaveEenPdf17 = True
                Else
                    GeneralFunctions.Fase = 9
                    report.Export(PdfOpslagNaam)

                    SaveEenPdf17 = True
                End If
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - SaveEenPdf17"
            ' Err.Number 13 is VB's type-mismatch error; it gets its own message box instead of
            ' the general ErPres report. In both cases the function returns False.
            If Err.Number = 13 Then
                MessageBox.Show("SaveEenPdf17: Fout 13. Vermoedelijk een ongebruikelijk teken in naam of straat.", "LogiSal Foutmelding")
                Err.Clear()
            Else
                GeneralFunctions.ErPres()
            End If
        End Try
        Exit Function

    End Function
    Private Sub PrintActions()
        ' One layout-items object is shared by every PrintenSlipsGeneral call below, so settings
        ' made by SetGeneralSettingReport reach all the slips.
        Dim rlo As New ReportLayOutItems
        ' clearOpening is True only for the first spec. Every later spec begins with a page break,
        ' so each slip starts on a new page with no blank first page.
        Dim clearOpening As Boolean = True

        ' 1-based running number of the slip within this run; it is passed to PrintSlipGegevens
        ' and raised once per spec.
        Dim slipsActuelePrintNummer As Integer = 1
        Dim isWerkGever As Boolean
        Dim isWerkNemer As Boolean

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = GeneralFunctions.Kop(1)

            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, C1.C1Preview.PageScalingEnum)

            ' General report settings must be applied before any content is added.
            PrintenSlipsGeneral.SetGeneralSettingReport(report, rlo)

            ' From the Datum screen the order comes from the two settings, where "0" means by
            ' number and "1" by name. Example: "0" and "1" sort by employer number, then by
            ' employee surname. Any other combination leaves the list in its incoming order.
            If PrintenSlipsGeneral.SourceFormName = "Datum" Then
                'Welke door de gebruiker gekozen sortering bij het printen
                If GeneralFunctions.instellingen.werkGeverVolgorde = "0" And GeneralFunctions.instellingen.werkNemerVolgorde = "0" Then
                    ' op wgnummer gesorteerd
                    SorteerPrintGegevens(listSalarisSpecs, True, True)
                ElseIf GeneralFunctions.instellingen.werkGeverVolgorde = "0" And GeneralFunctions.instellingen.werkNemerVolgorde = "1" Then
                    ' Wgnummer gesorteerd, wn op naam
                    SorteerPrintGegevens(listSalarisSpecs, True, False)
                ElseIf GeneralFunctions.instellingen.werkGeverVolgorde = "1" And GeneralFunctions.instellingen.werkNemerVolgorde = "0" Then
                    ' wgnaam gesorteerd, wn op nummer
                    SorteerPrintGegevens(listSalarisSpecs, False, True)
                ElseIf GeneralFunctions.instellingen.werkGeverVolgorde = "1" And GeneralFunctions.instellingen.werkNemerVolgorde = "1" Then
                    ' wg naam gesorteerd, wn op naam
                    SorteerPrintGegevens(listSalarisSpecs, False, False)
                End If

            Else

                ' sorteren als alleen meerdere wn geselecteerd zijn van 1 wg
                isWerkGever = True
                ' Other sources always sort. The employer goes by number unless werkGeverVolgorde
                ' is "1", and the employee goes by number unless EmpsOpNaam is set.
                If GeneralFunctions.instellingen.werkGeverVolgorde = "1" Then
                    isWerkGever = False
                End If
                isWerkNemer = True
                If PrintenSlipsGeneral.EmpsOpNaam Then
                    isWerkNemer = False
                End If
                SorteerPrintGegevens(listSalarisSpecs, isWerkGever, isWerkNemer)
            End If

            ' In these three modes the layout is loaded once here, from gebruiker or instellingen
            ' depending on multiUser. TaalActies is then applied.
            If LogiSalStartGeneral.layOutFromWerkgever Or LogiSalStartGeneral.layOutFromLayoutOptions Or LogiSalStartGeneral.VBLdoen Then
                If GeneralFunctions.instellingen.multiUser = "199959" Then
                    GeneralFunctions.GetLayout(GeneralFunctions.gebruiker.layOutCode)
                Else
                    GeneralFunctions.GetLayout(GeneralFunctions.instellingen.layOutCode)
                End If

                PrintenSlipsGeneral.TaalActies()
            End If

            GeneralFunctions.Fase = 11
            For Each salSpec As objSalarisSpecificatie In listSalarisSpecs
                ' When several employers are printed, WgNr is switched per spec, and the employer
                ' record and reserveringen are read again before the layout is reloaded. The
                ' layout code comes from the first three characters of WG(17) and is kept within
                ' 101..130. Example: "115…" gives 115, "099" gives 101, and a value shorter than 3
                ' characters gives 101.
                If PrintenSlipsGeneral.printVerschillendeWerkGevers Then
                    GeneralFunctions.WgNr = salSpec.werkGeverNummer
                    GeneralFunctions.LeesWgStam()
                    GeneralFunctions.LeesReserveringen(GeneralFunctions.WgNr)

                    If GeneralFunctions.WG(17).Length >= 3 Then
                        GeneralFunctions.instellingen.layOutCode = GeneralFunctions.ConvertToInt32(GeneralFunctions.WG(17).Substring(0, 3))

                        If Val(GeneralFunctions.instellingen.layOutCode) < 101 Or Val(GeneralFunctions.instellingen.layOutCode) > 130 Then
                            GeneralFunctions.instellingen.layOutCode = 101
                        End If
                    Else
                        GeneralFunctions.instellingen.layOutCode = 101
                    End If
                    GeneralFunctions.GetLayout(GeneralFunctions.instellingen.layOutCode)
                    PrintenSlipsGeneral.TaalActies()
                End If
                GeneralFunctions.Fase = 3
                ' Header and footer data are rebuilt for every spec, because the employer, and
                ' with it the layout in SV, can change between specs.
                GeneralFunctions.GetHeaderFooterGegevens(GeneralFunctions.Kop, Trim(GeneralFunctions.SV(10)) & Trim(GeneralFunctions.SV(20)), "LogiSal® Salarisspecificatie", True)

                rptFunctions.SetHeaderFooter(report, rlo, GeneralFunctions.Kop, GeneralFunctions.SV)
                GeneralFunctions.Fase = 14

                If Not clearOpening Then
                    rptFunctions.AddPageBreak(report, False)
                Else
                    clearOpening = False
                End If

                GeneralFunctions.Fase = 17

                ' SlipFileLayout has to be set to the current SV before AddKader and the print
                ' routines run.
                rptFunctions.SlipFileLayout = GeneralFunctions.SV

                GeneralFunctions.Fase = 171
                ' A frame is drawn around the slip only when SV(1) is 1.
                If Val(GeneralFunctions.SV(1)) = 1 Then
                    GeneralFunctions.Fase = 172
                    rptFunctions.AddKader(report, ReportFunctions.Onderdeel.slip, True, Nothing)
                End If
                GeneralFunctions.Fase = 173
                ' The sections are added in this fixed order for every spec: logo, base data,
                ' cumulatives, employer, employee, slip lines, reserveringen, snipper hours and
                ' employer message.
                PrintenSlipsGeneral.PrintLogo(report, rlo, salSpec)

                GeneralFunctions.Fase = 18
                PrintenSlipsGeneral.PrintBasisGegevensSlipFiles(report, rlo, salSpec)
                ' Onderdeel Basisgegevens - Cumulatieven
                PrintenSlipsGeneral.PrintBasisGegevensCumulatievenSlipFiles(report, rlo, salSpec)

                ' hier de werkgevergegevens
                PrintenSlipsGeneral.PrintWerkGeverGegevens(report, rlo, salSpec)

                ' hier de werknemergegevens

                PrintenSlipsGeneral.PrintWerkNemerGegevens(report, rlo, salSpec)

                PrintenSlipsGeneral.PrintSlipGegevens(report, rlo, salSpec, slipsActuelePrintNummer)
                ' reserveringsgegevens
                PrintenSlipsGeneral.PrintReserveringsGegevens(report, rlo, salSpec)

                'snipper uren
                PrintenSlipsGeneral.PrintSnipperUrenGegevens(report, rlo, salSpec)

                ' Boodschap werkgever op slip
                PrintenSlipsGeneral.PrintWgBoodschapOpSlip(report, rlo, salSpec)

                slipsActuelePrintNummer += 1
            Next salSpec


        Catch ex As Exception
            ' An exception stops the whole loop. Specs already rendered stay in the report, and
            ' the remaining specs are missing from it.
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - PrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub PageKader(ByRef report As C1.C1Preview.C1PrintDocument)
        ' Kader om de pagina
        Try
            GeneralFunctions.Fase = 1
            GeneralFunctions.ErBnaam = ""
            If Val(GeneralFunctions.SV(1)) = 1 Then
                GeneralFunctions.Fase = 5

                Dim tableL As New C1.C1Preview.RenderTable(report)
                ' LS-1056
                report.PageLayout.PageSettings.Width.ConvertUnit(CType(3, C1.C1Preview.UnitTypeEnum))
                Dim pagWidth As Double = CDbl(GeneralFunctions.SV(5))
                Dim pagHeight As Double = CDbl(GeneralFunctions.SV(6))

                report.PageLayout.PageSettings.Height.ConvertUnit(CType(3, C1.C1Preview.UnitTypeEnum))
                Dim tableTop As Double = CDbl(GeneralFunctions.SV(7))
                Dim tableLeft As Double = CDbl(GeneralFunctions.SV(8))
                GeneralFunctions.Fase = 11

                With tableL

                    GeneralFunctions.Fase = 13

                    .X = Trim(GeneralFunctions.SV(5)) & "mm"

                    GeneralFunctions.Fase = 15

                    .Y = Trim(GeneralFunctions.SV(7)) & "mm"

                    GeneralFunctions.Fase = 17

                    .Cols(0).Width = "160mm"

                    GeneralFunctions.Fase = 19

                    .Rows(0).Height = "230mm"
                    GeneralFunctions.Fase = 21

                    .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Black)


                    GeneralFunctions.Fase = 33


                    report.Body.Children.Add(tableL)

                End With


            End If
            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - PageKader"
            GeneralFunctions.ErPres()
        End Try
    End Sub


    Private Sub PrintMarginHeaderFooter()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 5
            report.PageLayout.PageSettings.TopMargin = "15mm"
            report.PageLayout.PageSettings.BottomMargin = "10mm"


            GeneralFunctions.Fase = 21
            Dim table As New C1.C1Preview.RenderTable

            Dim fontSize As Integer = 9
            table.Cells(0, 0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
            table.Cells(0, 1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
            table.Cells(0, 2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right

            table.CellStyle.Font = New Font(report.Style.Font.FontFamily, fontSize)
            table.Cells(0, 0).Text = GeneralFunctions.Kop(1)
            table.Cells(0, 1).Text = GeneralFunctions.Kop(2)
            table.Cells(0, 2).Text = GeneralFunctions.Kop(3)

            table.Cells(0, 0).Style.Font = New Font(report.Style.Font.FontFamily, fontSize, FontStyle.Bold)
            table.Cells(0, 1).Style.Font = New Font(report.Style.Font.FontFamily, fontSize, FontStyle.Bold)
            table.Cells(0, 2).Style.Font = New Font(report.Style.Font.FontFamily, fontSize, FontStyle.Bold)

            table.Cells(1, 0).Text = "   "
            table.Cells(2, 0).Text = "   "

            report.PageLayout.PageHeader = table

            GeneralFunctions.Fase = 45

            Dim t2 As New C1.C1Preview.RenderTable

            t2.Cells(0, 0).Text = "   "
            t2.Cells(1, 0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
            t2.Cells(1, 1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
            t2.Cells(1, 2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right

            ' font aanpassen
            t2.CellStyle.Font = New Font(report.Style.Font.FontFamily, fontSize)
            t2.Cells(1, 0).Text = GeneralFunctions.Kop(4)
            t2.Cells(1, 1).Text = GeneralFunctions.Kop(5)
            t2.Cells(1, 2).Text = GeneralFunctions.Kop(6)
            t2.Cells(1, 0).Style.Font = New Font(report.Style.Font.FontFamily, fontSize, FontStyle.Bold)
            t2.Cells(1, 1).Style.Font = New Font(report.Style.Font.FontFamily, fontSize, FontStyle.Bold)
            t2.Cells(1, 2).Style.Font = New Font(report.Style.Font.FontFamily, fontSize, FontStyle.Bold)
            report.PageLayout.PageFooter = t2

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - FrmPrintSlipsFile - PrintMarginHeaderFooter"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button stays disabled while printing, so a second click cannot start another
            ' print job. The Catch restores it along with the cursor.
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception

            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - cmd_Print_Click"
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

            GeneralFunctions.ErPres()

        End Try

    End Sub

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' The report position is saved first, so it is stored even when the method then quits
            ' the application.
            GeneralFunctions.SetReportPosition(Me)
            If LogiSalStartGeneral.layOutFromWerkgever Then
                GeneralFunctions.quitingApplication = True
                GeneralFunctions.QuitApplication()
                Exit Sub
            End If

            ' Setting quitingApplication before Close keeps FormClosing from showing the source
            ' form again.
            GeneralFunctions.quitingApplication = True
            Dim strDate As String
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                strDate = GeneralFunctions.gebruiker.slipIdPrinten
            Else
                strDate = GeneralFunctions.instellingen.SlipIDPrinten
            End If
            ' A date-valued slip-print id ends through SluitPrintenSlips. Otherwise the four
            ' selection forms are closed by name, so no earlier screen stays open behind.
            If IsDate(strDate) Then
                GeneralFunctions.instellingen.SlipIDPrinten = ""
                GeneralFunctions.gebruiker.slipIdPrinten = ""

                PrintenSlipsGeneral.SluitPrintenSlips()
            Else
                'LS-2915
                GeneralFunctions.CloseForm("frm_01Datum")
                GeneralFunctions.CloseForm("frm_01Keuze")
                GeneralFunctions.CloseForm("frm_01WerkgeverOpties")
                GeneralFunctions.CloseForm("frm_01EmployeeKies")

            End If
            Me.Close()

        Catch ex As Exception

            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - cmd_Einde_Click"

            GeneralFunctions.ErPres()

        End Try

    End Sub


    Private Sub SetToolTips()
        Dim toolTip As New ToolTip
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' In VB, comparing a String with Nothing treats Nothing as an empty string, so both an
            ' empty printer name and "0" give the plain tooltip.
            If GeneralFunctions.instellingen.printerNaam <> Nothing And GeneralFunctions.instellingen.printerNaam <> "0" Then
                toolTip.SetToolTip(cmd_Print, "Print naar " & GeneralFunctions.instellingen.printerNaam)
            Else
                toolTip.SetToolTip(cmd_Print, "Print")
            End If
            toolTip.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTip.SetToolTip(cmd_PDF, "Maak pdf-bestand")

            toolTip.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip.SetToolTip(cmd_Terug, "Terug")
            toolTip.SetToolTip(cmd_Einde, "Einde")

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - SetToolTips"
            GeneralFunctions.ErPres()
        End Try


    End Sub
    ''' <summary>
    ''' The list is passed ByRef, so the caller's variable (here the listSalarisSpecs field) is
    ''' replaced by the new sorted list. OrderBy is stable, so specs with equal keys keep their
    ''' incoming order.
    ''' </summary>
    Private Sub SorteerPrintGegevens(ByRef salarisSpecificaties As List(Of objSalarisSpecificatie), werkGeverOpNummer As Boolean, werkNemerOpNummer As Boolean)
        Try
            ' lijst sorteren op WerkGever en WerkNemer
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If werkGeverOpNummer And werkNemerOpNummer Then
                salarisSpecificaties = salarisSpecificaties.OrderBy(Function(GetItem) GetItem.werkGeverNummer).
                                                            ThenBy(Function(GetItem) GetItem.werkNemerNummer).ToList()
            ElseIf werkGeverOpNummer And Not werkNemerOpNummer Then
                salarisSpecificaties = salarisSpecificaties.OrderBy(Function(GetItem) GetItem.werkGeverNummer).
                                                            ThenBy(Function(GetItem) GetItem.werkNemerAchterNaam).ToList()
            ElseIf Not werkGeverOpNummer And werkNemerOpNummer Then
                salarisSpecificaties = salarisSpecificaties.OrderBy(Function(GetItem) GetItem.werkGeversNaam).
                                                            ThenBy(Function(GetItem) GetItem.werkNemerNummer).ToList()
            ElseIf Not werkGeverOpNummer And Not werkNemerOpNummer Then
                salarisSpecificaties = salarisSpecificaties.OrderBy(Function(GetItem) GetItem.werkGeversNaam).
                                                            ThenBy(Function(GetItem) GetItem.werkNemerAchterNaam).ToList()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - SorteerPrintGegevens"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_01PrintSlipFile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The form is brought to the front when first shown, and focus goes to the Print
            ' button.
            Me.BringToFront()

            cmd_Print.Focus()
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - frm_01PrintSlipFile_Shown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Function CheckIfMeerdereWerknemers(list As List(Of objSalarisSpecificatie)) As Boolean
        Try
            Dim oldNumber As String = Nothing
            For Each salarisItem As objSalarisSpecificatie In list
                If salarisItem.werkNemerNummer <> oldNumber And oldNumber <> Nothing Then
                    Return True
                End If
                oldNumber = salarisItem.werkNemerNummer
            Next

            Return False

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_PrintSlipFile - CheckIfMeerdereWerknemers"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub InitNorratec()
        ' Visibility is decided once here. Load can additionally disable the button based on
        ' WG(44).
        If GeneralFunctions.IsNorratecCustomer() Then
            Dim toolTip As New ToolTip
            toolTip.SetToolTip(Me.btnSendNorratec, "Upload naar Logisal Medewerker App")
        Else
            Me.btnSendNorratec.Visible = False
        End If
    End Sub

    Private Sub btnSendNorratec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendNorratec.Click
        ' With an empty list nothing happens, and no log window is opened.
        If Me.listSalarisSpecs.Any Then
            Dim countTekst As String = If(Me.listSalarisSpecs.Count = 1, "strook", "stroken")
            frm_NorratecLog.Show()
            frm_NorratecLog.AddToLog("")
            ' The log window is the default form instance. Everything this method and UploadSlips
            ' report goes into that single shared log.
            frm_NorratecLog.AddToLog($"{Me.listSalarisSpecs.Count} {countTekst} valideren...")
            frm_NorratecLog.AddToLog("")

            Dim log As String = ""
            ' NorratecSpecs is cleared first, so a second click starts from an empty list.
            frm_NorratecLog.NorratecSpecs.Clear()

            ' Specs are taken in employer, employee, period and serial order; those whose
            ' SendSlipMethod does not contain "norratec" are logged and skipped.
            For Each spec As objSalarisSpecificatie In Me.listSalarisSpecs.OrderBy(Function(x) x.werkGeverNummer).ThenBy(Function(x) x.werkNemerNummer).ThenBy(Function(x) x.DocPeriod).ThenBy(Function(x) x.SlipSerial)

                ' Skipped specs are logged, and the step controls are switched into their True
                ' state.
                If spec.SendSlipMethod.ToLower.Contains("norratec") = False Then
                    log = $"[FOUT] Werkgever: {spec.werkGeverNummer}, werknemer: {spec.werkNemerNummer}, Periode: {spec.DocPeriod}: Medewerker App staat uit. Strook wordt overgeslagen."
                    frm_NorratecLog.AddToLog(log)
                    frm_NorratecLog.SetStepControls(True)
                Else
                    frm_NorratecLog.NorratecSpecs.Add(spec)
                End If

            Next

            ' Validation returns a new filtered list that replaces NorratecSpecs.
            frm_NorratecLog.NorratecSpecs = LogAndGetValidatedItems(frm_NorratecLog.NorratecSpecs)

            ' When nothing survives the checks, the log says so and the method ends. UploadSlips
            ' then has an empty list to work with.
            If frm_NorratecLog.NorratecSpecs.Any = False Then
                log = "Er zijn geen loonstroken die geüpload kunnen worden."
                frm_NorratecLog.AddToLog(log)
                frm_NorratecLog.SetStepControls(True)
                Exit Sub
            End If

            ' The "validated" count is the full input list, including specs that were skipped or
            ' rejected. The second count is the number that will be uploaded.
            Dim loonstrokenCountTekstGevalideerd As String = If(Me.listSalarisSpecs.Count = 1, "strook", "stroken")
            Dim loonstrokenCountTekstNorratec As String = If(frm_NorratecLog.NorratecSpecs.Count = 1, "strook", "stroken")
            frm_NorratecLog.AddToLog("")
            frm_NorratecLog.AddToLog($"Validatie van {Me.listSalarisSpecs.Count} {loonstrokenCountTekstGevalideerd} klaar.")
            frm_NorratecLog.AddToLog("")
            frm_NorratecLog.AddToLog($"Klaar om {frm_NorratecLog.NorratecSpecs.Count} {loonstrokenCountTekstNorratec} te uploaden.")
            frm_NorratecLog.AddToLog("Klik op [Volgende] om te beginnen met uploaden.")
            frm_NorratecLog.AddToLog("")
            ' The step controls are left in the False state here, while the log tells the user to
            ' click Volgende to continue. UploadSlips uploads NorratecSpecs exactly as this method
            ' left it.
            frm_NorratecLog.SetStepControls(False)

        End If
    End Sub

    ''' <summary>
    ''' Uploads NorratecSpecs as built by btnSendNorratec_Click; nothing is sent unless the user confirms with
    ''' OK.
    ''' </summary>
    Public Sub UploadSlips()

        ' Nothing is uploaded and nothing is logged unless the user confirms with OK. The count
        ' shown is that of NorratecSpecs.
        If GetNorratecConfirmDialogResult(frm_NorratecLog.NorratecSpecs.Count) = DialogResult.OK Then
            Dim loopControl As New NorratecResponse
            Dim log As String
            ' isDeveloper needs both the Windows user-name check and GeneralFunctions.IsDeveloper.
            ' When it is true, EmpEmail and BsnNr are overwritten on each spec object itself
            ' before the upload.
            Dim isDeveloper As Boolean = Environment.UserName = "ontwikkelaar" AndAlso GeneralFunctions.IsDeveloper()
            Dim validationFound As Boolean = False
            frm_NorratecLog.AddToLog("Uploaden...")
            Try
                For Each spec In frm_NorratecLog.NorratecSpecs
                    If isDeveloper Then
                        spec.EmpEmail = "ontwikkelaar@mail.example"
                    End If
                    If isDeveloper Then
                        spec.BsnNr = "101010101"
                    End If

                    ' Each spec is uploaded separately. A failed response is broken down per field
                    ' into the log, and validationFound records that at least one spec failed.
                    loopControl = NorratecModule.UploadNorratec(spec)
                    If loopControl.IsSuccess = False Then
                        NorratecResponseToLog(loopControl, spec)
                        validationFound = True
                    Else
                        log = $"[OK] Werkgever: {spec.werkGeverNummer}, werknemer: {spec.werkNemerNummer}, email: {spec.EmpEmail}, Periode: {spec.DocPeriod}"
                        frm_NorratecLog.AddToLog(log)
                    End If
                Next

            Catch ex As Exception
                ' In developer mode the exception is rethrown. Otherwise it goes through ErPres,
                ' and the specs after the failing one are not sent.
                If GeneralFunctions.IsDeveloper() Then
                    Throw ex
                End If
                GeneralFunctions.ErModule = "LogisalMain - frm_PrintSlipFile - UploadSlips"
                GeneralFunctions.ErPres()
            End Try

            If validationFound Then
                ' Text here is this form's own caption, so the summary also becomes the title of
                ' the print-preview window.
                Text = "Let op. Niet alles is goed gegaan!"
                frm_NorratecLog.AddToLog("")
                frm_NorratecLog.AddToLog(Text)
            Else
                ' The success summary counts every spec in NorratecSpecs.
                Dim titelTekst As String = If(frm_NorratecLog.NorratecSpecs.Count = 1, "strook", "stroken")
                Text = $"{frm_NorratecLog.NorratecSpecs.Count} {titelTekst} succesvol geüpload."
                frm_NorratecLog.AddToLog("")
                frm_NorratecLog.AddToLog(Text)
            End If

            frm_NorratecLog.SetStepControls(True)
        End If
    End Sub

    Private Sub NorratecResponseToLog(norratecResponse As NorratecResponse, salSpec As objSalarisSpecificatie)
        ' Each response field is a list of messages, and only fields that are not Nothing are
        ' logged. The fields are always checked in this order, and an empty list logs nothing.
        If norratecResponse.EmpEmail IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpEmail, salSpec)
        End If
        If norratecResponse.EmpFirstName IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpFirstName, salSpec)
        End If
        If norratecResponse.EmpLastName IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpLastName, salSpec)
        End If
        If norratecResponse.EmpBirthDate IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpBirthDate, salSpec)
        End If
        If norratecResponse.EmpHashedBsnNr IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpHashedBsnNr, salSpec)
        End If
        If norratecResponse.EmployerName IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmployerName, salSpec)
        End If
        If norratecResponse.EmployerLoonhefNr IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmployerLoonhefNr, salSpec)
        End If
        If norratecResponse.SelnodorKlantNr IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.SelnodorKlantNr, salSpec)
        End If
        If norratecResponse.DocPeriod IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.DocPeriod, salSpec)
        End If
        If norratecResponse.EmpEmployedSince IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpEmployedSince, salSpec)
        End If
        If norratecResponse.DocDate IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.DocDate, salSpec)
        End If
        If norratecResponse.IsJaaropgave IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.IsJaaropgave, salSpec)
        End If
        If norratecResponse.SlipSerial IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.SlipSerial, salSpec)
        End If
        If norratecResponse.FileCounter IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.FileCounter, salSpec)
        End If
    End Sub

    Private Sub NorratecResponseListToLog(norratecResponseItemList As List(Of String), salSpec As objSalarisSpecificatie)
        Dim log As String = ""
        Dim wgNummer As String = salSpec.werkGeverNummer
        Dim wnNummer As String = salSpec.werkNemerNummer
        Dim email As String = salSpec.EmpEmail
        Dim period As String = salSpec.DocPeriod
        Dim volgNummer As String = salSpec.SlipSerial
        ' One log line per server message. Each line repeats the spec's employer, employee,
        ' e-mail, period and serial number, so messages can be traced back to their slip.
        For Each item In norratecResponseItemList
            log = $"[SERVER FOUT] wg: {wgNummer}, wn: {wnNummer}, email: {email}, periode: {period}, volgnummer: {volgNummer}, fout: {item}"
            frm_NorratecLog.AddToLog(log)
        Next

    End Sub
    Private Function LogAndGetValidatedItems(salSpecs As List(Of objSalarisSpecificatie)) As List(Of objSalarisSpecificatie)

        ' In VB, comparing a String with "" treats Nothing as empty, so a missing address is also
        ' caught. Each of the five checks logs and then removes its failures, so a spec failing
        ' several checks is reported only for the first one. Example: A has no e-mail and B has
        ' BSN "0000.00.000"; A is logged once, B once, and only the complete specs are returned.
        ' When no check removes anything, the same list instance comes back.
        If salSpecs.Where(Function(x) x.EmpEmail = "").Any Then
            For Each item As objSalarisSpecificatie In salSpecs.Where(Function(x) x.EmpEmail = "")
                ' Text is this form's caption, so after validation the window title shows the last
                ' logged error.
                Text = $"[FOUT] Werkgever {item.werkGeverNummer}, werknemer {item.werkNemerNummer} heeft geen e-mailadres. Daarom kan de loonstrook niet geüpload worden."
                frm_NorratecLog.AddToLog(Text)
            Next
            salSpecs = salSpecs.Where(Function(x) x.EmpEmail <> "").ToList()
        End If

        ' A BSN counts as missing when it is blank or equals one of the two fixed placeholder
        ' patterns.
        If salSpecs.Where(Function(x) x.BsnNr.Trim() = "" Or x.BsnNr = "0000.00.000" Or x.BsnNr = "    .  .").Any Then
            For Each item As objSalarisSpecificatie In salSpecs.Where(Function(x) x.BsnNr.Trim() = "" Or x.BsnNr = "0000.00.000" Or x.BsnNr = "    .  .")
                Text = $"[FOUT] Werkgever {item.werkGeverNummer}, werknemer {item.werkNemerNummer} heeft geen BSN. Daarom kan de loonstrook niet geüpload worden."
                frm_NorratecLog.AddToLog(Text)
            Next
            salSpecs = salSpecs.Where(Function(x) x.BsnNr.Trim() <> "" And x.BsnNr <> "0000.00.000" And x.BsnNr <> "    .  .").ToList()
        End If

        ' A loonheffingsnummer counts as missing when it is blank or equals the all-zero
        ' placeholder pattern.
        If salSpecs.Where(Function(x) x.EmployerLoonhefNr.Trim() = "" Or x.EmployerLoonhefNr = "0000.00.000.L.00").Any Then
            For Each item As objSalarisSpecificatie In salSpecs.Where(Function(x) x.EmployerLoonhefNr.Trim() = "" Or x.EmployerLoonhefNr = "0000.00.000.L.00")
                Text = $"[FOUT] Werkgever {item.werkGeverNummer}, werknemer {item.werkNemerNummer} heeft geen Loonheffingsnummer. Daarom kan de loonstrook niet geüpload worden."
                frm_NorratecLog.AddToLog(Text)
            Next
            salSpecs = salSpecs.Where(Function(x) x.EmployerLoonhefNr.Trim() <> "" And x.EmployerLoonhefNr <> "0000.00.000.L.00").ToList()
        End If

        ' If() turns a Nothing period into "", so specs without a period are logged and removed
        ' instead of throwing. The serial-number check below works the same way.
        If salSpecs.Where(Function(x) If(x.DocPeriod, "") = "").Any Then
            For Each item As objSalarisSpecificatie In salSpecs.Where(Function(x) If(x.DocPeriod, "") = "")
                Text = $"[FOUT] Deze loonstrook van werkgever {item.werkGeverNummer}, werknemer {item.werkNemerNummer} heeft geen periode. Daarom kan de loonstrook niet geüpload worden."
                frm_NorratecLog.AddToLog(Text)
            Next
            salSpecs = salSpecs.Where(Function(x) If(x.DocPeriod, "") <> "").ToList()
        End If

        If salSpecs.Where(Function(x) If(x.SlipSerial, "") = "").Any Then
            For Each item As objSalarisSpecificatie In salSpecs.Where(Function(x) If(x.SlipSerial, "") = "")
                Text = $"[FOUT] Deze loonstrook van werkgever {item.werkGeverNummer}, werknemer {item.werkNemerNummer} heeft geen volgnummer. Daarom kan de loonstrook niet geüpload worden."
                frm_NorratecLog.AddToLog(Text)
            Next
            salSpecs = salSpecs.Where(Function(x) If(x.SlipSerial, "") <> "").ToList()
        End If

        Return salSpecs

    End Function
    Private Function GetNorratecConfirmDialogResult(documentsCount As Integer) As DialogResult
        ' Singular or plural wording depends on the count. OK is the default button, and the
        ' caller treats any result other than OK as cancel.
        Dim loonstrokenCountTekst As String = If(documentsCount = 1, "loonstrook", "loonstroken")
        Dim messageBoxText As String = $"U staat op het punt om {documentsCount} {loonstrokenCountTekst} te uploaden naar de Logisal Medewerker App." & vbCrLf & vbCrLf & "Wilt u doorgaan?"
        Dim caption As String = $"Uploaden {loonstrokenCountTekst} naar Logisal Medewerker App"
        Return MessageBox.Show(messageBoxText, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Function

End Class
