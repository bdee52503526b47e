' Builds and outputs the printed payroll return on this form. PrintDoc1 finds the main period
' block between the opening and closing TijdvakAangifte tags in the Ber lines, lays out the
' header, totals, specification and per-employee tables, and then adds every correction period
' found after it. PrintCumlaDoc builds the cumulative variant. Both fill the shared document CP
' and finish with CP.Generate, so the print, PDF and e-mail handlers output whatever was generated
' last. Fase is set along the way as a progress marker for the error handler ErPres.
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports System.IO
Imports C1.C1Pdf
Imports C1.Win.C1Preview
Imports SelnoDor
Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    Private Sub PrintDoc1()
        Try
            ErBnaam = ""
            Fase = 0
            CP.DefaultUnit = UnitTypeEnum.MM
            Fase = 711
            CP.DocumentInfo.Title = "Renvofen " : CP.DocumentInfo.Subject = "Loonaangifte"
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ActualSize
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            Fase = 5
            ' ZoekInX yields a position, and 0 means the tag was not found. The closing tag is
            ' searched from TA1, so TA2 lies at or after the opening tag.
            TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
            Fase = 7
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            PrintKopTabel()
            PrintLegeHoogteMM(10)
            ' The totals and the three specification tables are printed only when both tags were
            ' found. The per-employee table and later blocks are still called with TA1 and TA2.
            If TA1 <> 0 And TA2 <> 0 Then
                PrintTabelTotaalTeBetalen()
                ' XcO only picks the heading wording: if any correction block follows TA1, the
                ' heading says the specification excludes corrections.
                Dim XcO As Integer = ZoekInX("<TijdvakCorrectie>", TA1, BerLaatste)
                Dim ZZa As New RenderText(CP) : Dim y As RenderText = ZZa
                ' "prev.bottom + 10mm" positions each block 10 mm below the previously added
                ' object. The order of Children.Add calls is therefore the vertical order on the
                ' page.
                y.Y = "prev.bottom + 10mm" : y.Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7)
                y.X = "20mm" : y.Style.FontBold = True
                If XcO = 0 Then y.Text = "Hieronder volgt een specificatie:" Else y.Text = "Hieronder volgt een specificatie (excl correcties):"
                CP.Body.Children.Add(ZZa)
                PrintTabelCollectiefGrondslagen(TA1, TA2)
                PrintTabelCollectiefLoonheffingen(TA1, TA2)
                PrintTabelEindHefAfdVerm(TA1, TA2)
                PrintTabelCorrectieTotalen()
                Dim ZZb As New RenderText(CP) : Dim yd As RenderText = ZZb
                yd.Y = "prev.bottom + 10mm"
                yd.X = "20mm"
                yd.Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7) : yd.Style.FontBold = True
                yd.Text = "Aangegeven bedragen per werknemer van dit tijdvak:                     Verz = Wao/WW/ZW/Zvw. K=ZvwNormaal M=ZvwLaag N=ZvwBeide"
                CP.Body.Children.Add(ZZb)
            End If
            PrintTabelPerWerknemer(TA1, TA2)
            If IntrekkingenInAangiftetijdvak Then
                PrintTabelIntrekkingen(TA1, TA2)
            End If
            ' Correction periods are searched from just past the closing tag of the main period,
            ' so the main block itself is never reread as a correction.
            PrintCorrecties(TA2 + 1)

            ' The differences and error-message tables are added last so they appear at the
            ' bottom. Generate runs only after all children are in place.
            PrintTabelVerschillen() : PrintTabelFoutmeldingen() : CP.Generate()
            ' When Oude holds the marker text FouteBoel, this is not the second pass and not an
            ' annual statement, Oude is rewritten as the warning. Chr(13) separates its lines.
            If Oude = "FouteBoel" And Tweedekeer = False And JopBel = False Then
                Oude = "Er zijn verschillen geconstateerd in de tellingen."
                Oude &= (Chr(13))
                Oude &= "Er wordt onderaan een blok met verschillen geprint."
                Oude &= (Chr(13))
                Oude &= "Raadpleeg Renvofen 012-3456789."
                MessKop = "Foutmelding" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK,
                   MessageBoxIcon.Asterisk)
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - PrintDoc1" : ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the cumulative report in CP with the same page setup, header and footer as
    ''' PrintDoc1. It then adds its tables in a fixed order and generates.
    ''' </summary>
    Private Sub PrintCumlaDoc()
        Try
            ErBnaam = "" : Fase = 0
            CP.DefaultUnit = UnitTypeEnum.MM
            Fase = 5
            CP.DocumentInfo.Title = "Renvofen " : CP.DocumentInfo.Subject = "Loonaangifte"
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ActualSize
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            Fase = 7
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            ' Unless WG(21) starts with "0", the 13 values vla(0) to vla(12) are copied into
            ' tijdVak(1) to tijdVak(13), shifted one index up.
            If WG(21).Substring(0, 1) <> "0" Then
                For lb = 0 To 12
                    tijdVak(lb + 1) = vla(lb)
                Next lb
            End If
            PrintCumlaKop()
            PrintCumlaTabelCumulatievenPerWerkn() : PrintCumlaTabelTotalenPerSoort() : PrintCumlaTabelEindheffing()
            PrintCumlaTabelAfdrachtverminderingen() : PrintCumlaTabelMatrix() : PrintCumlaTabelTotalen() : PrintCumlaTabelSpecLa()
            CP.Generate()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - PrintCumlaDoc" : ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Prints every TijdvakCorrectie block found from XcB onward. Each block gets a heading, the
    ''' collective and per-employee tables limited to that block's own range, and its withdrawals.
    ''' </summary>
    Private Sub PrintCorrecties(ByVal XcB As Integer) 'kijkt of er correcties zijn
        Try
            Dim XcO As Integer = XcB : Dim Zz As RenderText
            ' JeBentInPrintCorr is raised for the duration of the correction loop and lowered when
            ' the loop ends normally.
            JeBentInPrintCorr = True
            ' Each pass finds the next opening tag from XcO and its closing tag after it. The loop
            ' ends as soon as either tag is missing, so an unclosed block stops it.
            Do
                Co1 = ZoekInX("<TijdvakCorrectie>", XcO, BerLaatste)
                Co2 = ZoekInX("</TijdvakCorrectie>", Co1, BerLaatste)
                If Co1 > 0 And Co2 > 0 Then
                    Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                    Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                    Oude = "Correctie: Geen tijdvak gevonden." : Oude2 = "Correctie tijdvak:"
                    If Z1 > 0 And Z2 > 0 Then
                        ' The period text is cut from the found lines with Mid, starting at P1 for
                        ' P2 - P1 characters. For example, P1 = 12 and P2 = 22 take 10 characters
                        ' from position 12.
                        Oude = "Correctie tijdvak: " & Mid(Ber(Z1), P1, P2 - P1) & " tm " & Mid(Ber(Z2), P1, P2 - P1)
                    End If
                    ' For an annual statement the heading is replaced by the Jaarloonopgaaf
                    ' wording, using the same date range.
                    If JopBel Then Oude2 = "Jaarloonopgaaf " : Oude = "Jaarloonopgaaf: " & Mid(Ber(Z1), P1, P2 - P1) & " tm " & Mid(Ber(Z2), P1, P2 - P1)
                    Dim Rt As New RenderText(CP) : Zz = Rt
                    Zz.Y = "prev.bottom + 10mm"
                    Zz.X = "20mm"
                    Zz.Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7) : Zz.Style.FontBold = True
                    Zz.Text = Oude
                    CP.Body.Children.Add(Rt)

                    PrintTabelCollectiefGrondslagen(Co1, Co2)
                    PrintTabelCollectiefLoonheffingen(Co1, Co2)
                    PrintTabelEindHefAfdVerm(Co1, Co2)
                    Dim Z1A As New RenderText(CP) : Dim y As RenderText = Z1A
                    y.Y = "prev.bottom + 10mm"
                    y.X = "20mm"
                    y.Style.Font = New Drawing.Font(CP.Style.Font.FontFamily, 7) : y.Style.FontBold = True
                    y.Text = "Aangegeven bedragen per werknemer van het correctie-tijdvak:"
                    CP.Body.Children.Add(Z1A)
                    PrintTabelPerWerknemer(Co1, Co2)
                    PrintTabelIntrekkingen(Co1, Co2)
                End If
                ' Continues just past this block's closing tag. When Co2 is 0, the Until test ends
                ' the loop anyway.
                XcO = Co2 + 1
            Loop Until Co1 = 0 Or Co2 = 0
            JeBentInPrintCorr = False
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - DoeCorrecties" : ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Inserts vertical space by adding a text holding only a carriage return, Milm mm below the
    ''' previous object. Milm = 10 gives "prev.bottom + 10mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try
            Dim Rt As New RenderText(CP) : Dim Zz As RenderText = Rt
            Zz.Y = "prev.bottom + " + Milm.ToString + "mm" : Zz.X = "20mm"
            Zz.Text = (Chr(13))
            CP.Body.Children.Add(Rt)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - PrintLegeHoogteMM" : ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The button is disabled and the cursor set before printing, and Refresh lets that show before
    ''' the blocking Print call.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor : cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default : cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdPrint_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the print dialog for the generated document, with the button disabled while the dialog
    ''' is up.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try
            Me.Cursor = Cursors.WaitCursor : cmdSetup.Enabled = False
            Me.Refresh()
            CP.PrintDialog()
            Me.Cursor = Cursors.Default : cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdSetup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try
            ' The default file name joins the employer number, "Loonaangifte" and the period, for
            ' example WgNr "12" becomes "12Loonaangifte" plus XmlAangTijdvak plus ".pdf".
            Fase = 0 : ErBnaam = WgNr + "Loonaangifte" + XmlAangTijdvak + ".pdf" : Fase = 3
            SaveFileDialog1.AddExtension = True : SaveFileDialog1.DefaultExt = "pdf" : SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam : Fase = 4
            ' WG(36) is the preferred export folder; C:\ is used when that folder does not exist.
            If IO.Directory.Exists(WG(36)) Then SaveFileDialog1.InitialDirectory = WG(36) Else SaveFileDialog1.InitialDirectory = "C:\"
            ' Padding with 40 spaces guarantees a 40th character for the test. An empty WG(40)
            ' gives a space there, not "1", so the plain title is used.
            If (WG(40) & Space(40)).Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If

            Fase = 5 : If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor : Fase = 10
                Dim Bewaakt As Boolean = False : Dim Pwd As String = WG(39)
                ' WG(40) itself is padded here so the Substring(39, 1) checks and the position-40
                ' replacement below stay within the string.
                If WG(40).Length < 40 Then WG(40) &= Space(40)
                ' A "1" at position 40 means do not ask: the PDF is protected exactly when a
                ' stored password WG(39) exists.
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then Bewaakt = False Else Bewaakt = True
                Else
                    ' Otherwise the password dialog opens prefilled with the stored password.
                    Dim frmPwd As New frm_PdfWachtwoord : Fase = 12 : frmPwd.txtWw.Text = WG(39).Trim : frmPwd.ShowDialog()
                    Dim SchrijfWg As Boolean = False
                    Dim nieuwPdfParm As String = "0" : If frmPwd.ChkNietVragen.Checked Then nieuwPdfParm = "1"
                    ' The do-not-ask checkbox is written back to position 40 only when it differs
                    ' from the stored flag.
                    If WG(40).Substring(39, 1) <> nieuwPdfParm Then
                        WG(40) = VervangDeelString(WG(40), 40, nieuwPdfParm) : SchrijfWg = True
                    End If
                    ' A changed password is stored only when chkOpslaan is checked. SchrijfWgStam
                    ' is called at most once, whether the password, the flag or both changed.
                    If frmPwd.txtWw.Text.Trim <> WG(39).Trim And frmPwd.chkOpslaan.Checked Then
                        WG(39) = frmPwd.txtWw.Text.Trim : SchrijfWgStam()
                    ElseIf SchrijfWg Then
                        SchrijfWgStam()
                    End If
                    ' Any non-empty password entered protects this export, even when it is not
                    ' saved.
                    If frmPwd.txtWw.Text.Trim <> "" Then
                        Fase = 16 : Bewaakt = True : Pwd = frmPwd.txtWw.Text.Trim
                    End If
                    frmPwd.Dispose()
                End If

                If Bewaakt Then
                    Fase = 18
                    ' The protected export sets a user password, forbids editing content and
                    ' annotations, allows copying, and suppresses the exporter's own options
                    ' dialog.
                    Dim Exporter As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
                    Exporter.Document = CP : Exporter.Security.UserPassword = Pwd
                    Exporter.Security.AllowEditContent = False : Exporter.Security.AllowEditAnnotations = False
                    Exporter.Security.AllowCopyContent = True : Exporter.ShowOptions = False : Exporter.Export(SaveFileDialog1.FileName)
                Else
                    ' Without protection, CP exports directly to the chosen file name.
                    Fase = 27
                    ErBnaam = SaveFileDialog1.FileName : Fase = 29 : CP.Export(ErBnaam)
                End If
                Pause(2)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdPDF_Click" : ErPres() : Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened from history it only closes. Otherwise the employer selection form
    ''' is shown again first.
    ''' </summary>
    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        If VanHist = True Then Me.Close() : Exit Sub
        Frm0WgKies.Show() : Me.Close()
    End Sub

    Private Sub FrmPrLA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Uses the same password decision as cmdPDF. It then exports to a fixed attachment file,
    ''' writes the mail data and starts the external mail program.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 10 : Dim Bewaakt As Boolean = False : Dim Pwd As String = WG(39)
            If WG(40).Length < 40 Then WG(40) &= Space(40)
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then Bewaakt = False Else Bewaakt = True
            Else
                Dim frmPwd As New frm_PdfWachtwoord : Fase = 12 : frmPwd.txtWw.Text = WG(39).Trim : frmPwd.ShowDialog()
                Dim SchrijfWg As Boolean = False
                Dim nieuwPdfParm As String = "0" : If frmPwd.ChkNietVragen.Checked Then nieuwPdfParm = "1"
                If WG(40).Substring(39, 1) <> nieuwPdfParm Then
                    WG(40) = VervangDeelString(WG(40), 40, nieuwPdfParm) : SchrijfWg = True
                End If
                If frmPwd.txtWw.Text.Trim <> WG(39).Trim And frmPwd.chkOpslaan.Checked Then
                    WG(39) = frmPwd.txtWw.Text.Trim : SchrijfWgStam()
                ElseIf SchrijfWg Then
                    SchrijfWgStam()
                End If
                If frmPwd.txtWw.Text.Trim <> "" Then
                    Fase = 16 : Bewaakt = True : Pwd = frmPwd.txtWw.Text.Trim
                End If
                frmPwd.Dispose()
            End If

            Dim Alist As New List(Of objMailGegevens)
            Dim ODing As New objMailGegevens
            ' The attachment path is fixed per employer under Pad, so each send overwrites the
            ' previous file. JopBel switches the file name to the annual-statement variant.
            Fase = 10 : Dim P As String = Pad & WgNr & "\LMail" & WgNr & "Loonaangifte.pdf"
            If JopBel Then P = Pad & WgNr & "\LMail" & WgNr & "Jaarloonopgaaf.pdf"
            If Bewaakt Then
                Fase = 18
                Dim Exporter As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)
                Exporter.Document = CP : Exporter.Security.UserPassword = Pwd
                Exporter.Security.AllowEditContent = False : Exporter.Security.AllowEditAnnotations = False
                Exporter.Security.AllowCopyContent = True : Exporter.ShowOptions = False : Exporter.Export(P)
            Else
                CP.Export(P, True)      ' algemeen 
            End If
            ' The recipient address comes from WG(10).
            ODing.Email = WG(10).Trim : ODing.Onderwerp = "Loonaangifte "
            ' Lower-casing the subject gives the body "Bijgaand uw loonaangifte ".
            ODing.BodyTekst = "Bijgaand uw " & ODing.Onderwerp.ToLower : ODing.listAttachments.Add(P) : ODing.CheckBijlages()
            Alist.Add(ODing)
            ' The mail data must be written before SyteRex.exe is started with the same login
            ' name.
            ODing.WriteFile(Alist, objMailGegevens.eOptie.Loonaangifte, gebruiker.loginNaam)
            Fase = 30 : ErBnaam = Pad & "SyteRex.exe" : Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Loonaangifte-frm_6PrLA-cmd_Email_Click" : ErPres() : Exit Sub
        End Try
    End Sub

    Private Sub cmdXml_Click(sender As Object, e As EventArgs) Handles cmdXml.Click
        Try
            ' Writes the return's XML to the export folder WG(36).
            XmlOpslaanOpSchijf(WG(36))
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - cmdXml_Click" : ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Shows the nine action buttons; KnoppenNietZichtbaar hides the same nine. The print, setup
    ''' and PDF buttons are in neither list.
    ''' </summary>
    Sub KnoppenZien()
        Try
            cmdLis.Visible = True : cmdXml.Visible = True : cmdCentraal.Visible = True : cmdXmlLP.Visible = True : CmdEinde.Visible = True : btnSepa.Visible = True
            cmdTerug.Visible = True : cmdEmail.Visible = True : cmdWebLA.Visible = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - KnoppenZien" : ErPres()
            Exit Sub
        End Try
    End Sub
    Sub KnoppenNietZichtbaar()
        Try
            ErBnaam = "" : Fase = 0 : cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlLP.Visible = False
            CmdEinde.Visible = False : btnSepa.Visible = False : cmdTerug.Visible = False : cmdWebLA.Visible = False : cmdEmail.Visible = False
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - KnoppenNietZichtbaar" : ErPres()
            Exit Sub
        End Try
    End Sub

End Class
