' Shows and edits a rich-text note file for the current WgNr, loading it when the form opens and
' writing it back when the form closes. Both handlers build the same path from Pad and WgNr, so
' the notes round-trip to one file. Errors are reported through the shared ErModule, ErBnaam and
' ErPres.
Imports SelnoDor.GeneralFunctions

Public Class frmRTB
    Private Sub frmRTB_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ' SaveFile writes RTF, so notes that were loaded as plain text are stored as RTF from
            ' here on.
            ErBnaam = Pad & WgNr & "\" & WgNr & "TE.DAT"
            RTB.SaveFile(ErBnaam)
            RTB.Clear()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmRTB - Frm_Closed"
            ErPres()
        End Try
    End Sub

    Private Sub frmRTB_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Using SuppressKeyPress keeps the F1 or F2 key from also reaching the focused
            ' control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/werkgever-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmRTB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            ' The title combines WgNr with the value in WG(1).
            Me.Text = "Informatie " & WgNr & " " & WG(1)
            ErBnaam = Pad & WgNr & "\" & WgNr & "TE.DAT"
            Fase = 801
            Try
                ' A missing file is ignored here, so the notes simply start empty; a non-RTF file is loaded as plain text.
                RTB.LoadFile(ErBnaam)
            Catch ex As Exception
                Err.Clear()
                If System.IO.File.Exists(ErBnaam) Then RTB.LoadFile(ErBnaam, RichTextBoxStreamType.PlainText)
            End Try

        Catch ex As Exception
            ErModule = "WG(dn) - FrmRTB - Frm_Load"
            ErPres()
        End Try
    End Sub
End Class
