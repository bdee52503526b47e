Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_Notities.frm_KiesWerkgever
        End Sub
    End Class
End Namespace
