Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_ImpAdm.frm_01Start
        End Sub
    End Class
End Namespace
