' Collects and checks the licence holder's own wage-tax, UVI and GUO/AO numbers before the user
' goes on to pick employers. On load, the choice code in instellingen.keuzeMenu sets the caption,
' logo and which controls show. LaadTwee then fills the boxes from stored settings and licence
' data and validates them at once. Focus handlers re-check each box as the user leaves it and set
' the shared flags EigenLBnr, EigenUVInr and EigenGuoInzNr. The Next button normalises the GUO
' number, saves settings and licence data, and hands over to Frm4SelectWg.
Imports System.ComponentModel
Imports SelnoDor
Imports SelnoDorCls

Public Class Frm3EigenNrs
    ''' <summary>
    ''' Hold the numbers exactly as loaded by LaadTwee from settings and licence data.
    ''' </summary>
    Private OudeLB As String
    Private OudeUVI As String
    Private OudeGuoInzNr As String

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" & Helpadres)
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Call QuitApplication()
    End Sub

    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        Try
            ' Shows the choice form first, then closes this one.
            FrmPloKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm0PloKies - CmdVorige-Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub Frm3EigenNrs_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Turns Enter into Tab so Enter moves to the next control; suppressing the key
                ' stops the Enter itself reaching the control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" & Helpadres)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - Frm_KeyDown"
            Call ErPres()
        End Try
    End Sub

    Private Sub Frm3EigenNrs_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0 : ErBnaam = ""
            Me.BringToFront()
            Fase = 3
            Dim Descr As String = "Hieronder staan (of kunt u invullen) de aansluitnummers van u als licentiehouder."
            Descr += Chr(13) : Descr += "U mag kiezen of inzendt als werkgever of als licentiehouder."
            ' The extra line about handing in one employer is left out only for choice code 64.
            If Val(instellingen.keuzeMenu) <> 64 Then
                Descr += Chr(13) : Descr += "Als deze nummers niet bekend zijn dan kunt u slechts 1 werkgever inleveren."
            End If
            Me.lbl_FormTitle.Text = Descr

            Fase = 5
            ' Choice codes 61, 62, 63, 65 and 67 each get their own caption, and 65 and 67 also
            ' swap the logo. Any other code shows a message and calls QuitApplication.
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                Me.PictureBox1.Image = Me.PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                Me.PictureBox1.Image = Me.PicAO.Image
            Else
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu)
                Call QuitApplication()
            End If

            Fase = 7
            ' These visibility steps run in order and later ones override earlier ones. For 61,
            ' step 7 shows the UVI controls, step 9 hides the box and status, and step 11 hides
            ' the label too, so nothing UVI-related stays visible.
            If instellingen.keuzeMenu = "64" Then
                Me.lblUviNr.Visible = False : Me.MebEigenUviNr.Visible = False : Me.lblEigenUVInr.Visible = False
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.lblUviNr.Visible = False : Me.MebEigenUviNr.Visible = False : Me.lblEigenUVInr.Visible = False
            Else
                Me.lblUviNr.Visible = True : Me.MebEigenUviNr.Visible = True : Me.lblEigenUVInr.Visible = True
            End If

            Fase = 9
            If instellingen.keuzeMenu = "63" Or instellingen.keuzeMenu = "62" Or instellingen.keuzeMenu = "61" Then
                Me.lblUviNr.Visible = True : Me.MebEigenUviNr.Visible = False : Me.lblEigenUVInr.Visible = False
            End If

            Fase = 11
            If instellingen.keuzeMenu = "61" Then
                Me.lblUviNr.Visible = False
            End If

            Fase = 15
            ' For 67 the GUO box is relabelled as the AO number. For 64 and 61 the box and its
            ' status label are shown. For any other code both are hidden.
            If instellingen.keuzeMenu = "67" Then
                Me.lblGuoNr.Text = "AO derdennummer" : Me.TxtGuoInzNr.Visible = True : Me.lblGuoNr.Visible = True
            ElseIf instellingen.keuzeMenu = "64" Or instellingen.keuzeMenu = "61" Then
                Me.TxtGuoInzNr.Visible = True : Me.lblEigenGuoInz.Visible = True
            Else
                Me.TxtGuoInzNr.Visible = False : Me.lblEigenGuoInz.Visible = False
            End If

            Fase = 31
            ' Runs last, after visibility is settled, so the stored values are filled in and
            ' validated on the finished layout.
            Call LaadTwee()
            Fase = 99
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - Frm_Load"
            Call ErPres()
        End Try
    End Sub

    Sub LaadTwee()
        Try
            Fase = 0 : ErBnaam = ""
            Me.Refresh()
            Oude = Pad

            Fase = 3
            ' Each stored number is put in its box and validated straight away, so the status
            ' labels reflect saved data before the user edits anything.
            Me.MebEigenLBnr.Text = instellingen.loonBelastingNummer
            OudeLB = instellingen.loonBelastingNummer
            Fase = 5
            Call VerlaatFocusMebEigenLBnr()

            Fase = 7
            Me.MebEigenUviNr.Text = instellingen.uviNummer
            OudeUVI = instellingen.uviNummer
            Call VerlaatFocusMebEigenUviNr()

            Fase = 9
            ' Choice code 67 reads its number from licence field 15 and every other code from
            ' field 12. Only for 67 is a 9-character stored value marked "Goed" up front.
            If instellingen.keuzeMenu = "67" Then
                OudeGuoInzNr = LicGeg(15)
                GuoInzNr = LicGeg(15)
                TxtGuoInzNr.Text = OudeGuoInzNr
                If LicGeg(15).Length = 9 Then
                    lblEigenGuoInz.Text = "Goed"
                End If
                VerlaatFocusGuoInzNr()
            Else
                OudeGuoInzNr = LicGeg(12)
                GuoInzNr = LicGeg(12)
                TxtGuoInzNr.Text = OudeGuoInzNr
                VerlaatFocusGuoInzNr()
            End If
            Fase = 99
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - LaadTwee"
            Call ErPres()
        End Try
    End Sub

    Private Sub MebEigenLBnr_LostFocus(sender As Object, e As EventArgs)
        Try
            Call VerlaatFocusMebEigenLBnr()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - MebEigenLBnr-Lostfocus"
            Call ErPres()
        End Try
    End Sub

    Sub VerlaatFocusMebEigenLBnr()
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 3

            ' The flag is cleared first, so an exception partway through leaves the number counted
            ' as invalid.
            EigenLBnr = False

            ' The length test uses the text with mask prompt underscores removed, so a partly
            ' filled mask fails. Only when 11 real characters remain are the first 11 characters
            ' of the raw text stripped of dots and checked as a BSN, e.g. "1234.56.789".
            Dim NieuweLB As String = MebEigenLBnr.Text.Replace("_", "")
            EigenLB = MebEigenLBnr.Text
            Fase = 5
            Fout = 0
            If NieuweLB.Length >= 11 Then
                NieuweLB = SofiNrZonderPunten(MebEigenLBnr.Text.Substring(0, 11))
                ErBnaam = "lic houder   " & NieuweLB
                If CheckBSNNummer(NieuweLB, False) = False Then
                    Fout = 1
                End If
            Else
                Fout = 1
            End If
            Fase = 7
            ' The result is first set to valid and then reversed if Fout was raised. Fout is 1 for
            ' a short entry or a failed check.
            EigenLBnr = True : lblEigenLBnr.Text = "Goed"

            If Fout <> 0 Then EigenLBnr = False : lblEigenLBnr.Text = "Fout"
            Fase = 99
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - VerlaatFocusMebEigenLBnr"
            Call ErPres()
        End Try
    End Sub

    Private Sub MebEigenUvinr_LostFocus(sender As Object, e As EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            Call VerlaatFocusMebEigenUviNr()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - VerlaatFocusMebEigenLBnr"
            Call ErPres()
        End Try
    End Sub

    Sub VerlaatFocusMebEigenUviNr()
        Try
            EigenUVInr = False
            EigenUVI = MebEigenUviNr.Text
            ' Fout is reset before UVIcheck and read after it, so the status here depends on
            ' UVIcheck raising the shared Fout on a bad number.
            Fout = 0
            Call UVIcheck(EigenUVI)
            EigenUVInr = True : lblEigenUVInr.Text = "Goed"
            If Fout <> 0 Then EigenUVInr = False : lblEigenUVInr.Text = "Fout"
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - VerlaatFocusMebEigenUVInr"
            Call ErPres()
        End Try
    End Sub

    Private Sub MebEigenUvinr_TextChanged(sender As Object, e As EventArgs) Handles MebEigenUviNr.TextChanged
    End Sub

    Private Sub TxtGuoInzNr_Enter(sender As Object, e As EventArgs) Handles TxtGuoInzNr.Enter
        Try
            ' SelectAll is deferred with BeginInvoke so it runs after WinForms has finished the
            ' focus change. Run directly, a mouse click that gave focus would reset the selection.
            Me.BeginInvoke(New Action(Sub()
                                          TxtGuoInzNr.SelectAll()
                                      End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub TxtGuoInzNr_LostFocus(sender As Object, e As EventArgs) Handles TxtGuoInzNr.LostFocus
    End Sub

    Sub VerlaatFocusGuoInzNr()
        Try
            ' For 67 only the length is tested: exactly 9 characters marks it "Goed" and stores it
            ' in GuoInzNr. For 61, 62 and 63 only the label text is set, and other codes are left
            ' unchanged.
            If instellingen.keuzeMenu = "67" Then
                If Len(TxtGuoInzNr.Text) = 9 Then
                    lblEigenGuoInz.Text = "Goed" : EigenGuoInzNr = True : GuoInzNr = TxtGuoInzNr.Text : Refresh()
                Else
                    lblEigenGuoInz.Text = "9 posities" : EigenGuoInzNr = False
                End If
            ElseIf instellingen.keuzeMenu = "61" Or instellingen.keuzeMenu = "62" Or instellingen.keuzeMenu = "63" Then
                lblGuoNr.Text = "GuoNr van de licentiehouder (6 - cijfers)"
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - VerlaatFocusGuoInzNr"
            Call ErPres()
        End Try
    End Sub

    Private Sub TxtGuoInzNr_TextChanged(sender As Object, e As EventArgs) Handles TxtGuoInzNr.TextChanged
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            ' The wage-tax check runs first. Its warning does not stop the rest of this handler.
            Call VerlaatLBnr()

            EigenGuoInzNr = False
            ' Keeps the rightmost 9 characters and left-pads with zeros to 9, e.g. "12345" becomes
            ' "000012345" and "1234567890" becomes "234567890". The text box itself is not
            ' updated.
            If instellingen.keuzeMenu = "67" Then
                Oude = Trim(TxtGuoInzNr.Text)
                If Len(Oude) > 9 Then Oude = Microsoft.VisualBasic.Right(Oude, 9)
                While Len(Oude) < 9
                    Oude = "0" & Oude
                End While

                GuoInzNr = Oude : EigenGuoInzNr = True
                lblEigenGuoInz.Text = "Goed"
            ElseIf instellingen.keuzeMenu = "64" Then
                ' Prefixing nine zeros and keeping the right 9 pads in one step, e.g. "42" becomes
                ' "000000000042" and then "000000042". The padded value is written back to the
                ' box.
                GuoInzNr = "000000000" & TxtGuoInzNr.Text.Trim
                GuoInzNr = Microsoft.VisualBasic.Right(GuoInzNr, 9)
                TxtGuoInzNr.Text = GuoInzNr
                EigenGuoInzNr = True : lblEigenGuoInz.Text = "Goed"
            ElseIf instellingen.keuzeMenu = "61" Or instellingen.keuzeMenu = "62" Or instellingen.keuzeMenu = "63" Then
                ' Forces the number to exactly 6 digits, flagging any change. Nine zeros are then
                ' prefixed, giving 15 characters, e.g. "123" becomes "000123" and then
                ' "000000000000123", with the "aangepast" message shown. Exactly 6 characters
                ' passes unchanged and shows no message.
                EigenGuoInzNr = False : Fout = 0
                Oude = TxtGuoInzNr.Text
                If Len(Oude) > 6 Then
                    Oude = Microsoft.VisualBasic.Right(Oude, 6) : Fout = 1
                End If
                While Len(Oude) < 6
                    Oude = "0" & Oude : Fout = 1
                End While
                Oude = "000000000" & Oude

                GuoInzNr = Oude
                If Oude.Length = 15 Then EigenGuoInzNr = True : GuoInzNr = Oude
                If Fout = 1 Then MsgBox("GuoNr is aangepast")
            Else
                lblEigenGuoInz.Text = "Ongeldig" : EigenGuoInzNr = False
            End If
            If EigenGuoInzNr = False Then
                ' When the GUO number is not accepted and the UVI number starts with 001, 014 or
                ' 016, the user may copy the UVI number into the GUO box. GuoInzNr itself is not
                ' changed here.
                If Microsoft.VisualBasic.Left(MebEigenUviNr.Text, 3) = "001" Or Microsoft.VisualBasic.Left(MebEigenUviNr.Text, 3) = "014" Or Microsoft.VisualBasic.Left(MebEigenUviNr.Text, 3) = "016" Then

                    Resp = MsgBox("Wilt u het UviNummer nemen als inzendernummer Guo?", MsgBoxStyle.YesNo, "Guo-inzendernr fout")
                    If Resp = MsgBoxResult.Yes Then TxtGuoInzNr.Text = MebEigenUviNr.Text : EigenGuoInzNr = True
                End If
            End If

            ' The box texts are saved as typed, whether or not they passed validation.
            instellingen.loonBelastingNummer = MebEigenLBnr.Text
            instellingen.uviNummer = MebEigenUviNr.Text

            instellingen.werkGeverLaatstGeopend = WgNr
            gebruiker.werkGeverLaatstGeopend = WgNr

            gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            instellingen.WriteFile(gebruiker)
            ' For 61, 62 and 63 the raw box text is stored in licence field 12, not the
            ' 15-character GuoInzNr. The licence file is rewritten only when that text differs
            ' from the stored value.
            If (instellingen.keuzeMenu = "61" Or instellingen.keuzeMenu = "62" Or instellingen.keuzeMenu = "63") AndAlso (LicGeg(12) <> TxtGuoInzNr.Text) Then
                LicGeg(12) = TxtGuoInzNr.Text
                SchrijfLicentieGegevens()
            End If

            ' The form is hidden rather than closed, so this instance and its control values stay
            ' available.
            Frm4SelectWg.Show() : Me.Hide()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - cmdVolgende"
            Call ErPres()
        End Try
    End Sub

    Sub VerlaatLBnr()
        Try
            EigenLBnr = False : Dim NieuweLB As String = Me.MebEigenLBnr.Text
            EigenLB = MebEigenLBnr.Text
            Fout = 0
            ' Takes the first 11 characters and turns commas into dots. The all-zero pattern is
            ' rejected explicitly before the BSN check is tried.
            NieuweLB = Microsoft.VisualBasic.Left(MebEigenLBnr.Text, 11).Replace(",", ".")

            If NieuweLB = "0000.00.000" Then
                EigenLBnr = False
                lblEigenLBnr.Text = "Fout"

            ElseIf CheckBSNNummer(NieuweLB, False) Then
                lblEigenLBnr.Text = "Goed"
                EigenLBnr = True
            Else
                lblEigenLBnr.Text = "Fout"
                EigenLBnr = False
            End If


            ' Any failure shows a warning that the user can only acknowledge. Nothing here blocks
            ' moving on.
            If EigenLBnr = False Then
                MessKop = "LBnr fout"
                MessBody = "Uw LBnr is fout. Vul een correct nummer in of selecteer maximaal 1 werkgever die dan onder zijn eigen nummer ingezonden kan worden."
                Antw = System.Windows.Forms.MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - MebEigenLbNrLostFocus"
            Call ErPres()
        End Try
    End Sub
    Private Sub MebEigenUviNr_Enter1(sender As Object, e As EventArgs) Handles MebEigenUviNr.Enter
        Try
            Me.BeginInvoke(New Action(Sub()
                                          MebEigenUviNr.SelectAll()
                                      End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub MebEigenUviNr_LostFocus1(sender As Object, e As EventArgs) Handles MebEigenUviNr.LostFocus
        Try
            ' Repeats the UVI validation of VerlaatFocusMebEigenUviNr and adds a warning only when
            ' the choice code is 52.
            EigenUVInr = False
            EigenUVI = MebEigenUviNr.Text
            Fout = 0
            Call UVIcheck(EigenUVI)
            EigenUVInr = True : lblEigenUVInr.Text = "Goed"
            If Fout <> 0 Then EigenUVInr = False : lblEigenUVInr.Text = "Fout"

            If Val(instellingen.keuzeMenu) = 52 And EigenUVInr = False Then
                Oude = "Uw UVInr is fout. Vul een correct nummer in of selecteer maximaal 1 werkgever die dan onder zijn eigen nummer ingezonden kan worden."
                Oude += Chr(13) : Oude += "U kunt bij het GAK een fictief nummer aanvragen."
                MessKop = "Waarschuwing UVInr"
                MessBody = Oude
                Antw = System.Windows.Forms.MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - MebEigenUviNrLostFocus"
            Call ErPres()
        End Try
    End Sub

    Private Sub MebEigenLBnr_Enter(sender As Object, e As EventArgs) Handles MebEigenLBnr.Enter
        Try
            Me.BeginInvoke(New Action(Sub()
                                          MebEigenLBnr.SelectAll()
                                      End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the wage-tax box runs the same check as the Next button, including its warning
    ''' message.
    ''' </summary>
    Private Sub MebEigenLBnr_LostFocus1(sender As Object, e As EventArgs) Handles MebEigenLBnr.LostFocus
        Try
            Call VerlaatLBnr()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - MebEigenLbNrLostFocus"
            Call ErPres()
        End Try
    End Sub

    Private Sub MebEigenLBnr_TextChanged(sender As Object, e As EventArgs) Handles MebEigenLBnr.TextChanged
    End Sub

    Private Sub TxtGuoInzNr_Validating(sender As Object, e As CancelEventArgs) Handles TxtGuoInzNr.Validating
        Try
            ' Only refreshes the GUO status label. e.Cancel is never set, so focus moves on even
            ' when the number is rejected.
            Call VerlaatFocusGuoInzNr()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm3EigenNrs - txtGuoInzNr_Validating"
            Call ErPres()
        End Try

    End Sub
End Class
