''' <summary>
''' Holds SMTP connection, login, sender and copy-recipient settings for sending mail, with port,
''' authentication and TLS choices.
''' </summary>
Public Class objMailInstellingen
    Public smtpServer As String
    Public smtpGebruikersNaam As String
    Public smtpWachtWoord As String
    Public afzender As String
    Public afzenderDisplayName As String
    Public bcc As String
    Public cc As String
    Public poortIndex As String
    Public authenticatie As Boolean
    Public tlsStart As Boolean
    Public extraBeveiliging As String

End Class
