' Shows a print preview of a pension declaration read from an XML file and offers ways to print,
' export, save and mail it. Load reads the file named by AangifteZien, derives JopBel from that
' name and calls Doe, which builds the document from the leveringRENLAVIO block in a fixed order:
' header table, per-employee table, withdrawals, product totals and error list. The send buttons
' copy the generated apgxml.tmp of the employer folder to a chosen or configured place, write a
' mail request or start an external program, and XLHmaken keeps a copy named after XKenmerk. Much
' state is shared module-wide: Fase and ErBnaam for error reports, the flags VanHist, JopBel,
' FataalFout, VermoedFout and TellingFout that decide which buttons show and how the form closes,
' and the Ber lines that every ZoekInX search reads.
Imports System.IO
Imports System.Collections.Generic
Imports SelnoDor

Partial Public Class Frm6PrLA
    ''' <summary>
    ''' Report helpers that Load and Resize use to set up the preview's buttons, margins and size,
    ''' and that PrintDocRENLAVIO uses for header and footer.
    ''' </summary>
    Private ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Load replaces this with the default layout items before it sets the margins.
    ''' PrintDocRENLAVIO later hands the same items to SetHeaderFooter, so Load's setup must come
    ''' before the document is built.
    ''' </summary>
    Private reportItems As New SelnoDor.ReportLayOutItems

#Region "Form events"
    ''' <summary>
    ''' Each single-line If ends with Exit Sub inside its Then part, so at most one key action runs
    ''' per press. The leading resets of Fase and ErBnaam run for every key.
    ''' </summary>
    Private Sub FrmPrLA_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Return is turned into Tab, so Enter moves focus to the next control, and the Return
            ' key itself is suppressed.
            Fase = 0 : ErBnaam = "" : If e.KeyCode = Keys.Return Then SendKeys.Send("{TAB}") : e.SuppressKeyPress = True : Exit Sub
            ' F1 and F2 both open helplink through the shell.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then System.Diagnostics.Process.Start(helplink) : e.SuppressKeyPress = True : Exit Sub
            ' CtrlIsIn stays True until KeyUp clears it. MouseWheel reads it to zoom instead of
            ' doing nothing.
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = True : e.SuppressKeyPress = True : Exit Sub
            ' Page Down repeats the pane's single-step scroll 113 times, and Page Up on the next
            ' line does the same upward. The keypad plus and minus keys zoom one step without
            ' suppressing the key.
            If e.KeyCode = Keys.Next Then For k = 1 To 113 : Prev.PreviewPane.DoScrollDown() : Next : e.SuppressKeyPress = True : Exit Sub
            If e.KeyCode = Keys.Prior Then For k = 1 To 113 : Prev.PreviewPane.DoScrollUp() : Next : e.SuppressKeyPress = True : Exit Sub
            If e.KeyCode = Keys.Add Then Prev.PreviewPane.DoZoomIn() : Exit Sub
            If e.KeyCode = Keys.Subtract Then Prev.PreviewPane.DoZoomOut() : Exit Sub

        Catch ex As Exception
            ' ErModule names the place of failure before ErPres is called. Most handlers in this
            ' form follow this pattern.
            ErModule = "LA(DN) - Frm0Start - Frm_KeyDown" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Load does the whole setup: preview look, button colours and visibility, reading the
    ''' declaration file, building the document and deciding whether to warn. Fase is raised between
    ''' the steps so an error report shows how far it got.
    ''' </summary>
    Private Sub FrmPrLA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""

            ' BringToFront is wrapped on its own so a failure there does not stop the rest of
            ' Load.
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try

            Fase = 3
            ReportFunctions.SetPreviewControlButtons(Prev)

            ' The saved window position is restored here. FormClosed stores it again with
            ' SetReportPosition.
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems

            ' Margins must be set on CP before Doe builds and generates the document further down.
            ReportFunctions.SetReportMargins(CP, reportItems)


            Fase = 123

            ' The button colour comes from a settings string that holds tagged fields separated by
            ' slashes.
            Dim Trm As String = instellingen.KnoppenHoofdmenu

            ' InStr is 1-based while Substring is 0-based, so T1 (the position of "/KNO" plus 3),
            ' used as a Substring start, points at the first character after the tag. With Trm
            ' "/KNO255/X": T1 = 4, T2 = 8, and Substring(4, 3) gives "255".
            Dim T1 As Integer = InStr(Trm, "/KNO") + 3
            Dim T2 As Integer = InStr(T1 + 1, Trm, "/")

            Dim clr As Integer = ConvertToInt32(Trm.Substring(T1, T2 - T1 - 1))
            ' When the /KNO value equals 123456, the value after "/LOA" is parsed the same way and
            ' used instead.
            If clr = 123456 Then
                T1 = InStr(Trm, "/LOA") + 3
                T2 = InStr(T1 + 1, Trm, "/")
                clr = ConvertToInt32(Trm.Substring(T1, T2 - T1 - 1))
            End If

            ' The integer is read as an OLE colour, whose bytes run blue-green-red, so 255 would
            ' give pure red. The ten buttons below all get that same colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(clr)
            cmdSetup.BackColor = ColorTranslator.FromOle(clr)
            cmdPDF.BackColor = ColorTranslator.FromOle(clr)
            cmdLis.BackColor = ColorTranslator.FromOle(clr)
            CmdApgsite.BackColor = ColorTranslator.FromOle(clr)


            cmdEmail.BackColor = ColorTranslator.FromOle(clr)
            cmdXml.BackColor = ColorTranslator.FromOle(clr)
            cmdXmlBapi.BackColor = ColorTranslator.FromOle(clr)
            cmdCentraal.BackColor = ColorTranslator.FromOle(clr)
            CmdEinde.BackColor = ColorTranslator.FromOle(clr)

            ' All preview panels and toolbars listed get a white background to match the form.
            Fase = 129
            BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White

            Fase = 5
            ' The title depends on keuzeMenu. For values other than "64" and "70" the title is
            ' left unchanged.
            If instellingen.keuzeMenu = "64" Then
                Me.Text = "RENLAVIO Schoonmaak " & Jaar & WgNaam
            ElseIf instellingen.keuzeMenu = "70" Then
                Me.Text = "RENLAVIO Bouw " & Jaar & WgNaam


            End If


            ' With FataalFout or TellingFout set, the saving and sending buttons are hidden, while
            ' print, setup, PDF and the closing buttons are not touched. Without either flag all
            ' six are shown.
            If FataalFout Then
                Fase = 4
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                CmdApgsite.Visible = False
                cmdEmail.Visible = False
            ElseIf TellingFout Then
                Fase = 6
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                CmdApgsite.Visible = False
                cmdEmail.Visible = False
            Else
                cmdXmlBapi.Visible = True
                CmdApgsite.Visible = True
                cmdXml.Visible = True
                cmdCentraal.Visible = True
                cmdEmail.Visible = True
                cmdLis.Visible = True
            End If

            ' These module-wide amounts and Tweedekeer are reset before the file is read and the
            ' document is built.
            Fase = 10
            ETIngLbPh = 0.0
            ETBijdrZvw = 0.0
            WgIngLbPh = 0.0
            ETBijdrZvw = 0.0
            WgWghZvw = 0.0
            Tweedekeer = False

            Fase = 6
            ' ErBnaam holds the file name while LeesXML reads it. LeesXML runs before any ZoekInX
            ' search in this form, and those searches and the document build read its lines in Ber
            ' up to BerLaatste.
            ErBnaam = AangifteZien
            LeesXML(ErBnaam, False, False)

            ' Oude starts as a not-found message and is replaced by the LhNr value when the tag
            ' exists. Lhnrtje is only set when the tag is found.
            Fase = 10 : Oude = "Geen LH nummer aangetroffen in bestand"
            T1 = ZoekInX("<LhNr>", 1, BerLaatste)
            ' ZoekInX returns the index of the Ber line holding the tag, or 0. The value is cut
            ' from that line between the shared positions P1 and P2, so each Mid must follow
            ' directly after its own search; this pattern recurs throughout the form.
            If T1 > 0 Then Oude = Mid$(Ber(T1), P1, P2 - P1) : Lhnrtje = Oude

            Fase = 20
            ' The file name decides JopBel. The search for "PA" starts at the last letter of
            ' "SALARIS", or at 1 when that word is absent, and the two characters four places
            ' after the "P" are compared with "98". For "...\SALARIS\PA0198.xml" they are "98", so
            ' JopBel becomes True.
            T2 = InStr(UCase$(AangifteZien), "SALARIS")
            If T2 < 1 Then T2 = 1 Else T2 += 6
            Fase = 8
            T1 = InStr(T2, AangifteZien, "PA")
            ' The upper bound keeps Mid from starting at the very end of the name. A shorter
            ' remainder makes Mid return fewer characters, which then just fails the "98" test.
            If T1 > 0 And T1 < Len(AangifteZien) - 2 Then
                Oude = Mid$(AangifteZien, T1 + 4, 2)
                If Oude = "98" Then JopBel = True
            End If

            Fase = 12
            ' Doe builds the whole preview document from the file read above.
            Call Doe()

            ' For a JopBel file, the suspected and count errors are cleared after the document is
            ' built. This changes the message below, the Einde logic and the closing reminder.
            If JopBel Then VermoedFout = False : TellingFout = False

            ' Only one case shows the warning that the XML may still be made: suspected errors, no
            ' fatal or count errors, and not history mode. The other cases only set Fase.
            If Not VanHist And Not FataalFout And Not VermoedFout And Not TellingFout Then
                Fase = 50
            ElseIf Not VanHist And Not FataalFout And VermoedFout And Not TellingFout Then
                Fase = 60
                Oude = "Er zijn vermoedelijk fouten geconstateerd en die staan op de print." : Oude += vbCr
                Oude += "Toch kunt u het bestand met de pensioenaangifte maken als u dat beslist wenst. Klik dan op de knop XML." : Oude += vbCr
                Oude += "Wij adviseren u evenwel om de fouten te herstellen." : MessageBox.Show(Oude)
            Else
                Fase = 70
            End If

            ' Tooltips are set after the file is read, so they show WG(36) and Xom as they are at
            ' this point.
            SetToolTips()
            ' Focus goes to the preview pane so the scroll keys and the wheel work on the document
            ' at once.
            Prev.PreviewPane.Focus()
        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - FormLoad" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Activated only forces a repaint.
    ''' </summary>
    Private Sub FrmPrLA_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            Fase = 2 : Refresh()
        Catch ex As Exception
            ErModule = "APGolp - FrmPrPa - FormActivated" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the preview document and then reflows CP, so the layout reflects every render object
    ''' that was added.
    ''' </summary>
    Sub Doe()


        Try
            Call PrintDocRENLAVIO()
            CP.Reflow()
        Catch ex As Exception
            ErModule = "APGolp - FrmPrPa - Sub Doe" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The preview control is resized to the form whenever the form size changes.
    ''' </summary>
    Private Sub FrmPrLA_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "APGolp - FrmPrPa - FrmPrLA_Resize" : ErPres()
        End Try
    End Sub
#End Region

#Region "ButtonEvents"
    ''' <summary>
    ''' The button is disabled and the wait cursor shown while CP.Print runs, so a second click
    ''' cannot start another print. The Catch restores both.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor : cmdPrint.Enabled = False : Refresh()
            CP.Print()
            Cursor = Cursors.Default : cmdPrint.Enabled = True
        Catch ex As Exception : Cursor = Cursors.Default : cmdPrint.Enabled = True : ErModule = "APGolp - FrmPrPa - CmdPrint_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the print dialog for CP, with the button disabled while it is open.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor : cmdSetup.Enabled = False : Refresh()
            CP.PrintDialog()
            Cursor = Cursors.Default : cmdSetup.Enabled = True
        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - CmdSetup_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Exports the preview as PDF to a file chosen in a save dialog. Whether it gets a user
    ''' password depends on the employer settings and on the password dialog.
    ''' </summary>
    Private Sub CmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            ' Mid needs a start of at least 1, so XKenmerk must contain a "J" or Mid throws. With
            ' WgNr "123" and XKenmerk "ABJ12345678901X", the default name is
            ' "123RENLAVIO-J1234567890.pdf".
            Dim T1 As Integer = InStr(XKenmerk, "J")
            Dim D2 As String = Mid(XKenmerk, T1, 11)

            ' Here ErBnaam is the proposed file name, handed to the dialog below.
            ErBnaam = WgNr & "RENLAVIO" & "-" & D2 & ".pdf"

            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            ' The dialog opens in the employer's export folder WG(36) when that folder exists.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            Fase = 5
            ' The fortieth character of WG(40) is the "do not ask for a password" flag. Padding
            ' with 40 spaces keeps Substring(39, 1) in range for a short value. The title mentions
            ' a password only when the flag is "1" and WG(39) holds one.
            If (WG(40) + Space(40)).Substring(39, 1) = "1" And Not WG(39).Trim = "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If
            Fase = 5
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                Cursor = Cursors.WaitCursor
                Fase = 10

                Dim metWachtwoord As Boolean = False
                Dim wachtWoord As String = WG(39)
                ' WG(40) itself is padded here, unlike the check above, so the flag position
                ' exists for the reads and the write below. The padded value is only stored if
                ' SchrijfWgStam runs.
                If WG(40).Length < 40 Then WG(40) += Space(40)
                ' With the flag set, no dialog appears and the stored password in WG(39) decides
                ' on its own. A blank WG(39) gives a plain export.
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        metWachtwoord = False
                    Else
                        metWachtwoord = True
                    End If
                Else
                    ' Without the flag, the password dialog is shown with the stored password
                    ' filled in.
                    Dim frmpdfWw As New frm_PdfWachtwoord
                    Fase = 12
                    frmpdfWw.txtWw.Text = WG(39).Trim
                    frmpdfWw.ShowDialog()
                    Dim instelChanged As Boolean = False
                    Dim nieuw As String = "0"
                    ' The "do not ask" box becomes the flag character. VervangDeelString is passed
                    ' 40, the 1-based position of the character read by Substring(39, 1). The
                    ' settings count as changed only when the flag really differs.
                    If frmpdfWw.ChkNietVragen.Checked Then
                        nieuw = "1"
                    End If
                    If WG(40).Substring(39, 1) <> nieuw Then
                        WG(40) = VervangDeelString(WG(40), 40, nieuw)
                        instelChanged = True
                    End If

                    ' A different password is stored in WG(39) only when the save box is ticked.
                    ' Either branch writes the employer record through SchrijfWgStam at most once.
                    If frmpdfWw.txtWw.Text.Trim <> WG(39).Trim And frmpdfWw.chkOpslaan.Checked Then
                        WG(39) = frmpdfWw.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf instelChanged Then
                        SchrijfWgStam()
                    End If
                    ' The typed password is used for this export even when it was not stored.
                    ' Clearing the box gives a PDF without a password.
                    If frmpdfWw.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        metWachtwoord = True
                        wachtWoord = frmpdfWw.txtWw.Text.Trim

                    End If
                    ' The dialog is disposed only after all its values have been read.
                    frmpdfWw.Dispose()
                End If
                If metWachtwoord Then
                    Fase = 18
                    ' The PDF exporter is created directly so its security can be set: a user
                    ' password, no editing of content or annotations, and copying allowed.
                    ' ShowOptions False keeps the exporter's own options dialog from appearing.
                    Dim exporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    exporter.Document = CP
                    exporter.Security.UserPassword = wachtWoord
                    exporter.Security.AllowEditContent = False
                    exporter.Security.AllowEditAnnotations = False
                    exporter.Security.AllowCopyContent = True
                    exporter.ShowOptions = False
                    exporter.Export(SaveFileDialog1.FileName)
                Else
                    ' Without a password, CP exports itself to the chosen name. ErBnaam holds that
                    ' name for error reports.
                    Fase = 27 : ErBnaam = SaveFileDialog1.FileName

                    Fase = 29 : CP.Export(ErBnaam)

                End If
                Pause(2)
                Cursor = Cursors.Default
            End If
        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - CmdPDF_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' In history mode the form simply closes. Otherwise the rules of the Einde button apply.
    ''' </summary>
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0 : ErBnaam = ""
            If VanHist Then
                Me.Close()
            Else
                Call CmdEinde_Click(sender, e)
            End If

        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - cmdTerug_Click" : ErPres()
        End Try
    End Sub
#End Region

#Region "Form Closing"
    ''' <summary>
    ''' Stores the window position and may remind the user to make a copy of the administration.
    ''' </summary>
    Private Sub FrmPrLA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            SetReportPosition(Me)
            ' The reminder shows only when JopBel, SjowLevNiet and VanHist are all False and the
            ' fifth character of WG(43) is not "1". Padding with five spaces lets Mid read
            ' position 5 of a short value; an empty WG(43) gives a space there, so the reminder
            ' shows. CmdEinde sets SjowLevNiet to steer this.
            If Not JopBel Then
                If Not SjowLevNiet Then
                    If Not VanHist Then
                        If Mid$(WG(43) & "     ", 5, 1) <> "1" Then
                            Oude = "Volgens de leveringsvoorwaarden bent u verplicht en in uw eigen belang adviseren wij u " : Oude += "een niet-overschrijfbare kopie te maken van deze administratie."
                            Oude += vbCr : Oude += "U kunt een zip-kopie maken via het menu Beheer." : Oude += vbCr : Oude += "U bent verantwoordelijk voor de aangifte en dient deze te controleren."
                            MessKop = "Kopie" : MessBody = Oude : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If
            ' The settings for the current user are written only when the application is quitting.
            If quitingApplication Then
                instellingen.WriteFile(gebruiker)
            End If
        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - FrmPrLA_FormClosed" : ErPres()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Mails the preview as a PDF. It exports to a fixed file in the employer folder, writes a mail
    ''' request with that file attached, and starts an external program under Pad with the login
    ''' name as argument.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim pdfbestand As String
            Dim listofmessages As New List(Of SelnoDor.objMailGegevens)
            Dim objMail As New SelnoDor.objMailGegevens
            Fase = 10
            ' With WgNr "123" the file is Pad & "123\LMail123Pensioenaangifte.pdf".
            pdfbestand = Pad & WgNr & "\LMail" & WgNr & "Pensioenaangifte.pdf"

            '---------- analoog aan: cmdPDF.click
            Fase = 12
            ' The same password rules apply as in CmdPDF_Click: the WG(40) flag, the dialog, and
            ' what gets written back to the employer record.
            Dim metWachtwoord As Boolean = False
            Dim wachtWoord As String = WG(39)
            If WG(40).Length < 40 Then WG(40) += Space(40)
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    metWachtwoord = False
                Else
                    metWachtwoord = True
                End If
            Else
                Dim frmpdfWw As New frm_PdfWachtwoord
                Fase = 12
                frmpdfWw.txtWw.Text = WG(39).Trim
                frmpdfWw.ShowDialog()
                Dim instelChanged As Boolean = False
                Dim nieuw As String = "0"
                If frmpdfWw.ChkNietVragen.Checked Then
                    nieuw = "1"
                End If
                If WG(40).Substring(39, 1) <> nieuw Then
                    WG(40) = VervangDeelString(WG(40), 40, nieuw)
                    instelChanged = True
                End If

                If frmpdfWw.txtWw.Text.Trim <> WG(39).Trim And frmpdfWw.chkOpslaan.Checked Then
                    WG(39) = frmpdfWw.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf instelChanged Then
                    SchrijfWgStam()
                End If
                If frmpdfWw.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    metWachtwoord = True
                    wachtWoord = frmpdfWw.txtWw.Text.Trim

                End If
                frmpdfWw.Dispose()
            End If

            If metWachtwoord Then
                Fase = 18
                Dim exporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                exporter.Document = CP
                exporter.Security.UserPassword = wachtWoord
                exporter.Security.AllowEditContent = False
                exporter.Security.AllowEditAnnotations = False
                exporter.Security.AllowCopyContent = True
                exporter.ShowOptions = False
                exporter.Export(pdfbestand)
            Else
                CP.Export(pdfbestand, True)
            End If

            Fase = 223

            ' The recipient is the employer address in WG(10), the subject carries the name in
            ' WG(1), and the body repeats the subject.
            objMail.Email = WG(10).Trim
            objMail.Onderwerp = "Pensioenaangifte " & WG(1).Trim
            objMail.BodyTekst = "Bijgaand uw " & objMail.Onderwerp
            objMail.listAttachments.Add(pdfbestand)
            listofmessages.Add(objMail)

            ' The mail list is written under the login name before the external program starts,
            ' and that program receives the same login name.
            objMail.WriteFile(listofmessages, SelnoDor.objMailGegevens.eOptie.bcc, gebruiker.loginNaam)

            ' ErBnaam names the program, so a failed start shows which file was tried.
            Fase = 300 : ErBnaam = Pad & "SyteRex.exe"
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception : ErModule = "PA dn - frm_6PrLA-cmd_Email_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the XML to the employer export folder WG(36) through XmlOpslaanOpSchijf.
    ''' </summary>
    Private Sub cmdXml_Click(sender As Object, e As EventArgs) Handles cmdXml.Click
        Try
            XmlOpslaanOpSchijf(WG(36))
        Catch ex As Exception : ErModule = "APGolp - FrmPrLa - cmdXml_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the generated apgxml.tmp of the employer folder to XKenmerk with the .XLH extension,
    ''' replacing an older copy, and sets LaXmlGemaakt. Nothing happens in history mode.
    ''' LaXmlGemaakt lets CmdEinde close without asking about a missing declaration, with
    ''' SjowLevNiet False.
    ''' </summary>
    Sub XLHmaken()
        Try

            Fase = 575
            If VanHist Then Exit Sub
            Fase = 576
            Dim Teller As Integer = 3 : Fout = 1
            Fase = 577
            Dim xlhbestand As String = Pad & WgNr & "\" & XKenmerk & ".XLH"

            Fase = 578
            ' The loop leaves as soon as Fout is still 0 after the copy. A copy that throws goes
            ' to the Catch, and LaXmlGemaakt then stays False.
            Do While Teller <> 0
                Fout = 0
                ErBnaam = "Kopieer " & Pad & WgNr & "\apgxml.tmp naar " & xlhbestand
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\apgxml.tmp", xlhbestand, True)
                If Fout = 0 Then Exit Do
            Loop
            Fase = 588
            If Teller = 0 Then Fase = 591 : ErPres() : Exit Sub
            Fase = 599
            LaXmlGemaakt = True
        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - Sub XLHmaken" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the sending buttons and Einde again after a save or send action hid them. cmdTerug is
    ''' not changed here.
    ''' </summary>
    Sub KnoppenZien()
        Try
            cmdLis.Visible = True : cmdXml.Visible = True : cmdCentraal.Visible = True : cmdXmlBapi.Visible = True : CmdApgsite.Visible = True
            CmdEinde.Visible = True : cmdEmail.Visible = True

        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - KnoppenZien" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the whole document on CP. Render objects are placed with Y = "prev.bottom + ...", so
    ''' each sits below the one added before it, and the order of the calls below is the order on
    ''' paper. Generate runs last, after all children are in the body.
    ''' </summary>
    Private Sub PrintDocRENLAVIO()
        Try
            ErBnaam = ""
            Fase = 0
            CP.DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm
            Fase = 711 : CP.DocumentInfo.Title = "LogiSal " : CP.DocumentInfo.Subject = "Pensioenaangifte"
            ' The page is A4 portrait, and printing uses actual size rather than scaling to fit.
            Prev.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.ActualSize
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            Fase = 3

            Fase = 5
            ' TA1 and TA2 bound the leveringRENLAVIO block. The header and withdrawal tables search
            ' only inside it, so these must be set before they run.
            TA1 = ZoekInX("<leveringRENLAVIO", 1, BerLaatste)
            TA2 = ZoekInX("</leveringRENLAVIO>", TA1, BerLaatste)

            Fase = 7
            ' Header and footer data are fetched into Kop and applied before any body content is
            ' added.
            Call GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            Call PrintKopTabelRENLAVIO()
            ' This leaves 10 mm below the header table before the section title.
            Call PrintLegeHoogteMM(10)
            Dim emptyHeaderText As New C1.C1Preview.RenderText(CP)
            With emptyHeaderText
                .Y = "prev.bottom + 10mm"
                With .Style
                    .Font = New Drawing.Font(CP.Style.Font.FontFamily, 10)
                    .FontBold = True
                End With
                .X = "20mm"
                .Text = "Pensioengegevens per werknemer in dit tijdvak:"
            End With
            CP.Body.Children.Add(emptyHeaderText)

            ' The per-employee table comes first, then the withdrawals (only when present), then
            ' the totals title and table, and the error list last.
            Call PrintTabelPerWerknemer()
            Call PrintTabelIntrekkingen()
            Dim emptyHeaderText1 As New C1.C1Preview.RenderText(CP)
            With emptyHeaderText1
                .Y = "prev.bottom + 10mm"
                With .Style
                    .Font = New Drawing.Font(CP.Style.Font.FontFamily, 10)
                    .FontBold = True
                End With
                .X = "20mm"
                .Text = "Totalen per product:"
            End With
            CP.Body.Children.Add(emptyHeaderText1)
            Call PrintTabelTotalen()
            Call PrintTabelFoutmeldingen()

            CP.Generate()

        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - PrintDocRENLAVIO" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a 10-row, 3-column table of the declaration header: employer, supplier number,
    ''' connection number, two sequence numbers, period and creation time. Column 1 is a 5 mm
    ''' spacer, with labels right-aligned in column 0 and values left-aligned in column 2.
    ''' </summary>
    Private Sub PrintKopTabelRENLAVIO()
        Try
            ErBnaam = ""
            Fase = 0

            Dim T1 As C1.C1Preview.RenderTable = New C1.C1Preview.RenderTable(CP)

            ' Array bounds are inclusive, so kopzijde holds rows 0 to 9 and columns 0 to 2,
            ' matching the loops at the end.
            Dim Rij As Integer = 9 : Dim Kol As Integer = 2
            Dim tel As Integer
            Dim kopzijde(Rij, Kol) As String
            kopzijde(1, 2) = "RENLAVIO" : Fase = 27
            kopzijde(0, 1) = " " : kopzijde(2, 0) = " "
            ' The trimmed name in WG(35) replaces WG(1) only when it is longer than two
            ' characters; "AB" keeps WG(1).
            kopzijde(3, 0) = "Werkgever" : Oude = Trim(WG(1)) : Oude2 = Trim(WG(35)) : If Len(Oude2) > 2 Then Oude = Oude2
            kopzijde(3, 2) = WgNr & " " & Oude
            ' These searches stay inside the TA1..TA2 range set by PrintDocRENLAVIO.
            Fase = 29 : kopzijde(4, 0) = "Nr Leverancier" : Z1 = ZoekInX("<nummerLeverancier>", TA1, TA2)
            Oude = "Geen nr Leverancier gevonden." : If Z1 > 0 Then Oude = Mid$(Ber(Z1), P1, P2 - P1)
            kopzijde(4, 2) = Oude

            Fase = 31 : kopzijde(5, 0) = "Aansluitnummer" : Z1 = ZoekInX("<aansluitnummer>", TA1, TA2)
            Oude = "Geen nr Leverancier gevonden." : If Z1 > 0 Then Oude = Mid$(Ber(Z1), P1, P2 - P1)
            kopzijde(5, 2) = Oude
            Fase = 32

            ' InStr gives the 1-based place of "V", which as a 0-based Substring start skips the V
            ' itself. With XKenmerk "ABJ12V0007X", V is at 6 and Substring(6, 4) gives "0007".
            ' Without a V, the first four characters are taken.
            Dim T11 As Integer = InStr(XKenmerk, "V")
            kopzijde(6, 2) = XKenmerk.Substring(T11, 4)
            kopzijde(6, 0) = "Volgnr LogiSal"

            ' The sequence number is searched in the whole file, not only inside the leveringRENLAVIO
            ' block.
            Fase = 33 : Z3 = ZoekInX("<volgnummer>", 1, BerLaatste)
            If Z3 > 0 Then
                Oude = Mid$(Ber(Z3), P1, P2 - P1)
            Else
                Oude = "Niet gevonden"
            End If
            kopzijde(7, 0) = "Volgnr RENLAVIO"
            kopzijde(7, 2) = Oude

            ' TijdvakNaam gets the period here and the creation time on the next step, so the
            ' later value is what remains.
            Fase = 35 : Z1 = ZoekInX("<periode>", TA1, TA2) : Oude = "Geen tijdvak gevonden." : If Z1 > 0 Then Oude = Mid$(Ber(Z1), P1, P2 - P1)
            kopzijde(8, 0) = "Periode" : kopzijde(8, 2) = Oude : TijdvakNaam = Oude

            Fase = 39 : Z1 = ZoekInX("<datumtijdLeveringaanmaak>", TA1, TA2) : Oude = "Geen tijdvak gevonden." : If Z1 > 0 Then Oude = Mid$(Ber(Z1), P1, P2 - P1)
            kopzijde(9, 0) = "Datumtijd aanmaak" : kopzijde(9, 2) = Oude : TijdvakNaam = Oude


            Fase = 13
            ' The table uses a 9-point font, rows of a fixed 6 mm height, and grey grid lines of
            ' zero width.
            With T1
                .X = "20mm"
                .Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.FitChildren
                .Width = C1.C1Preview.Unit.Auto

                .Cols(0).Width = "70mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "90mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef(("0mm"), Color.Gray)
                For tel = 0 To Rij
                    .Rows(tel).Height = "6mm"
                Next

                ' Array cells never filled give empty table cells, so only the labels and values
                ' that were set show up.
                For row = 0 To Rij
                    For col = 0 To Kol
                        .Cells(row, col).Text = kopzijde(row, col)
                    Next col
                Next row
            End With
            CP.Body.Children.Add(T1)

        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - PrintKopTabelRENLAVIO" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds an empty text Milm millimetres below the previous object, which moves the next
    ''' "prev.bottom" anchor down. With 10 the Y becomes "prev.bottom + 10mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try
            Dim emptyText As New C1.C1Preview.RenderText(CP)
            With emptyText
                .Y = "prev.bottom + " & Milm.ToString & "mm"
                .X = "20mm"
                .Text = vbCr
            End With
            CP.Body.Children.Add(emptyText)

        Catch ex As Exception : ErModule = "APGolp - FrmPrPa - PrintLegeHoogteMM" : ErPres()
        End Try
    End Sub

#Region "Versturen"
    ''' <summary>
    ''' Saves the XML to the folder in LicGeg(18) under XKenmerk, and can then start the program
    ''' named in LicGeg(17). Buttons are hidden while it works; KnoppenZien shows them again on each
    ''' exit other than the general Catch.
    ''' </summary>
    Private Sub cmdXmlBapi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXmlBapi.Click
        Try

            Fase = 103
            ' Demo and zero versions stop here with a notice.
            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie aangiften niet echt indienen."
                MessKop = "LogiSal berichtenverkeer " : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien() : Exit Sub
            End If

            Fase = 109
            ' In history mode, XKenmerk is rebuilt from the file name of AangifteZien without its
            ' four-character extension, and the loop ends with Laatste one past the last
            ' backslash. For "D:\h\K1.xml" the backslashes are at 3 and 5, so Laatste ends at 6;
            ' Right takes "K1.xml" and Left drops ".xml", giving "K1".
            If VanHist Then
                Oude = AangifteZien

                Dim VindSlash, Laatste As Integer
                Do
                    Laatste = VindSlash + 1
                    VindSlash = InStr(Laatste, Oude, "\")
                Loop Until VindSlash = 0
                Oude = Strings.Right(Oude, (Len(Oude) - Laatste) + 1)
                Oude = Strings.Left(Oude, Len(Oude) - 4) : XKenmerk = Oude
            Else
                ' Outside history mode, a trailing ".XLH" in any case is cut off, so "AB1.XLH"
                ' becomes "AB1".
                If Strings.Right(XKenmerk.ToUpper, 4) = ".XLH" Then XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
            End If

            '---------------------------------------------------

            Fase = 111
            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlBapi.Visible = False
            CmdEinde.Visible = False : cmdTerug.Visible = False : cmdEmail.Visible = False
            Refresh()

            Fase = 115
            ' The question about suspected errors is asked only once, because VermoedFout is
            ' cleared before asking.
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
                MessKop = "LogiSal LA" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbNo Then KnoppenZien() : Exit Sub
            End If

            Fase = 121
            Fout = 0
            ' LicGeg(18) gets a trailing backslash so file names can be appended directly. An
            ' empty value stays empty.
            Xom = Trim$(LicGeg(18))
            If Len(Xom) Then If Strings.Right(Xom, 1) <> "\" Then Xom += "\"

            Fase = 21001
            ' When the folder does not exist, a folder browser appears, and cancelling it restores
            ' the buttons and stops. A chosen folder that differs from LicGeg(18) is stored there
            ' and written with SchrijfLicentieGegevens, so it is used next time.
            If Not Directory.Exists(Xom) Then
                Xom = ""
                Dim fbd As New FolderBrowserDialog
                fbd.ShowNewFolderButton = True
                fbd.SelectedPath = Xom
                fbd.Description = "Bestand opslaan in "
                If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Xom = fbd.SelectedPath : If Not Strings.Right(Xom, 1) = "\" Then Xom += "\"
                Else
                    KnoppenZien() : Exit Sub
                End If
                If Xom <> LicGeg(18) Then
                    LicGeg(18) = Xom : SchrijfLicentieGegevens()
                End If
            End If

            Fase = 956
            If JopBel Then
                XMLopslag = XKenmerk & ".xml"
            Else
                XMLopslag = XKenmerk & ".xml"
            End If

            Fase = 957
            Refresh()
            ' Outside history mode, the .XLH copy is made before the XML copy.
            If Not VanHist Then Call XLHmaken()
            Fase = 959

            Pause(2)

            If Strings.Right(Xom, 1) <> "\" Then Xom = Xom & "\"
            ' ErBnaam describes the copy in progress for error reports and is cleared once the
            ' copy succeeds.
            ErBnaam = "Kopieer " & Pad & WgNr & "\apgxml.tmp naar " & Xom & XKenmerk & ".xml"
            Try
                ' A failed copy gets its own message here instead of the general Catch. The
                ' buttons come back and the user is pointed to the other save buttons.
                FileSystem.FileCopy(Pad & WgNr & "\apgxml.tmp", Xom & XKenmerk & ".xml")
            Catch ex As Exception
                MessKop = "Fout " : MessBody = "Het opslaan in " & Xom & XMLopslag & " is niet gelukt. Controleer het adres en de naam.  " &
                               "Eventueel kunt u de XML opslaan via 1 van de knoppen Opslaan. " : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                KnoppenZien() : Exit Sub
            End Try
            ErBnaam = ""
            ' For JopBel files the work ends after the copy, without offering to start the
            ' program.
            If JopBel Then KnoppenZien() : Exit Sub

            Oude = "Aangifte is opgeslagen: " & Xom & XKenmerk & ".xml" : Oude += vbCr : Oude += "Wilt u nu LogiPoort (of LoonSom Connect) starten?"
            MessKop = "Aangifte via LogiPoort" : MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = vbYes Then
                ' The program path from LicGeg(17) is used when that file exists; otherwise the
                ' user picks one and the choice is stored. If the pick is cancelled, the old path
                ' is tried and its failure is reported below.
                Dim lp As String = LicGeg(17).Trim
                If Not IO.File.Exists(lp) Then
                    Dim fbd As New System.Windows.Forms.OpenFileDialog
                    fbd.DefaultExt = ".EXE"
                    fbd.Title = "Zoek LogiPoort.exe "

                    If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                        lp = fbd.FileName
                        LicGeg(17) = lp
                        SchrijfLicentieGegevens()
                    End If
                End If
                Fase = 4302
                ErBnaam = lp & " niet gevonden."
                ' A failed start shows its own message and restores the buttons.
                Try
                    System.Diagnostics.Process.Start(lp)
                Catch ex As Exception
                    MessKop = "Fout " : MessBody = "Het openen van " & lp & " is niet gelukt. Controleer het adres en de naam."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    KnoppenZien() : Exit Sub
                End Try
                ErBnaam = ""
            End If
            KnoppenZien()
            Oude = "VanBapi"
            If JopBel Then
                If Not JopWgLaatste = 1 Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception : ErModule = "LA(dn) - FrmPrLa - CmdXmlBapi_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sends the XML by mail. It copies the declaration to an .xml file, makes the .XLH copy,
    ''' writes a mail request with a fixed recipient and the XML attached, and starts the external
    ''' mail program under Pad.
    ''' </summary>
    Private Sub cmdLis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLis.Click
        Try
            ' The continued lines form one single-line If, so all of them, Exit Sub included, run
            ' only for demo and zero versions.
            If DemoVersie Or NULversie Then _
            MessKop = "LogiSal PA" : _
            MessBody = "U kunt met de demoversie niet echt indienen." : _
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information) : _
            KnoppenZien() : Exit Sub

            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlBapi.Visible = False
            CmdApgsite.Visible = False
            CmdEinde.Visible = False : cmdEmail.Visible = False
            Refresh()

            ' As in cmdXmlBapi_Click, VermoedFout is cleared before asking, so the question comes
            ' only once.
            If VermoedFout Then
                VermoedFout = False : _
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt indienen?" : _
               MessKop = "LogiSal LA" : MessBody = Oude : _
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question) : _
                If Antw = vbNo Then KnoppenZien() : Exit Sub
            End If

            Dim xml As String = XKenmerk
            ' A trailing ".XLH" in xml is replaced by ".xml"; both branches below then assign xml
            ' again.
            If Strings.Right(xml.ToUpper, 4) = ".XLH" Then xml = xml.Substring(0, xml.Length - 4) & ".xml"

            Dim bestand As String = AangifteZien

            ' In history mode, xml is built from XKenmerk before XKenmerk is rebuilt from the
            ' history file name. The history file itself is the source of the copy.
            If VanHist Then

                xml = XKenmerk & ".xml"

                Oude = AangifteZien : Dim VindSlash, Laatste As Integer
                Do
                    Laatste = VindSlash + 1
                    VindSlash = InStr(Laatste, Oude, "\")
                Loop Until VindSlash = 0
                Oude = Strings.Right(Oude, (Len(Oude) - Laatste) + 1)
                Oude = Strings.Left(Oude, Len(Oude) - 4) : XKenmerk = Oude
                bestand = AangifteZien
            Else
                ' The suffix strip happens only when XKenmerk ends in ".XLH". The full-path xml
                ' name is always built from the resulting XKenmerk.
                If Strings.Right(XKenmerk.ToUpper, 4) = ".XLH" Then _
                   XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
                xml = Pad & WgNr & "\" & XKenmerk & ".xml"

                ' Outside history mode, the source is the generated apgxml.tmp of the employer
                ' folder.
                bestand = Pad & WgNr & "\" & "apgxml.tmp"

            End If
            Fase = 956
            ErBnaam = bestand & " naar " & xml
            ' ErBnaam names source and target while FileCopy runs. A failure here goes to the
            ' general Catch.
            FileCopy(bestand, xml)
            ErBnaam = ""

            emailOnderwerp = XKenmerk & ".xml" : MailBnaam(1) = Pad & WgNr & "\" & xml : MailBnaam(2) = "Nee" : Fout = 0 : Oude = "niet meer"

            If Not VanHist Then Call XLHmaken()
            Fase = 959 : Pause(2)

            Oude = "VanLis"
            Dim XmlBestand As String
            Dim listofmessages As New List(Of SelnoDor.objMailGegevens)
            Dim objMail As New SelnoDor.objMailGegevens

            Fase = 10
            XmlBestand = xml

            Fase = 20
            objMail.Email = "aangifte@loonservice.example"
            objMail.Onderwerp = XKenmerk & ".xml"
            objMail.BodyTekst = "Bijgaand uw " & objMail.Onderwerp
            objMail.listAttachments.Add(XmlBestand)
            listofmessages.Add(objMail)

            ' As in cmdEmail_Click, the request is written before the program starts, and both use
            ' the login name.
            objMail.WriteFile(listofmessages, SelnoDor.objMailGegevens.eOptie.bcc, gebruiker.loginNaam)

            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"


            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)
            Fase = 972 : KnoppenZien()
            Fase = 973

        Catch ex As Exception : ErModule = "LA(dn) - FrmPrLa - CmdXmlLIS_Click" : ErPres()
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Decides how the form may close. JopBel closes at once, and history mode reopens FrmHist and
    ''' closes. After an XML was made SjowLevNiet is False, so FormClosed may show the copy
    ''' reminder; with a fatal, suspected or count error it is True and the reminder is skipped.
    ''' </summary>
    Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
        Try
            If JopBel Then Me.Close() : Exit Sub

            If VanHist Then
                FrmHist.Show()
                Me.Close()
            ElseIf LaXmlGemaakt Then
                SjowLevNiet = False : Me.Close()
            ElseIf FataalFout Then
                SjowLevNiet = True : Me.Close()
            ElseIf VermoedFout Then
                SjowLevNiet = True : Me.Close()
            ElseIf TellingFout Then
                SjowLevNiet = True : Me.Close()
            Else
                ' When no XML was made and no error flag is set, the user must confirm leaving
                ' without a declaration. No keeps the form open.
                Oude = "U heeft geen pensioenaangifte gemaakt. " : Oude += vbCr
                Oude += "Als u wel een pensioenaangifte wilt maken dan klikt u op de knop XML." : Oude += vbCr
                Oude += "Wilt u afsluiten zonder een pensioenaangifte te maken?"

                MessKop = "Geen PA gemaakt" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbNo Then Exit Sub

                ' The flags are cleared and the open-module marker for this user is written before
                ' the application quits.
                SjowLevNiet = True : If FataalFout Then SjowLevNiet = True
                VermoedFout = False : FataalFout = False : DataFout = False
                SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam)
                SelnoDor.GeneralFunctions.QuitApplication()
            End If
        Catch ex As Exception : ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the XML to the central folder from LicGeg(18) through XmlOpslaanOpSchijf.
    ''' </summary>
    Private Sub CmdCentraal_Click(sender As Object, e As EventArgs) Handles cmdCentraal.Click
        Try
            XmlOpslaanOpSchijf(LicGeg(18))
        Catch ex As Exception : ErModule = "APGolp - FrmPrLA - cmdCentraal_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the declaration XML to a file chosen in a save dialog that starts in XmlOpslagPlaats.
    ''' History mode copies the history file itself; otherwise the .XLH copy is made and apgxml.tmp
    ''' is copied. JopBel files skip the dialog and take the folder plus XKenmerk.
    ''' </summary>
    Sub XmlOpslaanOpSchijf(XmlOpslagPlaats As String)
        Try
            ' "C:\" is used when the given folder does not exist.
            If Not Directory.Exists(XmlOpslagPlaats) Then XmlOpslagPlaats = "C:\"
            ' XKenmerk is rebuilt or trimmed as in cmdXmlBapi_Click. This happens before the demo
            ' check, so XKenmerk changes even when the demo notice stops the method.
            If VanHist Then
                Oude = AangifteZien : Dim VindSlash, Laatste As Integer
                Do
                    Laatste = VindSlash + 1
                    VindSlash = InStr(Laatste, Oude, "\")
                Loop Until VindSlash = 0
                Oude = Strings.Right(Oude, (Len(Oude) - Laatste) + 1)
                Oude = Strings.Left(Oude, Len(Oude) - 4) : XKenmerk = Oude
            Else
                If Strings.Right(XKenmerk.ToUpper, 4) = ".XLH" Then _
                 XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
            End If

            ' This exit, and the one after the error question, leave the buttons as they were,
            ' because KnoppenNietZichtbaar has not run yet.
            If DemoVersie Or NULversie Then Oude = "U kunt met de demoversie de aangifte niet echt indienen." : MessKop = "LogiSal PA" : _
               MessBody = Oude : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub

            If VermoedFout Then _
            VermoedFout = False : _
            Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt maken?" : _
            MessKop = "LogiSal PA" : MessBody = Oude : _
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question) : _
            If Antw = vbNo Then Exit Sub


            KnoppenNietZichtbaar()
            Fase = 956
            ' From here on, both folders end in a backslash.
            If Strings.Right(Xom, 1) <> "\" Then Xom = Xom & "\"
            If Strings.Right(XmlOpslagPlaats, 1) <> "\" Then XmlOpslagPlaats = XmlOpslagPlaats & "\"
            SaveFileDialog1.Title = "Pensioenaangifte opslaan als"
            SaveFileDialog1.InitialDirectory = XmlOpslagPlaats
            ' The proposed name is XKenmerk without an extension, and the dialog shows only .xml
            ' files.
            SaveFileDialog1.FileName = XKenmerk
            SaveFileDialog1.Filter = "xml bestanden (*.xml)|*.xml"
            SaveFileDialog1.FilterIndex = 1

            ' In history mode the copy happens only when the dialog returns OK, because the
            ' continued lines form one If. Apostrophes are removed from the chosen name, so
            ' "a'b.xml" becomes "ab.xml". Either way the buttons come back and the method ends.
            If VanHist Then
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then _
                        XMLopslag = SaveFileDialog1.FileName.Replace("'", "") : _
                        ErBnaam = "Kopieer " & AangifteZien & " naar " & XMLopslag : _
                        FileIO.FileSystem.CopyFile(AangifteZien, XMLopslag, True) : _
                        MessKop = "PA" : _
                        MessBody = "PensioenAangifte is opgeslagen :" & XMLopslag : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien() : Exit Sub
            End If
            If JopBel Then
                XMLopslag = XmlOpslagPlaats & "\" & XKenmerk
            Else
                ' Fout is reset before each dialog, so the loop runs once unless Fout is set again
                ' in between. A cancel leaves XMLopslag empty.
                Do
                    Fout = 0
                    If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        XMLopslag = SaveFileDialog1.FileName.Replace("'", "")
                    Else
                        XMLopslag = ""
                    End If
                Loop Until Fout = 0
            End If
            Fase = 959

            ' An empty XMLopslag means nothing was chosen, and only the not-saved message appears.
            If XMLopslag <> "" Then
                Fase = 958
                If Not VanHist Then
                    ' The .XLH copy comes first; then apgxml.tmp is copied over any existing file
                    ' at the chosen place.
                    Call XLHmaken() : Pause(1)
                End If
                ErBnaam = "Kopieer " & Pad & WgNr & "\apgxml.tmp naar " & XMLopslag
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\apgxml.tmp", XMLopslag, True)
                ErBnaam = ""
                Fase = 961
                Oude = "PensioenAangifte is opgeslagen :" & XMLopslag : Oude += vbCr : Oude += "U zorgt zelf voor indiening."

                MessKop = "PA" : MessBody = Oude : _
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessKop = "PA" : MessBody = "PensioenAangifte is NIET opgeslagen." : _
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            KnoppenZien()

        Catch ex As Exception : ErModule = "LA(dn) - FrmPrLa - XmlOpslaanOpSchijf" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Hides the sending buttons and Einde while a save runs. KnoppenZien shows them again.
    ''' </summary>
    Sub KnoppenNietZichtbaar()
        Try

            ErBnaam = ""
            Fase = 0
            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlBapi.Visible = False : CmdApgsite.Visible = False
            CmdEinde.Visible = False : cmdEmail.Visible = False

        Catch ex As Exception : ErModule = "APGolp - FrmPrLa - KnoppenNietZichtbaar" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Releasing Ctrl ends the wheel-zoom mode set in KeyDown.
    ''' </summary>
    Private Sub Frm6PrLA_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
    End Sub
    ''' <summary>
    ''' True while Ctrl is held, as tracked by KeyDown and KeyUp.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' With Ctrl held, a negative wheel delta zooms out and any other delta zooms in. Without Ctrl
    ''' the wheel does nothing here.
    ''' </summary>
    Private Sub Frm6PrLA_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        If CtrlIsIn Then _
        If e.Delta < 0 Then Prev.PreviewPane.DoZoomOut() Else Prev.PreviewPane.DoZoomIn()
    End Sub
    ''' <summary>
    ''' The LhNr value from the file, set in Load when the tag is found.
    ''' </summary>
    Dim Lhnrtje As String
    Dim TotTeBetPr As Double
    ''' <summary>
    ''' The tooltip texts include WG(36) and Xom as they are when Load calls this, and a new ToolTip
    ''' is created on each call.
    ''' </summary>
    Private Sub SetToolTips()
        Dim Msg As New ToolTip()
        Try
            Fase = 0 : ErBnaam = ""
            Msg.SetToolTip(cmdXml, "Xml opslaan in de map Werkgever > Export > PDF (als aangegeven). : " & WG(36))
            Msg.SetToolTip(cmdCentraal, "Xml opslaan in map menu Instellingen > Gegevens Licentiehouder (als aangegeven): " & Xom)
            Msg.SetToolTip(cmdXmlBapi, "Xml opslaan in map LogiPoort (menu Instellingen > gegevens Licentiehouder (onderin)." & Xom)
            Msg.SetToolTip(CmdApgsite, "Internet link voor upload starten.")
            Msg.SetToolTip(cmdLis, "Aangifte in XML formaat e-mailen naar LIS (aangifte@loonservice.example)")

        Catch ex As Exception : ErModule = "APGolp - FrmPrLa - SetToolTips" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the upload page in the default browser when keuzeMenu is "64" or "70". Other values do
    ''' nothing.
    ''' </summary>
    Private Sub CmdApgsite_Click(sender As Object, e As EventArgs) Handles CmdApgsite.Click
        Try
            If instellingen.keuzeMenu = "64" Then
                System.Diagnostics.Process.Start("https://mftaa.renlavio.nl/workstation/xfbwsuser/index.html")
            ElseIf instellingen.keuzeMenu = "70" Then
                System.Diagnostics.Process.Start("https://mftaa.renlavio.nl/workstation/xfbwsuser/index.html")

            End If
        Catch ex As Exception : ErModule = "APGolp - FrmPrLa - CmdApgsite" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Set by PrintKopTabelRENLAVIO while it builds the header.
    ''' </summary>
    Dim TijdvakNaam As String = ""

    ''' <summary>
    ''' Lists at most the first 20 of Pft error texts from PrFouten, which is 1-based, one per row
    ''' under a title row. A page break follows the table, and nothing is added when Pft is 0.
    ''' </summary>
    Private Sub PrintTabelFoutmeldingen()
        Try
            Fase = 3
            If Pft = 0 Then Exit Sub

            Fase = 5
            Dim T4 As C1.C1Preview.RenderTable = New C1.C1Preview.RenderTable(CP)

            Fase = 7
            Dim Pntr As Integer = Pft
            If Pntr > 20 Then Pntr = 20 'het maximum in de print

            Fase = 9
            With T4
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                ' The title row is shaded grey unless the seventeenth character of WG(40) is "1".
                ' Mid on a shorter value gives "", so a short WG(40) is shaded. The tables below
                ' use the same rule.
                If Mid$(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.FitChildren
                .Width = C1.C1Preview.Unit.Auto

                .Cols(0).Width = "180mm"

                .Style.GridLines.All = New C1.C1Preview.LineDef(("0pt"), Color.Gray)

                ' RowGroups(0, 1) makes row 0 a header that repeats on each page the table covers.
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Fase = 124
                .Cells(0, 0).Text = "Foutmeldingen (het nummer links is het werknemernummer):"
                Dim rij As Integer
                For rij = 1 To Pntr
                    .Cells(rij, 0).Text = PrFouten(rij)
                Next rij
                Fase = 125
            End With
            Fase = 135
            CP.Body.Children.Add(T4)

        Catch ex As Exception : ErModule = "Renlavio - Frm6PrLa - Sub PrintTabelFoutmeldingen" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Collects the inkomstenperiodeIntrekking blocks inside TA1..TA2 into row 0 of IntrekP,
    ''' IntrekN, IntrekS and IntrekD, numbered from 1 by IntrekTeller(0). The table and its title
    ''' are printed only when at least one was counted.
    ''' </summary>
    Private Sub PrintTabelIntrekkingen()
        Try
            IntrekTeller(0) = 0
            ' Co2 takes the end of the levering block, so every search stays within TA1..TA2.
            Co2 = TA2
            Dim zoekVanaf As Integer = TA1
            ' The body runs once even when there is no block. Each pass starts one line after the
            ' previous closing tag, and the loop ends when no opening tag is found.
            Do
                Z1 = ZoekInX("<inkomstenperiodeIntrekking>", zoekVanaf, Co2)
                Z2 = ZoekInX("</inkomstenperiodeIntrekking>", Z1, Co2)
                If Z1 > 0 And Z2 > 0 Then
                    Fase = 710
                    ' The count rises only when a personeelsnummer is present. The other three
                    ' fields are stored at the current count, so they land in the row of that
                    ' number.
                    Z3 = ZoekInX("<personeelsnummer>", Z1, Z2) : If Z3 > 0 Then _
                       IntrekTeller(0) += 1 : _
                      IntrekP(0, IntrekTeller(0)) = Mid$(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<nummer>", Z1, Z2) : If Z3 > 0 Then _
                       IntrekN(0, IntrekTeller(0)) = Mid$(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<bsn>", Z1, Z2) : If Z3 > 0 Then _
                       IntrekS(0, IntrekTeller(0)) = Mid$(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<datumAanvangInkomstenperiode>", Z1, Z2) : If Z3 > 0 Then _
                        IntrekD(0, IntrekTeller(0)) = Mid$(Ber(Z3), P1, P2 - P1)
                End If
                zoekVanaf = Z2 + 1
            Loop While Z1 > 0

            If IntrekTeller(0) > 0 Then
                Dim msg As C1.C1Preview.RenderText = New C1.C1Preview.RenderText(CP)
                With msg
                    .Y = "prev.bottom + 10mm"
                    With .Style
                        .Font = New Drawing.Font(CP.Style.Font.FontFamily, 7)
                        .FontBold = True
                    End With
                    .X = "20mm"
                    .Text = "Intrekkingen:"
                End With

                CP.Body.Children.Add(msg)

                Dim T5 As C1.C1Preview.RenderTable = New C1.C1Preview.RenderTable(CP)

                Dim Rij As Integer = IntrekTeller(0) : Dim Kol As Integer = 3
                Dim tel As Integer
                ' alfa has rows 0 to IntrekTeller(0) and columns 0 to 3. Row 0 is the heading and
                ' each withdrawal fills one row, so two blocks give a 3 by 4 array.
                Dim alfa(Rij, Kol) As String
                alfa(0, 0) = "PersNr" : alfa(0, 1) = "NumIV" : alfa(0, 2) = "BSN" : alfa(0, 3) = "Datum Aanvang"

                For tel = 1 To IntrekTeller(0)
                    alfa(tel, 0) = IntrekP(0, tel) : alfa(tel, 1) = IntrekN(0, tel) : alfa(tel, 2) = IntrekS(0, tel) : alfa(tel, 3) = IntrekD(0, tel)
                Next

                With T5
                    ' A page break follows the table, the four columns are 30 mm each, and the
                    ' heading repeats on each page.
                    .BreakAfter = C1.C1Preview.BreakEnum.Page
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    .Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                    .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                    If Mid$(WG(40), 17, 1) <> "1" Then
                        .Rows(0).Style.BackColor = Color.LightGray
                    End If

                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = C1.C1Preview.TableSizingModeEnum.FitChildren
                    .Width = C1.C1Preview.Unit.Auto

                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "30mm"
                    .Cols(2).Width = "30mm"
                    .Cols(3).Width = "30mm"

                    .Style.GridLines.All = New C1.C1Preview.LineDef(("0.5pt"), Color.Gray)

                    .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                    For row = 0 To Rij
                        For col = 0 To Kol
                            .Cells(row, col).Text = alfa(row, col)
                        Next col
                    Next row
                End With
                CP.Body.Children.Add(T5)
            End If

        Catch ex As Exception : ErModule = "RENLAVIO - Frm6PrLa - Sub PrintTabelIntrekkingen" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' One row per pensioenVerzekeringverhouding of each inkomstenverhouding in the leveringRENLAVIO
    ''' block; an employee without one gets a row of its own. The last row totals the premie.
    ''' </summary>
    Private Sub PrintTabelPerWerknemer()
        Try
            ErBnaam = ""
            Fase = 111
            ' Tb collects the rows as string arrays first, so the row count is known when the
            ' cells are filled below.
            Dim Tb As New List(Of String())
            Tb.Add({"Werknemer", "Product", "DatAanv", "DatEind", "ProductLoon", "Grondslag", "Premie", "Uren"})
            Dim TotPremie As Double = 0
            Dim ZoekVanaf As Integer = TA1
            Do
                Fase = 161
                ' Each inkomstenverhouding is searched from the line after the previous one's
                ' closing tag. A missing closing tag lets the block run to TA2.
                Z1 = ZoekInX("<inkomstenverhouding>", ZoekVanaf, TA2)
                If Z1 = 0 Then Exit Do
                Z2 = ZoekInX("</inkomstenverhouding>", Z1, TA2)
                If Z2 = 0 Then Z2 = TA2
                Oude = ""
                ' The employee label is personeelsnummer and bsn joined by two spaces; either part
                ' is left out when its tag is missing.
                Z3 = ZoekInX("<personeelsnummer>", Z1, Z2) : If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<bsn>", Z1, Z2) : If Z3 > 0 Then Oude &= "  " & Mid(Ber(Z3), P1, P2 - P1)
                Dim Werknemer As String = Oude
                Dim Rijen As Integer = 0
                ' J2 starts at the employee's opening line and, after each row, moves one past the
                ' closing tag. The next search then finds the following
                ' pensioenVerzekeringverhouding within Z1..Z2.
                J2 = Z1
                Do
                    Fase = 201
                    J1 = ZoekInX("<pensioenVerzekeringverhouding>", J2, Z2)
                    If J1 = 0 Then Exit Do
                    J2 = ZoekInX("</pensioenVerzekeringverhouding>", J1, Z2)
                    If J2 = 0 Then J2 = Z2
                    Dim Rij(7) As String
                    ' Only the first row of an employee names the employee.
                    If Rijen = 0 Then Rij(0) = Werknemer
                    ' The product column joins productkeuze and productvariant with a dash: "A"
                    ' and "B" give "A-B", and a variant alone gives "-B".
                    Z3 = ZoekInX("<productkeuze>", J1, J2) : If Z3 > 0 Then Rij(1) = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<productvariant>", J1, J2) : If Z3 > 0 Then Rij(1) &= "-" & Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<datumAanvang>", J1, J2) : If Z3 > 0 Then Rij(2) = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<datumEinde>", J1, J2) : If Z3 > 0 Then Rij(3) = Mid(Ber(Z3), P1, P2 - P1)
                    ' Val reads the text with a dot as the decimal sign and stops at the first
                    ' character it cannot use. FormatNumber then shows two decimals without digit
                    ' grouping, so "1234.5" becomes "1234.50" where the decimal sign is a dot.
                    Z3 = ZoekInX("<productLoon>", J1, J2) : If Z3 > 0 Then Rij(4) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False)
                    Z3 = ZoekInX("<premiegrondslag>", J1, J2) : If Z3 > 0 Then Rij(5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False)
                    Z3 = ZoekInX("<premie>", J1, J2)
                    If Z3 > 0 Then
                        Rij(6) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False)
                        ' The total adds the unrounded values, not the two-decimal texts. Two
                        ' premiums of 1.004 show as 1.00 each, while the total 2.008 shows as
                        ' 2.01.
                        TotPremie += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                    Z3 = ZoekInX("<uren>", J1, J2) : If Z3 > 0 Then Rij(7) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False)
                    Tb.Add(Rij)
                    Rijen += 1
                    J2 += 1
                Loop
                ' An employee without any pensioenVerzekeringverhouding still gets one row holding
                ' only the label.
                If Rijen = 0 Then Tb.Add({Werknemer, "", "", "", "", "", "", ""})
                ZoekVanaf = Z2 + 1
            Loop
            ' The closing row places the premium total under the Premie column.
            Tb.Add({"Totaal premie", "", "", "", "", "", FormatNumber(TotPremie, 2, False, False), ""})

            Fase = 364
            Dim T2 As C1.C1Preview.RenderTable = New C1.C1Preview.RenderTable(CP)
            With T2
                .BreakAfter = C1.C1Preview.BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                If Mid$(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.FitChildren
                .Width = C1.C1Preview.Unit.Auto
                ' The eight columns add up to 158 mm: 35, 15, 18, 18, 20, 20, 18 and 14. Numbers
                ' are right-aligned; only the first column is left-aligned.
                .Cols(0).Width = "35mm" : .Cols(1).Width = "15mm" : .Cols(2).Width = "18mm" : .Cols(3).Width = "18mm"
                .Cols(4).Width = "20mm" : .Cols(5).Width = "20mm" : .Cols(6).Width = "18mm" : .Cols(7).Width = "14mm"
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Style.GridLines.All = New C1.C1Preview.LineDef(("0.5pt"), Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                ' Each Tb entry has eight elements, which the inner loop relies on.
                For row = 0 To Tb.Count - 1
                    For col = 0 To 7
                        .Cells(row, col).Text = Tb(row)(col)
                    Next col
                Next row
            End With
            CP.Body.Children.Add(T2)

        Catch ex As Exception : ErModule = "RENLAVIO - Frm6PrLa - Sub PrintTabelPerWerknemer" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' One row per collectievePensioenVerzekeringsgegevensLevering (the product totals of the
    ''' levering) and a last row with the totals of all products.
    ''' </summary>
    Private Sub PrintTabelTotalen()
        Try
            ErBnaam = ""
            Fase = 111
            Dim Tb As New List(Of String())
            Tb.Add({"Product", "ProductLoon", "Grondslag", "Premie"})
            ' Tot uses indexes 1 to 3, like the amount columns. Index 0 stays 0 because column 0
            ' is the product.
            Dim Tot(3) As Double
            Dim ZoekVanaf As Integer = TA1
            Do
                Z1 = ZoekInX("<collectievePensioenVerzekeringsgegevensLevering>", ZoekVanaf, TA2)
                If Z1 = 0 Then Exit Do
                Z2 = ZoekInX("</collectievePensioenVerzekeringsgegevensLevering>", Z1, TA2)
                If Z2 = 0 Then Z2 = TA2
                Dim Rij(3) As String
                Z3 = ZoekInX("<productkeuze>", Z1, Z2) : If Z3 > 0 Then Rij(0) = Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<productvariant>", Z1, Z2) : If Z3 > 0 Then Rij(0) &= "-" & Mid(Ber(Z3), P1, P2 - P1)
                ' Veld(0) is empty so that Veld(col) lines up with Rij(col) and Tot(col) for col 1
                ' to 3. For col 3 the search is "<premie>", which fills the Premie column and adds
                ' to Tot(3).
                Dim Veld() As String = {"", "<productLoon>", "<premiegrondslag>", "<premie>"}
                For col = 1 To 3
                    Z3 = ZoekInX(Veld(col), Z1, Z2)
                    If Z3 > 0 Then
                        Rij(col) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False)
                        Tot(col) += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                Next
                Tb.Add(Rij)
                ZoekVanaf = Z2 + 1
            Loop
            ' The last row shows the three sums with two decimals.
            Tb.Add({"Totaal", FormatNumber(Tot(1), 2, False, False), FormatNumber(Tot(2), 2, False, False), FormatNumber(Tot(3), 2, False, False)})

            Fase = 364
            Dim T3 As C1.C1Preview.RenderTable = New C1.C1Preview.RenderTable(CP)
            With T3
                .BreakAfter = C1.C1Preview.BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                If Mid$(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.FitChildren
                .Width = C1.C1Preview.Unit.Auto
                ' Four columns of 25 mm make 100 mm in all, and the heading row repeats on each
                ' page.
                For col = 0 To 3 : .Cols(col).Width = "25mm" : Next
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Style.GridLines.All = New C1.C1Preview.LineDef(("0.5pt"), Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                For row = 0 To Tb.Count - 1
                    For col = 0 To 3
                        .Cells(row, col).Text = Tb(row)(col)
                    Next col
                Next row
            End With
            CP.Body.Children.Add(T3)

        Catch ex As Exception : ErModule = "RENLAVIO - Frm6PrLa - Sub PrintTabelTotalen" : ErPres()
        End Try
    End Sub

End Class
