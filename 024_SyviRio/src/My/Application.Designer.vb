Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SyviRio.Frm_Start
        End Sub
    End Class
End Namespace
