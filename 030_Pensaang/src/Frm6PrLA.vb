' Shows a print preview of a pension declaration read from an XML file, and lets the user print
' it, save or mail it as PDF, and pass the XML on by saving it to disk, placing it in a submission
' folder or mailing it encrypted. On load the form reads the file named by AangifteZien with
' LeesXML. Doe then builds the report: PrintDoc1 locates the declaration block and adds a header
' table, one row per pension record and the error list, all searched out of Ber with ZoekInX. TA1
' and TA2, set in PrintDoc1, bound every later search, so PrintDoc1 must run before the table
' routines. The global flags FataalFout, TellingFout, VermoedFout, VanHist and JopBel decide which
' export buttons show, whether the user must confirm, and how the form closes. The export handlers
' hide the action buttons while they work and call KnoppenZien to show them again.
Imports System.IO
Imports SelnoDor.GeneralFunctions
''' <summary>
''' Form around the preview control Prev. Most of its state is program-wide (WG, Ber, Fase and the
''' flags); only the fields below are kept per instance.
''' </summary>
Public Class Frm6PrLA
    ''' <summary>
    ''' Shared report helper used for the preview buttons, margins, size and header/footer;
    ''' reportItems is replaced on load by the defaults it returns.
    ''' </summary>
    Dim ReportFunctions As New SelnoDor.ReportFunctions
    Dim reportItems As New SelnoDor.ReportLayOutItems

    ''' <summary>
    ''' True while the Control key is held: set in KeyDown, cleared in KeyUp and read by the mouse
    ''' wheel handler, which zooms instead of scrolling.
    ''' </summary>
    Dim CtrlIsIn As Boolean

    ''' <summary>
    ''' Payroll tax number read from &lt;LhNr&gt; on load. It stays Nothing when the element is
    ''' absent, and PrintKopTabel prints it as it is.
    ''' </summary>
    Dim Lhnrtje As String
    ''' <summary>
    ''' Running premium total; PrintTabelPerWerknemer adds each &lt;Premie&gt; value to it and
    ''' prints it in the totals row. It is zero when the form is created.
    ''' </summary>
    Dim TotTeBetPr As Double
    ''' <summary>
    ''' Period text from the header table: start 'tm' end, or a not-found message.
    ''' </summary>
    Dim TijdvakNaam As String = ""
    ''' <summary>
    ''' Set by PrintDoc1 when no &lt;TijdvakAangifte&gt; exists but a &lt;TijdvakCorrectie&gt; does;
    ''' it selects 'Tijdvakcorrectie' in the header table.
    ''' </summary>
    Private DitIsEenInitieleCorrectie As Boolean
    ''' <summary>
    ''' Set by PrintDoc1 when an &lt;AanvullendeAangifte&gt; element exists anywhere in the file; in
    ''' the header it takes precedence over the correction label.
    ''' </summary>
    Private DitIsEenAanvullende As Boolean

    ''' <summary>
    ''' Keyboard shortcuts for the preview: Enter moves focus as Tab does, F1/F2 open help, Page
    ''' Down/Up scroll the pane by 113 single steps and the numeric-pad plus and minus keys zoom.
    ''' SuppressKeyPress keeps the handled keys from reaching the focused control; the zoom keys are
    ''' not suppressed.
    ''' </summary>
    Private Sub FrmPrLA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Helplink)
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then 'Control
                ' Only records the key. The zoom itself happens in the MouseWheel handler while
                ' CtrlIsIn stays True.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Next Then  'Page down
                Dim I As Int32
                ' Each DoScrollDown call moves one small step, so one Page Down makes 113 of them.
                For I = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Prior Then  'Page up
                Dim I As Int32
                For I = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.Add Then  'Plus
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then  'Min
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "LA(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds the whole screen in order: preview setup, button colours, title, visibility of the
    ''' export buttons, then reading the declaration file and generating the report through Doe, and
    ''' finally a warning when only suspected errors were found. Doe needs Ber filled by LeesXML
    ''' first. JopBel is derived from the file name before Doe runs and clears the error flags
    ''' afterwards, so the warning test must come last.
    ''' </summary>
    Private Sub FrmPrLA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim I, J, Z As Integer
            Dim K As String
            Dim Startp As Integer
            ' A failure to bring the form to the front is ignored, so it never stops the load.
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
            Fase = 0
            ErBnaam = ""
            SetToolTips()
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            ' Replaces the field's initial instance with the defaults before the margins are set
            ' from them.
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(Me.CP, reportItems)

            Fase = 123                       'Vaste kleur knoppen
            K = instellingen.KnoppenHoofdmenu
            ' Reads the number between /KNO and the next slash. For K = "/KNO255/", InStr gives 1,
            ' so I = 4, which as a zero-based Substring start points just past the O. J is 8, the
            ' length J - I - 1 is 3 and the text is "255".
            I = InStr(K, "/KNO", CompareMethod.Binary) + 3
            J = InStr(I + 1, K, "/", CompareMethod.Binary)
            Startp = ConvertToInt32(K.Substring(I, J - I - 1)) 'RGB(124, 186, 36)
            ' The value 123456 switches to the number after /JOU, which is parsed the same way.
            If Startp = 123456 Then
                I = InStr(K, "/JOU", CompareMethod.Binary) + 3
                J = InStr(I + 1, K, "/", CompareMethod.Binary)
                Startp = ConvertToInt32(K.Substring(I, J - I - 1))
            End If

            ' The number is read as an OLE colour, red + green*256 + blue*65536, so RGB(124, 186,
            ' 36) is stored as 2407036. All ten buttons share this colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(Startp)
            cmdSetup.BackColor = ColorTranslator.FromOle(Startp)
            cmdPDF.BackColor = ColorTranslator.FromOle(Startp)
            cmdEmail.BackColor = ColorTranslator.FromOle(Startp)
            cmdTerug.BackColor = ColorTranslator.FromOle(Startp)
            CmdEinde.BackColor = ColorTranslator.FromOle(Startp)
            cmdXmlBapi.BackColor = ColorTranslator.FromOle(Startp)
            cmdLis.BackColor = ColorTranslator.FromOle(Startp)
            cmdXml.BackColor = ColorTranslator.FromOle(Startp)
            cmdCentraal.BackColor = ColorTranslator.FromOle(Startp)

            Fase = 129              'Vaste kleur scherm
            ' Every part of the preview control is forced to white, whatever the colour setting.
            Me.BackColor = Color.White
            Me.Prev.LeftToolStripPanel.BackColor = Color.White
            Me.Prev.PreviewNavigationPanel.BackColor = Color.White
            Me.Prev.PreviewOutlineView.BackColor = Color.White
            Me.Prev.PreviewPane.BackColor = Color.White
            Me.Prev.PreviewStatusText.BackColor = Color.White
            Me.Prev.PreviewStatusBar.BackColor = Color.White
            Me.Prev.PreviewTextSearchPanel.BackColor = Color.White
            Me.Prev.PreviewThumbnailView.BackColor = Color.White
            Me.Prev.RightToolStripPanel.BackColor = Color.White
            Me.Prev.TopToolStripPanel.BackColor = Color.White
            Me.Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.Prev.BottomToolStripPanel.BackColor = Color.White
            Me.Prev.ContentPanel.BackColor = Color.White

            Me.Text = "Pensioenaangifte " + UitvoerderKorteNaam + " " + Jaar

            ' Button visibility by state. Fatal or count errors hide all export and mail buttons,
            ' and a file from history leaves visibility untouched. Otherwise mail and central save
            ' are shown, and the two submission buttons only when neither PAvoorHIBIN nor
            ' PAvoorAGH is set.
            If FataalFout Then
                Fase = 4
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                cmdEmail.Visible = False
            ElseIf TellingFout Then
                Fase = 6
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                cmdEmail.Visible = False
            ElseIf VanHist Then
                Fase = 8
            Else
                If PAvoorHIBIN Or PAvoorAGH Then
                    cmdXmlBapi.Visible = False
                    cmdLis.Visible = False
                Else
                    cmdXmlBapi.Visible = True
                    cmdLis.Visible = True
                End If
                cmdCentraal.Visible = True
                cmdEmail.Visible = True
            End If

            ' Resets the shared totals and the Tweedekeer flag before the file is read.
            Fase = 10
            ETIngLbPh = 0   '1 
            ETPrWaoAof = 0   '2
            ETPrWgaWhk = 0     '3 
            ETPrAwf = 0    '4
            ETPrWgf = 0     '5 
            ETBijdrZvw = 0     '6
            WgIngLbPh = 0   '7  Ingehouden loonbelasting premieverminderingen
            WgPrWaoAof = 0   '8  Box 2   WAO/AO/WGA
            WgPrWgaWhk = 0     '9  Box 3  WGA werknemers herstel kans
            WgPrAwf = 0    '10  Box 4
            WgPrWgf = 0     '11  Box 5 WGF
            ETBijdrZvw = 0     '12  Box 6 
            WgWghZvw = 0       '13 Loonsom Zvw
            Tweedekeer = False  'deze is <> een eventuele Tweedekeer vanuit TrekkenBewaren
            Fase = 6

            ' ErBnaam holds the file name while the file is read and the report is built.
            ErBnaam = AangifteZien

            LeesXML(ErBnaam)            'Het bestand bevat alleen werknemers met ingevuld aantal uren

            Fase = 10
            ' Oude first gets a not-found text, but Lhnrtje is assigned only when <LhNr> is found,
            ' so the header shows an empty cell otherwise. The value is cut from Ber(Z) between P1
            ' and P2.
            Oude = "Geen LH nummer aangetroffen in bestand"
            Z = ZoekInX("<LhNr>", 1, BerLaatste)
            If Z > 0 Then
                Oude = Mid(Ber(Z), P1, P2 - P1)
                Lhnrtje = Oude
            End If

            Fase = 20
            '<TijdvakAangifte>
            '   <PensioenPeriodiekeBijdrage>
            '     <WerknemerPeriodiekeBijdrage>
            '       <InkomstenverhoudingInitieel>
            '       <LoonInitieel></LoonInitieel>
            '       <Bruto-WachtgeldInitieel></Bruto-WachtgeldInitieel>
            '       <Bruto-uitkeringInitieel></Bruto-uitkeringInitieel>

            Z = InStr(UCase(AangifteZien), "SALARIS", CompareMethod.Binary)
            ' Without SALARIS in the name the search starts at the first character. Otherwise it
            ' starts on the last letter of SALARIS, so a PA before that word is skipped.
            If Z < 1 Then
                Z = 1               'voor test
            Else
                Z = Z + 6           'PA1.SALARIS.98.43.11.1BEE.PA1.LH.1279409.xml
            End If
            Fase = 8
            ' Looks for PA, or for TK when PA is absent, after that point. This search is
            ' case-sensitive, unlike the SALARIS search, which upper-cases the name. For a name
            ' containing "SALARIS.PA1.98", Startp points at the P and Mid(Startp + 4, 2) gives
            ' "98", which sets JopBel. The bound keeps the cut inside the name.
            Startp = InStr(Z, AangifteZien, "PA", CompareMethod.Binary)
            If Startp < 1 Then Startp = InStr(Z, AangifteZien, "TK", CompareMethod.Binary)
            If Startp > 0 And Startp < Len(AangifteZien) - 2 Then
                Oude = Mid(AangifteZien, Startp + 4, 2)     ' maand waarin tijdvak aangifte eindigt
                If Oude = "98" Then JopBel = True
            End If

            Fase = 12   '   Hier gaan we doen
            Doe()


            ' A JopBel run clears the suspected-error and count-error flags, so the warning below
            ' is skipped for it.
            If JopBel Then
                VermoedFout = False
                TellingFout = False
            End If

            ' Only the case with suspected errors and no fatal, count or history flag shows the
            ' message; the other branches just set Fase.
            If Not VanHist And Not FataalFout And Not VermoedFout And Not TellingFout Then
                Fase = 50

            ElseIf Not VanHist And Not FataalFout And VermoedFout And Not TellingFout Then
                Fase = 60
                Oude = "Er zijn vermoedelijk fouten geconstateerd en die staan op de print."
                Oude += vbCr
                Oude += "Toch kunt u het bestand met de Pensioenaangifte maken als u dat beslist wenst. Klik dan op de knop XML."
                Oude += vbCr
                Oude += "Wij adviseren u evenwel om de fouten te herstellen."
                MessageBox.Show(Oude)
            Else
                Fase = 70
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            Fase = 2

            Me.Refresh()                               ' gedeelte scherm aanpassen
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - FormActivated"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds all report content through PrintDoc1, then reflows the document so the preview shows
    ''' what was just added.
    ''' </summary>
    Public Sub Doe()
        Try
            PrintDoc1()
            CP.Reflow()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - Sub Doe"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            Fase = 0
            ErBnaam = ""

            ' The shared helper fits the preview control to the form's new size.
            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - FrmPrLA_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor

            ' The button is disabled and the form repainted before printing, so a second click
            ' cannot start another print while the first runs.
            cmdPrint.Enabled = False
            Me.Refresh()                 ' want knop uitgezet

            CP.Print()

            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - CmdPrint_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()
            ' Same pattern as the print button, but it opens the print dialog instead of printing
            ' directly.
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - CmdSetup_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the report as a PDF, optionally password-protected. When character 40 of WG(40) is
    ''' "1", no password dialog appears and the stored WG(39) password is used if it is not blank.
    ''' Otherwise frm_PdfWachtwoord asks for one, and its choices can be stored back with
    ''' SchrijfWgStam.
    ''' </summary>
    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try

            Fase = 0
            Dim Naam1 As String = ""
            ' Suggested file name made of company number, fixed text and UitvoerderKenmerk; WgNr
            ' "12" and kenmerk "X" give "12Pensioenaangifte X.pdf".
            Naam1 = WgNr + "Pensioenaangifte " + UitvoerderKenmerk + ".pdf"
            ErBnaam = Naam1

            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = Naam1

            Fase = 4
            ' Falls back to the root of drive C when the configured folder does not exist.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            ' Padding with 40 spaces lets Substring(39, 1) read position 40 even when WG(40) is
            ' shorter. The title then tells the user that a stored password will be applied.
            If (WG(40) + Space(40)).Substring(39, 1) = "1" And Not WG(39).Trim = "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If

            Fase = 5
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Fase = 10

                Dim pdfMetWw As Boolean = False
                Dim Pw As String = WG(39)
                ' Pads WG(40) itself, so the Substring calls below and VervangDeelString have 40
                ' characters to work with. This padding is stored if SchrijfWgStam runs.
                If WG(40).Length < 40 Then WG(40) += Space(40)
                If WG(40).Substring(39, 1) = "1" Then
                    '1#Doorgaan zonder wachtwoord vragen
                    If WG(39).Trim = "" Then
                        pdfMetWw = False
                    Else
                        pdfMetWw = True
                    End If
                Else
                    ' The dialog opens with the stored password filled in. Its 'do not ask' box
                    ' becomes the new character 40 of WG(40) and marks the settings for saving
                    ' when it differs.
                    Dim Ww As New frm_PdfWachtwoord
                    Fase = 12
                    Ww.txtWw.Text = WG(39).Trim
                    Ww.ShowDialog()
                    Dim opslaan As Boolean = False
                    Dim wgOptie1 As String = "0"
                    If Ww.ChkNietVragen.Checked Then
                        wgOptie1 = "1"
                    End If
                    If Not WG(40).Substring(39, 1) = wgOptie1 Then
                        WG(40) = VervangDeelString(WG(40), 40, wgOptie1)
                        opslaan = True
                    End If
                    ' A changed password is written only when the user ticks chkOpslaan; otherwise
                    ' the settings are still saved when only the ask option changed. Either way, a
                    ' non-blank entered password is used for this export.
                    If Not Ww.txtWw.Text.Trim = WG(39).Trim And Ww.chkOpslaan.Checked Then
                        WG(39) = Ww.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf opslaan Then
                        SchrijfWgStam()
                    End If
                    If Not Ww.txtWw.Text.Trim = "" Then
                        Fase = 16
                        pdfMetWw = True
                        Pw = Ww.txtWw.Text.Trim
                    End If
                    Ww.Dispose()
                End If

                ' Protected export: the user password is needed to open the file, editing content
                ' and annotations is denied and copying is allowed. ShowOptions False suppresses
                ' the exporter's own dialog.
                If pdfMetWw Then
                    Fase = 18
                    Dim pdfExporter As C1.C1Preview.Export.PdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    pdfExporter.Document = Me.CP
                    pdfExporter.Security.UserPassword = Pw
                    pdfExporter.Security.AllowEditContent = False
                    pdfExporter.Security.AllowEditAnnotations = False
                    pdfExporter.Security.AllowCopyContent = True
                    pdfExporter.ShowOptions = False
                    pdfExporter.Export(Me.SaveFileDialog1.FileName)
                Else
                    ' The unprotected export uses the document's own Export with the chosen .pdf
                    ' file name.
                    Fase = 27
                    ErBnaam = SaveFileDialog1.FileName
                    Fase = 29
                    CP.Export(ErBnaam)
                End If
                Pause(2)
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Back: a history view just closes; otherwise the same rules as the end button apply.
    ''' </summary>
    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            If VanHist Then
                Me.Close()
            Else
                CmdEinde_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - cmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' On close the window position is saved. The backup reminder then shows unless this is a
    ''' JopBel run, CmdEinde set SjowLevNiet, the file came from history, or character 5 of WG(43)
    ''' is "1". The five added spaces let Mid read position 5 of a short value. Settings are written
    ''' only when the whole application is quitting.
    ''' </summary>
    Private Sub FrmPrLA_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SetReportPosition(Me)
            If Not JopBel And Not SjowLevNiet And Not VanHist Then
                If Mid(WG(43) + "     ", 5, 1) <> "1" Then
                    Oude = "Volgens de leveringsvoorwaarden bent u verplicht en in uw eigen belang adviseren wij u"
                    Oude = Oude & vbCr & "een niet-overschrijfbare kopie te maken van deze administratie."
                    Oude = Oude & vbCr & "U kunt een zip-kopie maken via het menu Beheer."
                    MessKop = ("Kopie")
                    MessBody = (Oude)
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            If quitingApplication Then
                instellingen.WriteFile(gebruiker)
            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - FrmPrLA_FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the report as a PDF in the company folder, with the same password rules as the PDF
    ''' button. It then records a mail to the address in WG(10) with that file attached, and starts
    ''' a helper program in the installation folder with the login name.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click

        Try
            Fase = 0
            ErBnaam = ""

            Dim email As New List(Of SelnoDor.objMailGegevens)
            Dim mailGegeven As New SelnoDor.objMailGegevens
            Dim pdfMetWw As Boolean = False
            Fase = 10
            Dim Naam1 As String = Pad + WgNr + "\LMail" + WgNr + "Pensioenaangifte.pdf"
            ' Pw starts as the stored password and is replaced by a non-blank one typed in the
            ' dialog.
            Dim Pw As String = WG(39)
            If WG(40).Length < 40 Then WG(40) += Space(40)
            If WG(40).Substring(39, 1) = "1" Then
                '1#Doorgaan zonder wachtwoord vragen
                If WG(39).Trim = "" Then
                    pdfMetWw = False
                Else
                    pdfMetWw = True
                End If
            Else
                Dim Ww As New frm_PdfWachtwoord
                Fase = 12
                Ww.txtWw.Text = WG(39).Trim
                Ww.ShowDialog()
                Dim opslaan As Boolean = False
                Dim wgOptie1 As String = "0"
                If Ww.ChkNietVragen.Checked Then
                    wgOptie1 = "1"
                End If
                If Not WG(40).Substring(39, 1) = wgOptie1 Then
                    WG(40) = VervangDeelString(WG(40), 40, wgOptie1)
                    opslaan = True
                End If
                If Not Ww.txtWw.Text.Trim = WG(39).Trim And Ww.chkOpslaan.Checked Then
                    WG(39) = Ww.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf opslaan Then
                    SchrijfWgStam()
                End If
                If Not Ww.txtWw.Text.Trim = "" Then
                    Fase = 16
                    pdfMetWw = True
                    Pw = Ww.txtWw.Text.Trim
                End If
                Ww.Dispose()
            End If

            If pdfMetWw Then
                Fase = 18
                Dim pdfExporter As C1.C1Preview.Export.PdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                pdfExporter.Document = Me.CP
                pdfExporter.Security.UserPassword = Pw
                pdfExporter.Security.AllowEditContent = False
                pdfExporter.Security.AllowEditAnnotations = False
                pdfExporter.Security.AllowCopyContent = True
                pdfExporter.ShowOptions = False
                pdfExporter.Export(Naam1)
            Else
                CP.Export(Naam1, True)
            End If

            mailGegeven.Email = WG(10).Trim
            mailGegeven.Onderwerp = "Pensioenaangifte"
            mailGegeven.BodyTekst = "Bijgaand het verslag van uw pensioenaangifte"
            mailGegeven.listAttachments.Add(Naam1)
            mailGegeven.CheckBijlages()
            email.Add(mailGegeven)
            ' WriteFile stores the list holding this single mail under the login name; the helper
            ' program started next gets that same name.
            mailGegeven.WriteFile(email, SelnoDor.objMailGegevens.eOptie.gmail_com, gebruiker.loginNaam)

            Fase = 30
            ErBnaam = Pad + "SyteRex.exe"
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "PA dn - frm_6PrLA-cmd_Email_Click"
            ErPres()
        End Try
    End Sub


    Private Sub cmdXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXml.Click
        Try
            ' Saves the XML with the dialog starting in the folder from WG(36); XmlOpslaanOpSchijf
            ' falls back to C:\ when that folder is missing.
            XmlOpslaanOpSchijf(WG(36))
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrLa - cmdXml_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Keeps a copy of the prepared XML in the company folder as XKenmerk.XLH. For a year
    ''' correction it uses XJaarCorrKenmerk instead and also copies the tempcorr file for
    ''' XmlAangTijdvakCorr to the matching LACorr .DAT file. History files are skipped. After the
    ''' copies LaXmlGemaakt is set, which lets CmdEinde close without asking.
    ''' </summary>
    Public Sub XLHmaken()
        Try
            Dim Goed As Integer

            Fase = 575
            If VanHist Then
                Exit Sub
            End If

            Fase = 576
            Goed = 3    ' er zijn 3 mogelijkheden per pensioenaangifte. alleen de eerste keer een bestand.
            Fout = 1
            Fase = 577
            While Goed <> 0
                If Not JaarCorr Then
                    ' Fout is set to 0 before the copies, so the loop ends after its first pass. A
                    ' failed copy raises an exception that goes to the Catch, and LaXmlGemaakt
                    ' keeps its earlier value.
                    Fout = 0
                    ErBnaam = "Kopieer " + Pad + WgNr + "\pensxml.tmp naar " + Pad + WgNr + "\" + XKenmerk + ".XLH"
                    ' True overwrites an existing .XLH file of the same name.
                    FileIO.FileSystem.CopyFile(Pad + WgNr + "\pensxml.tmp", Pad + WgNr + "\" + XKenmerk + ".XLH", True)
                Else
                    Fout = 0
                    ErBnaam = "Kopieer " + Pad + WgNr + "\pensxml.tmp naar " + Pad + WgNr + "\" + XJaarCorrKenmerk + ".XLH"
                    FileIO.FileSystem.CopyFile(Pad + WgNr + "\pensxml.tmp", Pad + WgNr + "\" + XJaarCorrKenmerk + ".XLH", True)
                    ErBnaam = "Kopieer " + Pad + WgNr + "\tempcorr" + XmlAangTijdvakCorr + ".tmp naar " + Pad + WgNr + "\LACorr" + XmlAangTijdvakCorr + ".DAT"
                    FileIO.FileSystem.CopyFile(Pad + WgNr + "\tempcorr" + XmlAangTijdvakCorr + ".tmp", Pad + WgNr + "\LACorr" + XmlAangTijdvakCorr + ".DAT", True)
                End If

                If Fout = 0 Then
                    Exit While
                End If
            End While   'mogelijkheden
            Fase = 588 ' Aantal
            If Goed = 0 Then
                Fase = 591
                ErPres()
            Else
                Fase = 599
                LaXmlGemaakt = True
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - Sub XLHmaken"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Shows all seven action buttons again at the end of each export path, cancels included,
    ''' whichever of them Load had hidden.
    ''' </summary>
    Public Sub KnoppenZien()
        Try
            cmdLis.Visible = True
            cmdXml.Visible = True
            cmdCentraal.Visible = True
            cmdXmlBapi.Visible = True
            CmdEinde.Visible = True
            cmdTerug.Visible = True
            cmdEmail.Visible = True
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - KnoppenZien"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up an A4 portrait page in centimetres without scaling and finds the declaration block.
    ''' It then adds the report parts in order: header/footer, head table, 10 mm gap, caption,
    ''' per-employee table and error table. Generate lays them out. Each part is placed relative to
    ''' the one before it ("prev.bottom"), so the call order is the order on paper.
    ''' </summary>
    Private Sub PrintDoc1()          'Het principe: alles tot Prev.Print aanroep

        Try

            ErBnaam = ""
            Fase = 0
            Dim Lengte As Integer

            CP.DefaultUnit = C1.C1Preview.UnitTypeEnum.Centimeter
            Fase = 711
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Pensioenaangifte"
            Prev.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.None
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            Fase = 3
            Fase = 5
            ' TA1 and TA2 bound the declaration block; the second search starts at TA1, so it
            ' finds the closing tag after the opening one. When both are zero there is no
            ' <TijdvakAangifte>, and the block runs from <TijdvakCorrectie> to the last line.
            TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
            Fase = 6
            DitIsEenInitieleCorrectie = False
            If TA1 = 0 And TA2 = 0 Then
                TA1 = ZoekInX("<TijdvakCorrectie>", 1, BerLaatste)
                TA2 = BerLaatste
                If TA1 > 0 Then
                    DitIsEenInitieleCorrectie = True
                End If
            End If
            Fase = 61
            DitIsEenAanvullende = False
            ' Lengte only holds the search result here; the flag is all that is kept.
            Lengte = ZoekInX("<AanvullendeAangifte>", 1, BerLaatste)
            If Lengte > 0 Then DitIsEenAanvullende = True

            Fase = 7
            ' Kop is filled by GetHeaderFooterGegevens before SetHeaderFooter uses it.
            GetHeaderFooterGegevens(Kop)

            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop)

            PrintKopTabel()             'print de tabel met coulisse.
            PrintLegeHoogteMM(10)
            ' Caption 10 mm below the previous element, 20 mm from the left edge, in bold 10 pt of
            ' the document's font family.
            Dim text0 As New C1.C1Preview.RenderText(CP)
            With text0
                .Y = "prev.bottom + 10mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Pensioengegevens per werknemer in dit tijdvak:"
            End With
            CP.Body.Children.Add(text0)
            PrintTabelPerWerknemer()            'De eigenlijke gegevens
            PrintTabelFoutmeldingen()        'de foutmeldingen

            CP.Generate()

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - PrintDoc1"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Adds a one-column table of error lines when Pft is above zero. Row 0 is the title and rows 1
    ''' to Pft take PrFouten(1) to PrFouten(Pft). The title row repeats on each page and is grey
    ''' unless character 17 of WG(40) is "1".
    ''' </summary>
    Private Sub PrintTabelFoutmeldingen()
        Try
            Dim Rij, RegelsAant As Integer

            Fase = 3
            If Pft = 0 Then Exit Sub                  'bevat de foutmeldingen   

            Fase = 5

            Dim tablex1 As New C1.C1Preview.RenderTable(CP)
            Fase = 7
            RegelsAant = Pft
            Fase = 9

            With tablex1
                .BreakAfter = C1.C1Preview.BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "180mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Fase = 124                                      'ok
                .Cells(0, 0).Text = "Foutmeldingen (het nummer links is het werknemernummer):"
                For Rij = 1 To RegelsAant
                    .Cells(Rij, 0).Text = PrFouten(Rij)
                Next
            End With
            Fase = 125                                      'ok

            Fase = 135
            CP.Body.Children.Add(tablex1)

        Catch ex As Exception
            ErModule = "Pensioenaangifte - FrmPrLa - Sub PrintTabelFoutmeldingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the header block as an 8 by 3 grid Tk (rows 0 to 7): labels in column 0, a blank 5 mm
    ''' column 1 and values in column 2. Cells that are never assigned print empty, and row 1
    ''' carries the title in the value column.
    ''' </summary>
    Private Sub PrintKopTabel()
        Try

            ErBnaam = ""
            Fase = 0

            Dim Rij, Kol As Integer
            Dim TabKop As New C1.C1Preview.RenderTable(CP)
            Dim M4 As Integer = 7
            Dim N4 As Integer = 2
            Dim Tk(M4, N4) As String

            Tk(1, 2) = "PENSIOENAANGIFTE"

            Fase = 27                'Het maken
            Tk(0, 1) = " "             'spatie
            Tk(2, 0) = " "                 'spatie
            Tk(3, 0) = "Werkgever"
            ' The name from WG(35) replaces WG(1) only when it is longer than two characters after
            ' trimming; "AB" keeps WG(1).
            Oude = Trim(WG(1))
            Oude2 = Trim(WG(35))
            If Len(Oude2) > 2 Then Oude = Oude2

            Tk(3, 2) = WgNr + " " + Oude
            Tk(4, 0) = "Loonheffingen nr."
            Tk(4, 2) = Lhnrtje              'wordt  maar 1x gevraagd (dus dezelfde voor JR en Jaar)
            ' A missing <RelNrWg> shows 'Niet gevonden' instead of a number.
            Z3 = ZoekInX("<RelNrWg>", 1, BerLaatste)
            If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1) Else Oude = "Niet gevonden"
            Tk(5, 0) = "Relatienr."

            Tk(5, 2) = Oude

            Fase = 13

            ' The period row stays empty when either bound of the block is zero. Otherwise it
            ' shows start 'tm' end, found inside TA1 to TA2, or a not-found text when either date
            ' is missing.
            If TA1 = 0 Or TA2 = 0 Then
            Else
                Fase = 20
                Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                Oude = "Geen tijdvak gevonden."
                If Z1 > 0 And Z2 > 0 Then Oude = Mid(Ber(Z1), P1, P2 - P1) + " tm " + Mid(Ber(Z2), P1, P2 - P1)
                Tk(6, 0) = "Tijdvak"
                Tk(6, 2) = Oude
                TijdvakNaam = Oude
            End If


            Tk(7, 0) = "Soort aangifte"
            ' Aanvullende takes precedence over correction, and correction over the plain period
            ' declaration, following the flags set in PrintDoc1.
            If DitIsEenAanvullende Then
                Tk(7, 2) = "Aanvullende aangifte"
            ElseIf DitIsEenInitieleCorrectie Then
                Tk(7, 2) = "Tijdvakcorrectie"
            Else
                Tk(7, 2) = "Tijdvakaangifte"
            End If

            With TabKop
                .X = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"

                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto

                .Cols(0).Width = "70mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "90mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0mm", Color.Gray)
                ' Every one of the eight rows is 6 mm high.
                For Rij = 0 To M4
                    .Rows(Rij).Height = "6mm"
                Next
                For Rij = 0 To M4
                    For Kol = 0 To N4
                        .Cells(Rij, Kol).Text = Tk(Rij, Kol)
                    Next
                Next
            End With
            CP.Body.Children.Add(TabKop)

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - PrintKopTabel"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds an empty text element Milm millimetres below the previous one, so the next
    ''' "prev.bottom" element starts after that gap; PrintDoc1 passes 10.
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try
            Dim text0 As New C1.C1Preview.RenderText(CP)
            With text0
                .Y = "prev.bottom + " + Milm.ToString + "mm"
                .X = "20mm"
                .Text = vbCr
            End With
            CP.Body.Children.Add(text0)
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrPa - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes over TA1 to TA2. The first counts table rows: one per
    ''' &lt;InkomstenverhoudingInitieel&gt;, plus one for each &lt;Pensioengegevens&gt; after the
    ''' first inside it, plus three for the header, the empty row 1 and the totals. The second fills
    ''' Tb from row 2 on, with each further pension record taking a new row. With two relations
    ''' holding two and one records, the count is 3 and RegelsAant is 6: data fills rows 2 to 4, row
    ''' 5 is blank and row 6 holds the total.
    ''' </summary>
    Private Sub PrintTabelPerWerknemer()
        Try
            Dim Rij, Kol, RegelsAant As Integer
            Dim Lengte As Integer
            Dim Tb(,) As String
            ErBnaam = ""

            Fase = 111
            'personen
            Dim tablew As New C1.C1Preview.RenderTable(CP)

            Dim M2, N2 As Integer
            Dim ZoekVanaf As Integer
            Dim EersteRegel As Boolean

            ZoekVanaf = TA1
            M2 = 0
            Fase = 120
            Do
                ' Z4, the closing tag, bounds the inner search and moves the next outer search
                ' past this relation. When no opening tag remains, Z3 is 0 and the loop ends.
                Z3 = ZoekInX("<InkomstenverhoudingInitieel", ZoekVanaf, TA2)
                Z4 = ZoekInX("</InkomstenverhoudingInitieel", ZoekVanaf, TA2)
                M2 = Z3
                If Z3 > 0 Then
                    RegelsAant = RegelsAant + 1
                    EersteRegel = True
                    Do
                        Z2 = ZoekInX("<Pensioengegevens", M2, Z4)
                        If Z2 > 0 Then
                            ' The first record shares the row already counted for the relation, so
                            ' only later records add a row.
                            If EersteRegel Then EersteRegel = False Else RegelsAant = RegelsAant + 1
                        End If
                        ' M2 = Z2 + 1 resumes after the record just found; a miss gives Z2 = 0 and
                        ' ends the inner loop.
                        M2 = Z2 + 1
                    Loop Until Z2 <= 0

                End If
                ZoekVanaf = Z4 + 1
            Loop Until Z3 <= 0
            RegelsAant = RegelsAant + 3

            Fase = 131
            N2 = 8
            ' Rows 0 to RegelsAant and columns 0 to 8. ReDim without Preserve starts every cell as
            ' Nothing, which prints empty.
            ReDim Tb(RegelsAant, N2)

            Tb(0, 0) = "Werknemer"
            Tb(0, 1) = "NormU"
            Tb(0, 2) = "PtPerc"
            Tb(0, 3) = "ProdKenm"
            Tb(0, 4) = "DatAanv"
            Tb(0, 5) = "DatEind"
            Tb(0, 6) = "Grondslag"
            Tb(0, 7) = "Premie"
            Tb(0, 8) = "Uren"

            Fase = 143
            ErBnaam = ""
            Fase = 157
            If RegelsAant > 0 Then
                Fase = 98              'per tijdvak
                ' Lengte is the current row. Starting at 1 and adding 1 per relation puts the
                ' first relation on row 2.
                Lengte = 1    'eerste regel is de kopregel
                Z4 = TA1

                Do
                    Fase = 161
                    Z1 = ZoekInX("<Inkomstenverhouding", Z4, TA2)
                    Z2 = ZoekInX("</Inkomstenverhouding", Z1 + 1, TA2)
                    Fase = 163
                    ' Leaving when Z1 is 0 is the way out of this loop, since its Until test 1 = 0
                    ' is never true.
                    If Z1 = 0 Then Exit Do
                    Lengte = Lengte + 1
                    Oude = ""
                    Fase = 171              'Punt 1

                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                    If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                    ' The SofiNr is padded or cut to 13 characters and follows PersNr after two
                    ' spaces, so "7" and "123456789" give "7  123456789" plus four trailing
                    ' spaces.
                    If Z3 > 0 Then Oude += "  " + Strings.Left(Mid(Ber(Z3), P1, P2 - P1) + Space(13), 13)
                    Tb(Lengte, 0) = Oude

                    Fase = 181
                    Z3 = ZoekInX("<AantUNormWk>", Z1, Z2)
                    ' Val reads the value with a decimal point, whatever the culture. FormatNumber
                    ' shows it with two decimals and no digit grouping, so "38" becomes 38 with
                    ' two zero decimals.
                    If Z3 > 0 Then Tb(Lengte, 1) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                    Fase = 187           'Punt 2
                    Z3 = ZoekInX("<PtPerc>", Z1, Z2)
                    If Z3 > 0 Then Tb(Lengte, 2) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                    Fase = 191
                    ' J2 starts at the relation's opening line and then moves to each record's
                    ' closing tag, so each search finds the next record; J1 below 1 ends the inner
                    ' loop.
                    J2 = Z1

                    Dim eersteVrijeLengte As Boolean = True
                    Do
                        J1 = ZoekInX("<Pensioengegevens", J2, Z2)
                        J2 = ZoekInX("</Pensioengegevens", J1 + 1, Z2)
                        If J1 < 1 Then Exit Do

                        Fase = 201
                        ' The first record uses the relation's row and later ones move down a row,
                        ' matching the first pass's count.
                        If eersteVrijeLengte Then
                            eersteVrijeLengte = False
                        Else
                            Lengte = Lengte + 1
                        End If
                        ErBnaam = Lengte.ToString
                        Z3 = ZoekInX("<PrdctKnmrk>", J1, J2)
                        If Z3 > 0 Then Tb(Lengte, 3) = Mid(Ber(Z3), P1, P2 - P1)
                        Fase = 203
                        Z3 = ZoekInX("<DatAanv>", J1, J2)
                        If Z3 > 0 Then
                            ErBnaam = Lengte.ToString
                            Tb(Lengte, 4) = Mid(Ber(Z3), P1, P2 - P1)
                        End If
                        Fase = 205
                        Z3 = ZoekInX("<DatEind>", J1, J2)
                        If Z3 > 0 Then Tb(Lengte, 5) = Mid(Ber(Z3), P1, P2 - P1)
                        Fase = 207
                        Z3 = ZoekInX("<PgLn>", J1, J2)
                        If Z3 > 0 Then Tb(Lengte, 6) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        Fase = 209
                        Z3 = ZoekInX("<Premie>", J1, J2)
                        If Z3 > 0 Then
                            Tb(Lengte, 7) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                            ' The raw value, not the formatted text, is added to the total, so the
                            ' display rounding does not affect it.
                            TotTeBetPr = TotTeBetPr + Val(Mid(Ber(Z3), P1, P2 - P1))
                        End If
                        Fase = 211
                        Z3 = ZoekInX("<AantVerlUPens>", J1, J2)
                        If Z3 > 0 Then Tb(Lengte, 8) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        Fase = 213
                    Loop

                    Fase = 231

                    ' Continues after this relation's closing tag.
                    Z4 = Z2 + 1
                Loop Until 1 = 0
                ' The row after the data is kept blank by a single space; the next row carries the
                ' label and the total premium in the Premie column.
                Tb(Lengte + 1, 0) = " "
                Tb(Lengte + 2, 0) = "Totaal te betalen premies"
                Tb(Lengte + 2, 7) = FormatNumber(TotTeBetPr, 2, False, False)
                Fase = 364
                With tablew
                    .BreakAfter = C1.C1Preview.BreakEnum.Line
                    .X = "20mm"
                    .Y = "prev.bottom + 2mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                    .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                    ' The header row is grey unless character 17 of WG(40) is "1", and it repeats
                    ' on each page.
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                    .Width = C1.C1Preview.Unit.Auto
                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "11mm"
                    .Cols(2).Width = "11mm"
                    .Cols(3).Width = "17mm"
                    .Cols(4).Width = "17mm"
                    .Cols(5).Width = "17mm"
                    .Cols(6).Width = "15mm"
                    .Cols(7).Width = "15mm"
                    .Cols(8).Width = "11mm"
                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                    .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                    .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                    .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page

                    Fase = 379
                    ' Copies every cell of Tb into the table, rows 0 to RegelsAant and columns 0
                    ' to N2.
                    For Rij = 0 To RegelsAant
                        For Kol = 0 To N2
                            .Cells(Rij, Kol).Text = Tb(Rij, Kol)
                        Next
                    Next
                End With
                Fase = 399
                CP.Body.Children.Add(tablew)
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrLa - Sub PrintTabelPerWerknemer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Hands the XML to an external submission program. It copies the XML into the folder from
    ''' LicGeg(18), or into one the user picks, and offers to start the program in LicGeg(17). Demo
    ''' versions stop with a message. For a history file the file itself is the source and XKenmerk
    ''' is taken from its name; otherwise pensxml.tmp in the company folder is the source, and
    ''' XLHmaken keeps a copy first.
    ''' </summary>
    Private Sub cmdXmlBapi_Click(sender As System.Object, e As System.EventArgs) Handles cmdXmlBapi.Click
        Try

            Dim CurrenDir As String
            Dim Komma As Integer
            Dim InvoerBnaam As String
            Dim Aant As Integer
            Dim ProgrammaPad As String

            Aant = 0
            Fase = 7
            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie pensioenaangiften niet echt indienen."
                MessKop = "LogiSal pensioenaangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien()
                Exit Sub
            End If

            Fase = 9
            If VanHist Then
                Oude = AangifteZien
                Aant = 0

                ' Finds the last backslash, leaving Komma one past it. For "C:\a\PA1.xml" the
                ' backslashes are at 3 and 5, so Komma is 6. Right keeps 12 - 6 + 1 = 7
                ' characters, "PA1.xml", and Left drops the extension, giving "PA1".
                Do
                    Komma = Aant + 1
                    Aant = InStr(Komma, Oude, "\")
                Loop Until Aant = 0
                Oude = Strings.Right(Oude, Len(Oude) - (Komma) + 1)
                Oude = Strings.Left(Oude, Len(Oude) - 4)

                XKenmerk = Oude
                InvoerBnaam = AangifteZien
            Else
                InvoerBnaam = Pad + WgNr + "\pensxml.tmp"
            End If
            Fase = 14
            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlBapi.Visible = False
            CmdEinde.Visible = False
            cmdTerug.Visible = False
            cmdEmail.Visible = False

            Me.Refresh()
            Fase = 17

            ' The flag is cleared first, so a later export does not ask again; No restores the
            ' buttons and stops.
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt maken?"
                MessKop = "LogiSal PA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = System.Windows.Forms.DialogResult.No Then
                    KnoppenZien()
                    Exit Sub
                End If
            End If

            Fase = 19
            CurrenDir = CurDir()
            Fout = 0
            Oude = Trim(LicGeg(18))

            Fase = 21
            ' Adds a trailing backslash unless the value is empty or already ends in one, so ChDir
            ' gets a folder path.
            If Len(Oude) = 0 OrElse Strings.Right(Oude, 1) = "\" Then
            Else
                Oude = Oude + "\"
            End If

            Fase = 21001
            ' Changing into the folder tests that it exists; a failure sets Fout and leads to the
            ' folder picker.
            Try
                ChDir(Oude) 'probably a bad directory name

            Catch ex As Exception
                Fout = 1
            End Try
            If Fout = 0 Then
                Xom = LicGeg(18)
            Else
                Fase = 123
                Oude = "De map Meldingen voor LogiPoort kan niet worden gevonden."
                Oude += vbCr
                Oude += "Hierna komt een venster waarin u de map kunt opzoeken."
                MessKop = "pensioenaangifte LogiPoort"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Fase = 129
                Using Fbd As New FolderBrowserDialog
                    ' Cancelling the picker restores the buttons and ends. The chosen folder
                    ' becomes Xom, and Yes stores it in LicGeg(18).
                    If Fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then DoelPad = Fbd.SelectedPath Else KnoppenZien() : Exit Sub
                End Using
                Xom = DoelPad
                MessKop = "Opslaan"
                MessBody = "Wilt u dit bewaren?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = System.Windows.Forms.DialogResult.Yes Then
                    Fase = 135
                    LicGeg(18) = Xom
                    SchrijfLicentieGegevens()
                End If
            End If

            Fase = 956
            ' The message says a repeated name is refused, so for a resend the last two digits of
            ' XKenmerk change. Below 28 they go up by one, from 28 on they go down by one, and the
            ' result is padded to two digits. "...05" becomes "...06" and "...28" becomes "...27".
            If VanHist Then
                Oude = "Als deze aangifte al een keer is ingezonden dan is het onderstaande voor u van belang."
                Oude += vbCr
                Oude += "LogiPoort accepteert niet 2 x dezelfde aangifte (onder hetzelfde nummer)."
                Oude += vbCr
                Oude += "In de naam zit o.a. de datum. Wilt u de datum nu aanpassen?"
                MessKop = "LogiPoort herhaald indienen."
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = System.Windows.Forms.DialogResult.Yes Then

                    Oude = Strings.Right(XKenmerk, 2)
                    If Val(Oude) < 28 Then
                        Oude = DoubleToString(Val(Oude) + 1)
                    Else
                        Oude = DoubleToString(Val(Oude) - 1)
                    End If
                    If Len(Oude) = 1 Then Oude = "0" + Oude
                    XKenmerk = Strings.Left(XKenmerk, Len(XKenmerk) - 2) + Oude
                    Oude = ""
                End If
            End If
            If JopBel Then
                XMLopslag = XKenmerk + ".xml"
            Else
                XMLopslag = XKenmerk + ".xml"
            End If
            Fase = 957
            LTe = "XML bestand opslaan " + Xom + "\" + XMLopslag

            Me.Refresh()      'Knop uitzetten

            ' XLHmaken runs before the copy, and only for files not taken from history.
            If Not VanHist Then
                XLHmaken()
            End If


            Fase = 959
            Pause(2)

            ErBnaam = "Kopieer " + InvoerBnaam + " naar " + Xom + "\" + XMLopslag
            FileCopy(InvoerBnaam, Xom + "\" + XMLopslag)
            ErBnaam = ""
            ' A JopBel run stops after the copy without offering to start the program.
            If JopBel Then
                KnoppenZien()                               ' Knoppen zichtbaar maken
                Exit Sub
            End If

            Oude = ("pensioenaangifte is opgeslagen :" + Xom + "\" + XMLopslag)
            Oude += vbCr
            Oude += "Wilt u nu LogiPoort starten?"

            MessKop = "pensioenaangifte via LogiPoort"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Antw = System.Windows.Forms.DialogResult.Yes Then
                ErBnaam = ""

                ' When the program path in LicGeg(17) does not exist, the user is asked for one.
                ' An empty answer, which InputBox also returns on Cancel, stops here; otherwise
                ' the path can be saved and is started.
                If System.IO.File.Exists(LicGeg(17)) Then
                Else
                    Fase = 4312
                    Oude = "Geef pad en naam van het programma dat u gestart wilt hebben."
                    Oude += vbCr
                    Oude += "Zie ook menu INSTELLINGEN > Gegevens licentiehouder."
                    ProgrammaPad = Interaction.InputBox(Oude, "LogiPoort aangifte LH naar belastingdienst", "C:\Program Files\LoonSOMBapi\LoonSOMBapi.exe")
                    If Not ProgrammaPad = "" Then
                        MessKop = "Opslaan"
                        MessBody = "Wilt u dit bewaren?"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = System.Windows.Forms.DialogResult.Yes Then
                            LicGeg(17) = ProgrammaPad
                            SchrijfLicentieGegevens()
                        End If
                    Else
                        KnoppenZien()
                        Exit Sub
                    End If
                End If

                Fase = 4302
                ErBnaam = LicGeg(17)
                ' Process.Start opens the path as given; a bad path raises an exception that the
                ' Catch reports.
                System.Diagnostics.Process.Start(LicGeg(17))
                ErBnaam = ""
            End If
            KnoppenZien()                               ' Knoppen zichtbaar maken

            If JopBel Then
                If Not JopWgLaatste = 1 Then Me.Close()
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdXmlBapi_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the declaration by mail. It copies the XML into the company folder as XKenmerk.xml,
    ''' keeps an .XLH copy for fresh declarations and encrypts the copy. It then records a mail to a
    ''' fixed recipient with the encrypted file attached and starts the mail helper program. Demo
    ''' versions stop with a message, and the rules for history files and resends match the
    ''' submission button.
    ''' </summary>
    Private Sub cmdLis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLis.Click
        Try

            Dim LisBnaam As String
            Dim LisBnaam1 As String

            Dim Aant As Integer

            Aant = 0

            If DemoVersie Or NULversie Then 'Demoversie.
                MessKop = "LogiSal pensioenaangifte"
                MessBody = "U kunt met de demoversie pensioenaangiften niet echt indienen."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien()
                Exit Sub
            End If
            ' As in cmdXmlBapi, a history file gives XKenmerk from its name without the extension;
            ' otherwise pensxml.tmp is the source.
            If VanHist Then
                Oude = AangifteZien
                Aant = 0
                Dim Komma As Integer
                Do
                    Komma = Aant + 1
                    Aant = InStr(Komma, Oude, "\")
                Loop Until Aant = 0
                Oude = Strings.Right(Oude, Len(Oude) - (Komma) + 1)
                Oude = Strings.Left(Oude, Len(Oude) - 4)

                XKenmerk = Oude
                LisBnaam = AangifteZien
            Else
                LisBnaam = Pad + WgNr + "\pensxml.tmp"
            End If

            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlBapi.Visible = False
            CmdEinde.Visible = False
            cmdTerug.Visible = False
            cmdEmail.Visible = False

            Me.Refresh()

            ' Asked once only: clearing the flag first keeps a later export from asking again.
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt indienen?"
                MessKop = "LogiSal LA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = System.Windows.Forms.DialogResult.No Then
                    KnoppenZien()
                    Exit Sub
                End If
            End If

            Fase = 956
            If VanHist Then
                Oude = "Als deze aangifte al een keer met LIS is ingezonden dan is het onderstaande voor u van belang."
                Oude += vbCr
                Oude += "LIS accepteert niet 2 x dezelfde aangifte (onder hetzelfde nummer)."
                Oude += vbCr
                Oude += "In de naam zit o.a. de datum. Wilt u de datum nu aanpassen?"
                MessKop = "LIS herhaald indienen."
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = System.Windows.Forms.DialogResult.Yes Then

                    Oude = Strings.Right(XKenmerk, 2)
                    ' Same resend rule as the submission button: the last two digits go up by one
                    ' below 28, otherwise down by one, padded to two.
                    If Val(Oude) < 28 Then
                        Oude = DoubleToString(Val(Oude) + 1)
                    Else
                        Oude = DoubleToString(Val(Oude) - 1)
                    End If
                    If Len(Oude) = 1 Then Oude = "0" + Oude
                    XKenmerk = Strings.Left(XKenmerk, Len(XKenmerk) - 2) + Oude
                    Oude = ""
                End If
            End If


            Fase = 651
            ErBnaam = LisBnaam + " naar " + Pad + WgNr + "\" + XKenmerk + ".xml"
            ' This copy in the company folder is the one that gets encrypted and attached.
            FileCopy(LisBnaam, Pad + WgNr + "\" + XKenmerk + ".xml")
            ErBnaam = ""
            emailOnderwerp = XKenmerk

            ' MailBnaam slot 1 holds the path of the file for the mail; slot 2 is set to "Nee".
            MailBnaam(1) = Pad + WgNr + "\" + XKenmerk + ".xml" 'wat erin de mail moet
            MailBnaam(2) = "Nee"

            Fout = 0
            Oude = "niet meer"

            If Not VanHist Then
                XLHmaken()
            End If

            Fase = 959

            Pause(2)

            Oude = "VanLis"
            Dim LisPad As String = Pad + WgNr + "\"
            Dim Bestand As String = XKenmerk + ".xml"
            ErBnaam = "Crypt=" + LisPad + Bestand

            Fase = 961
            ' On success the attachment is the file name with "lhcrypt." in front, and the
            ' unencrypted copy is deleted; a failed delete is ignored. On failure the user is
            ' told, and the plain file is attached with an upper-case .XML extension.
            Dim success As Boolean = SelnoDor.lhCryptor.RobsCrypt(LisPad, Bestand, False, "ENCRYPTION_KEY_PLACEHOLDER")
            Fase = 962
            If success Then
                Fase = 963
                Oude = ""
                LisBnaam1 = LisPad + "lhcrypt." + Bestand
                Try
                    Kill(Pad + WgNr + "\" + XKenmerk + ".xml")
                Catch ex As Exception
                End Try
            Else
                Fase = 964
                MessKop = "LogiSal Encrypting"
                MessBody = "Versleutelen niet gelukt van: " + LisPad + Bestand
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK)

                LisBnaam1 = Pad + WgNr + "\" + XKenmerk + ".XML"
            End If

            Dim email As New List(Of SelnoDor.objMailGegevens)
            Dim mailGegeven As New SelnoDor.objMailGegevens
            Fase = 10
            mailGegeven.Email = "loonaangifte@renvofen.nl"
            ' Kenmerken of 17 characters or more are split into a subject: characters 0 to 3, "
            ' la" with 4 to 12, " sub" with 14 and 15, then the rest, all lower-cased, with
            ' character 13 left out. "ABCD123456789X01Y" becomes "abcd la123456789 sub01 y".
            ' Shorter kenmerken are used as they are.
            If XKenmerk.Length >= 17 Then
                Oude = XKenmerk.Substring(0, 4) + " la" + XKenmerk.Substring(4, 9) + " sub" + XKenmerk.Substring(14, 2) + " " + XKenmerk.Substring(16)
                mailGegeven.Onderwerp = Oude.ToLower
                mailGegeven.BodyTekst = "Bijgaand uw aangifte"
            Else
                mailGegeven.Onderwerp = XKenmerk
                mailGegeven.BodyTekst = "Bijgaand uw " + (XKenmerk.ToLower)
            End If
            mailGegeven.listAttachments.Add(LisBnaam1)
            mailGegeven.CheckBijlages()
            email.Add(mailGegeven)
            mailGegeven.WriteFile(email, SelnoDor.objMailGegevens.eOptie.gmail_com, gebruiker.loginNaam)

            Fase = 30
            ErBnaam = Pad + "SyteRex.exe"
            ' The helper program is started with the login name under which the mail data was
            ' written.
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

            Fase = 972
            KnoppenZien()                   'de cmd knoppen      alles zichtbaar
            Fase = 973

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdXmlLIS_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Close rules, checked in order. JopBel closes at once, and history reopens FrmHist and
    ''' closes. Once the XML was made (LaXmlGemaakt) the form closes with the backup reminder
    ''' allowed, while fatal, suspected or count errors close with it suppressed. Otherwise the user
    ''' confirms leaving without a declaration; the error flags are cleared, the module's open mark
    ''' for this login is written as False and the application quits.
    ''' </summary>
    Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
        Try
            If JopBel Then Me.Close() : Exit Sub
            If VanHist Then
                FrmHist.Show()
                Me.Close()
                Exit Sub
            End If

            If LaXmlGemaakt Then          'geen gegevens zien, maar weg.
                SjowLevNiet = False
                Me.Close()
                Exit Sub
            End If

            If FataalFout Then
                SjowLevNiet = True
                Me.Close()
                Exit Sub
            End If

            If VermoedFout Then
                SjowLevNiet = True
                Me.Close()
                Exit Sub

            End If

            If TellingFout Then
                SjowLevNiet = True
                Me.Close()
                Exit Sub
            End If

            'vraag het toch even!
            Oude = "U heeft geen pensioenaangifte gemaakt. "
            Oude += vbCr
            Oude += "Als u wel een pensioenaangifte wilt maken dan klikt u op de knop XML."
            Oude += vbCr
            Oude += "Wilt u afsluiten zonder een PA te maken?"
            MessKop = "Geen PA gemaakt"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            ' SjowLevNiet True suppresses the backup reminder in FormClosed.
            SjowLevNiet = True
            If FataalFout Then
                SjowLevNiet = True
            End If
            VermoedFout = False               'Anders strepen als nl geen XML maken

            FataalFout = False
            SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdCentraal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCentraal.Click
        Try
            ' Same as the XML button, but the dialog starts in the folder from LicGeg(18).
            XmlOpslaanOpSchijf(LicGeg(18))
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrLA - cmdCentraal_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the declaration XML through a save dialog that starts in XmlOpslagPlaats, or in C:\
    ''' when that folder is missing. History files are copied straight from AangifteZien; fresh ones
    ''' first get an .XLH copy through XLHmaken and are then copied from pensxml.tmp. A JopBel run
    ''' skips the dialog and builds the target from the folder and XKenmerk. Demo versions and a No
    ''' to the suspected-error question stop before any button is hidden.
    ''' </summary>
    Sub XmlOpslaanOpSchijf(ByVal XmlOpslagPlaats As String)
        Try
            Dim Aant As Integer

            Aant = 0
            If Directory.Exists(XmlOpslagPlaats) Then
            Else
                XmlOpslagPlaats = "C:\"
            End If
            If VanHist Then
                Oude = AangifteZien
                Aant = 0
                Dim Komma As Integer
                Do
                    Komma = Aant + 1
                    Aant = InStr(Komma, Oude, "\")
                Loop Until Aant = 0
                Oude = Strings.Right(Oude, Len(Oude) - (Komma) + 1)
                Oude = Strings.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude
            End If


            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie pensioenaangiften niet echt indienen."
                MessKop = "LogiSal pensioenaangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de pensioenaangifte zo wilt maken?"
                MessKop = "LogiSal PA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            KnoppenNietZichtbaar()

            Fase = 956
            ' Both Xom and the folder get a trailing backslash before the folder is used as the
            ' dialog's start.
            If Strings.Right(Xom, 1) <> "\" Then
                Xom = Xom + "\"
            End If
            If Strings.Right(XmlOpslagPlaats, 1) <> "\" Then
                XmlOpslagPlaats = XmlOpslagPlaats + "\"
            End If
            With SaveFileDialog1
                .Title = "XML-pensioenaangifte opslaan als"
                .InitialDirectory = XmlOpslagPlaats
                .FileName = XKenmerk
                .Filter = "XML bestanden (*.xml)|*.xml"

                .FilterIndex = 1
                If VanHist Then 'zonder sloom, zo alleen maar kopieren
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Single quotes are removed from the chosen name before copying, and True
                        ' overwrites an existing file.
                        XMLopslag = .FileName.Replace("'", "")
                        ErBnaam = "Kopieer " + AangifteZien + " naar " + XMLopslag
                        FileIO.FileSystem.CopyFile(AangifteZien, XMLopslag, True)
                        MessKop = "pensioenaangifte"
                        MessBody = "pensioenaangifte is " + "opgeslagen :" + XMLopslag
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    KnoppenZien()                               ' Knoppen zichtbaar maken

                    Exit Sub
                End If
                If JopBel Then
                    XMLopslag = XmlOpslagPlaats + "\" + XKenmerk + ".xml"
                Else
                    Do
                        Fout = 0
                        ' Cancel leaves XMLopslag empty, which leads to the not-saved message
                        ' below.
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            XMLopslag = .FileName.Replace("'", "")
                        Else
                            XMLopslag = ""
                        End If
                    Loop Until Fout = 0
                End If
            End With
            Fase = 959
            ' With an empty target nothing is written and XLHmaken is not called.
            If Not XMLopslag = "" Then
                Fase = 958
                If Not VanHist Then
                    XLHmaken()
                    Pause(1)
                End If
                ErBnaam = "Kopieer " + Pad + WgNr + "\pensxml.tmp naar " + XMLopslag
                FileIO.FileSystem.CopyFile(Pad + WgNr + "\pensxml.tmp", XMLopslag, True)
                ErBnaam = ""
                Fase = 961
                Oude = ("pensioenaangifte is " + "opgeslagen :" + XMLopslag)
                Oude += vbCr
                Oude += "U zorgt zelf voor indiening."
                MessKop = "Pensioenaangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                MessKop = "Pensioenaangifte"
                MessBody = "pensioenaangifte is NIET " + "opgeslagen."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            KnoppenZien()                               ' Knoppen zichtbaar maken

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - XmlOpslaanOpSchijf"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Hides all seven action buttons; KnoppenZien shows them again.
    ''' </summary>
    Sub KnoppenNietZichtbaar()
        Try
            ErBnaam = ""
            Fase = 0

            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlBapi.Visible = False
            CmdEinde.Visible = False
            cmdTerug.Visible = False
            cmdEmail.Visible = False

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrLa - KnoppenNietZichtbaar"
            ErPres()
        End Try
    End Sub

    Private Sub Frm6PrLA_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Releasing Control stops the wheel from zooming.
        If e.KeyCode = Keys.ControlKey Then
            CtrlIsIn = False
        End If
    End Sub

    Private Sub Frm6PrLA_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' With Control held, wheel down (negative Delta) zooms out and wheel up zooms in; without
        ' it the wheel is left to the preview.
        If CtrlIsIn Then
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tooltips show the folders the save buttons use, read when the form loads, so a later
    ''' change of WG(36) or Xom is not shown until the form opens again.
    ''' </summary>
    Private Sub SetToolTips()
        Dim ToolTip As New ToolTip
        Try
            Fase = 0
            ErBnaam = ""
            ToolTip.SetToolTip(cmdXml, "Xml opslaan in de map Werkgever > Export > PDF (als aangegeven). : " + WG(36))
            ToolTip.SetToolTip(cmdCentraal, "Xml opslaan in map menu Instellingen > Gegevens Licentiehouder (als aangegeven): " + Xom)
            ToolTip.SetToolTip(cmdXmlBapi, "Xml opslaan in map LogiPoort (menu Instellingen > gegevens Licentiehouder > onderin." + Xom)
            ToolTip.SetToolTip(cmdLis, "Loonaangifte in XML formaat e-mailen naar LIS (loonaangifte@renvofen.nl)")
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmPrLa - SetToolTips"
            ErPres()
        End Try
    End Sub

End Class
