Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_ExportNmbrs.frm_KiesWerkGever
        End Sub
    End Class
End Namespace
