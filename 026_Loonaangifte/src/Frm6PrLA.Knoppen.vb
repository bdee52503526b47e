' Handles the buttons of the payroll-return form. These buttons submit the return through an
' external program, close the form, hand over to manual web filing, zoom the preview with Ctrl and
' the mouse wheel, set tooltips and build a SEPA payment file. The handlers share module-level
' state: the flags VanHist, VermoedFout, FataalFout, TellingFout and LaXmlGemaakt choose each
' path, and XKenmerk carries the return's name from renaming through encryption to the mail data.
' Fase and ErBnaam are updated before risky steps, so the catch blocks can report the step and the
' file involved through ErModule and ErPres.
Imports SelnoDor
Imports LogiSal.Sjablonen
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Submits the return. It builds the file name in XKenmerk, copies the XML under that name,
    ''' encrypts it, writes the mail data and then starts the external sender.
    ''' </summary>
    Private Sub cmdLis_Click(ByVal sender As System.Object,
                     ByVal e As System.EventArgs) Handles cmdLis.Click
        Try
            ' Menu choice "77" is refused before anything else happens, so no buttons are hidden
            ' and none need restoring.
            If instellingen.keuzeMenu = "77" Then
                Oude = "Horeca kan niet met LP ingedien worden. U moet deze indienen via grip.phenc.nl"
                MessKop = "LogiPoort."
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Demo and NUL licences stop here, and KnoppenZien is called so the form stays usable.
            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                MessKop = "LogiSal Loonaangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien()
                Exit Sub
            End If
            Dim Aangifte As String
            ' For a return opened from history, XKenmerk is taken from the stored file name. The
            ' loop leaves i one past the last backslash: for "C:\a\LA01.xml" the search finds 3,
            ' then 5, then 0, so i ends at 6. Right keeps "LA01.xml", and Left then drops the four
            ' characters ".xml", giving "LA01". Without a backslash, i stays 1 and the whole name
            ' is kept.
            If VanHist Then
                Oude = AangifteZien
                Dim i As Integer
                Dim m As Integer = 0
                Dim p As Integer
                Do
                    i = m + 1
                    p = InStr(i, Oude, "\", CompareMethod.Binary)
                    m = p
                Loop While p > 0
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - i + 1)
                Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude
                Aangifte = AangifteZien
            Else
                ' A newly made return is read from tempxml.tmp in the employer folder, and
                ' XKenmerk keeps the value it already holds.
                Aangifte = Pad & WgNr & "\" & "tempxml.tmp"
            End If
            ' The buttons are hidden while the submission runs, and Refresh repaints at once, so
            ' they vanish before the slower file work starts.
            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlLP.Visible = False
            CmdEinde.Visible = False : btnSepa.Visible = False : cmdTerug.Visible = False : cmdWebLA.Visible = False : cmdEmail.Visible = False
            Refresh()
            ' The flag is cleared before asking, so the warning about suspected errors is shown
            ' only once; answering No calls KnoppenZien and aborts.
            If VermoedFout Then
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt indienen?"
                MessKop = "LogiSal LA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = Windows.Forms.DialogResult.No Then KnoppenZien() : Exit Sub
            End If
            ' Fase records the step reached, so its value at a failure tells which step was
            ' running.
            Fase = 956
            ' The resubmission warning applies only to history returns outside menus 72 and 73.
            If Not (instellingen.keuzeMenu = "72" Or instellingen.keuzeMenu = "73") Then
                If VanHist Then
                    Oude = "Als deze aangifte al een keer met LIS is ingezonden dan is het onderstaande voor u van belang."
                    Oude &= vbCr
                    Oude &= "LIS accepteert niet 2 x dezelfde aangifte (onder hetzelfde nummer)."
                    Oude &= vbCr
                    Oude &= "In de naam zit o.a. de datum. Wilt u de datum nu aanpassen?"
                    MessKop = "LIS herhaald indienen."
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' On Yes, the last two characters of XKenmerk are shifted by one day so the
                    ' name differs from the earlier submission. "15" becomes 16 and "28" becomes
                    ' 27. A non-numeric ending gives Val 0 and so becomes "01".
                    If Antw = vbYes Then
                        Oude = Microsoft.VisualBasic.Right(XKenmerk, 2)
                        If Val(Oude) < 28 Then
                            Oude = Val(Oude) + 1
                        Else
                            Oude = Val(Oude) - 1
                        End If
                        ' The result is padded to two digits, so 5 becomes "05" and the name keeps
                        ' its length.
                        If Len(Oude) = 1 Then Oude = "0" & Oude
                        XKenmerk = Microsoft.VisualBasic.Left(XKenmerk, Len(XKenmerk) - 2) & Oude
                        Oude = ""
                    End If
                End If
            End If
            Fase = 6501
            ' For choices 72 and 73, the first "LA" in the name is replaced by the prefix plus
            ' WgNr. InStr is 1-based and Substring is 0-based, so for "ABLA99" Pa is 3:
            ' Substring(0, 2) gives "AB" and Substring(4) gives "99", skipping both letters. The
            ' result is "ABTKPREC" & WgNr & "99".
            Dim Pa As Integer = InStr(XKenmerk, "LA", CompareMethod.Binary)
            If Pa > 0 Then
                If LaPaKeuze = "72" Then
                    XKenmerk = XKenmerk.Substring(0, (Pa - 1)) & "TKPREC" & WgNr & XKenmerk.Substring(Pa + 1)
                ElseIf LaPaKeuze = "73" Then
                    XKenmerk = XKenmerk.Substring(0, (Pa - 1)) & "TKPBAK" & WgNr & XKenmerk.Substring(Pa + 1)
                End If
            End If

            Fase = 651
            ' ErBnaam names both files during the copy, so a failure reports them; it is cleared
            ' once the copy succeeds.
            ErBnaam = Aangifte & " naar " & Pad & WgNr & "\" & XKenmerk & ".xml"
            FileCopy(Aangifte, Pad & WgNr & "\" & XKenmerk & ".xml")
            ErBnaam = ""
            Fout = 0

            Oude = "niet meer"
            ' XLHmaken runs only for a newly made return, after the named copy exists.
            If VanHist = False Then XLHmaken()
            Fase = 959
            Pause(1)
            Dim XmlPadCrypt As String, XmlPadnaamCrypt As String, lhCryptOk As Boolean
            XmlPadCrypt = Pad & WgNr & "\" : XmlPadnaamCrypt = XKenmerk & ".xml" : ErBnaam = "Crypt=" & XmlPadCrypt & XmlPadnaamCrypt
            Fase = 961
            ' The copy is encrypted in place in the employer folder. ZipFullName then points at
            ' the file with the "lhcrypt." prefix, and the unencrypted copy is deleted. A failed
            ' delete is ignored.
            lhCryptOk = lhCryptor.RobsCrypt(XmlPadCrypt, XmlPadnaamCrypt, False, "CRYPT_KEY_PLACEHOLDER")
            Fase = 962
            Dim ZipFullName As String
            If lhCryptOk Then
                Fase = 963
                'vraag ivm cryptor externe module
                Oude = ""
                ZipFullName = XmlPadCrypt & "lhcrypt." & XmlPadnaamCrypt
                Try
                    Kill(Pad & WgNr & "\" & XKenmerk & ".xml")
                Catch ex As Exception
                End Try
            Else
                ' When encryption fails, the user is told and the plain XML is attached instead,
                ' so sending still goes ahead.
                Fase = 964
                MessKop = "LogiSal Encrypting"
                MessBody = "Versleutelen niet gelukt van: " & XmlPadCrypt & XmlPadnaamCrypt
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK)
                ZipFullName = Pad & WgNr & "\" & XKenmerk & ".XML"
            End If

            ' The mail data must be written before SyteRex.exe starts, because the process is
            ' given only the login name. Process.Start does not wait, so the buttons come back
            ' right away.
            Dim listOj As New List(Of objMailGegevens)
            ' One mail record is built with XKenmerk as subject and body text and ZipFullName as
            ' the only attachment. WriteFile stores it under the user's login name.
            Dim objMailG = New objMailGegevens

            Fase = 10
            ErBnaam = ZipFullName
            objMailG.Email = "loonaangifte@payroll.example"
            objMailG.Onderwerp = XKenmerk
            objMailG.BodyTekst = "Bijgaand uw " & XKenmerk.ToLower
            objMailG.listAttachments.Add(ZipFullName)
            objMailG.CheckBijlages()
            listOj.Add(objMailG)
            objMailG.WriteFile(listOj, objMailGegevens.eOptie.LogiSal, gebruiker.loginNaam)

            Fase = 30

            ' ErBnaam holds the executable path, so a failure to start it is reported with that
            ' path.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            Fase = 972
            KnoppenZien()
            Fase = 973

        Catch ex As Exception
            ' ErModule labels the handler for the error report that ErPres gives.
            ErModule = "LA(dn) - FrmPrLa - CmdXmlLIS_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form in a way that depends on state. The checks run in order and the first match
    ''' wins: JopBel only closes, VanHist returns to FrmHist, CumulatiefLA quits the program. A made
    ''' return sets SjowLevNiet False, while any error flag sets it True.
    ''' </summary>
    Private Sub CmdEinde_Click(ByVal sender As System.Object,
                     ByVal e As System.EventArgs) Handles CmdEinde.Click
        Try
            If JopBel Then Me.Close() : Exit Sub
            If VanHist Then FrmHist.Show() : Me.Close() : Exit Sub
            If CumulatiefLA Then QuitApplication() : Exit Sub
            If LaXmlGemaakt Then
                'de aangifte is gemaakt en bij fout-verbetering nu nog verzendbaar
                SjowLevNiet = False
                ' The form is closed before AlleVarLeeg clears the shared variables.
                Me.Close()
                AlleVarLeeg()
                Exit Sub
            End If
            If FataalFout Then
                SjowLevNiet = True
                Me.Close()
                AlleVarLeeg()
                Exit Sub
            End If
            If VermoedFout Then
                SjowLevNiet = True
                Me.Close()
                AlleVarLeeg()
                Exit Sub
            End If
            If TellingFout Then
                SjowLevNiet = True
                Me.Close()
                AlleVarLeeg()
                Exit Sub
            End If
            ' The user reaches this point only when no return was made and no error flag is set.
            ' Choosing No keeps the form open.
            Oude = "U heeft geen loonaangifte gemaakt. "
            Oude &= vbCr
            Oude &= "Als u wel een loonaangifte wilt maken dan klikt u op de knop XML."
            Oude &= vbCr
            Oude &= "Wilt u afsluiten zonder een LA te maken?"
            MessKop = "Geen LA gemaakt"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = Windows.Forms.DialogResult.No Then Exit Sub
            SjowLevNiet = True
            If FataalFout Then
                SjowLevNiet = True
            End If
            ' On confirmation the error flags are cleared. SchrijfOpenModuleFix is called with
            ' False and the key "LoonAangifte" plus the login name, and then the program quits.
            VermoedFout = False : FataalFout = False
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Hands the return over for manual web filing through FrmPrWebLA.
    ''' </summary>
    Private Sub cmdWebLA_Click(sender As Object, e As EventArgs) Handles cmdWebLA.Click
        Try

            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                Resp = MsgBox(Oude, MsgBoxStyle.OkOnly, "LogiSal Loonaangifte")
                Exit Sub
            End If
            ' Only when nothing is made yet and no fatal or count error is set does the user have
            ' to confirm manual filing, and then XLHmaken builds from the existing XML. In every
            ' other state the web form opens directly.
            If VanHist = False And FataalFout = False And TellingFout = False And LaXmlGemaakt = False Then
                MessKop = "Loonaangifte via internet"
                MessBody = "Gaat u deze loonaangifte handmatig via het internet indienen?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If Antw = vbYes Then
                    ' As in the submit path, the suspected-error flag is cleared before the
                    ' question, so it is asked once; No aborts without opening the form.
                    If VermoedFout Then
                        VermoedFout = False
                        Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
                        Resp = MsgBox(Oude, MsgBoxStyle.YesNo, "LogiSal LA")
                        If Resp = MsgBoxResult.No Then Exit Sub
                    End If
                    Fase = 542
                    XLHmaken() ' met de bestaande XML, is altijd juist !
                Else
                    Exit Sub
                End If
            End If
            'aangifte gemaakt

            SjowLevNiet = True
            FrmPrWebLA.Show()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' CtrlIsIn is cleared when Ctrl is released; the wheel handler zooms only while it is true.
    ''' </summary>
    Private Sub Frm6PrLA_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            Me.CtrlIsIn = False
        End If
    End Sub

    ''' <summary>
    ''' While Ctrl is held, a negative wheel delta (scrolling toward the user) zooms the preview out
    ''' and any other delta zooms it in.
    ''' </summary>
    Private Sub Frm6PrLA_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel

        If Me.CtrlIsIn Then
            If e.Delta < 0 Then
                Me.Prev.PreviewPane.DoZoomOut()
            Else
                Me.Prev.PreviewPane.DoZoomIn()
            End If
        End If

    End Sub

    ''' <summary>
    ''' One ToolTip component serves all the buttons. The folder paths from Wg(36) and LicGeg(18)
    ''' are added to the text when this runs, so later changes to them are not shown.
    ''' </summary>
    Private Sub SetToolTips()
        Try
            Dim TtL As New ToolTip()
            TtL.SetToolTip(cmdXmlLP, "Xml opslaan in map LogiPoort (menu Instellingen > gegevens Licentiehouder > onderin.")
            TtL.SetToolTip(cmdWebLA, "Specificatie ten behoeve van handmatige loonaangifte.")
            TtL.SetToolTip(cmdLis, "Xml doorsturen naar LIS = Loonaangifte Indien Service")
            TtL.SetToolTip(cmdXml, "Xml opslaan in de map Werkgever > Export > PDF (als aangegeven): " & Wg(36))
            TtL.SetToolTip(cmdCentraal, "Xml opslaan in map menu Instellingen > Gegevens Licentiehouder (als aangegeven): " & LicGeg(18))
            TtL.SetToolTip(cmdEmail, "Email naar derden ")
            TtL.SetToolTip(btnSepa, "Maak SEPA bestand ")

        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLa - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SEPA payment file for the amount due, after checking the employer's IBAN and
    ''' refusing year corrections.
    ''' </summary>
    Private Sub btnSepa_Click(sender As Object, e As EventArgs) Handles btnSepa.Click
        Try
            ' The employer IBAN from Wg(11) is prepared with AddCharToString and Trim, then
            ' checked with CheckIban; an invalid IBAN stops here.
            Dim IBAN As String = AddCharToString(Wg(11), " ", 34, GeneralFunctions.StartPosition.ToEnd).Trim()
            If Not CheckIban(IBAN, True) Then
                MessageBox.Show("Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If JaarCorr Then
                MessageBox.Show("U kunt geen Sepa maken van een jaarcorrectie. U dient de aanslag of beschikking af te wachten.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Oude = ETotTeBetalen
            Oude = IbanBeldienstNorm
            Oude = BicBeldienstNorm
            Oude = BetKenmerk
            Oude = SepaBetaalDd
            ' A default payment date in the past is replaced by today, so the input box proposes a
            ' usable date.
            If CDatum(SepaBetaalDd) < Date.Now Then SepaBetaalDd = Date.Now.ToString("dd-MM-yyyy")
            Dim GoodDate As Boolean = False
            Do
                MessBody = "Geef betaaldatum (DD-MM-JJJJ) "
                MessKop = "Sepa"
                InpBoxDefault = SepaBetaalDd
                ' The loop repeats until a valid date is given. An empty answer, which Cancel also
                ' returns, leaves at once. After an invalid date, OK asks again and Cancel leaves.
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw Is "" Then
                    Exit Sub
                Else
                    If IsDate(InpBoxAntw) Then
                        GoodDate = True
                        ' IsDate accepts many formats; only one of exactly 10 characters is taken,
                        ' and it is kept as dd-MM-yyyy below, as the file name and MaakSepa read it.
                        If InpBoxAntw.Length <> 10 Then GoodDate = False
                    Else
                        GoodDate = False
                    End If
                End If
                If GoodDate = False Then
                    MessBody = "Datum (notatie) fout"
                    MessKop = "Fout"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                    If Antw = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If
            Loop Until GoodDate
            ' The accepted date is rewritten as dd-MM-yyyy, so the Substring positions used for
            ' the file name below hold.
            SepaBetaalDd = CDate(InpBoxAntw).ToString("dd-MM-yyyy")

            Dim IsSaveOk As Boolean = False
            Dim SaveFileName As String = ""
            Me.SaveFileDialog1.InitialDirectory = Wg(36)
            Me.SaveFileDialog1.Title = "Sepa bestand"
            Me.SaveFileDialog1.Filter = "XML bestanden (*.XML)|*.XML"
            Me.SaveFileDialog1.FilterIndex = 1
            ' The default name uses the day and month. For a date of "05-03-…" it becomes "SEPA" &
            ' WgNr & "loonaangifte0503.XML".
            Me.SaveFileDialog1.FileName = "SEPA" & WgNr & "loonaangifte" & SepaBetaalDd.Substring(0, 2) & SepaBetaalDd.Substring(3, 2) & ".XML"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                IsSaveOk = True
                SaveFileName = SaveFileDialog1.FileName
                ErBnaam = SaveFileName
            Else
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If IsSaveOk Then
                If MaakSepa(SaveFileName, ETotTeBetalen, SepaBetaalDd, BetKenmerk) Then
                    Fase = 10
                    Dim SepaXmlWw As Boolean = False
                    Dim PdfWw As String = Wg(39)
                    ' Wg(40) is padded to at least 40 characters, so reading its 40th character
                    ' with Substring(39, 1) cannot throw.
                    If Wg(40).Length < 40 Then Wg(40) &= Space(40)
                    ' A "1" at position 40 means the user asked not to be prompted. The stored
                    ' password in Wg(39) is then used if it is not blank.
                    If Wg(40).Substring(39, 1) = "1" Then
                        If Wg(39).Trim = "" Then
                            SepaXmlWw = False
                        Else
                            SepaXmlWw = True
                        End If
                    Else
                        ' Otherwise the password dialog is shown, prefilled with the stored
                        ' password.
                        Dim frm_PdfWachtwoord As New frm_PdfWachtwoord
                        Fase = 12
                        frm_PdfWachtwoord.lblVraag.Text = "Wilt u het bestand zippen en versleutelen met een wachtwoord?"
                        frm_PdfWachtwoord.txtWw.Text = Wg(39).Trim
                        frm_PdfWachtwoord.ShowDialog()

                        Dim NvX As Boolean = False, NeeVragen As String = "0"
                        If frm_PdfWachtwoord.ChkNietVragen.Checked Then NeeVragen = "1"
                        ' The "do not ask" choice is written into position 40 only when it
                        ' changed, and NvX records the change so the employer record is saved.
                        If Wg(40).Substring(39, 1) <> NeeVragen Then
                            Wg(40) = VervangDeelString(Wg(40), 40, NeeVragen)
                            NvX = True
                        End If
                        ' A changed password is stored only when chkOpslaan is ticked. Either
                        ' branch calls SchrijfWgStam at most once.
                        If Not (frm_PdfWachtwoord.txtWw.Text.Trim = Wg(39).Trim) And frm_PdfWachtwoord.chkOpslaan.Checked Then
                            Wg(39) = frm_PdfWachtwoord.txtWw.Text.Trim
                            SchrijfWgStam()
                        Else
                            If NvX Then
                                SchrijfWgStam()
                            End If
                        End If
                        ' A non-blank password typed in the dialog is used for this zip even when
                        ' it is not stored.
                        If Not (frm_PdfWachtwoord.txtWw.Text.Trim = "") Then
                            Fase = 16
                            SepaXmlWw = True
                            PdfWw = frm_PdfWachtwoord.txtWw.Text.Trim
                        End If
                        frm_PdfWachtwoord.Dispose()
                    End If
                    ' The XML is zipped only when a non-blank password is set, and the unprotected
                    ' XML stays beside the zip.
                    If SepaXmlWw And Not (PdfWw.Trim = "") Then
                        Fase = 500

                        Pause(1)
                        Fase = 501

                        Fase = 540
                        Dim ZipFile1 As New C1.C1Zip.C1ZipFile
                        Fase = 550
                        ' The zip path reuses the folder and base name of the XML. For
                        ' "C:\x\SEPA1.XML", PPos is 4 and PPos2 is 10, giving "C:\x\" and "SEPA1",
                        ' so the zip is "C:\x\SEPA1.zip".
                        Dim PPos As Integer = SaveFileName.LastIndexOf("\")
                        Dim PPos2 As Integer = SaveFileName.LastIndexOf(".")
                        Dim XPdfPad As String = SaveFileName.Substring(0, PPos + 1)
                        Dim XPdfFnaam As String = SaveFileName.Substring(PPos + 1, PPos2 - (PPos + 1))
                        Dim XPdfZip As String = XPdfPad & XPdfFnaam & ".zip"
                        ErBnaam = XPdfZip
                        ZipFile1.Create(XPdfZip)
                        Fase = 552
                        ZipFile1.Password = PdfWw
                        Fase = 554
                        ZipFile1.Entries.Add(SaveFileName)
                        MessageBox.Show("Er zijn 2 bestanden opgeslagen: XML (zonder wachtwoord) en ZIP (met wachtwoord).", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Het Sepa bestand is gemaakt. " & SaveFileName, "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            ' ErModule labels this handler for ErPres.
            ErModule = "LA(dn) - Frm6PrLa - btnSepa_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub

End Class
