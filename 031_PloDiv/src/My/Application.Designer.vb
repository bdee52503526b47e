Namespace My
    Partial Friend Class MyApplication
        ' FrmPloKies hides itself when the next screen opens, so the program runs until the last
        ' form closes.
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PloDiv.FrmPloKies
        End Sub
    End Class
End Namespace
