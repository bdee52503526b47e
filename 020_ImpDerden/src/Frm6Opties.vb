' Options step of the import wizard, reached from Frm5LAcontr and leading on to Frm7WgEmps. On
' load it sets the wage-code checkbox from the shared Klk value and builds the instruction text.
' On Next it checks the wage code when that option is ticked, then copies the choices into shared
' variables (NummerOvernemen, Klk, KCum, ImpLK) before moving on. Every handler reports exceptions
' by setting ErModule and then calling ErPres.
Imports SelnoDor.GeneralFunctions
Imports LogiSalDataClasses

Public Class Frm6Opties

    Private Sub Frm6Opties_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fase and ErBnaam are cleared at the start of the handlers that may report an error.
            Fase = 0
            ErBnaam = ""
            'enter behandelen als TAB
            If e.KeyCode = Keys.Enter Then
                ' Enter is sent on as a Tab keystroke, so it moves focus to the next control.
                SendKeys.Send("{TAB}")
                e.Handled = True           'b.v. om beep weg te nemen
            Else
                If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                    Help.ShowHelp(Me, Localhelp)
                    e.Handled = True           'b.v. om beep weg te nemen
                End If
            End If
        Catch es As Exception
            ' ErModule is set to name this form and handler before ErPres is called, the same
            ' pattern every handler here uses.
            ErModule = "Imp3en(DN) - Frm6Opties" & " - " & "Frm_KeyDown"


            ErPres()
        End Try
    End Sub
    Private Sub Frm6Opties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The checkbox follows the shared Klk value, so coming back to this step shows the
            ' earlier choice.
            If Klk Then
                ChkLK.Checked = True
            Else
                ChkLK.Checked = False
            End If

            Oude = "Bepaal hieronder uw keuze voor de verschillende mogelijkheden"
            ' Each Chr(13) adds a line break; two in a row leave a blank line between the
            ' sentences.
            Oude = Oude & Chr(13)
            Oude = Oude & Chr(13)
            Oude = Oude & "Er kunnen tijdens het importeren meldingen komen."
            Oude = Oude & Chr(13)
            lbl_FormTitle.Text = Oude


        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm6Opties" & " - " & "FrmLoad"


            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click

        Try
            Fase = 0
            ErBnaam = ""

            Process.Start("http://www.helpdesk.example/html/helpdesk/Importeren_Werknemers.htm")

        Catch ex As Exception
            ErModule = "LS_Imp3en - frm6Opties - cmd_Help_Click"

            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0
            ErBnaam = ""

            QuitApplication()

        Catch ex As Exception
            ErModule = "LS_Imp3en - frm6Opties - cmd_Einde_Click"

            ErPres()
        End Try

    End Sub

    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click

        Try

            ' Going back shows the previous step first and then closes this form.
            Frm5LAcontr.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "LS_Imp3en - frm6Opties - cmd_Vorige_Click"


            ErPres()
        End Try
    End Sub

    Private Sub ChkLK_Click(sender As Object, e As EventArgs) Handles ChkLK.Click

        Try

            If ChkLK.Checked Then
                ' The wage-code box can only be edited while the checkbox is ticked.
                TxtLk.Enabled = True

            Else
                TxtLk.Enabled = False

            End If

        Catch ex As Exception
            ErModule = "LS_Imp3en - frm6Opties - cmd_Lk_Click"

            ErPres()
        End Try

    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Fase marks progress through this handler: 5 while checking input, then 17 and 23
            ' while storing the choices.
            Fase = 5

            If ChkLK.Checked Then

                ' For example, "150" passes both checks. "12A" has length 3, but Val reads 12,
                ' which is below 100, so it is rejected. "1500" fails the length check. Exit Sub
                ' leaves the form open for a correction.
                If Len(TxtLk.Text) <> 3 Then
                    MessKop = "LogiSal Import Derden"
                    MessBody = "Geef een loonkode van 3 posities"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    If Val(TxtLk.Text) < 100 Or Val(TxtLk.Text) > 199 Then
                        MessKop = "LogiSal Import Derden"
                        MessBody = "Geef een bestaande loonkode van 100 t/m 199"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub

                    End If

                End If

            End If


            Fase = 17

            If ChkEmpNumMee.Checked = False Then
                NummerOvernemen = False
            Else
                NummerOvernemen = True
            End If

            Fase = 23
            ' KCum is always set to False here, whatever the input.
            KCum = False
            If ChkLK.Checked = False Then
                Klk = False
            Else
                Klk = True
            End If

            ' The text is copied even when the checkbox is unticked.
            ImpLK = TxtLk.Text

            ' This form is hidden rather than closed, so its entries are still there if the user
            ' comes back.
            Frm7WgEmps.Show()

            Me.Hide()

        Catch ex As System.Exception
            ErModule = "LS_Imp3en - frm6Opties - cmd_Volgende_Click"


            ErPres()
        End Try
    End Sub

End Class
