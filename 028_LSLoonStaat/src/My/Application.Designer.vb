Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_LoonStaat.frm_03KiesWerkNemer
        End Sub
    End Class
End Namespace
