Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.JalleTo.frmKies
        End Sub
    End Class
End Namespace
