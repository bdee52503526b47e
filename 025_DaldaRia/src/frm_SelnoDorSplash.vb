''' <summary>
''' The splash that Sub Main shows while the print forms are made; it closes again before the login.
''' </summary>
Public Class frm_SelnoDorSplash

    Private Sub frm_SelnoDorSplash_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Sub Main goes on without a message loop, so the picture is painted at once.
        If Visible Then Refresh()
    End Sub
End Class
