' Handles closing and help keys for the scripts form.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.SharedData
Public Class frmScripts

    Private Sub frm_02Scripts_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' frmKies is shown again only while the application is not quitting.
            If quitingApplication = False Then
                frmKies.Visible = True
            End If
        Catch
            ErModule = "Bereken - frmScripts - frmScripts_FormClosing"
            Err.Clear()
        End Try

    End Sub

    Private Sub frmScripts_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' F1 and F2 both open the help page, and suppressing the key stops it from reaching
            ' the focused control.
            If (e.KeyCode = Keys.F1) Or (e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/serie_aangeven.htm")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Bereken - frmScripts - frmScripts_KeyDown"
            ErPres()
        End Try
    End Sub
End Class
