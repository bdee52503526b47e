Imports SelnoDor.GeneralFunctions

Public Class frm_WijzigWachtwoord
    ''' <summary>
    ''' Set by the Load handler: True when no password is stored yet. cmd_Ok_Click uses it to decide
    ''' which fields must be filled in and whether the old password is checked.
    ''' </summary>
    Dim nieuwWachtWoord As Boolean = False

    ''' <summary>
    ''' Closes without changing instellingen, so the stored password stays as it was.
    ''' </summary>
    Private Sub cmd_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Cancel.Click
        Try
            Fase = 0 : ErBnaam = ""

            Me.Close()

        Catch ex As Exception

            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - cmd_Cancel_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, putting focus on the
    ''' field to correct. In new-password mode both new fields are required. In change mode the old
    ''' field is required and must match the stored password. In both modes the new and control
    ''' fields must be equal before the new value is stored and written.
    ''' </summary>
    Private Sub cmd_Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click
        Try
            Fase = 0 : ErBnaam = ""
            If nieuwWachtWoord Then
                If txt_WachtwoordNieuw.Text.Trim.Length = 0 Then
                    MessageBox.Show("Veld 'wachtwoord nieuw' is verplicht.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_WachtwoordNieuw.Focus() : Exit Sub
                End If
                If txt_WachtwoordControle.Text.Trim.Length = 0 Then
                    MessageBox.Show("Veld 'wachtwoord controle' is verplicht.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_WachtwoordControle.Focus() : Exit Sub
                End If
            End If
            If Not nieuwWachtWoord Then
                If txt_WachtWoordOud.Text.Trim.Length = 0 Then
                    MessageBox.Show("Veld 'wachtwoord oud' is verplicht.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_WachtWoordOud.Focus() : Exit Sub
                End If
                ' The emptiness check trims, but this comparison uses the raw text and is
                ' case-sensitive, so " abc" does not match a stored "abc".
                If txt_WachtWoordOud.Text <> instellingen.wachtWoord Then
                    MessageBox.Show("Oude wachtwoord is onjuist.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_WachtWoordOud.Text = ""
                    txt_WachtWoordOud.Focus() : Exit Sub
                End If
            End If
            ' On a mismatch both new fields are cleared, so the user has to retype the pair.
            If txt_WachtwoordNieuw.Text <> txt_WachtwoordControle.Text Then
                MessageBox.Show("Nieuwe wachtwoord en controle komt niet overeen", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_WachtwoordNieuw.Text = ""
                txt_WachtwoordControle.Text = ""
                txt_WachtwoordNieuw.Focus() : Exit Sub
            End If
            ' The in-memory password is replaced before WriteFile runs. If writing throws, the
            ' Catch reports the error and the form stays open, but the new value is already set in
            ' instellingen.
            instellingen.wachtWoord = txt_WachtwoordNieuw.Text
            instellingen.WriteFile(gebruiker)
            Me.Close()
        Catch ex As Exception

            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - cmd_Ok_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_WijzigWachtwoord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' A stored value that is blank after trimming, or exactly "0", counts as no password.
            ' The form then asks for a first password and hides the old-password field.
            If instellingen.wachtWoord.Trim.Length = 0 Or instellingen.wachtWoord = "0" Then
                nieuwWachtWoord = True
                Me.Text = "Geef wachtwoord"
                txt_WachtWoordOud.Visible = False
                lbl_WachtwoordOud.Visible = False

                ' The order matters. The control field first takes the new field's position, and
                ' only then does the new field take the hidden old field's position. For example,
                ' Tops of 20/50/80 for old/new/control become new 20 and control 50. Swapping the
                ' steps would lose the new field's original Top.
                txt_WachtwoordControle.Top = txt_WachtwoordNieuw.Top
                lbl_WachtwoordControle.Top = lbl_WachtwoordNieuw.Top

                txt_WachtwoordNieuw.Top = txt_WachtWoordOud.Top
                lbl_WachtwoordNieuw.Top = lbl_WachtwoordOud.Top

            Else
                nieuwWachtWoord = False
                Me.Text = "Wijzig wachtwoord"
                txt_WachtWoordOud.Visible = True
                lbl_WachtwoordOud.Visible = True
            End If
        Catch ex As Exception

            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - frm_WijzigWachtwoord_Load" : ErPres()
        End Try
    End Sub

    Private Sub txt_WachtWoordOud_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WachtWoordOud.Enter

        Try
            Fase = 0 : ErBnaam = ""

            ' BeginInvoke defers SelectAll until the current focus event has been handled, so the
            ' whole text ends up selected when the field is entered.
            BeginInvoke(New Action(Sub() txt_WachtWoordOud.SelectAll()))
        Catch ex As Exception

            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - txt_WachtWoordOud_Enter" : ErPres()
        End Try
    End Sub

    Private Sub txt_WachtWoordOud_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_WachtWoordOud.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            ' Enter moves focus from the old field to the new field, then to the control field.
            If e.KeyCode = Keys.Enter Then
                txt_WachtwoordNieuw.Focus()

            End If
        Catch ex As Exception
            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - txt_WachtWoordOud_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub txt_WachtwoordNieuw_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WachtwoordNieuw.Enter
        Try
            Fase = 0 : ErBnaam = ""

            BeginInvoke(New Action(Sub() txt_WachtwoordNieuw.SelectAll()))
        Catch ex As Exception

            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - txt_WachtwoordNieuw_Enter" : ErPres()
        End Try
    End Sub

    Private Sub txt_WachtwoordNieuw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_WachtwoordNieuw.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                txt_WachtwoordControle.Focus()

            End If
        Catch ex As Exception
            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - txt_WachtwoordNieuw_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub txt_WachtwoordControle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WachtwoordControle.Enter
        Try
            Fase = 0 : ErBnaam = ""

            BeginInvoke(New Action(Sub() txt_WachtwoordControle.SelectAll()))
        Catch ex As Exception

            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - txt_WachtwoordControle_Enter" : ErPres()
        End Try
    End Sub

    Private Sub txt_WachtwoordControle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_WachtwoordControle.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Pressing Enter in the last field submits the form through the same validation as
                ' the OK button.
                cmd_Ok_Click(sender, e)

            End If
        Catch ex As Exception
            ErModule = "LS_SelnoDorStart - frm_WijzigWachtwoord - txt_WachtwoordControle_KeyDown" : ErPres()
        End Try
    End Sub
End Class
