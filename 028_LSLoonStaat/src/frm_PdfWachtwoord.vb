''' <summary>
''' Form for editing the text in txtWw. On load it keeps the starting text in ffWW; after that, on
''' every text change, chkOpslaan is enabled only while the text differs from that starting value,
''' and btnLeeg is enabled only while the text is not empty. btnLeeg empties the box, and the
''' TextChanged handler then runs both checks again. Enter is turned into a Tab to move focus, and
''' the OK button only closes the form.
''' </summary>
Public Class frm_PdfWachtwoord
    Private ffWW As String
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
                System.Windows.Forms.SendKeys.Send("{TAB}")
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
        If ffWW <> txtWw.Text Then
            chkOpslaan.Enabled = True
        Else
            chkOpslaan.Enabled = False
        End If
    End Sub
End Class
