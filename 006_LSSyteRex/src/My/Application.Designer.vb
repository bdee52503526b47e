Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_SyteRex.frm_Mail
        End Sub
    End Class
End Namespace
