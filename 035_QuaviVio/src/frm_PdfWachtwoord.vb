''' <summary>
''' Lets the user edit a password in txtWw, enabling the clear button only while the box has text
''' and the save checkbox only while the text differs from its value at load; Enter moves focus like
''' Tab.
''' </summary>
Public Class frm_PdfWachtwoord

    Dim ffWW As String

    Private Sub txtWw_TextChanged(sender As Object, e As EventArgs) Handles txtWw.TextChanged
        OpslaanMag()
        Leegmag()
    End Sub

    Private Sub cmd_OkKlein_Click(sender As Object, e As EventArgs) Handles cmd_OkKlein.Click
        Me.Close()
    End Sub

    Private Sub btnLeeg_Click(sender As Object, e As EventArgs) Handles btnLeeg.Click
        txtWw.Text = ""

    End Sub



    Private Sub frm_PdfWachtwoord_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter becomes Tab, and suppressing it keeps the keystroke from the control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frm_PdfWachtwoord_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Captured before OpslaanMag runs, so the save checkbox starts disabled until the text
        ' changes.
        ffWW = txtWw.Text

        Leegmag()
        OpslaanMag()

    End Sub

    Sub Leegmag()
        If txtWw.Text = "" Then
            btnLeeg.Enabled = False
        Else
            btnLeeg.Enabled = True
        End If
    End Sub
    Sub OpslaanMag()
        If ffWW <> txtWw.Text Then
            chkOpslaan.Enabled = True
        Else
            chkOpslaan.Enabled = False
        End If
    End Sub
End Class
