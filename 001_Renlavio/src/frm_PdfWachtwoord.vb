''' <summary>
''' Handles a small form with a single text field, txtWw, plus a clear button and the checkbox
''' chkOpslaan. On load the starting text is kept in ffWW. Every edit then re-runs two checks: the
''' clear button is enabled only while the field has text, and chkOpslaan only while the text
''' differs from that snapshot. Enter is turned into a Tab to move focus, F1 or F2 opens helplink,
''' and OK just closes the form.
''' </summary>
Public Class frm_PdfWachtwoord
    Private ffWW As String

    Private Sub txtWw_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWw.TextChanged
        OpslaanMag()
        Leegmag()
    End Sub

    Private Sub cmd_OkKlein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OkKlein.Click
        Me.Close()
    End Sub

    Private Sub btnLeeg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLeeg.Click
        txtWw.Text = ""
    End Sub

    Private Sub frm_PdfWachtwoord_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Process.Start(helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frm_PdfWachtwoord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ffWW = txtWw.Text
        Leegmag()
        OpslaanMag()
    End Sub

    Public Sub Leegmag()
        If txtWw.Text = "" Then
            btnLeeg.Enabled = False
        Else
            btnLeeg.Enabled = True
        End If
    End Sub

    Public Sub OpslaanMag()
        If ffWW <> txtWw.Text Then
            chkOpslaan.Enabled = True
        Else
            chkOpslaan.Enabled = False
        End If
    End Sub
End Class
