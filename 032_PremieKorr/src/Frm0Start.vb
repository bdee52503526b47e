' Start screen of the premium-correction module. On load it runs the shared startup routine once
' per process, shows an explanation with a warning to back up first, and under one multiUser
' setting copies the user's preferences into the settings. Keys and buttons lead to help, to
' quitting, or on to Frm1Wg. Each handler resets Fase and ErBnaam, and on an exception it names
' itself in ErModule before calling ErPres.
Imports SelnoDor.GeneralFunctions

Public Class Frm0Start

    Private Sub Frm0Start_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                'for moving with Enter key
                SendKeys.Send("{TAB}")
                ' Suppressing the key press keeps Enter from also reaching the focused control
                ' after SendKeys has moved focus with a Tab.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/corrigeren-werkgeverspremies-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""

            ' StarterAlGedaan makes StartAltijd run only once, even if this form is loaded again
            ' later in the same session.
            If StarterAlGedaan = False Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            Dim boodschap As String
            boodschap = "Deze module corrigeert (verandert) werkgeverspremies of reserveringen in gemaakte boekingen."
            boodschap += vbCr
            boodschap += "Dit kan handig zijn als achteraf blijkt dat een % wijzigt."
            boodschap += vbCr
            boodschap += vbCr
            boodschap += "Deze module werkt per administratie (werkgever) en per inhouding."
            boodschap += vbCr
            boodschap += "U krijgt nog een aantal schermen c.q. vragen."
            boodschap += vbCr
            boodschap += vbCr
            boodschap += "Maak EERST een KOPIE van de betreffende administratie via menu Beheer."
            Me.lblBoodschap.Text = boodschap

            ' Only when multiUser holds this exact string do the gebruiker values for last-opened
            ' items, sort order, menu buttons and start screen replace those in instellingen.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If


        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm0Start_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' SendKeys queues F2 to the active window, so the help page opens through the KeyDown
            ' handler and its URL stays in one place.
            SendKeys.Send("{F2}")

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            QuitApplication()

        Catch ex As Exception
            ErModule = "LS_PremieKorr - frm_01Start - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Answering No calls QuitApplication; Yes goes on to show Frm1Wg and close this form.
            Resp = MsgBox("Heeft u een kopie gemaakt? ", vbYesNo, "Corrigeren premies")
            If Resp = MsgBoxResult.No Then
                QuitApplication()
            End If
            Frm1Wg.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_PremieKorr - frm_01Start - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lblBoodschap_Click(sender As Object, e As EventArgs) Handles lblBoodschap.Click

    End Sub

End Class
