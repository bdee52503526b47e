' Handles the wizard step where the user picks a wage period. On load, the form preselects the
' list entry from the first digit of WG(21). On Next, it rebuilds WG(21) as a digit code for the
' chosen period followed by day data, then moves on to Frm3MapLA. Entry 0 of lstLaTv is a
' placeholder, so the list index minus one is the period code. Most handlers reset Fase and
' ErBnaam first and report failures by setting ErModule before calling ErPres.
Imports SelnoDor

Public Class Frm2Tijdvak
    Private Sub Frm2Tijdvak_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            '  Controle of er een toets is ingedrukt op het scherm
            Fase = 0
            ErBnaam = ""
            ' Enter acts as Tab so the user can step through fields; marking it handled keeps the
            ' key from reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Call Help.ShowHelp(Me, Localhelp)
                e.Handled = True
            End If

        Catch myerror As Exception
            ErModule = "Imp3en(DN) - Frm2Tijdvak - Frm_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub Frm2Tijdvak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""

            ' Val reads only the leading character, so a WG(21) starting with "1" gives 1 and a
            ' non-numeric start gives 0. Adding one skips the placeholder entry, so 1 selects
            ' index 2.
            Dim Ltijd As Integer = CInt(Val(Strings.Left(WG(21), 1)))

            Oude = "vanstart"
            lstLaTv.SelectedIndex = Ltijd + 1

        Catch myerror As Exception
            ErModule = "LS_Imp3en - frm_2Tijdvak - FormLoad"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0
            ErBnaam = ""

            System.Diagnostics.Process.Start("http://www.payroll-helpdesk.example/html/helpdesk/Importeren_Werknemers.htm")

        Catch myerror As Exception
            ErModule = "LS_Imp3en - frm_2Tijdvak - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            QuitApplication()

        Catch myerror As Exception
            ErModule = "LS_Imp3en - frm_2Tijdvak - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    Private Sub CmdVorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        Try
            Frm1Wgkies.Show()
            Me.Close()

        Catch myerror As Exception
            ErModule = "LS_Imp3en - frm2Tijdvak - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim i As Integer = 0

            ' Index 0 is the placeholder, so Next is refused until a real period is chosen.
            If lstLaTv.SelectedIndex = 0 Then
                MessKop = "SelnoDor Import Derden"
                MessBody = "U dient eerst een keuze te maken uit de beschikbare tijdvakken. " + _
                    "Dit kan later nog gewijzigd worden."

                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' This code equals the leading digit written into WG(21) below, which Load reads back
            ' on a later visit.
            Verloontijdvak = lstLaTv.SelectedIndex - 1
            Oude = DagenFix(40)

            If lstLaTv.SelectedIndex = 1 Then
                'maak dagen tot maandopgave 
                WG(21) = "0"

                ' Thirteen pairs, DagenFix(40) through DagenFix(65), are appended in order after
                ' the code digit. The four-week branch does the same with DagenFix(10) through
                ' DagenFix(35).
                For i = 40 To 64 Step 2
                    WG(21) = WG(21) + DagenFix(i) + DagenFix(i + 1)
                Next

            ElseIf lstLaTv.SelectedIndex = 2 Then
                'maak dagen tot vierweken opgave
                WG(21) = "1"

                For i = 10 To 34 Step 2
                    WG(21) = WG(21) + DagenFix(i) + DagenFix(i + 1)
                Next

            ElseIf lstLaTv.SelectedIndex = 3 Then
                'maak dagen toe voor halfjaaropgave
                WG(21) = "201/0130/0601/0731/1200/0000/0000/0000/0000/0000/0000" + _
                         "/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000" + _
                         "/0000/0000/0000/0000/0000/00"

            ElseIf lstLaTv.SelectedIndex = 4 Then
                'maak dagen toe voor Jaaropgave
                WG(21) = "301/0131/1200/0000/0000/0000/0000/0000/0000" + _
                         "/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000" + _
                         "/0000/0000/0000/0000/0000/0000/0000/00"

            End If

            ' naar volgende scherm

            Frm3MapLA.Show()
            ' The form is hidden rather than closed, unlike the Previous button, which closes it.
            Me.Hide()

        Catch myerror As Exception
            ErModule = "LS_Imp3en - frm2Tijdvak - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

End Class
