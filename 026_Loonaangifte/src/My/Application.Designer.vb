Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Loonaangifte.Frm0WgKies
        End Sub
    End Class
End Namespace
