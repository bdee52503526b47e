' Builds and shows a print preview of a pension declaration read from an XML message, and offers
' ways to print, export and hand in that declaration. On load the form reads the declaration into
' the shared line buffer Ber. PrintDocUPA then appends these sections to the C1 document CP, each
' placed below the previous element: a header table, a per-employee table, withdrawals, totals per
' product and error messages. The buttons print CP, export it as a PDF, copy the XML to a folder,
' or mail it. Most of them hide the action buttons while they work and bring them back with
' KnoppenZien. Much of the state is shared with the rest of the program (VanHist, the error flags,
' XKenmerk, WG, LicGeg, Fase). The flags VanHist, FataalFout, VermoedFout and Tellingfout decide
' which actions are offered and how closing behaves.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSal.ReportFunctions
Imports LogiSal.ReportLayOutItems
Imports C1.Win.C1Preview
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports System.IO


Public Class Frm6PrLA
    ''' <summary>
    ''' Helper that styles the preview control and sets margins and the header and footer on CP.
    ''' reportItems holds its default layout items; they are loaded in Load before PrintDocUPA
    ''' passes them to SetHeaderFooter.
    ''' </summary>
    Dim ReportFunctions As New SelnoDor.ReportFunctions
    Dim reportItems As SelnoDor.ReportLayOutItems = Nothing
    ''' <summary>
    ''' True while the Ctrl key is held down. KeyDown sets it, KeyUp clears it, and the mouse-wheel
    ''' handler reads it to zoom instead of scroll.
    ''' </summary>
    Dim CtrlIsIn As Boolean
    ''' <summary>
    ''' Payroll-tax number taken from the &lt;LhNr&gt; element during Load; it stays empty when the
    ''' element is absent.
    ''' </summary>
    Dim Lhnrtje As String
    ''' <summary>
    ''' Running sum of the raw PremieTot values. PrintTabelPerWerknemer resets it, fills it, and
    ''' prints it as its last row.
    ''' </summary>
    Dim TotTeBetPr As Double
    ''' <summary>
    ''' Set by PrintKopTabelUPA to the start and end date of the period, joined by " tm ".
    ''' </summary>
    Dim TijdvakNaam As String = ""

    ''' <summary>
    ''' Period label built in Load: "Maand-" plus the Dutch month name for a monthly period,
    ''' otherwise "4wk" plus the two month digits of the start date.
    ''' </summary>
    Dim TijdvakSoort As String = ""

    ''' <summary>
    ''' Keyboard handling for the form. Enter is turned into Tab so it moves to the next control. F1
    ''' and F2 open HelpLink. PageUp and PageDown scroll the preview, and numeric-pad plus and minus
    ''' zoom it; the navigation keys are suppressed so no other control handles them.
    ''' </summary>
    Private Sub FrmPrLA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The shared step markers are reset at the start of the handler, as in the other
            ' handlers, so they describe only this action.
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(HelpLink)
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                Dim N As Integer = 0
                ' One DoScrollDown moves the preview a single small step, so it is repeated 113
                ' times to make PageDown jump much further. The count is fixed and does not depend
                ' on zoom or page size.
                Do Until N = 113
                    Prev.PreviewPane.DoScrollDown()
                    N += 1
                Loop
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                Dim N As Integer = 0
                Do Until N = 113
                    Prev.PreviewPane.DoScrollUp()
                    N += 1
                Loop
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            ErModule = "LA(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Load order matters: layout and colours first, then button visibility from the error flags,
    ''' then reading the XML, then deriving the period label, and only then building the document
    ''' with Doe and showing a warning if needed.
    ''' </summary>
    Private Sub FrmPrLA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' A failure to bring the window to the front is ignored, so it never stops the report
            ' from being built.
            Try
                Me.BringToFront()
            Catch ex As Exception

            End Try

            Fase = 0
            ErBnaam = ""
            Fase = 3
            ReportFunctions.SetPreviewControlButtons(Prev)

            GeneralFunctions.GetReportPosition(Me)

            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)

            'Knopkleur
            Dim kleur As Integer
            Dim aant As Integer
            Dim eindPos As Integer
            Dim U1 As String
            Fase = 123

            ' The button colour is the number between "/KNO" and the next "/" in the settings
            ' string. Example: for "/KNO255/", InStr returns 1 and aant becomes 4, which as a
            ' zero-based Substring index points just past the "O". The next "/" is at position 8,
            ' so the length is 8-4-1 = 3 and kleur becomes 255.
            U1 = instellingen.KnoppenHoofdmenu
            aant = InStr(U1, "/KNO", CompareMethod.Binary) + 3
            eindPos = InStr(aant + 1, U1, "/")
            ' Assigning the substring to an Integer converts it implicitly. Text that is not a
            ' number raises an error, which the catch below reports, and the remaining layout
            ' steps are then skipped.
            kleur = U1.Substring(aant, eindPos - aant - 1)

            ' When the /KNO value equals 123456, the number after "/LOA" is used instead, parsed
            ' the same way.
            If kleur = 123456 Then
                aant = InStr(U1, "/LOA", CompareMethod.Binary) + 3
                eindPos = InStr(aant + 1, U1, "/")
                kleur = U1.Substring(aant, eindPos - aant - 1)
            End If

            ' FromOle reads the number as an OLE colour whose low byte is red, so 255 gives pure
            ' red.
            cmdPrint.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdSetup.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdPDF.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdLis.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            CmdUpaSite.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdEmail.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdXml.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdXmlLP.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            cmdCentraal.BackColor = Drawing.ColorTranslator.FromOle(kleur)
            CmdEinde.BackColor = Drawing.ColorTranslator.FromOle(kleur)

            Fase = 129
            'Kleur form
            Me.BackColor = Color.White

            'report kleur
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
            Me.Text = "UPA " & UitvoerderKorteNaam & " " & Jaar & WgNaam
            CmdUpaSite.Image = Nothing
            CmdUpaSite.Text = "PF"


            ' With a fatal error or a count error, only printing, print setup, PDF export and
            ' leaving stay possible. Every action that produces or sends the declaration file is
            ' hidden.
            If FataalFout Then
                'Alleen kunnen printen en daarna afsluiten
                Fase = 4

                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdLis.Visible = False
                cmdXmlLP.Visible = False
                CmdUpaSite.Visible = False
                cmdEmail.Visible = False

            ElseIf Tellingfout Then
                'Alleen kunnen printen en daarna afsluiten
                Fase = 6
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdLis.Visible = False
                cmdXmlLP.Visible = False
                CmdUpaSite.Visible = False
                cmdEmail.Visible = False

            Else
                ' For a declaration opened from history, the e-mail button keeps whatever
                ' visibility it already had, while the other output actions are shown.
                If VanHist Then
                    Fase = 8
                    cmdXml.Visible = True
                    cmdCentraal.Visible = True
                    cmdXmlLP.Visible = True
                    CmdUpaSite.Visible = True
                    cmdLis.Visible = True
                Else
                    cmdXmlLP.Visible = True
                    CmdUpaSite.Visible = True
                    cmdXml.Visible = True
                    cmdCentraal.Visible = True
                    cmdEmail.Visible = True
                    cmdLis.Visible = True
                End If
            End If

            Fase = 10
            ' The shared wage and contribution totals are zeroed before the declaration is read
            ' again.
            ETIngLbPh = 0 : ETBijdrZvw = 0 : WgIngLbPh = 0 : ETBijdrZvw = 0 : WgWghZvw = 0
            Tweedekeer = False
            Fase = 6
            ' AangifteZien is the path of the declaration file. LeesXML fills the line buffer Ber
            ' and its last index BerLaatste, which every ZoekInX search below and in the print
            ' routines reads, so it must run before Doe.
            ErBnaam = AangifteZien
            LeesXML(ErBnaam, False, False)

            Fase = 10

            'Tijdvaknummer
            Dim Z1 As Integer
            Oude = "Geen LH nummer aangetroffen in bestand"
            ' ZoekInX returns the index of the matching line, or 0 when nothing matches. The
            ' element text is then cut from Ber of that line between positions P1 and P2, the
            ' pattern used throughout this form.
            Z1 = ZoekInX("<LhNr>", 1, BerLaatste)
            If Z1 > 0 Then
                Oude = Mid(Ber(Z1), P1, P2 - P1)
                Lhnrtje = Oude
            End If

            Fase = 15
            ' Only the first 25 lines are searched for the period code and the first 30 for the
            ' start date, since these header elements come before the employee data.
            Z1 = ZoekInX("TvkCd", 1, 25)

            If Z1 > 0 Then
                Oude = Mid(Ber(Z1), P1, P2 - P1)
                ' Any code other than "MND" is treated as a four-week period.
                If Oude = "MND" Then TijdvakSoort = "Maand-" Else TijdvakSoort = "4wk"

                Z1 = ZoekInX("DatAanvTv", 1, 30)
                If Z1 > 0 Then
                    Oude = Mid(Ber(Z1), P1, P2 - P1)
                    ' Characters 6 and 7 of the start date are its month part in year-month-day
                    ' form. With month "03", a monthly period becomes "Maand-Maart" and a
                    ' four-week one "4wk03".
                    Oude = Mid(Oude, 6, 2)
                    If TijdvakSoort = "Maand-" Then
                        Select Case Oude
                            Case "01" : TijdvakSoort &= "Januari"
                            Case "02" : TijdvakSoort &= "Februari"
                            Case "03" : TijdvakSoort &= "Maart"
                            Case "04" : TijdvakSoort &= "April"
                            Case "05" : TijdvakSoort &= "Mei"
                            Case "06" : TijdvakSoort &= "Juni"
                            Case "07" : TijdvakSoort &= "Juli"
                            Case "08" : TijdvakSoort &= "Augustus"
                            Case "09" : TijdvakSoort &= "September"
                            Case "10" : TijdvakSoort &= "Oktober"
                            Case "11" : TijdvakSoort &= "November"
                            Case "12" : TijdvakSoort &= "December"
                        End Select
                    Else
                        TijdvakSoort &= Oude

                    End If
                End If
            End If


            Fase = 20
            ' Finds where "SALARIS" occurs in the upper-cased path, so the search for "PA" starts
            ' after it. When it is absent, the search starts at the first character.
            Z1 = InStr(UCase(AangifteZien), "SALARIS")
            If Z1 < 1 Then
                Z1 = 1
            Else
                Z1 = Z1 + 6
            End If
            Fase = 8
            P1 = InStr(Z1, AangifteZien, "PA")
            If P1 > 0 And P1 < Len(AangifteZien) - 2 Then
                'hoofdletter J of N achter PA of N?
                Oude = Mid(AangifteZien, P1 + 4, 2)
            End If
            Fase = 12

            ' Builds and lays out the report. It must come after the XML has been read and the
            ' header data derived above.
            Doe()


            ' Only a fresh declaration with suspected errors, but no fatal or count error, gets a
            ' message that the XML can still be made. History views and the other cases pass
            ' without a message.
            If VanHist = False And FataalFout = False And VermoedFout = False And Tellingfout = False Then
                Fase = 50
            ElseIf VanHist = False And FataalFout = False And VermoedFout = True And Tellingfout = False Then
                Fase = 60
                Oude = "Er zijn vermoedelijk fouten geconstateerd en die staan op de print."
                Oude &= vbLf & vbCr
                Oude &= "Toch kunt u het bestand met de pensioenaangifte maken als u dat beslist wenst. Klik dan op de knop XML."
                Oude &= vbLf & vbCr
                Oude &= "Wij adviseren u evenwel om de fouten te herstellen."
                MessageBox.Show(Oude)
            Else
                Fase = 70
            End If
            SetToolTips()

            Prev.PreviewPane.Focus()
        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Repaints on activation so the preview is drawn again when the form comes back to the front.
    ''' </summary>
    Private Sub FrmPrLA_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Fase = 2
            Refresh()

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - FormActivated"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' PrintDocUPA fills CP and calls Generate at its end; Reflow then runs the layout of the
    ''' generated document again for the preview.
    ''' </summary>
    Sub Doe()
        Try

            PrintDocUPA()
            CP.Reflow()

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - Sub Doe"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the preview control sized to the form whenever the form is resized.
    ''' </summary>
    Private Sub FrmPrLA_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - FrmPrLA_Resize"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The button is disabled and the wait cursor shown while printing, so a second click cannot
    ''' start another print job.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Refresh()

            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - CmdPrint_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Refresh()
            ' Opens the print dialog for CP, so a printer and its settings can be chosen before
            ' printing.
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - CmdSetup_Click"
            ErPres()
        End Try

    End Sub

    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try

            Dim J1 As Integer
            Fase = 0
            Dim startDeel As Integer = InStr(XKenmerk, UitvoerderKorteNaam)
            ' The suggested file name keeps 11 characters of XKenmerk starting at its first "J".
            ' Example: WgNr "007" and XKenmerk "ABCJKLMNOPQRSTU" give J1 = 4, core "JKLMNOPQRST"
            ' and name "007UPAJKLMNOPQRST.pdf". Without a "J", J1 is 0, Mid raises an error and
            ' the catch reports it.
            J1 = InStr(XKenmerk, "J")
            Dim CoreXKenmerk As String = Mid(XKenmerk, J1, 11)
            ErBnaam = WgNr & "UPA" & CoreXKenmerk & ".pdf"


            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam

            Fase = 4
            ' WG(36) is the employer's export folder. The dialog falls back to the root of the C
            ' drive when that folder does not exist.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            Fase = 5
            ' A "1" at position 40 of WG(40) means the password question is skipped; padding with
            ' 40 spaces keeps the check valid on a shorter string. Together with a non-empty
            ' stored password in WG(39), the title tells the user the PDF will be protected.
            If (WG(40) & Space(40)).Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If

            Fase = 5
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Fase = 10
                Dim metWw As Boolean = False
                Dim Ww As String = WG(39)
                ' Pads WG(40) in place so the Substring(39, 1) calls below cannot fail on a short
                ' string.
                If WG(40).Length < 40 Then WG(40) &= Space(40)

                ' With the question switched off, the stored password decides: an empty one gives
                ' a plain PDF, anything else an encrypted one.
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        metWw = False
                    Else
                        metWw = True
                    End If

                Else
                    ' Otherwise the password dialog is shown, prefilled with the stored password.
                    ' Its "don't ask" box is written into position 40 of WG(40). The employer
                    ' record is saved once when that flag changed, or when a different password
                    ' was typed with the save box checked.
                    Dim frm_PdfWw As New frm_PdfWachtwoord
                    Fase = 12
                    frm_PdfWw.txtWw.Text = WG(39).Trim
                    frm_PdfWw.ShowDialog()
                    Dim doeSchread As Boolean = False
                    Dim NWNV As String = "0"
                    If frm_PdfWw.ChkNietVragen.Checked Then NWNV = "1"
                    If WG(40).Substring(39, 1) <> NWNV Then
                        WG(40) = VervangDeelString(WG(40), 40, NWNV)
                        doeSchread = True
                    End If
                    If (frm_PdfWw.txtWw.Text.Trim <> WG(39).Trim) And frm_PdfWw.chkOpslaan.Checked Then
                        WG(39) = frm_PdfWw.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf doeSchread Then
                        SchrijfWgStam()
                    End If
                    ' Any non-empty typed password is used for this export, even when it is not
                    ' saved. An empty one leaves metWw False and the export is unprotected.
                    If frm_PdfWw.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        metWw = True
                        Ww = frm_PdfWw.txtWw.Text.Trim
                    End If
                    frm_PdfWw.Dispose()
                End If

                ' The protected export requires the user password to open the file. It blocks
                ' editing of content and annotations but still allows copying text; the exporter's
                ' own options dialog is suppressed.
                If metWw Then
                    Fase = 18
                    ' TryCast yields Nothing if the provider returns a different exporter type.
                    ' The next line then throws, and the catch reports it.
                    Dim pdf As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
                    pdf.Document = CP
                    pdf.Security.UserPassword = Ww
                    pdf.Security.AllowEditContent = False
                    pdf.Security.AllowEditAnnotations = False
                    pdf.Security.AllowCopyContent = True
                    pdf.ShowOptions = False
                    pdf.Export(SaveFileDialog1.FileName)
                Else
                    Fase = 27
                    ErBnaam = SaveFileDialog1.FileName
                    Fase = 29
                    CP.Export(ErBnaam)
                End If
                Pause(2)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - CmdPDF_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' From history the form simply closes. Otherwise it goes through the exit checks of
    ''' CmdEinde_Click, which may end the whole application.
    ''' </summary>
    Private Sub cmdTerug_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            If VanHist Then
                Me.Close()
            Else
                CmdEinde_Click(sender, e)
            End If

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - cmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window position first. For a fresh declaration where SjowLevNiet is False, it then
    ''' reminds the user to make a copy, unless position 5 of WG(43) is "1". The five spaces
    ''' appended keep Mid valid on a short string.
    ''' </summary>
    Private Sub FrmPrLA_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            GeneralFunctions.SetReportPosition(Me)

            If SjowLevNiet = False And VanHist = False Then
                If Mid(WG(43) & "     ", 5, 1) <> "1" Then
                    Oude = "Volgens de leveringsvoorwaarden bent u verplicht en in uw eigen belang adviseren wij u "
                    Oude &= "een niet-overschrijfbare kopie te maken van deze administratie."
                    Oude &= vbCr
                    Oude &= "U kunt een zip-kopie maken via het menu Beheer."
                    Oude &= vbCr
                    Oude &= "U bent verantwoordelijk voor de aangifte en dient deze te controleren."
                    MessKop = "Kopie"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Only when multiUser has exactly this value are the last-opened and ordering settings
            ' copied into the user record. The settings file is written in every case.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - FrmPrLA_FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports CP to a fixed PDF path in the employer folder, using the same password rules as
    ''' cmdPDF_Click. It then writes a mail job with that PDF attached, addressed to WG(10), and
    ''' starts SyteRex.exe from the program folder with the login name as argument.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try

            Dim PdfNaam As String
            Fase = 0
            ErBnaam = ""

            Dim listMails As New List(Of objMailGegevens)
            Dim Mail As New objMailGegevens
            Fase = 10
            ' Example: with Pad "C:\LS\" and WgNr "007", the file is
            ' C:\LS\007\LMail007Pensioenaangifte.pdf.
            PdfNaam = SelnoDor.GeneralFunctions.Pad & WgNr & "\LMail" & WgNr & "Pensioenaangifte.pdf"
            Dim metWw As Boolean = False
            Dim Ww As String = WG(39)
            If WG(40).Length < 40 Then WG(40) &= Space(40)

            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    metWw = False
                Else
                    metWw = True
                End If

            Else
                Dim frm_PdfWw As New frm_PdfWachtwoord
                Fase = 12
                frm_PdfWw.txtWw.Text = WG(39).Trim
                frm_PdfWw.ShowDialog()
                Dim doeSchread As Boolean = False
                Dim NWNV As String = "0"
                If frm_PdfWw.ChkNietVragen.Checked Then NWNV = "1"
                If WG(40).Substring(39, 1) <> NWNV Then
                    WG(40) = SelnoDor.GeneralFunctions.VervangDeelString(WG(40), 40, NWNV)
                    doeSchread = True
                End If
                If (frm_PdfWw.txtWw.Text.Trim <> WG(39).Trim) And frm_PdfWw.chkOpslaan.Checked Then
                    WG(39) = frm_PdfWw.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf doeSchread Then
                    SchrijfWgStam()
                End If
                If frm_PdfWw.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    metWw = True
                    Ww = frm_PdfWw.txtWw.Text.Trim
                End If
                frm_PdfWw.Dispose()
            End If

            If metWw Then
                Fase = 18
                Dim pdf As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
                pdf.Document = CP
                pdf.Security.UserPassword = Ww
                pdf.Security.AllowEditContent = False
                pdf.Security.AllowEditAnnotations = False
                pdf.Security.AllowCopyContent = True
                pdf.ShowOptions = False
                pdf.Export(PdfNaam)
            Else
                CP.Export(PdfNaam, True)
            End If
            ' The subject is "Pensioenaangifte" plus the trimmed employer name from WG(1), and the
            ' body text repeats that subject.
            Mail.Email = WG(10).Trim
            Mail.Onderwerp = "Pensioenaangifte " & WG(1).Trim
            Mail.BodyTekst = "Bijgaand uw " & Mail.Onderwerp
            Mail.listAttachments.Add(PdfNaam)
            listMails.Add(Mail)
            ' The job is written under the login name, which is also the argument passed to
            ' SyteRex.exe below.
            Mail.WriteFile(listMails, objMailGegevens.eOptie.Attachment, gebruiker.loginNaam)


            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"

            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            GeneralFunctions.ErModule = "PA dn - frm_6PrLA-cmd_Email_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the declaration XML, using the employer export folder WG(36) as the starting folder of
    ''' the save dialog.
    ''' </summary>
    Private Sub cmdXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXml.Click
        Try
            XmlOpslaanOpSchijf(WG(36))

        Catch ex As Exception
            ErModule = "UPA - FrmPrLa - cmdXml_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Copies the temporary declaration upaxml.tmp in the employer folder to XKenmerk with the
    ''' extension ".XLH", then sets LaXmlGemaakt. That flag later lets CmdEinde_Click close without
    ''' the "no declaration made" question. A history declaration returns at once without copying.
    ''' </summary>
    Sub XLHmaken()
        Try
            Dim Poging As Integer
            Fase = 575
            If VanHist Then Exit Sub
            Fase = 576
            Poging = 3
            Fout = 1
            Fase = 577

            ' A trailing ".xml" or ".xlh" is stripped first so the name never ends with a double
            ' extension; for "K123.xml" the target becomes Pad & WgNr & "\K123.XLH".
            If Microsoft.VisualBasic.Right(XKenmerk.ToUpper, 4) = ".XML" Or Microsoft.VisualBasic.Right(XKenmerk.ToUpper, 4) = ".XLH" Then
                XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
            End If
            '
            Dim Bestemming As String = Pad & WgNr & "\" & XKenmerk & ".XLH"

            Fase = 578
            Do Until Poging = 0
                Fout = 0
                ErBnaam = "Kopieer " & Pad & WgNr & "\upaxml.tmp naar " & Bestemming
                ' CopyFile is told to overwrite an existing file of the same name. An exception it
                ' raises goes to the catch below, so LaXmlGemaakt is then not set.
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\upaxml.tmp", Bestemming, True)
                If Fout = 0 Then Exit Do
            Loop
            Fase = 588
            If Poging = 0 Then
                Fase = 591
                ErPres()
                Exit Sub
            End If

            Fase = 599
            LaXmlGemaakt = True

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - Sub XLHmaken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows every action button again; called after each export or send action, whether it
    ''' finished or was cancelled.
    ''' </summary>
    Sub KnoppenZien()
        Try
            cmdLis.Visible = True
            cmdXml.Visible = True
            cmdCentraal.Visible = True
            cmdXmlLP.Visible = True
            CmdUpaSite.Visible = True
            CmdEinde.Visible = True
            cmdEmail.Visible = True

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - KnoppenZien"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an empty text element Milm millimetres below the previous element, to make vertical
    ''' space before the next one, which is again placed relative to "prev.bottom".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try

            Dim LRT As RenderText
            LRT = New RenderText(CP)
            LRT.Y = "prev.bottom + " & Milm.ToString & "mm"
            LRT.X = "20mm"

            LRT.Text = vbCr

            CP.Body.Children.Add(LRT)


            Exit Sub

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' One row per RegelingGegevens of each InkomstenverhoudingInitieel; an employee without one gets
    ''' a row of its own. The last row totals the premiums, which TotTeBetPr keeps.
    ''' </summary>
    Private Sub PrintTabelPerWerknemer()
        Try
            ErBnaam = ""
            Fase = 111
            ' Tb collects each row as eight strings. Row 0 holds the column names and becomes the
            ' page header of the table below.
            Dim Tb As New List(Of String())
            Tb.Add({"Werknemer", "Regeling", "DatAanv", "DatEind", "RegLn", "Grondslag", "Premie", "Uren"})
            TotTeBetPr = 0
            ' TA1 and TA2 are the line bounds of the PensioenAangifte element set by PrintDocUPA,
            ' so only lines inside the declaration are searched.
            Dim ZoekVanaf As Integer = TA1
            Do
                Fase = 161
                Z1 = ZoekInX("<InkomstenverhoudingInitieel>", ZoekVanaf, TA2)
                If Z1 = 0 Then Exit Do
                ' A missing closing tag makes the employee block run to the end of the
                ' declaration.
                Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                If Z2 = 0 Then Z2 = TA2
                Oude = ""
                ' The employee label is the personnel number followed by two spaces and the BSN;
                ' either part may be missing.
                Z3 = ZoekInX("<PersNr>", Z1, Z2) : If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<SofiNr>", Z1, Z2) : If Z3 > 0 Then Oude &= "  " & Mid(Ber(Z3), P1, P2 - P1)
                Dim Werknemer As String = Oude
                Dim Rijen As Integer = 0
                ' The inner loop walks the RegelingGegevens blocks of this employee, starting at
                ' the employee's opening line.
                J2 = Z1
                Do
                    Fase = 201
                    J1 = ZoekInX("<RegelingGegevens>", J2, Z2)
                    If J1 = 0 Then Exit Do
                    J2 = ZoekInX("</RegelingGegevens>", J1, Z2)
                    If J2 = 0 Then J2 = Z2
                    Dim Rij(7) As String
                    ' The employee label is printed only on the first scheme row; following rows
                    ' of the same employee leave column 0 empty.
                    If Rijen = 0 Then Rij(0) = Werknemer
                    Z3 = ZoekInX("<RegKnmrk>", J1, J2) : If Z3 > 0 Then Rij(1) = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<DatAanvRegGeg>", J1, J2) : If Z3 > 0 Then Rij(2) = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<DatEindRegGeg>", J1, J2) : If Z3 > 0 Then Rij(3) = Mid(Ber(Z3), P1, P2 - P1)
                    ' Amounts are read with Val, so a dot is the decimal separator and text that
                    ' is not a number gives 0.
                    Z3 = ZoekInX("<RegLn>", J1, J2) : If Z3 > 0 Then Rij(4) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                    Z3 = ZoekInX("<PremieGrslg>", J1, J2) : If Z3 > 0 Then Rij(5) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                    Z3 = ZoekInX("<PremieTot>", J1, J2)
                    If Z3 > 0 Then
                        Rij(6) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                        ' The total adds the raw Val value rather than the formatted text, so
                        ' display rounding does not build up. Example: premiums 100.5 and 20.25
                        ' give TotTeBetPr 120.75.
                        TotTeBetPr += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                    Z3 = ZoekInX("<AantVerlUPens>", J1, J2) : If Z3 > 0 Then Rij(7) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                    Tb.Add(Rij)
                    Rijen += 1
                    ' Moving one line past the closing tag makes the next search start after this
                    ' scheme.
                    J2 += 1
                Loop
                ' An employee without any scheme still gets one row holding only the label.
                If Rijen = 0 Then Tb.Add({Werknemer, "", "", "", "", "", "", ""})
                ' The search for the next employee starts just after this block's closing line.
                ZoekVanaf = Z2 + 1
            Loop
            Tb.Add({"Totaal te betalen premies", "", "", "", "", "", GeneralFunctions.FormatNumber(TotTeBetPr, 2, False, False, False), ""})

            Fase = 364
            ' The table repeats row 0 on every page through RowGroups(0, 1). It uses a 7-point
            ' font, a left-aligned employee column, right-aligned numbers, and fixed column widths
            ' totalling 162mm.
            Dim myT As New C1.C1Preview.RenderTable(CP)
            With myT
                .BreakAfter = BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 2mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                ' A "1" at position 17 of WG(40) turns off the grey header shading; every table in
                ' the report uses the same switch.
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto
                .Cols(0).Width = "35mm" : .Cols(1).Width = "25mm" : .Cols(2).Width = "18mm" : .Cols(3).Width = "18mm"
                .Cols(4).Width = "18mm" : .Cols(5).Width = "18mm" : .Cols(6).Width = "18mm" : .Cols(7).Width = "12mm"
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                For Rij As Integer = 0 To Tb.Count - 1
                    For Kol As Integer = 0 To 7
                        .Cells(Rij, Kol).Text = Tb(Rij)(Kol)
                    Next
                Next
            End With
            CP.Body.Children.Add(myT)

        Catch ex As Exception
            ErModule = "UPA - Frm6PrLa - Sub PrintTabelPerWerknemer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the withdrawn employment relations in a three-column table under a bold caption.
    ''' Nothing is added to the document when none are found.
    ''' </summary>
    Private Sub PrintTabelIntrekkingen()
        Try
            Dim M As Integer
            'Print Intrekkingen
            Dim aIvNumIV(200) As String
            Dim aPersNr(200) As String
            Dim aSofiNr(200) As String
            Dim Tel As Integer = 0
            Dim Volg As Integer
            '
            Co2 = TA2
            M = TA1
            Do
                Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", M, Co2)
                Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)
                If Z1 > 0 And Z2 > 0 Then
                    Fase = 710 : Z3 = ZoekInX("<NumIV>", Z1, Z2)
                    ' The counter grows only when a NumIV is found. PersNr and BSN are stored in
                    ' the slot of the most recently counted NumIV.
                    If Z3 > 0 Then Tel += 1 : aIvNumIV(Tel) = Mid(Ber(Z3), P1, P2 - P1)
                    '
                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                    If Z3 > 0 Then aPersNr(Tel) = Mid(Ber(Z3), P1, P2 - P1)

                    '
                    Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                    If Z3 > 0 Then aSofiNr(Tel) = Mid(Ber(Z3), P1, P2 - P1)
                End If
                ' The next search starts past this block, and the loop ends once no further
                ' opening tag is found.
                M = Z2 + 1
            Loop Until Z1 <= 0

            If Tel > 0 Then
                Dim LRT As RenderText
                LRT = New RenderText(CP)
                LRT.Y = "prev.bottom + 10mm"
                With LRT
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True

                    .Text = "Intrekkingen:"
                End With

                CP.Body.Children.Add(LRT)

                Dim myT2 As New C1.C1Preview.RenderTable(CP)

                '
                '
                Dim rowTel, colTel As Integer
                Dim NrRows As Integer = Tel
                Dim NrCols As Integer = 2  ' maximum index = 0 thru 2

                ' Row 0 holds the headings and rows 1 to Tel the entries, so the array has Tel+1
                ' rows and three columns.
                Dim myString(NrRows, NrCols) As String
                myString(0, 0) = "PersNr"
                myString(0, 1) = "NumIV"
                myString(0, 2) = "BSN"

                For Volg = 1 To Tel
                    myString(Volg, 0) = aPersNr(Volg)
                    myString(Volg, 1) = aIvNumIV(Volg)
                    myString(Volg, 2) = aSofiNr(Volg)
                Next Volg

                With myT2  ' derived from RenderTable class
                    .BreakAfter = BreakEnum.Line
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = AlignVertEnum.Center
                    .Style.TextAlignHorz = AlignHorzEnum.Left
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = TableSizingModeEnum.Auto
                    .Width = Unit.Auto


                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "30mm"
                    .Cols(2).Width = "30mm"
                    '
                    .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                    .RowGroups(0, 1).Header = TableHeaderEnum.Page
                    ' fill in table with values from array
                    For rowTel = 0 To NrRows
                        For colTel = 0 To NrCols
                            .Cells(rowTel, colTel).Text = myString(rowTel, colTel)
                        Next colTel
                    Next rowTel

                End With
                '
                CP.Body.Children.Add(myT2)

            End If

            Exit Sub

        Catch ex As Exception
            ErModule = "UPA - Frm6PrLa - Sub PrintTabelIntrekkingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Makes two passes over the TotaalRegelingen blocks after AdministratieveEenheid. The first
    ''' counts them to size the array. The second fills one row per product with its scheme code,
    ''' total wage, premium basis and premium.
    ''' </summary>
    Private Sub PrintTabelTotalen()
        Try
            ErBnaam = ""

            Dim Volgorde, Tel, Rij, ICol As Integer
            '
            Fase = 111

            Dim myTot As New C1.C1Preview.RenderTable(CP)

            '
            Tel = 0
            Z3 = ZoekInX("<AdministratieveEenheid>", 1, TA2)
            Volgorde = Z3
            Do
                Z4 = ZoekInX("<TotaalRegelingen>", Volgorde, TA2)
                If Z4 > 0 Then
                    Tel = Tel + 1
                    Volgorde = Z4 + 1
                End If
            Loop Until Z4 = 0
            ' Row 0 is the heading, row 1 stays empty as a spacer, and products start at row 2.
            ' With three products Tel becomes 5: the product rows are 2 to 4 and row 5 stays
            ' empty.
            Tel = Tel + 2
            Fase = 131
            '
            '
            Dim NrRows As Integer = Tel
            Dim NrCols As Integer = 3  ' maximum index = 0 thru 3
            Dim myS(NrRows, NrCols) As String
            myS(0, 0) = "Product"
            myS(0, 1) = "Loon"
            myS(0, 2) = "Grondslag"
            myS(0, 3) = "Premie"

            '
            Fase = 143
            ErBnaam = ""

            '
            Fase = 157
            If Tel > 0 Then

                Fase = 98
                Rij = 2
                Z3 = ZoekInX("<AdministratieveEenheid>", 1, TA2)
                Volgorde = Z3
                Do

                    Z4 = ZoekInX("<TotaalRegelingen>", Volgorde, TA2)
                    If Z4 > 0 Then
                        ' Each value is looked up only in the six lines after the TotaalRegelingen
                        ' opening line, so the elements must follow it closely.
                        Z3 = ZoekInX("<RegKnmrk>", Z4, Z4 + 6)
                        If Z3 > 0 Then
                            myS(Rij, 0) = Mid(Ber(Z3), P1, P2 - P1)
                        End If

                        Z3 = ZoekInX("<TotRegLn>", Z4, Z4 + 6)
                        If Z3 > 0 Then
                            myS(Rij, 1) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                        End If

                        Z3 = ZoekInX("<TotGrslPremie>", Z4, Z4 + 6)
                        Dim naampremie As String = "<TotPremieReg>"
                        If Z3 > 0 Then
                            myS(Rij, 2) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                        End If
                        Z3 = ZoekInX(naampremie, Z4, Z4 + 6)
                        If Z3 > 0 Then
                            myS(Rij, 3) = GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False)
                        End If

                        Rij = Rij + 1
                        Volgorde = Z4 + 1
                    End If
                Loop Until Z4 = 0

                Fase = 364

                With myTot  ' derived from RenderTable class
                    .BreakAfter = BreakEnum.Line
                    .X = "20mm"
                    .Y = "prev.bottom + 2mm"
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = AlignVertEnum.Center
                    .Style.TextAlignHorz = AlignHorzEnum.Right
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                    .Width = Unit.Auto

                    .Cols(0).Width = "25mm"
                    .Cols(1).Width = "25mm"
                    .Cols(2).Width = "25mm"
                    .Cols(3).Width = "25mm"
                    '
                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = TableSizingModeEnum.Auto
                    .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left

                    .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Right
                    .Cols(2).Style.TextAlignHorz = AlignHorzEnum.Right
                    .Cols(3).Style.TextAlignHorz = AlignHorzEnum.Right

                    .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                    .RowGroups(0, 1).Header = TableHeaderEnum.Page
                    ' fill in table with values from array
                    Fase = 379
                    ' All rows from 0 to Tel are copied into the table, including the empty spacer
                    ' rows.
                    For Rij = 0 To Tel
                        For ICol = 0 To NrCols
                            .Cells(Rij, ICol).Text = myS(Rij, ICol)
                        Next ICol
                    Next Rij

                End With
                '
                '
                Fase = 399
                CP.Body.Children.Add(myTot)

            End If
            Exit Sub

        Catch ex As Exception
            ErModule = "UPA - FrmPrLa - Sub PrintTabeltotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the declaration by e-mail. After the checks it copies the XML to the employer folder
    ''' under XKenmerk, makes the XLH copy, encrypts the XML, writes a mail job with the file
    ''' attached and starts SyteRex.exe. Demo versions and refused confirmations stop before
    ''' anything is copied.
    ''' </summary>
    Private Sub cmdLis_Click(sender As Object, e As EventArgs) Handles cmdLis.Click
        Try
            Fase = 3
            If DemoVersie Or NULversie Then
                MessKop = "LogiSal UPA"
                MessBody = "U kunt met de demoversie niet echt indienen."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien()
                Exit Sub
            End If

            Fase = 105
            ' A history declaration with UpaVoorAGH set gets a warning that it cannot be sent
            ' twice. Answering Yes cancels; No continues.
            If VanHist = True And UpaVoorAGH = True Then
                Oude = "U kunt een aangifte voor AGH niet 2 keer indienen. Wilt u terug?"
                MessKop = "LogiSal aangifte AGH"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbYes Then Exit Sub
            End If
            '

            Fase = 108
            'LIS
            If VanHist = False And (UitvoerderKorteNaam = "AGH" Or UitvoerderKorteNaam = "PGB") And InzendenViaLis = False Then
                MessKop = "LogiSal LIS"
                MessBody = "In het scherm Afzender heeft u niet aangevinkt dat inzenden via LIS gaat. "
                MessBody += "Hierdoor komt niet het juiste IdLcr mee in de aangifte en wordt deze afgekeurd. "
                MessBody += Environment.NewLine
                MessBody += "Deze optie is nu geblokkeerd. Doe de aangifte overnieuw."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 111
            ' With AllTheWay set, those administrators also need a confirmation that the
            ' submission authorisation has been arranged; No cancels.
            If AllTheWay And (UitvoerderKorteNaam = "AGH" Or UitvoerderKorteNaam = "PGB") Then
                MessKop = "LogiSal LIS"
                MessBody = "Het indienen van aangiften voor AGH en PGB mag alleen als u heeft geregeld dat Renvofen inzendergemachtigde is voor dit loonheffingennummer. Anders wordt de aangifte afgekeurd."
                If UitvoerderKorteNaam = "AGH" Then
                    MessBody += Environment.NewLine
                    MessBody += "Dat kan vwb AGH met een mail naar upa@uitvoerder.example"
                End If
                MessBody += Environment.NewLine
                MessBody += "Wilt u doorgaan?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbNo Then Exit Sub
            End If

            Fase = 117
            Dim TotXMLbestand As String
            If VanHist = True Then
                Oude = AangifteZien
                'pure XKenmerk bepalen, daarna pad opbouwen
                Dim CurrPos As Integer = 0
                Dim PrevPos As Integer = 0
                Do
                    PrevPos = CurrPos + 1
                    CurrPos = InStr(PrevPos, Oude, "\")
                Loop Until CurrPos <= 0
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - PrevPos + 1)
                Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude
                TotXMLbestand = AangifteZien
            Else
                If Microsoft.VisualBasic.Right(XKenmerk.ToUpper, 4) = ".XLH" Or Microsoft.VisualBasic.Right(XKenmerk.ToUpper, 4) = ".XML" Then
                    XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
                End If

                TotXMLbestand = Pad & WgNr & "\upaxml.tmp"

            End If
            '
            Fase = 121
            ' The action buttons are hidden while sending so no other action starts halfway.
            ' KnoppenZien shows them again when the user cancels and at the end.
            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlLP.Visible = False
            CmdUpaSite.Visible = False
            CmdEinde.Visible = False
            cmdEmail.Visible = False
            Refresh()

            Fase = 129
            'halve methode
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt indienen?"
                MessKop = "LogiSal LA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbNo Then
                    KnoppenZien()
                    Exit Sub
                End If
            End If
            '
            Fase = 956
            '
            'Kopieer naar xml
            ErBnaam = TotXMLbestand & " naar " & Pad & WgNr & "\" & XKenmerk & ".xml"
            FileCopy(TotXMLbestand, Pad & WgNr & "\" & XKenmerk & ".xml")
            '
            ErBnaam = ""

            emailOnderwerp = XKenmerk
            MailBnaam(1) = Pad & WgNr & "\" & XKenmerk & ".xml"
            MailBnaam(2) = "Nee"
            Fout = 0

            Oude = "niet meer"
            ' The XLH copy is made only for a fresh declaration, which also marks that a
            ' declaration file exists for the exit checks.
            If Not VanHist Then XLHmaken()
            Fase = 959
            Pause(2)
            Oude = "VanLis"

            'Versleutelen bestand
            Dim XMLSpoor As String = ""


            Dim QE As String = Pad & WgNr & "\"
            Dim xml As String = XKenmerk & ".xml"
            ErBnaam = "Crypt=" & QE & xml
            Fase = 961
            ' RobsCrypt returns True on success. The attachment is then the file with "lhcrypt."
            ' in front of its name, and the unencrypted XML is deleted, ignoring a failed delete.
            ' On failure the user is told, and the plain XML is attached instead.
            Dim foutx As Boolean = lhCryptor.RobsCrypt(QE, xml, False, "<CRYPT_KEY>")
            Fase = 962
            If foutx Then

                Fase = 963

                Oude = ""
                XMLSpoor = QE & "lhcrypt." & xml

                Try
                    Kill(Pad & WgNr & "\" & XKenmerk & ".xml")
                Catch
                End Try

            Else
                Fase = 964
                MessKop = "LogiSal Encrypting"
                MessBody = "Versleutelen niet gelukt van: " & QE & xml
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK)
                XMLSpoor = Pad & WgNr & "\" & XKenmerk & ".XML"
            End If

            Dim v As New List(Of SelnoDor.objMailGegevens)
            Dim m As New objMailGegevens

            Fase = 10
            Fase = 20
            ' For one specific office name the user may choose between two recipient addresses;
            ' every other installation uses the fixed address.
            If instellingen.naamKantoor.ToUpper = "RENVOFEN" Then
                Antw = MessageBox.Show("mail gaat naar LAPA @ aangifte.example. Klik op NEE als toch naar loonaangifte@aangifte.example", "Let op ", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = Windows.Forms.DialogResult.Yes Then
                    m.Email = "lapa@aangifte.example"
                Else
                    m.Email = "loonaangifte@aangifte.example"
                End If
            Else
                m.Email = "loonaangifte@aangifte.example"
            End If

            m.Onderwerp = XKenmerk
            m.BodyTekst = "Bijgaand uw " & m.Onderwerp

            m.listAttachments.Add(XMLSpoor)

            v.Add(m)
            ' The job is written under the login name, which is also passed to SyteRex.exe below.
            m.WriteFile(v, objMailGegevens.eOptie.Attachment, gebruiker.loginNaam)


            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            Fase = 972
            KnoppenZien()
            Fase = 973


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdXmlLIS_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exit logic. A history view returns to FrmHist. A made XML or any error flag just closes the
    ''' form, and SjowLevNiet decides whether FormClosed shows the copy reminder. Otherwise the user
    ''' confirms leaving without a declaration, after which the flags are cleared,
    ''' SchrijfOpenModuleFix is called and the application quits.
    ''' </summary>
    Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
        Try
            If VanHist Then
                FrmHist.Show()
                Me.Close()
                Exit Sub
            End If

            '
            'Is er een XML gemaakt?
            If LaXmlGemaakt Then
                ' False here lets FormClosed show the copy reminder, because a declaration file
                ' was made.
                SjowLevNiet = False
                Me.Close()
                Exit Sub
            End If

            '
            'is er een fatale fout gevonden? geen bestand XML onmogelijk

            If FataalFout Then
                SjowLevNiet = True
                Me.Close()
                Exit Sub
            End If

            '
            'is er een fout gevonden? Soms onwaarderwijs
            If VermoedFout Then
                SjowLevNiet = True
                Me.Close()
                Exit Sub
            End If


            '
            If Tellingfout Then
                SjowLevNiet = True
                Me.Close()
                Exit Sub
            End If
            '

            Oude = "U heeft geen pensioenaangifte gemaakt. "
            Oude &= vbCr
            Oude &= "Als u wel een pensioenaangifte wilt maken dan klikt u op de knop XML."
            Oude &= vbCr
            Oude &= "Wilt u afsluiten zonder een pensioenaangifte te maken?"
            MessKop = "Geen PA gemaakt"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' Answering No keeps the form open so the user can still make the XML.
            If Antw = vbNo Then Exit Sub


            SjowLevNiet = True
            If FataalFout Then SjowLevNiet = True
            VermoedFout = False
            FataalFout = False
            DataFout = False
            SchrijfOpenModuleFix(False, "UPA" & gebruiker.loginNaam)
            QuitApplication()
            '
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Saves the XML with the central folder from the licence data LicGeg(18) as the starting
    ''' folder.
    ''' </summary>
    Private Sub cmdCentraal_Click(sender As Object, e As EventArgs) Handles cmdCentraal.Click
        Try
            XmlOpslaanOpSchijf(LicGeg(18))

        Catch ex As Exception
            ErModule = "UPA - FrmPrLA - cmdCentraal_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Shared by cmdXml and cmdCentraal; only the starting folder differs. A history declaration is
    ''' copied from its own path. A fresh one first gets its XLH copy and is then copied from
    ''' upaxml.tmp to the chosen file.
    ''' </summary>
    Sub XmlOpslaanOpSchijf(XmlOpslagPlaats As String)
        Try

            ' A folder that does not exist falls back to the root of the C drive.
            If IO.Directory.Exists(XmlOpslagPlaats) = False Then XmlOpslagPlaats = "C:\"

            '
            If VanHist Then
                Oude = AangifteZien
                'pure XKenmerk bepalen, daarna pad opbouwen
                Dim CurrPos As Integer = 0
                Dim PrevPos As Integer = 0
                Do
                    PrevPos = CurrPos + 1
                    CurrPos = InStr(PrevPos, Oude, "\")
                Loop Until CurrPos <= 0
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - PrevPos + 1)
                Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude
            Else
                ' Only ".XLH" is stripped here, since the dialog's filter supplies the XML
                ' extension.
                If Microsoft.VisualBasic.Right(XKenmerk.ToUpper, 4) = ".XLH" Then
                    XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
                End If
            End If

            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie de Pensioenaangifte niet echt indienen."
                MessKop = "LogiSal PA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '
            'halve methode
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt maken?"
                MessKop = "LogiSal PA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbNo Then
                    Exit Sub
                End If
            End If
            '
            KnoppenNietZichtbaar()
            '

            '
            Fase = 956
            '
            If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom &= "\"
            If Microsoft.VisualBasic.Right(XmlOpslagPlaats, 1) <> "\" Then XmlOpslagPlaats &= "\"


            '
            SaveFileDialog1.Title = "Pensioenaangifte opslaan als"
            SaveFileDialog1.InitialDirectory = XmlOpslagPlaats
            SaveFileDialog1.FileName = XKenmerk
            SaveFileDialog1.Filter = "XML bestanden (*.XML)|*.XML"
            SaveFileDialog1.FilterIndex = 1

            If VanHist Then
                If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    ' Single quotes are removed from the chosen name before the file is copied.
                    XMLopslag = SaveFileDialog1.FileName.Replace("'", "")

                    'Kopieer naar xml
                    ErBnaam = "Kopieer " & AangifteZien & " naar " & XMLopslag
                    FileIO.FileSystem.CopyFile(AangifteZien, XMLopslag, True)
                    '
                    MessKop = "PA"
                    MessBody = "PensioenAangifte is opgeslagen :" & XMLopslag
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                KnoppenZien()
                Exit Sub
            End If
            Do
                Fout = 0
                ' Cancelling the dialog leaves XMLopslag empty, which leads to the "not saved"
                ' message below.
                If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    XMLopslag = SaveFileDialog1.FileName.Replace("'", "")
                Else
                    XMLopslag = ""
                End If
            Loop Until Fout = 0

            '
            Fase = 959
            If XMLopslag <> "" Then
                Fase = 958
                ' The XLH copy is made before the user's file is written, with a one-second pause
                ' before the copy from upaxml.tmp.
                If Not VanHist Then XLHmaken() : Pause(1)
                'Kopieer naar xml
                ErBnaam = "Kopieer " & Pad & WgNr & "\upaxml.tmp naar " & XMLopslag
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\upaxml.tmp", XMLopslag, True)
                ErBnaam = ""
                Fase = 961
                Oude = "PensioenAangifte is opgeslagen :" & XMLopslag
                Oude &= vbCr
                Oude &= "U zorgt zelf voor indiening."
                MessKop = "PA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessKop = "PA"
                MessBody = "PensioenAangifte is NIET opgeslagen."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            KnoppenZien()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - XmlOpslaanOpSchijf"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Hides every action button, including the exit button, while an export runs; KnoppenZien
    ''' reverses it.
    ''' </summary>
    Sub KnoppenNietZichtbaar()
        Try
            ErBnaam = ""
            Fase = 0
            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlLP.Visible = False
            CmdUpaSite.Visible = False
            CmdEinde.Visible = False
            cmdEmail.Visible = False

        Catch ex As Exception
            ErModule = "UPA - FrmPrLa - KnoppenNietZichtbaar"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Ends the Ctrl-zoom mode started in KeyDown.
    ''' </summary>
    Private Sub Frm6PrLA_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            CtrlIsIn = False
        End If
    End Sub

    ''' <summary>
    ''' While Ctrl is held, turning the wheel down zooms out and turning it up zooms in; without
    ''' Ctrl nothing happens here.
    ''' </summary>
    Private Sub Frm6PrLA_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a new ToolTip on each call. The texts include the folders WG(36) and Xom, so they
    ''' show the values at the moment of loading.
    ''' </summary>
    Private Sub SetToolTips()
        Dim toolTip As New ToolTip()

        Try
            Fase = 0
            ErBnaam = ""

            toolTip.SetToolTip(cmdXml, "Xml opslaan in de map Werkgever > Export > PDF (als aangegeven). : " & WG(36))
            toolTip.SetToolTip(cmdCentraal, "Xml opslaan in map menu Instellingen > Gegevens Licentiehouder (als aangegeven): " & Xom)
            toolTip.SetToolTip(cmdXmlLP, "Xml opslaan in map LogiPoort (menu Instellingen > gegevens Licentiehouder (onderin)." & Xom)
            toolTip.SetToolTip(CmdUpaSite, "Internet link voor upload starten.")
            toolTip.SetToolTip(cmdLis, "Aangifte in XML formaat e-mailen naar LIS (loonaangifte@aangifte.example)")
        Catch ex As Exception
            ErModule = "UPA - FrmPrLa - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the collected error messages PrFouten(1..Pft) under a heading row. With Pft 0 nothing
    ''' is added, and more than 100 messages are cut to the first 100.
    ''' </summary>
    Private Sub PrintTabelFoutmeldingen()
        Try
            Fase = 3
            If Pft = 0 Then Exit Sub
            Dim Tel As Integer

            Fase = 5
            Dim myF As New C1.C1Preview.RenderTable(CP)
            '
            Fase = 7
            Tel = Pft : If Tel > 100 Then Tel = 100
            Fase = 9
            With myF
                .BreakAfter = BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto

                .Cols(0).Width = "180mm"
                '
                '
                .Style.GridLines.All = New LineDef("0pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                '
                'Eind maken aantal rijen,dus dynamisch vullen

                Fase = 124
                .Cells(0, 0).Text = "Foutmeldingen (het nummer links is het werknemernummer):"

                For Index As Integer = 1 To Tel
                    .Cells(Index, 0).Text = PrFouten(Index)
                Next

                Fase = 125

            End With
            Fase = 135
            CP.Body.Children.Add(myF)

            Exit Sub

        Catch ex As Exception
            GeneralFunctions.ErModule = "UPA - Frm6PrLa - Sub PrintTabelFoutmeldingen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up an A4 portrait document in millimetres and finds the PensioenAangifte bounds TA1 and
    ''' TA2 that all table routines use. It then appends the sections in order. Each element sits at
    ''' "prev.bottom" plus an offset, so the calling order is the page order. Generate runs only
    ''' after every child has been added.
    ''' </summary>
    Private Sub PrintDocUPA()
        Try
            ErBnaam = ""
            Fase = 0
            CP.DefaultUnit = UnitTypeEnum.Mm

            '
            Fase = 711
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Pensioenaangifte UPA"

            'Algemene documentprint eigenschappen
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.Printer

            CP.PageLayout.PageSettings.Landscape = False

            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            Fase = 3
            Fase = 5

            TA1 = ZoekInX("<PensioenAangifte", 1, BerLaatste)
            ' TA2 is searched from TA1, so it is the first closing tag after the opening one.
            TA2 = ZoekInX("</PensioenAangifte>", TA1, BerLaatste)
            Fase = 7
            ' Kop is filled with the header and footer data. It is then passed to SetHeaderFooter
            ' together with the default layout items read in Load.
            GeneralFunctions.GetHeaderFooterGegevens(Kop)

            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)

            PrintKopTabelUPA()

            PrintLegeHoogteMM(10)

            Dim LRT As RenderText
            LRT = New RenderText(CP)
            LRT.Y = "prev.bottom + 10mm"
            With LRT
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True

                .Text = "Pensioengegevens per werknemer in dit tijdvak:"
            End With

            CP.Body.Children.Add(LRT)

            PrintTabelPerWerknemer()


            PrintTabelIntrekkingen()

            Dim LRT1 As RenderText
            LRT1 = New RenderText(CP)
            LRT1.Y = "prev.bottom + 10mm"
            With LRT1
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True

                .Text = "Totalen per product:"
            End With

            CP.Body.Children.Add(LRT1)

            PrintTabelTotalen()


            PrintTabelFoutmeldingen()

            CP.Generate()

            Exit Sub
        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - PrintDocUPA"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the header block of label and value rows: employer, relation number, name of the
    ''' withholding agent, payroll-tax number, period dates, creation time, message ID and message
    ''' type. Column 1 is a 5mm spacer, and every row is fixed at 6mm high.
    ''' </summary>
    Private Sub PrintKopTabelUPA()
        Try
            '
            ErBnaam = ""
            Fase = 0
            '
            Dim myK As New C1.C1Preview.RenderTable(CP)
            Dim Vuldg As Integer

            Dim NrRows As Integer = 11
            Dim NrCols As Integer = 2  ' maximum index = 0 thru 2
            Dim myWGgv(NrRows, NrCols) As String : myWGgv(1, 2) = "UPA"
            Fase = 27

            myWGgv(0, 1) = " " : myWGgv(2, 0) = " " : myWGgv(3, 0) = "Werkgever"
            Oude = Trim(WG(1)) : Oude2 = Trim(WG(35))
            ' The name in WG(35) replaces the one in WG(1) when it is longer than two characters.
            If Len(Oude2) > 2 Then Oude = Oude2
            myWGgv(3, 2) = WgNr & " " & Oude
            Fase = 29

            myWGgv(4, 0) = "Relatienummer"
            ' These values are searched between TA1 and TA2, and a missing element prints a fixed
            ' "not found" text.
            Z1 = ZoekInX("<RelNrAansl>", TA1, TA2) : Oude = "Geen relatienummer gevonden."
            If Z1 > 0 Then Oude = Mid(Ber(Z1), P1, P2 - P1)
            myWGgv(4, 2) = Oude

            Fase = 30

            myWGgv(5, 0) = "Naam Inhoudingsplichtige"
            Z1 = ZoekInX("<NmIP>", TA1, TA2) : Oude = "Geen naam gevonden."
            If Z1 > 0 Then Oude = Mid(Ber(Z1), P1, P2 - P1)
            myWGgv(5, 2) = Oude

            Fase = 31

            myWGgv(6, 0) = "LHnr"
            Z1 = ZoekInX("<LhNr>", TA1, TA2) : Oude = "Geen LHnr gevonden."
            If Z1 > 0 Then Oude = Mid(Ber(Z1), P1, P2 - P1)
            myWGgv(6, 2) = Oude
            Fase = 33

            ' The period dates are searched in the first 30 lines, the creation time and message
            ' ID in the first 10, and the message type in the first 20.
            Z3 = ZoekInX("<DatAanvTv>", 1, 30)
            If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1) Else Oude = "Niet gevonden"
            myWGgv(7, 0) = "Datum aanvang tijdvak"
            myWGgv(7, 2) = Oude
            Fase = 35

            'Pensioen Aangifte
            Z3 = ZoekInX("<DatEindTv>", 1, 30)
            If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1) Else Oude = "Geen tijdvak gevonden."
            myWGgv(8, 0) = "Datum eind tijdvak"
            myWGgv(8, 2) = Oude
            TijdvakNaam = myWGgv(7, 2) & " tm " & myWGgv(8, 2)


            Fase = 39

            Z3 = ZoekInX("<DatTdAanm>", 1, 10)
            If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1) Else Oude = "Geen tijdvak gevonden."
            myWGgv(9, 0) = "Datumtijd aanmaak"
            myWGgv(9, 2) = Oude

            Fase = 393

            Z3 = ZoekInX("<IdBer>", 1, 10)
            If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1) Else Oude = "Geen IdBer gevonden."
            myWGgv(10, 0) = "ID bericht"
            myWGgv(10, 2) = Oude

            Fase = 395

            ' TijdvakAangifte and TijdvakCorrectie tell a regular declaration from a correction.
            Z3 = ZoekInX("<TijdvakAangifte>", 1, 20)
            If Z3 > 0 Then
                Oude = "TijdvakAangifte"
            Else
                Z3 = ZoekInX("<TijdvakCorrectie>", 1, 20)
                If Z3 > 0 Then Oude = "TijdvakCorrectie"
            End If
            myWGgv(11, 0) = "Soort bericht"
            myWGgv(11, 2) = Oude
            Fase = 13

            With myK  ' derived from RenderTable class
                .X = "20mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto


                .Cols(0).Width = "70mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "90mm"

                .Style.GridLines.All = New LineDef("0mm", Color.Gray)

                For Vuldg = 0 To NrRows
                    .Rows(Vuldg).Height = "6mm"
                Next


                ' fill in table with values from array
                For rowTel As Integer = 0 To NrRows
                    For colTel As Integer = 0 To NrCols
                        .Cells(rowTel, colTel).Text = myWGgv(rowTel, colTel)
                    Next colTel
                Next rowTel
            End With
            CP.Body.Children.Add(myK)

        Catch ex As Exception
            ErModule = "UPA - FrmPrPa - PrintKopTabelUPA"
            ErPres()
        End Try
    End Sub

    Private Sub CmdUpaSite_Click(sender As Object, e As EventArgs) Handles CmdUpaSite.Click
        Try
            MsgBox("Webadres nog niet bekend")
        Catch ex As Exception
            ErModule = "UPA - FrmPrLa - CmdUPAsite"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the XML in the folder kept in LicGeg(18) and can then start the external program whose
    ''' path is kept in LicGeg(17). At the end the form closes, unless the copy or the program start
    ''' fails first.
    ''' </summary>
    Private Sub cmdXmlLP_Click(sender As Object, e As EventArgs) Handles cmdXmlLP.Click
        Try
            Fase = 103
            If DemoVersie Or NULversie Then
                'Alleen kunnen printen en daarna afsluiten
                Oude = "U kunt met de demoversie aangiften niet echt indienen."
                MessKop = "LogiSal aangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien()
                Exit Sub
            End If

            Fase = 105
            If VanHist = True And UpaVoorAGH = True Then
                '
                Oude = "U kunt een aangifte voor AGH niet 2 keer indienen. Wilt u terug?"
                MessKop = "LogiSal aangifte AGH"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbYes Then
                    Exit Sub
                End If
            End If
            '

            Fase = 109
            'Xml opslaan in map LogiPoort
            If VanHist = True Then
                Oude = AangifteZien
                'pure XKenmerk bepalen, daarna pad opbouwen
                Dim CurrPos As Integer = 0
                Dim PrevPos As Integer = 0
                Do
                    PrevPos = CurrPos + 1
                    CurrPos = InStr(PrevPos, Oude, "\")
                Loop Until CurrPos <= 0
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - PrevPos + 1)
                Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude
                Dim TotXMLbestand As String = AangifteZien
            Else
                If Microsoft.VisualBasic.Right(XKenmerk.ToUpper, 4) = ".XLH" Then
                    XKenmerk = XKenmerk.Substring(0, XKenmerk.Length - 4)
                End If

                Dim TotXMLbestand As String = Pad & WgNr & "\tempxml.tmp"

            End If
            '
            Fase = 111
            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlLP.Visible = False

            CmdEinde.Visible = False
            cmdTerug.Visible = False
            cmdEmail.Visible = False

            Me.Refresh()


            '
            Fase = 115
            'halve methode
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
                MessKop = "LogiSal LA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = vbNo Then
                    KnoppenZien()
                    Exit Sub
                End If
            End If

            Fase = 121
            Fout = 0

            ' The folder is trimmed and given a trailing backslash. An empty value stays empty and
            ' fails the Exists check below.
            Xom = Trim(LicGeg(18))
            If Len(Xom) <> 0 Then
                If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom &= "\"
            End If
            '
            '
            Fase = 21001
            ' A folder that does not exist, or one that is only "\", makes the user pick one, and
            ' cancelling shows the buttons again and stops. A newly chosen folder is written back
            ' to the licence data.
            If IO.Directory.Exists(Xom) = False Or Xom = "\" Then
                Xom = ""
                Dim FBD As FolderBrowserDialog = New FolderBrowserDialog()
                FBD.ShowNewFolderButton = True
                FBD.SelectedPath = Xom
                FBD.Description = "Bestand opslaan in "
                If FBD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Xom = FBD.SelectedPath
                    If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom &= "\"
                Else
                    KnoppenZien()
                    Exit Sub
                End If
                If Xom <> LicGeg(18) Then
                    LicGeg(18) = Xom
                    SchrijfLicentieGegevens()
                End If
            End If

            Fase = 956


            ' XMLopslag only holds the file name here; it is used in the error message if the copy
            ' fails.
            XMLopslag = XKenmerk & ".xml"
            '
            Fase = 957
            '
            Me.Refresh()
            '
            If Not VanHist Then XLHmaken()
            Fase = 959
            Pause(2)
            '
            If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom &= "\"
            ErBnaam = "Kopieer " & Pad & WgNr & "\upaxml.tmp naar " & Xom & XKenmerk & ".xml"
            Try
                ' Copies the history file for a history declaration, otherwise the temporary file. A
                ' failed copy restores the buttons and leaves the form open.
                FileCopy(If(VanHist, AangifteZien, Pad & WgNr & "\upaxml.tmp"), Xom & XKenmerk & ".xml")
            Catch ex As Exception
                MessKop = "Fout "
                MessBody = "Het opslaan in " & Xom & XMLopslag & " is niet gelukt. Controleer het adres en de naam.  Eventueel kunt u de XML opslaan via 1 van de knoppen Opslaan. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                KnoppenZien()
                Exit Sub
            End Try
            ErBnaam = ""

            Oude = "Aangifte is opgeslagen: " & Xom & XKenmerk & ".xml"
            Oude &= vbCr
            Oude &= "Wilt u nu LogiPoort (of LoonSom Connect) starten?"
            MessKop = "Aangifte via LogiPoort"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = vbYes Then
                ' The program path from LicGeg(17) is used when that file exists; otherwise the
                ' user browses for it, and a chosen file is stored back. A cancelled browse keeps
                ' the old path, and the start attempt below then shows its error message.
                Dim appl As String = LicGeg(17).Trim
                If IO.File.Exists(appl) = False Then
                    Dim ofd As New OpenFileDialog
                    ofd.DefaultExt = ".EXE"
                    ofd.Title = "Zoek LogiPoort.exe "
                    If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        appl = ofd.FileName
                        LicGeg(17) = appl
                        SchrijfLicentieGegevens()
                    End If
                End If
                Fase = 4302
                ErBnaam = appl & " niet gevonden."
                Try
                    System.Diagnostics.Process.Start(appl)
                Catch ex As Exception
                    MessKop = "Fout "
                    MessBody = "Het openen van " & appl & " is niet gelukt. Controleer het adres en de naam."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    KnoppenZien()
                    Exit Sub

                End Try
                ErBnaam = ""

            End If

            KnoppenZien()
            Oude = "VanBapi"

            ' The form closes after a successful save, whether or not the program was started.
            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdXmlLP_Click"
            ErPres()
        End Try
    End Sub

End Class
