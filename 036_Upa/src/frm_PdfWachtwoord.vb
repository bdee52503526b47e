''' <summary>
''' Edits a PDF password in a text box. The text shown at load is kept, so the save checkbox is
''' enabled only while the text differs from it. The clear button is enabled only while the box is
''' not empty, and the Enter key moves focus on as Tab does.
''' </summary>
Public Class frm_PdfWachtwoord
    Private ffWW As String

    Private Sub txtWw_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtWw.TextChanged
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
                ' Enter is turned into a Tab press, and the key itself is suppressed.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frm_PdfWachtwoord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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

        ' If the user types and then restores the loaded text, the checkbox is disabled again.
        If ffWW <> txtWw.Text Then
            chkOpslaan.Enabled = True
        Else
            chkOpslaan.Enabled = False
        End If
    End Sub

End Class
