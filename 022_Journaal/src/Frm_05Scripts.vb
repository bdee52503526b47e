' Keyboard handling for the scripts control: Enter acts as Tab to move to the next field, and F1
' or F2 opens the online help page.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class Frm_05Scripts
    Private Sub lgs_Scripts_KeyDown(sender As Object, e As KeyEventArgs) Handles lgs_Scripts.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                ' Suppressing the key keeps the Enter from reaching the control itself.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/Loonaangifte.htm")
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub
End Class
