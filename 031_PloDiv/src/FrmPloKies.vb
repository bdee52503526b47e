' Picks one periodic wage-report variant from a menu code, then passes the user's two option
' choices on to the next form. On load, the menu code sets the window caption, title label, logo
' and help address, and the help button and F1/F2 open the help page using that address. The Next
' button stores the choices in Welke and Volgorde, shows Frm2PrSofiCheck and hides this form.
' Closing the form ends the whole application.
Imports SelnoDor.GeneralFunctions

Public Class FrmPloKies
    Private Sub FrmPloKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        QuitApplication()
    End Sub
    Private Sub FrmPloKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fase and ErBNaam are cleared on every key press, whichever key it is.
            Fase = 0 : ErBNaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter acts like Tab and moves focus to the next control; suppressing the key
                ' press stops the Enter from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
                e.SuppressKeyPress = True
            End If
        Catch EX As Exception
            ErModule = "PloDiv(dn) - Frm0PloKies - Frm_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPloKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The flag makes StartAltijd and then StartDezeModule run only on the first load, even
            ' if the form is loaded again.
            If Not StarterAlGedaan Then
                StartAltijd()
                StartDezeModule()
                StarterAlGedaan = True
            End If
            Dim c As String = WGDexlaatste
            Welke = 0
            ' A label value above 60 overrides the stored menu code; for example "65" gives 65 >
            ' 60 and selects Recreatie, while text that Val reads as 0 leaves the stored code as
            ' it was.
            If Val(lblInstel10.Text) > 60 Then instellingen.keuzeMenu = lblInstel10.Text
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
                lbl_FormTitle.Text = "PLO BPL/Colland Landbouw/Agrarisch"
                Helpadres = ""
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
                lbl_FormTitle.Text = "PLO Vlees"
                Helpadres = ""
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
                lbl_FormTitle.Text = "PLO Tabak"
                Helpadres = ""
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                lbl_FormTitle.Text = "PLO Recreatie"
                PictureBox1.Image = PicRecreatie.Image
                Helpadres = "recreatie-tkp-logisal"
            ElseIf instellingen.keuzeMenu = "66" Then
                Me.Text = "Periodieke loonopgaaf Stipp Uitzendpensioen"
                lbl_FormTitle.Text = "PLO Stipp Uitzend"
                PictureBox1.Image = PicStipp.Image
                Helpadres = "plo-uitzend-stipp-logisal"
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                lbl_FormTitle.Text = "PLO Schilders"
                PictureBox1.Image = PicAO.Image
                Helpadres = "plo-schilders-logisal"
            Else
                ' Any code other than 61, 62, 63, 65, 66 or 67 ends the application here.
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu)
                QuitApplication()
            End If
        Catch EX As Exception
            ErModule = "PloDiv(dn) - Frm0Start - Frm_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
    End Sub
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Dim volgendeTekst As String = cmd_Volgende.Text
            cmd_Volgende.Text = "Moment a.u.b." : cmd_Volgende.Enabled = False
            ' Refresh repaints now, so the "Moment a.u.b." caption shows while the next form
            ' opens.
            Me.Cursor = Cursors.WaitCursor : Me.Refresh()
            ' Welke is 0 only when Optwelke0 is checked, and Volgorde is 0 only when OptNr0 is
            ' checked; anything else gives 1.
            If Optwelke0.Checked = True Then Welke = 0 Else Welke = 1
            If OptNr0.Checked = True Then Volgorde = 0 Else Volgorde = 1

            Frm2PrSofiCheck.Show()

            cmd_Volgende.Text = volgendeTekst : cmd_Volgende.Enabled = True
            ' The form is hidden rather than closed, because closing it runs QuitApplication
            ' through FormClosed.
            Me.Cursor = Cursors.Default : Me.Hide()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm0PloKies - CmdVolgende"
            ErPres()
        End Try
    End Sub
    Private Sub lblInstel10_Click(sender As Object, e As EventArgs) Handles lblInstel10.Click

    End Sub
End Class
