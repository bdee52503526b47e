Namespace My
    Partial Friend Class MyApplication
        ' Frm0WgKies closes itself when the next screen opens, so the program runs until the last
        ' form closes.
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Upa.Frm0WgKies
        End Sub
    End Class
End Namespace
