''' <summary>
''' Keeps two controls in step with the password box. The clear button is enabled only while the box
''' holds text. The save checkbox is enabled only while the text differs from the value captured at
''' load, and Load takes that snapshot before running both checks.
''' </summary>
Public Class frm_PdfWachtwoord
    Dim ffWW As String
    Private Sub txtWw_TextChanged(sender As Object, e As EventArgs) Handles txtWw.TextChanged
        OpslaanMag()
        Leegmag()
    End Sub
    Private Sub cmd_OkKlein_Click(sender As Object, e As EventArgs) Handles cmd_OkKlein.Click
        Close()
    End Sub
    Private Sub btnLeeg_Click(sender As Object, e As EventArgs) Handles btnLeeg.Click
        ' Clearing the box raises TextChanged, which re-runs both enable checks.
        txtWw.Text = ""
    End Sub
    Private Sub frm_PdfWachtwoord_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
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

    Public Sub Leegmag()
        If txtWw.Text = "" Then btnLeeg.Enabled = False Else btnLeeg.Enabled = True
    End Sub
    Public Sub OpslaanMag()
        If ffWW <> txtWw.Text Then chkOpslaan.Enabled = True Else chkOpslaan.Enabled = False
    End Sub


End Class
