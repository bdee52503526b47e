Public Class frm_PdfWachtwoord
    ''' <summary>
    ''' Password text as it stood when the form loaded; the save box is enabled only while the text
    ''' differs from it.
    ''' </summary>
    Dim ffWW As String

    Private Sub txtWw_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWw.TextChanged
        OpslaanMag()
        Leegmag()
    End Sub
   
    Private Sub cmd_OkKlein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OkKlein.Click
        Me.Close()
    End Sub

   
    Private Sub btnLeeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeeg.Click
        txtWw.Text = ""
    End Sub


    Private Sub frm_PdfWachtwoord_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub
   
    Private Sub frm_PdfWachtwoord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Taken at Load, so text placed in the box before the form is shown counts as unchanged.
        ffWW = txtWw.Text
        Leegmag()
        OpslaanMag()
    End Sub

    Sub Leegmag()
        If txtWw.Text = "" Then btnLeeg.Enabled = False : Exit Sub
        btnLeeg.Enabled = True
    End Sub

    Sub OpslaanMag()
        If ffWW <> txtWw.Text Then chkOpslaan.Enabled = True : Exit Sub
        chkOpslaan.Enabled = False
    End Sub
End Class
