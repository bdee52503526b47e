Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WKR.frmWgKies
        End Sub
    End Class
End Namespace
