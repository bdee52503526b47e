' Event handlers of the employee form that check entries when fields are left and show a derived
' hourly wage. BerekenUurloon starts from the full-time scale salary, or sums qualifying wage
' components when that is zero. It converts the amount to a weekly figure using Emp(90) and the
' seventh character of WG(43), then divides by weekly hours. The LKV routines uncheck a box when
' AowerBijInDienst is true, and the buttons either save the employee and open the LB statement
' dialog or hand a password mail to a separate process. All handlers share the module variables
' Fase, ErBnaam and ErModule, and most report caught exceptions through ErPres.
Imports System.ComponentModel
Imports System.IO
Imports SelnoDor
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub txtWwPdfSpec_Enter(sender As Object, e As EventArgs) Handles txtWwPdfSpec.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' SelectAll is queued with BeginInvoke so it runs after the Enter event has returned,
            ' rather than while focus is still being set.
            BeginInvoke(New Action(Sub() txtWwPdfSpec.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txtWwPdfSpec_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txtWwPdfSpec_LostFocus(sender As Object, e As EventArgs) Handles txtWwPdfSpec.LostFocus
        Try
            ' InStr is 1-based and returns 0 when the space is absent, so any plain space anywhere
            ' in the text rejects the whole password; other whitespace is not checked.
            If InStr(txtWwPdfSpec.Text, " ") > 0 Then
                MessageBox.Show("Er mogen geen spaties in een wachtwoord zitten", "Wachtwoord fout ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtWwPdfSpec.Text = ""
                Try
                    ' The inner Try keeps a failed Focus call from reaching the outer handler and
                    ' showing a second error after the message box.
                    txtWwPdfSpec.Focus()
                Catch
                End Try
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - txtWwPdfSpec_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_SchaalSalarisVoltijd_LostFocus(sender As Object, e As EventArgs) Handles lgs_SchaalSalarisVoltijd.LostFocus
        BerekenUurloon()
    End Sub

    Private Sub BerekenUurloon()
        Try
            ' The labels are cleared and hidden first, so a zero, infinite or failed result leaves
            ' nothing on screen; the catch below sets ErModule but does not call ErPres.
            lbl_Uurloon.Text = ""
            lbl_Uurloon.Visible = False
            lbl_RekenUL.Visible = False
            Dim VastLoon As Double = lgs_SchaalSalarisVoltijd.GetalAsDouble
            If VastLoon = 0 Then
                ' Bereken vast loon uit loonkomponenten
                Fase = 10
                For I = 1 To WlkLaatste
                    ' A component qualifies only if its LK(4) code starts with "1" and neither
                    ' character 12 nor 14 is "J"; the LK column is the Wlk(1, I) value minus 100,
                    ' so a Wlk code of 105 reads LK(4, 5).
                    If Strings.Left(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 1) = "1" AndAlso Not (Mid(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 14, 1) = "J") Then
                        Fase = 14
                        ' Characters 11 to 14 are taken, and 12 and 14 are already known not to be
                        ' "J", so the InStr test below succeeds only when character 11 or 13 is
                        ' "J".
                        Oude = Mid(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 11, 4)
                        If InStr(Oude, "J") Then
                            Dim x As Integer = InStr(LK(2, ConvertToInt32(Wlk(1, I)) - 100).ToUpper, "REIS")
                            ' A component is skipped only when character 30 of its code is "3" and
                            ' its LK(2) text contains "REIS" in any letter case.
                            If Not (Mid(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 30, 1) = "3" And x > 0) Then
                                ' Val returns 0 for text that does not start with a number, so
                                ' such amounts add nothing to the total.
                                VastLoon += Val(Wlk(2, I))
                            End If
                        End If
                    End If
                Next
            End If
            ' The conversion to a weekly amount. With Emp(90) = 0 and position 7 = "0", 3000
            ' becomes 3000 * 12 / 261 * 5 = 689.66, and with 40 weekly hours the label shows
            ' 17.24. Any other Emp(90) value, or a position-7 character not listed, leaves the
            ' amount unchanged.
            If VastLoon > 0 Then
                ' Uurloon berekenen van regelingloon of vast-overeengekomen loon
                If Val(Emp(90)) = 0 Then
                    ' Appending "0000000" guarantees a seventh character; when WG(43) is shorter
                    ' than 7, position 7 comes from the padding and reads "0". A SectorID of "053"
                    ' takes the AP(7) divisor whatever position 7 holds.
                    If Mid(WG(43) & "0000000", 7, 1) = "1" Or SectorID = "053" Then
                        VastLoon = VastLoon * 12 / AP(7) * 5
                    Else
                        If Mid(WG(43) & "0000000", 7, 1) = "0" Then
                            ' 261 werkdagen betekend:
                            VastLoon = VastLoon * 12 / 261 * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                            ' 260 werkdagen betekend:
                            VastLoon = VastLoon * 12 / 260 * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then
                            VastLoon = VastLoon * 12 / 261 * 5
                        End If
                    End If
                ElseIf Val(Emp(90)) = 2 Then
                    ' Emp(90) = 2 is only divided by 4, with no day count involved.
                    VastLoon = VastLoon / 4
                ElseIf Val(Emp(90)) = 3 Then
                    If Mid(WG(43) & "0000000", 7, 1) = "0" Then
                        VastLoon = VastLoon * 4 / 261 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "1" Then
                        VastLoon = VastLoon * 4 / AP(7) * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                        VastLoon = VastLoon * 4 / 260 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then
                        VastLoon = VastLoon * 4 / 261 * 5
                    End If
                ElseIf Val(Emp(90)) = 4 Then
                    ' Emp(90) = 4 is multiplied by 5 and then goes straight to the hours division.
                    VastLoon = VastLoon * 5
                ElseIf Val(Emp(90)) = 5 Then
                    If Mid(WG(43) & "0000000", 7, 1) = "0" Then
                        VastLoon = VastLoon / 261 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "1" Then
                        VastLoon = VastLoon / AP(7) * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                        VastLoon = VastLoon / 260 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then
                        VastLoon = VastLoon / 261 * 5
                    End If
                End If
                Fase = 40
                ' uurloon bepalen
                If lgs_SchaalSalarisVoltijd.GetalAsDouble > 0 And Val(WG(18)) > 0 Then
                    VastLoon = VastLoon / Val(WG(18))
                Else
                    ' Zero weekly hours makes this Double division give Infinity rather than
                    ' throw, which the next test filters out.
                    VastLoon = VastLoon / lgs_UrenWeek.GetalAsDouble
                End If

                ' Only zero and infinite results are suppressed; any other value, negative ones
                ' included, is shown with two decimals.
                If VastLoon <> 0.0 AndAlso Not Double.IsInfinity(VastLoon) Then
                    lbl_Uurloon.Text = DoubleToDecs(VastLoon, 2)
                    lbl_Uurloon.Visible = True
                    lbl_RekenUL.Visible = True
                End If
            End If
        Catch
            ErModule = "JalleToN - FrmEmolu - BerekenUurloon"
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the hours field runs both this handler and the LostFocus handler below, so AwfKeuze
    ''' and the wage recalculation both follow an edit.
    ''' </summary>
    Private Sub lgs_UrenWeek_Leave(sender As Object, e As EventArgs) Handles lgs_UrenWeek.Leave
        AwfKeuze()
    End Sub

    Private Sub lgs_UrenWeek_LostFocus(sender As Object, e As EventArgs) Handles lgs_UrenWeek.LostFocus
        BerekenUurloon()
    End Sub
    ''' <summary>
    ''' These Validating handlers never set e.Cancel, so focus always moves on; an invalid choice is
    ''' simply unchecked with a message.
    ''' </summary>
    Private Sub chkLkvOuderen_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvOuderen.Validating
        ValideerLkvOuderen()
    End Sub
    Private Sub chkLkvGehandicapt_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvGehandicapt.Validating
        ValideerLkvHandicap()
    End Sub
    Private Sub chkLkvBanenafspraak_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvBanenafspraak.Validating
        ValideerLkvBanenafspraak()
    End Sub
    Private Sub chkLkvHerplaatsAgh_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvHerplaatsAgh.Validating
        ValideerLkvHerplaatsAgh()
    End Sub
    ''' <summary>
    ''' The AOW test comes first, so a worker who is AOW-age at the start gets only that message.
    ''' Otherwise the box is cleared when LeeftijdOpDatum for Emp(10) and Emp(14) is below 56;
    ''' exactly 56 is accepted.
    ''' </summary>
    Public Sub ValideerLkvOuderen()
        Try
            Fase = 0
            If chkLkvOuderen.Checked Then
                If AowerBijInDienst("") Then
                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV oudere wordt uitgezet.", "LKV oudere werknemer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    chkLkvOuderen.Checked = False
                ElseIf LeeftijdOpDatum(Emp(10), Emp(14)) < 56 Then
                    MessageBox.Show("Deze werknemer is jonger dan 56 bij indiensttreding.", "LKV oudere werknemer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    chkLkvOuderen.Checked = False
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - ValideerLkvOuderen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as ValideerLkvOuderen but without an age limit: only the AowerBijInDienst
    ''' result can clear the box, and only while it is checked.
    ''' </summary>
    Public Sub ValideerLkvHandicap()
        Try
            Fase = 2
            If chkLkvGehandicapt.Checked Then
                If AowerBijInDienst("") Then
                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV gehandicapte wordt uigezet.", "LKV gehandicapte werknemer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    chkLkvGehandicapt.Checked = False
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - ValideerLkvHandicap"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Same AowerBijInDienst rule, applied to the banenafspraak box.
    ''' </summary>
    Public Sub ValideerLkvBanenafspraak()
        Try
            Fase = 2
            If chkLkvBanenafspraak.Checked Then
                If AowerBijInDienst("") Then
                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV banenafspraak wordt uitgezet.", "LKV banenafspraak", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    chkLkvBanenafspraak.Checked = False
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - ValideerLkvBanenafspraak"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same AowerBijInDienst rule, applied to the herplaatsing box.
    ''' </summary>
    Public Sub ValideerLkvHerplaatsAgh()
        Try
            Fase = 2
            If chkLkvHerplaatsAgh.Checked Then
                If AowerBijInDienst("") Then
                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV wordt uitgezet.", "LKV herplaatsAgh", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    chkLkvHerplaatsAgh.Checked = False
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - ValideerLkvHerplaatsAgh"
            ErPres()
        End Try
    End Sub

    Private Sub btnLBverklaring_Click(sender As Object, e As EventArgs) Handles btnLBverklaring.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' Failing EmployeeChecks returns before anything is written or any buttons are
            ' changed.
            If Not EmployeeChecks() Then
                Exit Sub
            End If
            ' KnoppenAan sits in the Finally, so it runs even when saving or the dialog throws,
            ' before the outer Catch reports the error.
            KnoppenUit()
            Try
                ' The employee is stored through EmployeeToArray, EmployeeToFile and
                ' SaveOmschrijvingToFile before the dialog opens; Using disposes the dialog once
                ' it closes.
                EmployeeToArray()
                EmployeeToFile()
                SaveOmschrijvingToFile()
                Using frm_lbvl As New frm_LBverklaring
                    frm_lbvl.ShowDialog()
                End Using
            Finally
                KnoppenAan()
            End Try
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-btnLBverklaring_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_AchterNaam_LostFocus(sender As Object, e As EventArgs) Handles txt_AchterNaam.LostFocus
        Try
            ' Each step has its own Try, so a failure in one keeps whatever EmpNaam already holds
            ' and the next step still runs.
            Emp(1) = txt_AchterNaam.Text.Trim
            EmpNaam = Emp(1)
        Catch
        End Try
        Try
            ' Emp(2) holds two fixed-width parts: characters 0 to 8 and 9 onward. A value shorter
            ' than 9 characters is space-padded to 9 first; Nothing leaves just the surname.
            EmpNaam = EmpNaam & " " & Emp(2).PadRight(9).Substring(0, 9).Trim
        Catch
        End Try

        Try
            ' PadRight(9) lets Substring(9) return an empty string instead of throwing, so with
            ' Emp(1) "Smit" and Emp(2) "Jan" EmpNaam ends as "Smit Jan " with a trailing space.
            EmpNaam = EmpNaam & " " & Emp(2).PadRight(9).Substring(9).Trim
        Catch
        End Try

    End Sub

    Private Sub lgs_DatumEindContract_Leave(sender As Object, e As EventArgs) Handles lgs_DatumEindContract.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If lgs_DatumEindContract.IsEmpty Then
                Exit Sub
            End If
            ' Leave cannot cancel the focus change, so Select is used to pull focus back to the
            ' date after the message.
            If lgs_DatumEindContract.DatumAsJaar < 1990 Then
                MessageBox.Show("Het jaar van deze datum klopt niet.", "Datum eind contract", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumEindContract.Select()
                Exit Sub
            End If
            ' With no start date there is nothing to compare against, so only the year test
            ' applies. A True result from ControleOpDatum with OpOfNaDatum is treated as a rule
            ' break.
            If lgs_DatumInDienst.IsEmpty = False Then
                If lgs_DatumEindContract.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, SelnoDorDateBox.CheckOpties.OpOfNaDatum) = True Then
                    MessageBox.Show("Datum eind contract moet zijn op of na datum in dienst. Vul anders 00/00/0000 in.", "Datum eind contract", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_DatumEindContract.Select()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_DatumEindContract_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_DatumEindContract_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles lgs_DatumEindContract.MaskInputRejected

    End Sub

    Private Sub cbo_Woonland_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_Woonland.SelectedIndexChanged

    End Sub

    Private Sub ChkInwNL_CheckedChanged(sender As Object, e As EventArgs) Handles ChkInwNL.CheckedChanged
        Try
            ' Living in NL and in the EU exclude each other: checking NL clears and disables the
            ' EU box, and unchecking NL re-enables it but leaves it unchecked.
            If ChkInwNL.Checked Then
                ChkInwEu.Enabled = False
                ChkInwEu.Checked = False
            Else
                ChkInwEu.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-ChkInwNL_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_VastJaarLoon_Enter(sender As Object, e As EventArgs) Handles lgs_VastJaarLoon.Enter
        Try
            If lgs_VastJaarLoon.GetalAsDouble <> 0 Then
                ' The warning needs both a nonzero amount and an existing file, for example Pad &
                ' "12\12SL7.dat" for WgNr "12" and EmpNr "7". No is the default button, and
                ' answering No moves focus to cmd_Einde.
                If File.Exists(Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat") Then
                    If MessageBox.Show("Er is al een regelingloon of vast-overeengekomen loon ingevuld en er is al geboekt." & Environment.NewLine &
                                       "U verandert het loon in principe niet meer gedurende het hele jaar. Ook niet bij loonsverhogingen." & Environment.NewLine &
                                       "Wilt u toch wijzigen?", "Regelingloon", MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Try
                            cmd_Einde.Focus()
                        Catch
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_VastJaarLoon_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub BtnMail_Click(sender As Object, e As EventArgs) Handles BtnMail.Click
        Try
            ' The address check and a non-empty password must both pass before anything is
            ' written; the password itself goes into the body text.
            If CheckEmail(txt_Email.Text.Trim, True) = False Then
                Exit Sub
            End If
            If txtWwPdfSpec.Text.Trim = "" Then
                MessageBox.Show("Geen wachtwoord ingevuld. ", "Email WW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim MailGegs As New List(Of objMailGegevens)
            Dim MailGeg As New objMailGegevens
            MailGeg.Email = txt_Email.Text.Trim
            MailGeg.Onderwerp = "Wachtwoord salarisspecificatie "
            MailGeg.BodyTekst = "Wij sturen u het wachtwoord voor LogiSal Salarisspecificatie:  " & txtWwPdfSpec.Text.Trim
            MailGegs.Add(MailGeg)
            ' The mail is written to a file under the login name, and SyteRex.exe is then started
            ' with that same name. Process.Start does not wait, so the form never learns whether
            ' the mail went out.
            MailGeg.WriteFile(MailGegs, objMailGegevens.eOptie.MailReceipt, gebruiker.loginNaam)
            ' Fase and ErBnaam are set just before Process.Start, so they hold these values if
            ' that call throws.
            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-BtnMail_click"
            ErPres()
        End Try
    End Sub

    Private Sub rdbGPnvt_CheckedChanged(sender As Object, e As EventArgs) Handles rdbGPnvt.CheckedChanged
        ' geen actie
    End Sub

    ''' <summary>
    ''' Selection logic runs on Click, not CheckedChanged, so assigning Checked in code does not run
    ''' GenPactKlik again.
    ''' </summary>
    Private Sub rdbGPnvt_Click(sender As Object, e As EventArgs) Handles rdbGPnvt.Click
        GenPactKlik()
    End Sub

    Private Sub rdbGP80_Click(sender As Object, e As EventArgs) Handles rdbGP80.Click
        GenPactKlik()
    End Sub

    Private Sub rdbGP70_Click(sender As Object, e As EventArgs) Handles rdbGP70.Click
        GenPactKlik()
    End Sub

    Private Sub rdbGP60_Click(sender As Object, e As EventArgs) Handles rdbGP60.Click
        GenPactKlik()
    End Sub
    ''' <summary>
    ''' Keeps at most one of the five options checked. The first checked option in the order nvt,
    ''' 60, 70, 80, 8085100 wins and the others in its branch are cleared.
    ''' </summary>
    Private Sub GenPactKlik()
        Try
            If rdbGPnvt.Checked Then
                rdbGP60.Checked = False
                rdbGP70.Checked = False
                rdbGP80.Checked = False
                rdbGP8085100.Checked = False
            ElseIf rdbGP60.Checked Then
                rdbGPnvt.Checked = False
                rdbGP70.Checked = False
                rdbGP80.Checked = False
                rdbGP8085100.Checked = False
            ElseIf rdbGP70.Checked Then
                rdbGPnvt.Checked = False
                rdbGP60.Checked = False
                rdbGP80.Checked = False
                rdbGP8085100.Checked = False
            ElseIf rdbGP80.Checked Then
                rdbGPnvt.Checked = False
                rdbGP70.Checked = False
                rdbGP60.Checked = False
                rdbGP8085100.Checked = False
            ElseIf rdbGP8085100.Checked Then
                rdbGPnvt.Checked = False
                rdbGP70.Checked = False
                rdbGP60.Checked = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-GenPactKlik"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Without a Handles clause, this runs only when attached with AddHandler.
    ''' </summary>
    Private Sub chk_BBL_CheckedChanged(sender As Object, e As EventArgs)
        AwfKeuze()
    End Sub

End Class
