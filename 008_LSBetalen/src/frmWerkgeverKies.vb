''' <summary>
''' Start window of Betalen: runs the start-up once, lists the employers and opens the payment
''' statement for the one chosen. It stays hidden while that form is open; closing it ends the
''' program.
''' </summary>
Public Class frmWerkgeverKies

    Private Sub frmWerkgeverKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            If Not StarterAlGedaan Then
                StartAltijd()
                BetalenStart()
                StarterAlGedaan = True
            End If
            Text = "Betalen " & ditJaar.ToString

            Dim werkGever As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = If(werkGever.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
            werkGever.Sorteer(lijst, Val(instellingen.werkGeverVolgorde) = 0)
            For Each item As objListWerkGever In lijst
                lst_WerkGevers.Items.Add(item.nummer & " " & item.naam)
                If item.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            If lst_WerkGevers.SelectedIndex = -1 And lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "Betalen - frmWerkgeverKies - frmWerkgeverKies_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Openen_Click(sender As Object, e As EventArgs) Handles cmd_Openen.Click, lst_WerkGevers.DoubleClick
        Try
            Fase = 0 : ErBnaam = ""
            If lst_WerkGevers.SelectedItem Is Nothing Then
                MessageBox.Show("Selecteer de administratie die geopend moet worden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim nummer As String = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
            ' In multi-user mode the user's blocked administrations stay closed.
            If instellingen.multiUser = "199959" AndAlso (nummer = gebruiker.administratieBlocked1 Or nummer = gebruiker.administratieBlocked2 _
                    Or nummer = gebruiker.administratieBlocked3 Or nummer = gebruiker.administratieBlocked4) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            WgNr = nummer
            instellingen.werkGeverLaatstGeopend = WgNr
            LeesWgStam()
            LeesLoonKode(WgNr)

            ' Hidden, not closed: frmBetaalSlipPeriode shows it again when it closes.
            Me.Visible = False
            frmBetaalSlipPeriode.Show()
        Catch ex As Exception
            ErModule = "Betalen - frmWerkgeverKies - cmd_Openen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Close()
    End Sub

    Private Sub frmWerkgeverKies_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing this form by any route ends the program.
            quitingApplication = True
            BetalenSluit()
        Catch ex As Exception
            ErModule = "Betalen - frmWerkgeverKies - frmWerkgeverKies_FormClosing"
            ErPres()
        End Try
    End Sub

End Class
