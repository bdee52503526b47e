' A login dialog that compares the typed password with instellingen.wachtWoord and reports the
' outcome through DialogResult: OK on a match, Cancel when the user gives up. Pressing Enter in
' the password box, the OK button and the Cancel button each clear Fase and ErBnaam first. Any
' exception sets ErModule to name its handler before ErPres is called.
Imports SelnoDor

Public Class frm_Login
    Private Sub txt_Wachtwoord_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Wachtwoord.KeyPress
        Dim result As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            ' Only Enter is handled, and other keys reach the text box unchanged.
            If e.KeyChar = Microsoft.VisualBasic.ControlChars.Cr Then
                If txt_Wachtwoord.Text = instellingen.wachtWoord Then
                    result = True
                    Me.DialogResult = DialogResult.OK
                ElseIf MessageBox.Show("Wachtwoord is niet juist.", "LogiSal", MessageBoxButtons.RetryCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Retry Then
                    txt_Wachtwoord.Text = ""
                    txt_Wachtwoord.Focus()
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If
            End If
            If result = True Then Me.Close()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Login - txt_Wachtwoord_KeyPress"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Try
            Fase = 0
            ErBnaam = ""
            If txt_Wachtwoord.Text = GeneralFunctions.instellingen.wachtWoord Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' This message offers only OK, so a wrong password from the button always keeps
                ' the dialog open.
                MessageBox.Show("Wachtwoord is niet juist.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_Wachtwoord.Text = ""
                txt_Wachtwoord.Focus()
            End If
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Login - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Cancel_Click(sender As Object, e As EventArgs) Handles cmd_Cancel.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Login - cmd_Cancel_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Login LogiSal "
    End Sub
End Class
