' Shows and edits a sender's street address and place of residence, then passes them on to the
' next form. On load, a menu code in the shared settings sets the window title and, for two of the
' codes, the picture. The fields are prefilled from license entries 6 and 8 when Inzender is 0, or
' otherwise from the WG record read from a per-code data file. Volgende checks both fields against
' a 20-character limit and saves license edits. It then fills the shared AfzNaam, AfzStraat and
' AfzWpl values, hides this form and shows Frm6Bestem.
Imports SelnoDor.GeneralFunctions

Public Class Frm51Adres

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" + Helpadres)
    End Sub

    Private Sub Frm51Adres_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' This reset runs on every key press, not only for the keys handled below.
            Fase = 0
            ErBnaam = ""
            ' Enter acts like Tab to move to the next control, and suppressing it stops the Enter
            ' from also reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" + Helpadres)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ' ErModule names the failing handler before ErPres reports the error.
            ErModule = "PloDiv(dn) - Frm51adres - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm51Adres_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.BringToFront()
            ' Only codes 65 and 67 replace the picture. Any code not listed shows a message and
            ' quits the application.
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                PictureBox1.Image = PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                PictureBox1.Image = PicAO.Image
            Else
                MsgBox("Geen juiste aanstuurcode " + instellingen.keuzeMenu)
                QuitApplication()
            End If

            If Inzender = 0 Then
                lbl_FormTitle.Text = "Inzender = licentiehouder"
                txtAdres.Text = LicGeg(6)
                txtWpl.Text = LicGeg(8)
            Else
                ' WgNr is the first three characters of WgSelectDex(1). For example, "012…" gives
                ' the file Pad + "012\012wg.dat". A shorter entry makes Substring throw, which the
                ' Catch below handles. Bnaam is set just before LeesWgStam, which takes no
                ' arguments.
                WgNr = WgSelectDex(1).Substring(0, 3)
                Bnaam = Pad + WgNr + "\" + WgNr + "wg.dat"
                LeesWgStam()
                lbl_FormTitle.Text = "Inzender = werkgever"
                ' The address is trimmed WG(2) and WG(3) joined by one space. The place is WG(4),
                ' untrimmed, then two spaces and trimmed WG(5).
                Oude = Trim(WG(2))
                Oude = Oude + " " + Trim(WG(3))
                txtAdres.Text = Oude
                Oude = Trim(WG(5))
                txtWpl.Text = WG(4) + "  " + Oude
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm51Adres - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            ' The length checks come before anything is saved, and a failure leaves the form open.
            ' The check counts spaces that are trimmed later.
            If txtAdres.Text.Length > 20 Then
                MessKop = "Controle lengte adres"
                MessBody = "Adres mag maximaal 20 posities zijn. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If txtWpl.Text.Length > 20 Then
                MessKop = "Controle lengte woonplaats"
                MessBody = "Woonplaats mag maximaal 20 posities zijn. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Only the license holder's edits are written back. In the other case the edited text
            ' goes only into AfzStraat and AfzWpl.
            If Inzender = 0 Then
                LicGeg(6) = txtAdres.Text
                LicGeg(8) = txtWpl.Text
                SchrijfLicentieGegevens()
                AfzNaam = Trim(instellingen.naamKantoor)
            Else
                AfzNaam = Trim(WG(1))
            End If
            AfzStraat = Trim(txtAdres.Text)
            AfzWpl = Trim(txtWpl.Text)
            Me.Hide()
            My.Forms.Frm6Bestem.Show()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm51Adres - CmdVolgende"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        ' The previous form is shown before this one is hidden.
        My.Forms.Frm50Inzender.Show()
        Me.Hide()
    End Sub

    Private Sub txtAdres_Enter(sender As Object, e As EventArgs) Handles txtAdres.Enter
        Try
            ' BeginInvoke delays SelectAll until focus handling is done, so a mouse click that
            ' entered the box does not clear the selection.
            BeginInvoke(DirectCast(Sub() txtAdres.SelectAll(),
                                Action))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtAdres_TextChanged(sender As Object, e As EventArgs) Handles txtAdres.TextChanged
        ' The live character count lets the user watch the 20-character limit that Volgende
        ' enforces.
        lblPos.Text = txtAdres.Text.Length.ToString()
    End Sub

    Private Sub txtWpl_Enter(sender As Object, e As EventArgs) Handles txtWpl.Enter
        Try
            BeginInvoke(DirectCast(Sub() txtWpl.SelectAll(),
                            Action))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtWpl_TextChanged(sender As Object, e As EventArgs) Handles txtWpl.TextChanged
        lblPosW.Text = txtWpl.Text.Length.ToString()
    End Sub
End Class
