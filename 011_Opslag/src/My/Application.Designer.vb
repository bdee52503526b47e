Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Opslag.FrmKies
        End Sub
    End Class
End Namespace
