Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_JaarOpgaaf.frm_KiesWerknemer
        End Sub
    End Class
End Namespace
