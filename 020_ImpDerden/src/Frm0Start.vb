Imports SelnoDor

Public Class Frm0Start

    Private Sub cmd_Help_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Process.Start hands Localhelp to the shell, which opens it with the default program
            ' for that path or address. If this throws, ErModule names this handler, ErPres is
            ' called, and the handler returns without rethrowing.
            System.Diagnostics.Process.Start(Localhelp)
        Catch exC As Exception
            ErModule = "LS_Imp3en - frm_0Start - cmd_Help_Click"
            ErPres() : Exit Sub
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 0 : ErBnaam = ""
            ' Closing is not confirmed; the button goes straight to QuitApplication.
            QuitApplication()
        Catch exC As Exception
            ErModule = "LS_Imp3en - frm_0Start - cmd_Einde_click"
            ErPres() : Exit Sub
        End Try
    End Sub

    Private Sub Frm0Start_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Zet Fase en ErBnaam
            Fase = 0 : ErBnaam = ""
            ' Enter is turned into a Tab keystroke, so pressing Enter moves focus to the next
            ' control. Setting Handled stops the key's default processing.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}") : e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the same online help page for this form.
                Help.ShowHelp(Me, "https://support.example/kennisbank/Importeren_Werknemers.htm") : e.Handled = True
            End If
        Catch exC As Exception
            ErModule = "Imp3en(DN) - Frm0Start - Frm_KeyDown"
            ErPres() : Exit Sub
        End Try
    End Sub

    Private Sub Frm0Start_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            ' Fase is 3 while Command() is read and 5 afterwards, so a failure here leaves a
            ' different Fase from one later in the load. User gets the whole command line as one
            ' string.
            Fase = 3 : User = Command() : Fase = 5

            ' The instruction text is built with vbCr breaks; the double vbCr leaves a blank line
            ' between the two blocks.
            Oude = "Maak eerst via Werkgever > Nieuw een nieuwe werkgever."
            Oude += vbCr
            Oude += "Kies daar de branche of maak een kopie van een bestaande werkgever."
            Oude += vbCr
            Oude += "U hoeft verder niets in te vullen."
            Oude += vbCr
            Oude += "U mag geen werknemers aanmaken."
            Oude += vbCr
            Oude += vbCr
            Oude += "Zorg dat u weet waar de loonaangifte-XML-berichten staan."
            Oude += vbCr
            Oude += "Deze mogen niet in de map staan waarin de nieuwe werkgever komt."
            Oude += vbCr
            Oude += "Start daarna deze module."
            lbl1.Text = Oude

            ' StarterAlGedaan makes the start-up routines run once. The flag is set only after
            ' both calls return, so if either throws, the next load tries again.
            If StarterAlGedaan = False Then
                StartAltijd() : StartDezeModule() : StarterAlGedaan = True
            End If

        Catch exC As Exception
            ErModule = "LS_Imp3en - frm_0Start - FormLoad"
            ErPres() : Exit Sub
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            ' Zet Fase en ErBnaam
            Fase = 0 : ErBnaam = ""

            MessKop = "LogiSal Import Derden"
            MessBody = "Heeft u een werkgever gemaakt volgens de instructies?"
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.No Then
                QuitApplication()
            End If

            ' Hide keeps this form alive rather than disposing it.
            Frm1Wgkies.Show() : Hide()
        Catch exC As Exception
            ErModule = "LS_Imp3en - frm_0Start - Cmd-Volgende"
            ErPres() : Exit Sub
        End Try
    End Sub

End Class
