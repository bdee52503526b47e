Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.QuaviVio.frm_WerkgeverKies
        End Sub
    End Class
End Namespace
