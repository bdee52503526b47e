' Lets the user list NumIV, personnel number and BSN entries, here called inkomstenverhoudingen to
' withdraw, in the shared array HInw with HInwteller as its row count. Each OK click checks the
' fields, appends one 1-based row and shows it in lstI. Load rebuilds lstI from the rows already
' in HInw, so rows entered before show again when the form reopens. Klaar closes with
' DialogResult.OK only once the fields are empty. Annuleer closes with Cancel, asking for
' confirmation first when rows exist.
Imports SelnoDor

Public Class frmIntrek

    Private Sub frmIntrek_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Resets GeneralFunctions.Fase and ErBnaam on every key press, before the key itself is
        ' handled.
        GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter acts like Tab and moves to the next control; suppressing the key press
                ' stops Enter from reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Then
                Process.Start(HelpLink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmIntrek - KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmIntrek_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim hulp As String = "Hier kunt u inkomstenverhoudingen intrekken.  "
            hulp &= vbCr & "Als u alleen het NumIV invoert dan neemt LogiSal aan dat het werknemer-nummer hetzelfde is (LogiSal-standaard) "
            hulp &= vbCr & "Het BSN is niet verplicht maar mag u wel opgeven en dan wordt dat ook mee-opgegeven. "
            hulp &= vbCr & vbCr & "LET OP! U dient de nummers op te geven inclusief de voorloopnullen.  "
            hulp &= vbCr & "In LogiSal is het werknemer-nummer altijd 4 posities dus 0001. "
            hulp &= vbCr & "In LogiSal is het NumIV altijd zonder voorloopnullen dus 1." & vbCr & "Het BSN is altijd 9 posities dus voor ouderen met een voorloopnul." & vbCr

            hulp = If(hulp Is Nothing, "", hulp)
            lblIntrekHulp.Text = hulp

            lstI.Items.Clear()
            ' Row columns are 0 for NumIV, 1 for personnel number and 2 for BSN. A count of 0
            ' leaves the list empty.
            If HInwteller > 0 Then
                For x As Integer = 1 To HInwteller
                    lstI.Items.Add(HInw(x, 0) & " / " & HInw(x, 1) & " / " & HInw(x, 2))
                Next
            End If

            Try
                ' A focus failure here is ignored so the form still opens.
                lgsNumiv.Focus()
            Catch exOpsanp As Exception

            End Try
        Catch ex As Exception
            ErModule = "UPA - FrmIntrek - load"
            ErPres()
        End Try
    End Sub

    Private Sub btnAnnuleer_Click(sender As Object, e As EventArgs) Handles btnAnnuleer.Click
        Try
            ' Confirmation is only asked when at least one row exists; with none the form cancels
            ' at once.
            If HInwteller > 0 Then
                Antw = MessageBox.Show("Alle invoer gaat verloren. Wilt u echt annuleren?", "Annuleer", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = DialogResult.No Then Exit Sub
            End If
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - FrmIntrek - btnAnnuleer"
            ErPres()
        End Try
    End Sub

    Private Sub btnKlaar_Click(sender As Object, e As EventArgs) Handles btnKlaar.Click
        Try
            ' Dots are removed before the test, so a BSN field holding only dots counts as empty.
            If lgs_BsnNummer.Text.Replace(".", "").Trim <> "" Or txtPersNr.Text.Trim <> "" Or lgsNumiv.Text.Trim <> "" Then
                MessageBox.Show("U heeft nog waarden staan in de velden. Klik op Ok of maak het leeg.", "Klaar")
                Exit Sub
            End If

            ' Closing with OK is refused while any field holds input, so a value typed but not
            ' added with OK is not dropped silently.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - FrmIntrek - btnAnnuleer"
            ErPres()
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            'verifieer de data
            If lgsNumiv.Text.Trim = "" Then
                MessageBox.Show("Het NumIV is verplicht.", "NumIV")
                Try
                    lgsNumiv.Focus()
                Catch ex As Exception

                End Try
                Exit Sub
            End If
            ' For example, "123.456.789" becomes "123456789", which has 9 characters and passes;
            ' an empty BSN skips the length check.
            Dim hbsn As String = lgs_BsnNummer.Text.Replace(".", "").Trim
            If hbsn <> "" Then
                If hbsn.Length <> 9 Then
                    MessageBox.Show("BSN is niet 9 posities.", "BSN")
                    Try
                        lgs_BsnNummer.Focus()
                    Catch ex As Exception

                    End Try
                    Exit Sub
                End If
            End If

            'teller voor verwerkingen.
            HInwteller += 1

            'werk de array bij
            'numIV
            HInw(HInwteller, 0) = lgsNumiv.Text.Trim
            'persnr
            If txtPersNr.Text.Trim = "" And hbsn = "" Then
                ' neem aan dat numiv hetzelfde is als persnr (LogiSal-standaard)
                Dim h As String = HInw(HInwteller, 0)
                ' Used only when both the personnel number and the BSN are blank. The padding
                ' follows the 4-position rule from the help text, so "7" becomes "0007", while
                ' values of 4 or more characters stay as they are.
                While h.Length < 4
                    h = "0" & h
                End While
                HInw(HInwteller, 1) = h
            Else
                HInw(HInwteller, 1) = txtPersNr.Text.Trim
            End If

            'bsn
            If hbsn <> "" Then
                ' Without a BSN this call does not write column 2.
                HInw(HInwteller, 2) = hbsn
            End If

            'toon de verwerking
            lstI.Items.Add(HInw(HInwteller, 0) & " / " & HInw(HInwteller, 1) & " / " & HInw(HInwteller, 2))

            'velden legen
            lgsNumiv.Text = ""
            ' Clearing the fields lets Klaar accept closing and readies the form for the next
            ' entry.
            lgs_BsnNummer.Text = ""
            txtPersNr.Text = ""
        Catch ex As Exception
            ErModule = "UPA - FrmIntrek - btnOk"
            ErPres()
        End Try
    End Sub

    'alleen cijfers
    Private Sub txtPersNr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPersNr.KeyPress
        Try
            ' Control characters are let through so that Backspace still works.
            If (Not Char.IsDigit(e.KeyChar)) And (Not Char.IsControl(e.KeyChar)) Then e.Handled = True
        Catch ex As Exception
            ErModule = "UPA - FrmIntrek - txtPersnrKeypres"
            ErPres()
        End Try
    End Sub

    Private Sub txtPersNr_TextChanged(sender As Object, e As EventArgs) Handles txtPersNr.TextChanged

    End Sub
End Class
