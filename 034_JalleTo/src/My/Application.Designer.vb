Namespace My
    Partial Friend Class MyApplication
        ' The main form closes itself when the next form opens; the program runs on until the last form closes.
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.JalleTo.frmKies
        End Sub
    End Class
End Namespace
