''' <summary>
''' Shows a Dutch Yes/No question asking whether the user wants to say now if the Aof tariff is low
''' or high, and returns their choice.
''' </summary>
Public Class Methods

    Public Shared Function AskSetAofTariefNow() As DialogResult
        ' Get the user input
        Dim prompt As String = "Er moet nog worden opgegeven of het Aof tarief laag is, of hoog. Wilt u dat alsnog doen?"
        Dim title As String = "Aof tarief onbekend"
        Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo
        Dim icon As MessageBoxIcon = MessageBoxIcon.Question
        ' Button1 is Yes, so pressing Enter answers Yes.
        Dim defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
        ' Display the message box
        Dim messRes As DialogResult = MessageBox.Show(prompt, title, buttons, icon, defaultButton)
        'Return Yes / No
        Return messRes
    End Function

End Class
