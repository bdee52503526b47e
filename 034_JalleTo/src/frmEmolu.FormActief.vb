' Prepares the wage-calculation form each time it becomes active. Activated and Shown both
' re-enable the calculate button. Shown also runs the first-time setup, clears StatusInLoad and,
' when a low-hourly-wage notice is pending, shows it once. FormActief resets per-run flags and
' arrays, but it stops early when a stop request or a return status is set. In the demo mode it
' also blocks some periods. All three handlers pass exceptions to GeneralFunctions.ErPres with a
' label naming the handler.
Imports SelnoDor

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105
#Disable Warning BC42105
#Disable Warning BC42105
#Disable Warning BC42105
''' <summary>
''' Runs whenever the form regains focus, so the button caption and enabled state are restored even
''' after another form changed them.
''' </summary>
Private Sub FrmEmolu_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            CmdBereken.Text = "&Bereken het loon"
            CmdBereken.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "JalleToN - FrmEmolu - FormActivated" : GeneralFunctions.ErPres()
        End Try
    End Sub
#Enable Warning BC42105
#Enable Warning BC42105
#Enable Warning BC42105
#Enable Warning BC42105


    Private Sub frmEmolu_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If IsDisposed Then Exit Sub ' closed in its Load (GaTerug): Windows raises no Shown then
            Fase = 9033
            AlleenEersteKeer(sender, e)
            StatusInLoad = False
            CmdBereken.Text = "&Bereken het loon"
            CmdBereken.Enabled = True

            Fase = 7
            ' Errors from the notice dialog are swallowed here, so they never reach the outer
            ' handler.
            Try
                ' The pending notice is recognised only by this exact text. Clearing
                ' BoodschapTekst after the dialog closes means the notice appears once.
                If BoodschapTekst = "Uurloon < MinimumUurloon" Then
                    Using frmBoodschap As New frmBoodschap
                        frmBoodschap.ShowDialog(Me)
                    End Using
                    BoodschapTekst = ""
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            GeneralFunctions.ErModule = "JalleToN - FrmEmolu - FormShown" : GeneralFunctions.ErPres()
        End Try
    End Sub

#Disable Warning BC42105
#Disable Warning BC42105
    Public Sub FormActief()
        Try

            Fase = 0
            ErBnaam = ""

            Fase = 11
            ' A pending stop request wins over everything else. It is consumed, the selection form
            ' frmKies is opened and this form closes without any reset.
            If EmoluStoppen = True Then
                EmoluStoppen = False
                frmKies.Show()
                Me.Close()
                Exit Sub
            End If
            EmoluStoppen = False
            Fase = 20

            ChkVertrUitbetLoon.Checked = False
            VertraagdUitbetaaldLoon = False

            Fase = 30
            ' Returning from the reservation or RTB forms only clears Status and exits. The reset
            ' below is skipped, so the values set before leaving are kept.
            If Status = "VanFrmReservering" Then
                Status = ""
                Exit Sub
            End If

            Fase = 31
            If Status = "VanRTB" Then
                Status = ""
                Exit Sub
            End If

            Fase = 35
            ' The demo checks apply only when the office name, compared case-insensitively, is not
            ' the demonstration package.
            If SelnoDor.GeneralFunctions.instellingen.naamKantoor.ToUpper <> "DEMONSTRATIEPAKKET" Then

                ' VB's And does not short-circuit, so Val(WG(27)) is evaluated even when
                ' DemoVersie is False. Val gives 0 for non-numeric text, and 0 matches no blocked
                ' period.
                If DemoVersie And Val(WG(27)) = 4 Then

                    Oude = "U kunt in de DEMONSTRATIE-versie niet Berekenen in periode 4."
                    Oude += Environment.NewLine : Oude += Environment.NewLine
                    Oude += "Voor een licentie gaat u naar www.salarisprogramma.example"
                    MessageBox.Show(Oude, "LogiSal Demonstratie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Refresh()

                    ' In the demo, periods 4, 7 and 10 are blocked: after the message GaTerug runs
                    ' and the rest of the reset is skipped.
                    GaTerug()
                    Exit Sub
                Else
                    Oude = ""
                End If
                If DemoVersie And Val(WG(27)) = 7 Then

                    Oude = "U kunt in de DEMONSTRATIE-versie niet Berekenen in periode 7."
                    Oude += Environment.NewLine : Oude += Environment.NewLine
                    Oude += "Voor een licentie gaat u naar www.salarisprogramma.example"
                    Oude += Environment.NewLine
                    Oude += "U kunt korting krijgen op de aanschaf van een licentie."
                    Oude += Environment.NewLine
                    Oude += "Kijk bij de prijzen."
                    MessageBox.Show(Oude, "LogiSal Demonstratie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Refresh()

                    GaTerug()
                    Exit Sub
                Else
                    Oude = ""
                End If
                If DemoVersie And Val(WG(27)) = 10 Then

                    Oude = "U kunt in de DEMONSTRATIE-versie niet Berekenen in periode 10."
                    Oude += Environment.NewLine : Oude += Environment.NewLine
                    Oude += "Voor een licentie gaat u naar www.salarisprogramma.example"
                    Oude += Environment.NewLine
                    Oude += "U kunt korting krijgen op de aanschaf van een licentie."
                    Oude += Environment.NewLine
                    Oude += "Kijk bij de prijzen."
                    MessageBox.Show(Oude, "LogiSal Demonstratie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Refresh()

                    GaTerug()
                    Exit Sub
                Else
                    Oude = ""
                End If
                ' Only advisory: any other demo period above 3 (for example 5) shows the tip and
                ' processing continues. Periods 4, 7 and 10 never get here because they exited
                ' above.
                If DemoVersie = True And Val(WG(27)) > 3 Then
                    Oude = ""
                    Oude += Environment.NewLine
                    Oude += "Schaduwdraaien doet u het best vanaf periode 1."
                    Oude += Environment.NewLine
                    Oude += "Dan heeft u geen problemen met cumulatieven en de VCR."
                    Oude += Environment.NewLine
                    Oude += "Zie ook: https://support.helpcentrum.example/kennisbank/schaduwdraaien"
                    Oude += Environment.NewLine : Oude += Environment.NewLine
                    Oude += "Deze mededeling wordt alleen getoond als u met een demonstratie-versie werkt."
                    Oude += Environment.NewLine
                    Oude += "Voor een licentie gaat u naar www.salarisprogramma.example"
                    MessageBox.Show(Oude, "LogiSal Demonstratie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Refresh()

                End If
                Oude = ""
            End If

            Fase = 40
            Fase = 50
            Dim I As Integer
            For I = 1 To 9
                VrijValAlles(I) = False
            Next I

            For I = 1 To 9
                ResPay(I) = "0"
            Next I
            UurVerhogingVakDagenGedaan = False
            UurVerhogingUitzendGedaan = False

            Fase = 60
            Dim T = VVAlleEmps(1)
            Fase = 61
            ' Each of the slots 1 to 9 ends equal to its VVAlleEmps entry. AutoVrijvalRes then
            ' runs with these flags.
            For I = 1 To 9
                If VVAlleEmps(I) = True Then VrijValAlles(I) = True
                If VVAlleEmps(I) = False Then VrijValAlles(I) = False
            Next

            AutoVrijvalRes()

            Fase = 70
            HistLL = False
            HistZvwV = False
            HistZvw = False
            CmdBereken.Text = "&Bereken het loon"
            CmdBereken.Enabled = True
            lblPijl.Visible = False

            DitIsEenUurloner = False
            Fase = 80
            ' The form counts as hourly-paid when any row from 1 to WlkLaatste has "J" at
            ' character 12 or 14 of its LK(4, …) entry. For example, Wlk(1, I) = "103" reads LK(4,
            ' 3). If WlkLaatste is below 1, the flag stays False. A non-numeric Wlk value throws
            ' and goes to the catch.
            For I = 1 To WlkLaatste
                If Mid(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 14, 1) = "J" Then
                    DitIsEenUurloner = True
                    Exit For
                End If
            Next I
            ' Clears the whole 11×2 table (indexes 0–10 by 0–1) so no hours carry over from an
            ' earlier run.
            For II As Integer = 0 To 10
                For JJ As Integer = 0 To 1
                    PsHistUren(II, JJ) = 0
                Next JJ
            Next II
            Fase = 90
            Oude = ""

            Fase = 100
            ' VanBereken is cleared only when FormActief runs to the end. The early exits above
            ' leave it as it was.
            If VanBereken Then VanBereken = False
            Exit Sub

        Catch ex As Exception
            GeneralFunctions.ErModule = "JalleToN - FrmEmolu - Form.Actief" : GeneralFunctions.ErPres()
        End Try
    End Sub
#Enable Warning BC42105
#Enable Warning BC42105

End Class
