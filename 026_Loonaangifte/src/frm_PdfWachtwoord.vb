' Lets the user edit a PDF password. The clear button is enabled only while the text box is
' non-empty. The save checkbox is enabled only while the text differs from the value present at
' load.
Partial Public Class frm_PdfWachtwoord
    ''' <summary>
    ''' ffWW is set only on Load. Typing the original value back in therefore disables saving again.
    ''' </summary>
    Dim ffWW As String


    ' De leeg-knop wordt enabled als er iets in de textbox staat en andersom
    Public Sub Leegmag()
        If txtWw.Text = "" Then
            btnLeeg.Enabled = False
        Else
            btnLeeg.Enabled = True
        End If
    End Sub
    ' Het bewaren gaat alleen door als er iets gewijzigd is
    ' In TextChanged wordt dit gecheckt
    Public Sub OpslaanMag()
        If ffWW <> txtWw.Text Then
            chkOpslaan.Enabled = True
        Else
            chkOpslaan.Enabled = False
        End If
    End Sub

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
            ' Enter is turned into a Tab so focus moves to the next control, and the key press is
            ' suppressed. Any exception in this handler is silently ignored.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frm_PdfWachtwoord_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The original text is captured before OpslaanMag runs, so the save checkbox starts
        ' disabled.
        ffWW = txtWw.Text
        Leegmag()
        OpslaanMag()
    End Sub
End Class
