Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_LogiZip.frm_Copieren
        End Sub
    End Class
End Namespace
