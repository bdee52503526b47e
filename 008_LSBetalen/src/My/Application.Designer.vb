Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_Betalen.frmWerkgeverKies
        End Sub
    End Class
End Namespace
