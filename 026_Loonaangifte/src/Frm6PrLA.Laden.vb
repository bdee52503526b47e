' Drives the print-preview window for a wage declaration (loonaangifte), handling its load,
' activation, key, resize and closing events. On load it sets the title, button colours and button
' visibility from shared flags and settings, zeroes the ET and Wg totals, then either prints the
' cumulative document or reads the declaration XML, checks the payment reference, detects a "98"
' code in the file name and prints. Closing reads the shared flags, including JopBel as set during
' load, to decide whether to show a copy warning, then calls AlleVarLeeg and writes the user
' settings. Each handler sets Fase as it goes, and each catch block names its handler in ErModule
' before calling ErPres.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.ReportFunctions
Imports LogiSal.ReportLayOutItems

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    Private Sub Frm6PrLA_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Counterpart of GetReportPosition in the load handler.
            SetReportPosition(Me)

            'Let op niet-overschrijfbare kopie
            If Not CumulatiefLA Then
                If Not JopBel Then
                    If Not SjowLevNiet Then

                        ' Padding with five spaces gives WG(43) at least five characters before
                        ' Mid reads position 5. For example "12" becomes "12     ", whose fifth
                        ' character is a space, so the warning is shown.
                        Oude = Mid(WG(43) + "     ", 5, 1)  '> Is versie oud
                        If Mid(WG(43) + "     ", 5, 1) <> "1" Then
                            Oude = "Volgens de leveringsvoorwaarden bent u verplicht en in uw eigen belang adviseren wij u"
                            Oude = Oude + vbCr
                            Oude = Oude + "een niet-overschrijfbare kopie te maken van deze administratie."
                            Oude = Oude + vbCr
                            Oude = Oude + "U kunt een zip-kopie maken via het menu Beheer."
                            Oude = Oude + vbCr
                            Oude = Oude + "U bent verantwoordelijk voor de aangifte en dient deze te controleren."
                            MessKop = "Let op"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If
            ' Runs on every close, whether or not the warning appeared.
            AlleVarLeeg()

            ' Only when multiUser equals this code are the last-opened and ordering preferences
            ' copied from instellingen into gebruiker. Otherwise gebruiker is written unchanged.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            Fase = 2
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FormActivated"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim i As Integer
        ' PageDown and PageUp each call the preview's single-step scroll this many times per key
        ' press.
        Const NrP As Integer = 113
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so focus moves to the next control. SuppressKeyPress
                ' keeps the Enter key itself from reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True 'Dit werkt niet...
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                For i = 1 To NrP
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To NrP
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Add and Subtract zoom without suppressing the key press, unlike the other keys
                ' handled here.
                Prev.PreviewPane.DoZoomIn()

            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLA - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim Ixm As Integer
        Dim NieuwKenmerk As String
        Dim Y As Integer
        Dim P As Integer
        Dim S As String
        Try
            ' The inner Try lets loading continue even if BringToFront fails.
            Try
                Me.BringToFront()
            Catch
            End Try
            ErBnaam = "" : Fase = 0
            If instellingen.keuzeMenu = "77" Then
                Me.cmdXmlLP.Visible = False
                Me.cmdLis.Visible = False
            End If
            SepaBetaalDd = Date.Now.ToString("dd-MM-yyyy")

            Fase = 3
            SetToolTips()

            Fase = 5
            ReportFunctions.SetPreviewControlButtons(Me.Prev)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(Me.CP, reportItems)


            Fase = 7
            ' Any LaPaKeuze other than 72, 73 or 77 gets the plain title. Jaar is appended in
            ' every case.
            If LaPaKeuze = "72" Then
                Me.Text = "Loonaangifte naar pensioenfonds Recreatie " + Jaar
            ElseIf LaPaKeuze = "73" Then
                Me.Text = "Loonaangifte naar Bakkerspensioen " + Jaar
            ElseIf LaPaKeuze = "77" Then
                Me.Text = "Loonaangifte voor Horeca " + Jaar
            Else
                Me.Text = "Loonaangifte " + Jaar
            End If

            Fase = 9
            If LaPaKeuze = "72" Or LaPaKeuze = "73" Then
                Me.cmdEmail.Visible = False
                Me.cmdWebLA.Visible = False
            End If

            Fase = 123
            Dim z12 As String = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so adding 3 to the position of "/KNO"
            ' gives the 0-based index just past that tag. With z12 = "/KNO255/", iKnop = 4, the
            ' next "/" is at 8, and Substring(4, 8-4-1) gives "255".
            Dim iKnop As Integer = InStr(z12, "/KNO", CompareMethod.Binary) + 3
            Dim fKnop As Integer = InStr(iKnop + 1, z12, "/", CompareMethod.Binary)
            Dim kleurNr As Integer = ConvertToInt32(z12.Substring(iKnop, (fKnop - iKnop - 1)))

            ' When the /KNO value is 123456, the colour is read from the /LOA entry using the same
            ' arithmetic.
            If kleurNr = 123456 Then
                iKnop = InStr(z12, "/LOA", CompareMethod.Binary) + 3
                fKnop = InStr(iKnop + 1, z12, "/", CompareMethod.Binary)
                kleurNr = ConvertToInt32(z12.Substring(iKnop, (fKnop - iKnop - 1)))
            End If
            ' FromOle reads the integer in OLE order, with red in the low byte, so 255 gives red.
            Me.cmdPrint.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdSetup.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdPDF.BackColor = ColorTranslator.FromOle(kleurNr)

            Me.cmdEmail.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdTerug.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.CmdEinde.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.btnSepa.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdXmlLP.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdLis.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdXml.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdCentraal.BackColor = ColorTranslator.FromOle(kleurNr)
            Me.cmdWebLA.BackColor = ColorTranslator.FromOle(kleurNr)


            Fase = 129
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


            ' Only the first true flag counts. FataalFout, TellingFout and CumulatiefLA hide the
            ' declaration output buttons, and the cumulative case also hides cmdTerug. VanHist
            ' leaves visibility as it is. With no flag set, all output buttons are shown.
            If FataalFout Then
                Fase = 4
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdWebLA.Visible = False
                cmdLis.Visible = False
                cmdXmlLP.Visible = False
                cmdEmail.Visible = False
            ElseIf TellingFout Then
                Fase = 6
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdWebLA.Visible = False
                cmdLis.Visible = False
                cmdXmlLP.Visible = False
                cmdEmail.Visible = False
            ElseIf CumulatiefLA Then
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdWebLA.Visible = False
                cmdLis.Visible = False
                cmdXmlLP.Visible = False
                cmdEmail.Visible = False
                cmdTerug.Visible = False
            ElseIf VanHist Then
                Fase = 8
            Else
                cmdXmlLP.Visible = True
                cmdXml.Visible = True
                cmdCentraal.Visible = True
                cmdEmail.Visible = True
                cmdWebLA.Visible = True
                cmdLis.Visible = True

            End If

            Fase = 10
            ' Zeroes all ET and Wg totals before either print path runs.
            ETIngLbPh = 0 : ETPrWaoAof = 0 : ETPrWgaWhk = 0 : ETPrAwfV = 0
            ETPrAwfFl = 0 : ETPrAwfHz = 0 : ETPrAwfUit = 0 : ETBijdrZvw = 0
            WgIngLbPh = 0 : WgPrWaoAof = 0 : WgPrWgaWhk = 0 : WgPrAwfV = 0
            WgPrAwfFl = 0 : WgPrAwfHz = 0 : WgPrAwfUit = 0 : ETBijdrZvw = 0
            WgWghZvw = 0 : WgBijdrZvw = 0 : ETPrWko = 0 : WgPrWko = 0

            ' The cumulative path prints and returns early, so it skips the XML read, the
            ' reference check and the "98" detection.
            If CumulatiefLA Then
                PrintCumlaDoc()
                Return
            End If

            Fase = 106
            ' ErBnaam holds the file name while it is read; the other handlers reset it to empty.
            ErBnaam = AangifteZien
            LeesXML(ErBnaam, False)

            Fase = 110
            Oude = "Geen LH nummer aangetroffen in bestand"
            Ixm = ZoekInX("<LhNr>", 1, BerLaatste)
            If Ixm > 0 Then
                Oude = Mid(Ber(Ixm), P1, P2 - P1)
                Lhnrtje = Oude
            End If

            BetKenmerk = Oude
            Betaalkenmerk()
            NieuwKenmerk = BetaalkenmerkNieuw(XKenmerk)
            ' A mismatch between the reference and the one computed by BetaalkenmerkNieuw only
            ' shows a message, and loading continues.
            If BetKenmerk <> NieuwKenmerk Then
                MessageBox.Show(BetKenmerk + " ongelijk aan nieuwe = " + NieuwKenmerk + " Vriendelijk verzoek dit te melden aan de helpdesk. ")
            End If

            'Zoek alle herstel LA'ls in bestand
            Fase = 120
            'Voegt een label SALARIS toe aan LA-tjes
            Y = InStr(UCase(AangifteZien), "SALARIS") 'Toegevoegd 21-06-2023
            ' Starting the "LA" search at the final S of "SALARIS" (Y+6) skips the "LA" inside
            ' that word. If the word is absent, the search starts at 1.
            If Y < 1 Then
                Y = 1
            Else
                Y = Y + 6
            End If
            Fase = 208

            P = InStr(Y, AangifteZien, "LA")
            ' The two characters four positions after "LA" are tested. In "LA2398", P+4 points at
            ' "98", which sets JopBel.
            If P > 0 And P < Len(AangifteZien) - 2 Then
                Oude = Mid(AangifteZien, P + 4, 2)
                If Oude = "98" Then : JopBel = True : End If
            End If
            Fase = 212
            ' Printing happens only after JopBel is known, and a "98" declaration then clears
            ' VermoedFout and TellingFout.
            PrintDoc1()

            If JopBel Then
                VermoedFout = False
                TellingFout = False
            End If
            ' A "2" at character 19 of the padded WG(40) triggers the warning about suppressed
            ' employee specifications, unless FataalFout or VermoedFout is set.
            If Mid(WG(40) + "          ", 19, 1) = "2" And Not FataalFout And Not VermoedFout Then
                S = vbCr + vbCr
                S = S + "U heeft het printen van de werknemersspecificatie onderdrukt."
                S = S + vbCr
                S = S + "Hierdoor is niet gecontroleerd op mogelijke verschillen in de totalen."
                S = S + vbCr
                S = S + "De kans daarop is heel klein maar toch neemt u hiermee een risico."
                MessageBox.Show(S)
            End If

            ' Outside the history view, VermoedFout alone brings a message saying the XML can
            ' still be made. Every other combination only sets Fase.
            If Not VanHist And Not FataalFout And Not VermoedFout And Not TellingFout Then
                Fase = 350
            ElseIf Not VanHist And Not FataalFout And VermoedFout And Not TellingFout Then
                Fase = 360
                Oude = "Er zijn vermoedelijk fouten geconstateerd en die staan op de print."
                Oude = Oude + vbCr
                Oude = Oude + "Toch kunt u het bestand met de loonaangifte maken als u dat beslist wenst. Klik dan op de knop XML."
                Oude = Oude + vbCr
                Oude = Oude + "Wij adviseren u evenwel om de fouten te herstellen."
                MessageBox.Show(Oude)
            Else
                Fase = 370
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrLA_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' Called on every resize so the preview control is resized along with the form.
            ReportFunctions.SetPreviewControlSize(Prev, Me)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FrmPrLA_Resize"
            ErPres()
        End Try
    End Sub

End Class
