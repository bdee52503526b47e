' Restores or cleans up the slip files when the emolument form closes, then hands control back to
' the screen it was opened from. The shared Fase value is set before each step, and any exception
' goes to ErPres with ErModule naming the handler. After closing, the code stops if the caller was
' Slipzien, refreshes and shows the history form, or shows frmKies; when the application is
' quitting, DoeEindePelsalix runs instead. Key handling makes Enter act as Tab and opens help on
' F1 or F2.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.CustomDateControls.LogiSalDateUserControl

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    'einde en Kliskopie programma
    Private Sub FrmEmolu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            Fase = 5
            If BoekWyzSlipfile Then
                ' BWkopi overwrites BWOrig, and the flag is cleared at once so this restore runs
                ' only once; both copies are then deleted.
                FileIO.FileSystem.CopyFile(BWkopi, BWOrig, True) : BoekWyzSlipfile = False
                Fase = 801 : Kill(BWkopi)
                Fase = 803 : Kill(BWkopi2)
                Fase = 600
            End If

            ' For example, WgNr 12 and EmpNr 7 give Pad & "12\12EM7.dat".
            Fase = 500 : Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            SchrijfOpenBestandenFix(False, False)

            Fase = 601 : StatusVan = "VanFrmEmoluFormClosed"
            ' Exiting inside Try leaves every remaining step undone, so no other form is shown.
            Fase = 602 : If VanForm = "Slipzien" Then Exit Sub
            Fase = 603 : If quitingApplication = False Then

                If VanForm = "Historie" Then
                    ' The slip file may have been restored (Terug), so the history reads its rows and list again.
                    LeesSlipFile(WgNr, EmpNr)
                    With CType(Application.OpenForms().Item("FrmHistorie"), FrmHistorie) : .LstSL.Items.Clear() : .KiesSlip() : End With
                    Fase = 604 : Application.OpenForms().Item("FrmHistorie").Visible = True
                Else
                    Fase = 605
                    'Look if frmKies is opened. Otherwise running Kies
                    Try
                        ' Item throws when no open form has this name, and that exception is what
                        ' triggers showing frmKies.
                        Application.OpenForms().Item("frmKies").Visible = True
                    Catch ex As Exception
                        'Kies not running, start it.
                        frmKies.Show()
                    End Try
                End If

            Else : DoeEindePelsalix()
            End If

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - formClosed" : ErPres() : Exit Try
        End Try

    End Sub

    Private Sub FrmEmolu_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops the focused control from also handling Enter.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/berekenen-algemeen")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PelsalixW dn Keydown" : ErPres() : Exit Try
        End Try
    End Sub

End Class
