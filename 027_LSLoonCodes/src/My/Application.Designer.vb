Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_LoonCodes.frm_KiesWerkgever
        End Sub
    End Class
End Namespace
