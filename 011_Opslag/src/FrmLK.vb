' Lets the user pick a loonkode or scale salary, a percentage and a rounding mode, then hands off
' to FrmOpslag. Results are passed through shared globals (Perc, LoonK, SchaalSalVerh, the
' afronden flags) that are all set before FrmOpslag is shown. Every handler resets Fase and
' Erbnaam, raises Fase as it progresses, and on an exception sets ErModule and calls ErPres.
' Closing the form brings FrmKies back unless the application is quitting.
Imports SelnoDor.GeneralFunctions

Public Class FrmLK

    Private Sub FrmLK_FormClosing(ByVal sender As Object,
                                  ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            Fase = 0
            Erbnaam = ""
            ' CmdTerug_Click clears quitingApplication before Close, so going back always reaches
            ' this branch and reshows FrmKies.
            If Not quitingApplication Then
                Application.OpenForms.Item("FrmKies").Visible = True
            End If

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - FrmLK_FormClosing"
            ErPres()
        End Try

    End Sub

    Private Sub FrmLK_KeyDown(ByVal sender As Object,
                              ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            Erbnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter behaves like Tab to move to the next control; suppressing the key stops
                ' the Enter from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.vendor.example/kennisbank/loonverhoging")
            End If
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - Form_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub FrmLK_Load(ByVal sender As Object,
                           ByVal e As EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            Erbnaam = ""
            'Geeft de instructie in het label weer.
            Dim tekst As String = "Kies in de linkerlijst de loonkode die u wilt verhogen."
            tekst = tekst & vbCr
            tekst = tekst & "Of selecteer onderin Schaalsalaris"
            tekst = tekst & vbCr
            tekst = tekst & "Geef aan de rechterkant het percentage van de verhoging. Dus 3 is 3% omhoog."
            tekst = tekst & vbCr
            tekst = tekst & "Deze bewerking kan niet ongedaan gemaakt worden. Maak dus eerst een kopie."
            LA2.Text = tekst
            'Vult het form met gegevens
            Fase = 4
            Me.Text = "Loonsverhoging " & WgNaam    'Zet de loonsverhoging naast de naam van de werkgever
            ' LeesLoonKode must run before the loop so the list is built from current data for
            ' this werkgever.
            LeesLoonKode(WgNr)
            Fase = 6
            For L As Integer = 0 To 99
                ' Entries are labelled 100 to 199, matching CmdDoor_Click, which turns the
                ' selected index back into a code by adding 100.
                LstLK.Items.Add((L + 100).ToString & " " & LK(2, L))
            Next

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - FrmLK_Load"
            ErPres()
        End Try

    End Sub

    Private Sub ChkSchaalSal_CheckedChanged(ByVal sender As System.Object,
                                            ByVal e As System.EventArgs) Handles ChkSchaalSal.CheckedChanged

        Try
            Fase = 0
            Erbnaam = ""
            ' When scale salary is chosen, the code list is disabled and no loonkode is required
            ' in CmdDoor_Click.
            If ChkSchaalSal.Checked = True Then
                LstLK.Enabled = False
                SchaalSalVerh = True
            Else
                LstLK.Enabled = True
                SchaalSalVerh = False
            End If

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - ChkSchaalSal CheckedChanged"
            ErPres()
        End Try

    End Sub

    Private Sub CmdDoor_Click(ByVal sender As Object,
                              ByVal e As EventArgs) Handles CmdDoor.Click

        Try
            Fase = 0
            Erbnaam = ""
            ' Assign the new roundingoptions to a global variable
            afrondenHeleEuros = chk_Afronden.Checked
            afrondenStandaard = rdb_AfrondingStandaard.Checked
            afrondenBeneden = rdb_AfrondingBeneden.Checked
            afrondenBoven = rdb_AfrondingBoven.Checked

            'Controleer op een goedingevuld GP
            Fase = 19
            ' Val returns 0 for empty or non-numeric text, so "0", "" and "abc" are all rejected
            ' here.
            If Val(GP.Text.Replace(",", ".")) = 0 Then
                Resp = MsgBox("U dient eerst een percentage in te geven.", MsgBoxStyle.OkOnly, "Invoercontrole")
                GP.Focus()
                Exit Sub
            End If
            'Bereken multiplier
            Fase = 23
            ' The comma is replaced first because Val stops at a comma: "3,5" becomes "3.5", so
            ' Perc = 1 + 3.5/100 = 1.035, whereas Val("3,5") alone would give 3.
            Perc = 1 + (Val(GP.Text.Replace(",", ".")) / 100)
            'Zitten we in een andere opslag ook de loonkode niet instellen
            LoonK = 100 + LstLK.SelectedIndex
            If ChkSchaalSal.Checked = False And LoonK < 100 Then
                MsgBox("Kies een loonkode of selecteer schaalsalaris.", MsgBoxStyle.OkOnly, "Invoercontrole")
                Exit Sub
            End If
            ToevNr = 0
            Fase = 27
            FrmOpslag.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - CmdDoor Clicked"
            ErPres()
        End Try

    End Sub

    Private Sub Cmdeind_Click(ByVal sender As Object,
                              ByVal e As EventArgs) Handles Cmdeind.Click

        Try
            Fase = 0
            Erbnaam = ""
            SluitOpslag()
            QuitApplication()

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - Cmdeind_Click"
            ErPres()
        End Try

    End Sub

    Private Sub CmdTerug_Click(ByVal sender As Object,
                               ByVal e As EventArgs) Handles CmdTerug.Click

        Try
            Fase = 0
            Erbnaam = ""
            quitingApplication = False
            Close()

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - CmdTerug_Click"
            ErPres()
        End Try

    End Sub

    Private Sub chk_Afronden_CheckedChanged(ByVal sender As System.Object,
                                            ByVal e As System.EventArgs) Handles chk_Afronden.CheckedChanged

        Try
            Fase = 0
            Erbnaam = ""
            rdb_AfrondingStandaard.Enabled = chk_Afronden.Checked
            rdb_AfrondingBoven.Enabled = chk_Afronden.Checked
            rdb_AfrondingBeneden.Enabled = chk_Afronden.Checked
            ' Switching rounding on always starts at the standard option, and switching it off
            ' leaves none selected.
            rdb_AfrondingStandaard.Checked = chk_Afronden.Checked
            rdb_AfrondingBoven.Checked = False
            rdb_AfrondingBeneden.Checked = False

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - chk_Afronden_CheckedChanged"
            ErPres()
        End Try

    End Sub

End Class
