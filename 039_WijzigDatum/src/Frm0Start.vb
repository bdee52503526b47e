Imports SelnoDor
Public Class Frm0Start
    Private Sub Frm0Start_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm_0Start - FormClosed"
            ErPres()
        End Try
    End Sub
    Private Sub Frm0Start_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/wijzigen-periodedatum")
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "WijzigDatum - Frm_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not StarterAlGedaan Then
            StartAltijd()
            StarterAlGedaan = True
        End If
        If instellingen.multiUser = "199959" Then
            instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
            instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
            instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
            instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
            instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
            instellingen.StartSchermInstelling = gebruiker.startschermInstelling
        End If

        Dim txt As String = "Deze module wijzigt periodedatums in gemaakte boekingen."
        txt = txt & vbCr & "ALLE boekingen met een door u op te geven periodedatum worden gewijzigd."
        txt = txt & vbCr & "Let op: Periodedatums zijn van belang voor het bepalen van leeftijden (Aow) e.d. ."
        txt = txt & vbCr & "Daaraan kunnen conseqenties verbonden zijn (tabellen e.d.)."
        txt = txt & vbCr & "Dit wordt NIET gecorrigeerd in deze module."
        txt = txt & vbCr & vbCr & "Deze module werkt per administratie (werkgever)."
        txt = txt & vbCr & "U krijgt nog een aantal schermen c.q. vragen."
        txt = txt & vbCr & vbCr & "Maak EERST een KOPIE van de betreffende administratie via menu Beheer."
        lblBoodschap.Text = txt
    End Sub
    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        SendKeys.Send("{F2}")
    End Sub
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "LS_WijzigDatum - frm_01Start - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Resp = MsgBox("Heeft u een kopie gemaakt? ", MsgBoxStyle.YesNo, "Wijzigen Periodedatum")
        If Resp = MsgBoxResult.No Then
            QuitApplication()
        End If
        Frm1Wg.Show()
        Close()
    End Sub

    Private Sub lblBoodschap_Click(sender As Object, e As EventArgs) Handles lblBoodschap.Click

    End Sub
End Class
