' Stand-in for MailBee.NET (MailBee.Global, MailBee.AuthenticationMethods, MailBee.Security.SslStartupMode),
' which no registry serves: only the members SyteRex (006) calls.
Namespace MailBee
    Public Class [Global]
        ''' <summary>Kept as given; the sending is handed on to MailKit, which takes no key.</summary>
        Public Shared Property LicenseKey As String
    End Class

    Public Enum AuthenticationMethods
        None = 0
        Auto = 1
    End Enum
End Namespace

Namespace MailBee.Security
    Public Enum SslStartupMode
        Manual
        OnConnect
        UseStartTls
    End Enum
End Namespace
