Namespace My
    Partial Friend Class MyApplication
        ' The start form closes itself when the ledger opens; the program runs on until the last form closes.
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LS_GrootBoek.frm_KiesWerkGever
        End Sub
    End Class
End Namespace
