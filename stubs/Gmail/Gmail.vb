' Stand-in for the Gmail API client (Google.Apis.Gmail.v1), which no registry serves here: only the
' members SyteRex (006) calls. Users.Messages.Send(...).Execute() stores the message it is given
' (Raw, base64url) as an .eml file in the folder named by SELNODOR_GMAIL_MAP (default: the folder
' "SelnoDorGmail" under the user's application data).
Namespace Google.Apis.Gmail.v1.Data
    Public Class Message
        Public Property Raw As String
    End Class
End Namespace

Namespace Google.Apis.Gmail.v1
    Public Class GmailService
        Public Class Scope
            Public Const GmailSend As String = "https://www.googleapis.com/auth/gmail.send"
        End Class

        Public ReadOnly Property Users As New UsersResource

        Public Sub New()
        End Sub

        Public Sub New(initializer As Services.BaseClientService.Initializer)
        End Sub
    End Class

    Public Class UsersResource
        Public ReadOnly Property Messages As New MessagesResource
    End Class

    Public Class MessagesResource
        Public Function Send(body As Data.Message, userId As String) As SendRequest
            Return New SendRequest(body)
        End Function

        Public Class SendRequest
            Private ReadOnly bericht As Data.Message

            Public Sub New(body As Data.Message)
                bericht = body
            End Sub

            Public Function Execute() As Data.Message
                Dim raw As String = bericht.Raw.Replace("-"c, "+"c).Replace("_"c, "/"c)
                raw = raw.PadRight(raw.Length + (4 - raw.Length Mod 4) Mod 4, "="c)
                Dim map As String = If(Environment.GetEnvironmentVariable("SELNODOR_GMAIL_MAP"),
                    Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SelnoDorGmail"))
                Directory.CreateDirectory(map)
                File.WriteAllBytes(Path.Combine(map, Guid.NewGuid().ToString("N") & ".eml"), Convert.FromBase64String(raw))
                Return bericht
            End Function
        End Class
    End Class
End Namespace
