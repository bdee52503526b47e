' Stand-in for MailBee.NET's MailBee.SmtpMail (Smtp, SmtpServer) and the message parts SyteRex (006)
' fills: only the members 006 calls. Send builds the message with MimeKit and hands it to MailKit's
' SmtpClient, which sends it through the first server in SmtpServers.
Imports System.Collections.ObjectModel
Imports MailBee.Security
Imports MailKit.Security
Imports MimeKit

Namespace MailBee.SmtpMail
    Public Class SmtpServer
        Public Property Name As String = ""
        Public Property Port As Integer = 25
        Public Property AccountName As String = ""
        Public Property Password As String = ""
        Public Property SslMode As SslStartupMode = SslStartupMode.Manual
        Public Property AuthMethods As AuthenticationMethods = AuthenticationMethods.Auto
    End Class

    ''' <summary>An address as "Name &lt;email&gt;" or its two parts.</summary>
    Public Class EmailAddress
        Public Property Email As String = ""
        Public Property DisplayName As String = ""

        Public WriteOnly Property AsString As String
            Set(value As String)
                Dim adres As MailboxAddress = Nothing
                If MailboxAddress.TryParse(If(value, ""), adres) Then
                    Email = adres.Address
                    DisplayName = adres.Name
                Else
                    Email = If(value, "")
                    DisplayName = ""
                End If
            End Set
        End Property
    End Class

    ''' <summary>Addresses as added, each "email" or "Name &lt;email&gt;".</summary>
    Public Class EmailAddressCollection
        Inherits Collection(Of String)
    End Class

    ''' <summary>Paths of the files to attach.</summary>
    Public Class AttachmentCollection
        Inherits Collection(Of String)
    End Class

    Public Class MailMessage
        Public ReadOnly Property [To] As New EmailAddressCollection
        Public ReadOnly Property Cc As New EmailAddressCollection
        Public ReadOnly Property Bcc As New EmailAddressCollection
        Public ReadOnly Property From As New EmailAddress
        Public Property Subject As String = ""
        Public Property BodyPlainText As String = ""
        Public ReadOnly Property Attachments As New AttachmentCollection
    End Class

    Public Class Smtp
        Implements IDisposable

        Public ReadOnly Property Message As New MailMessage
        Public ReadOnly Property SmtpServers As New List(Of SmtpServer)
        Public Property MaxThreadCount As Integer = -1

        Public ReadOnly Property [To] As EmailAddressCollection
            Get
                Return Message.To
            End Get
        End Property

        Public ReadOnly Property Cc As EmailAddressCollection
            Get
                Return Message.Cc
            End Get
        End Property

        Public ReadOnly Property Bcc As EmailAddressCollection
            Get
                Return Message.Bcc
            End Get
        End Property

        Public ReadOnly Property From As EmailAddress
            Get
                Return Message.From
            End Get
        End Property

        Public Property BodyPlainText As String
            Get
                Return Message.BodyPlainText
            End Get
            Set(value As String)
                Message.BodyPlainText = value
            End Set
        End Property

        ''' <summary>Sends the message; a failure throws, as MailBee does by default.</summary>
        Public Function Send() As Boolean
            Dim bericht As New MimeMessage()
            bericht.From.Add(New MailboxAddress(From.DisplayName, From.Email))
            VoegToe(bericht.To, Message.To)
            VoegToe(bericht.Cc, Message.Cc)
            VoegToe(bericht.Bcc, Message.Bcc)
            bericht.Subject = Message.Subject
            Dim opbouw As New BodyBuilder With {.TextBody = Message.BodyPlainText}
            ' The attachment takes the file's own name; the paths join folders with "\".
            For Each bestand As String In Message.Attachments
                opbouw.Attachments.Add(bestand.Substring(bestand.LastIndexOfAny({"\"c, "/"c}) + 1), System.IO.File.ReadAllBytes(bestand))
            Next
            bericht.Body = opbouw.ToMessageBody()

            Dim server As SmtpServer = SmtpServers(0)
            Dim beveiliging As SecureSocketOptions = SecureSocketOptions.None
            If server.SslMode = SslStartupMode.OnConnect Then beveiliging = SecureSocketOptions.SslOnConnect
            If server.SslMode = SslStartupMode.UseStartTls Then beveiliging = SecureSocketOptions.StartTls
            Using client As New MailKit.Net.Smtp.SmtpClient()
                client.Connect(server.Name, server.Port, beveiliging)
                ' Auto signs in when the server offers it.
                If server.AuthMethods <> AuthenticationMethods.None AndAlso server.AccountName <> "" AndAlso
                   client.Capabilities.HasFlag(MailKit.Net.Smtp.SmtpCapabilities.Authentication) Then
                    client.Authenticate(server.AccountName, server.Password)
                End If
                client.Send(bericht)
                client.Disconnect(True)
            End Using
            Return True
        End Function

        Private Shared Sub VoegToe(lijst As InternetAddressList, adressen As EmailAddressCollection)
            For Each adres As String In adressen
                If adres.Trim <> "" Then lijst.Add(MailboxAddress.Parse(adres.Trim))
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
