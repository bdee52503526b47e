''' <summary>
''' FrmEmpKies opens it for one employee, with the slip file in lsf and the employee marked open.
''' It lists the bookings and deletes the chosen ones from the slip file.
''' </summary>
Public Class FrmKeuze

    Private Sub FrmKeuze_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""
            lbl_Werknemer.Text = "Werkgever " & WgNr & " - werknemer " & EmpNaam
            VulBoekingen()
        Catch ex As Exception
            ErModule = "SlipKill - FrmKeuze - Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>One row per booking of lsf; the Tag holds its number for LeesBoeking.</summary>
    Private Sub VulBoekingen()
        Dim Teller As Integer
        lvw_Boekingen.Items.Clear()
        BoeknEind = False
        Do Until BoeknEind
            Teller = Teller + 1
            LeesBoeking(Teller)
            If SL(1, 1) = "LEEG" Then Exit Do
            lvw_Boekingen.Items.Add(New ListViewItem({SL(1, 2), SL(1, 3), SL(1, 4)}) With {.Tag = Teller})
        Loop
    End Sub

    Private Sub cmd_Verwijderen_Click(sender As Object, e As EventArgs) Handles cmd_Verwijderen.Click
        Try
            Fase = 11
            ErBnaam = ""
            If lvw_Boekingen.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer de boekingen die verwijderd moeten worden.", applicationTitle)
            ElseIf MessageBox.Show("Weet u zeker dat u de geselecteerde boeking(en) wilt verwijderen?", applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Dim weg As List(Of Integer) = lvw_Boekingen.SelectedItems.Cast(Of ListViewItem).Select(Function(r) CInt(r.Tag)).ToList
                ' The bookings that stay are copied in order; the chosen ones are left out.
                Dim lsfHulp(10000, Slipvelden) As String, I As Integer, Boeking As Integer
                BoeknEind = False
                Do Until BoeknEind
                    Boeking = Boeking + 1
                    LeesBoeking(Boeking)
                    If SL(1, 1) = "LEEG" Then Exit Do
                    If Not weg.Contains(Boeking) Then
                        For Teller As Integer = 1 To SlLaatste
                            I = I + 1
                            For z As Integer = 1 To Slipvelden
                                lsfHulp(I, z) = SL(Teller, z)
                            Next
                        Next
                    End If
                Loop
                Fase = 20
                lsf = lsfHulp
                lsfLaatste = I
                SchrijfSlipFile(WgNr, EmpNr)
                LeesSlipFile(WgNr, EmpNr)
                VulBoekingen()
                MessageBox.Show("Boekingen zijn verwijderd. ", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "SlipKill - FrmKeuze - cmd_Verwijderen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            ' Back to the choice of employee, with the last one chosen (VolgEmp) selected.
            Dim kies As New FrmEmpKies
            kies.Show()
            Close()
        Catch ex As Exception
            ErModule = "SlipKill - FrmKeuze - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Close()
            QuitApplication()
        Catch ex As Exception
            ErModule = "SlipKill - FrmKeuze - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmKeuze_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The employee is no longer in use.
            SchrijfOpenBestandenFix(False, False)
        Catch ex As Exception
            ErModule = "SlipKill - FrmKeuze - FormClosed"
            ErPres()
        End Try
    End Sub
End Class
