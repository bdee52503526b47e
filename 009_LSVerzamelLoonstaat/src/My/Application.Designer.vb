Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_VerzamelLoonstaat.frm_04KiesWerkgever
        End Sub
    End Class
End Namespace
