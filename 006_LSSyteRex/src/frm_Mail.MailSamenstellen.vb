Imports System.IO
Imports System.Text
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Services
Imports Google.Apis.Util.Store
Imports MailBee.Security
Imports MailBee.SmtpMail
Imports MimeKit
Imports SelnoDor

''' <summary>
''' Builds the mail for MailBee SMTP, for the Gmail API or for the user's own mail program, and
''' cleans up the hand-off files afterwards.
''' </summary>
Partial Public Class frm_Mail
    Inherits System.Windows.Forms.Form

    ''' <summary>The user added a file and chose to have the files deleted after sending.</summary>
    Private Delbests As Boolean = False
    Private LaIsVerstuurd As Boolean = False
    ''' <summary>The payslip series holds mails of more than one employer.</summary>
    Private erzijnmeerwgs As Boolean = False

    ''' <summary>
    ''' The single mail for MailBee: sender from the form, To/Cc/Bcc from txt_Aan, txt_CC, txt_BCC.
    ''' </summary>
    Private Function SetMail(onderwerp As String, body As String, afzenderEmail As String, aan As String, bcc As String, cc As String) As Smtp
        Dim mail As New Smtp
        mail.From.Email = afzenderEmail
        mail.From.DisplayName = txt_AfzNaam.Text
        VulMailAan(mail)
        VulMailCc(mail)
        VulMailBcc(mail)
        mail.Message.Subject = onderwerp
        mail.BodyPlainText = body
        Return mail
    End Function

    Private Sub SetAtachments(mail As Smtp, optie As String, item As objMailGegevens)
        For Each bijlage As String In item.listAttachments
            mail.Message.Attachments.Add(bijlage)
        Next
    End Sub

    ''' <summary>
    ''' The server of the chosen sender: authentication only when asked, StartTLS when ticked, else
    ''' SSL from the start on port 465.
    ''' </summary>
    Private Function SetSMTPSettings() As SmtpServer
        Dim server As New SmtpServer With {.Name = mailInstellingen.smtpServer.Trim, .Port = CInt(Val(mailInstellingen.poortIndex))}
        If mailInstellingen.authenticatie Then
            server.AccountName = mailInstellingen.smtpGebruikersNaam
            server.Password = mailInstellingen.smtpWachtWoord
        Else
            server.AuthMethods = MailBee.AuthenticationMethods.None
        End If
        If mailInstellingen.tlsStart Then
            server.SslMode = SslStartupMode.UseStartTls
        ElseIf server.Port = 465 Then
            server.SslMode = SslStartupMode.OnConnect
        End If
        Return server
    End Function

    ''' <summary>
    ''' The single mail as a MIME message (Gmail API, own mail program). The attachment streams stay
    ''' open in lstStreams until the message is written.
    ''' </summary>
    Private Function SetMailGoogle(onderwerp As String, body As String, afzenderEmail As String, aan As String, bcc As String, cc As String, item As objMailGegevens) As MimeMessage
        Dim bericht As New MimeMessage()
        bericht.From.Add(New MailboxAddress(txt_AfzNaam.Text, afzenderEmail))
        VulMailAanGoogle(bericht)
        VulMailCcGoogle(bericht)
        VulMailBccGoogle(bericht)
        bericht.Subject = onderwerp
        Dim opbouw As New BodyBuilder With {.TextBody = body}
        For Each bijlage As String In item.listAttachments
            Dim stroom As FileStream = File.OpenRead(bijlage)
            lstStreams.Add(stroom)
            opbouw.Attachments.Add(Path.GetFileName(bijlage), stroom)
        Next
        bericht.Body = opbouw.ToMessageBody()
        Return bericht
    End Function

    ''' <summary>
    ''' Signs the sender's Gmail account in; the sign-in is kept per address in the folder that
    ''' txt_AfzEmail_TextChanged looks in.
    ''' </summary>
    Private Function SetOAuth2GmailSettings() As GmailService
        Dim credential As UserCredential = GoogleWebAuthorizationBroker.AuthorizeAsync(New ClientSecrets(), {GmailService.Scope.GmailSend}, txt_AfzEmail.Text,
            Threading.CancellationToken.None, New FileDataStore(GoogleWebAuthorizationBroker.Folder, False)).Result
        Return New GmailService(New BaseClientService.Initializer() With {.HttpClientInitializer = credential, .ApplicationName = applicationTitle})
    End Function

    ''' <summary>Base64url (RFC 4648 §5) of the UTF-8 text, without padding.</summary>
    Private Function StringToBase64url(tekst As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(tekst)).Replace("+"c, "-"c).Replace("/"c, "_"c).TrimEnd("="c)
    End Function

    ''' <summary>
    ''' False when no mail can go out: no server (the caller has said so), a wrong sender address
    ''' or no port.
    ''' </summary>
    Private Function CheckSmtpSettings() As Boolean
        Dim melding As String = ""
        If mailInstellingen.smtpServer.Trim = "" Then Return False
        If Not CheckEmail(txt_AfzEmail.Text, False) Then
            melding = "Het e-mailadres van de afzender is niet geldig."
        ElseIf Val(mailInstellingen.poortIndex) <= 0 Then
            melding = "Vul de poort van de mailserver in."
        End If
        If melding = "" Then Return True
        MessageBox.Show(melding, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function

    ''' <summary>
    ''' Deletes the hand-off file of this mode and the files it names. Nothing goes when the user
    ''' added a file and chose to keep the files.
    ''' </summary>
    Private Sub VerwijderGebruikteBestanden(optie As String)
        Try
            If Not verwijderBestanden Or (BestandToegevoegd And Not Delbests) Then Exit Sub
            Dim soort As objMailGegevens.eOptie = objMailGegevens.eOptie.listLog
            Select Case optie
                Case "SERIELA" : soort = objMailGegevens.eOptie.listLA
                Case "SERIEJO" : soort = objMailGegevens.eOptie.listJO
                Case "SERIEPRINTENSLIPS" : soort = objMailGegevens.eOptie.listPrintenSlips
                Case "SERIEPRINTENKOSTPRIJS" : soort = objMailGegevens.eOptie.listPrintenKostprijs
            End Select
            Dim itemMailGegevens As New objMailGegevens()
            itemMailGegevens.DeleteFiles(listMailGegevens, soort, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VerwijderGebruikteBestanden"
            ErPres()
        End Try
    End Sub

    ''' <summary>The body of one payroll-tax mail: the text on screen and the payment data of this employer.</summary>
    Private Function CreateBody(mailItem As objMailGegevens) As String
        Return txt_Body.Text & Environment.NewLine & Environment.NewLine &
            "Tijdvak: " & mailItem.NaamTijdvak & Environment.NewLine &
            "Werkgever: " & mailItem.WerkgeverNummer & Environment.NewLine &
            "Betalingskenmerk: " & mailItem.BetaalKenmerk & Environment.NewLine &
            "Bedrag: " & mailItem.Bedrag & Environment.NewLine &
            "Uiterlijk ontvangen op: " & mailItem.OntvangstBetalingUiterlijk
    End Function

    ''' <summary>
    ''' Hands the single mail to the user's own mail program as an unsent message (.eml), then
    ''' cleans up and closes as after sending by SMTP.
    ''' </summary>
    Private Sub cmd_MailLokaal_Click(sender As Object, e As EventArgs) Handles cmd_MailLokaal.Click
        Try
            Fase = 0
            Dim emlBestand As String = Path.Combine(Path.GetTempPath(), "SyteRex" & gebruiker.loginNaam & ".eml")
            Dim bericht As MimeMessage = SetMailGoogle(txt_Onderwerp.Text, txt_Body.Text, txt_AfzEmail.Text, txt_Aan.Text, txt_BCC.Text, txt_CC.Text, listMailGegevens(0))
            bericht.Headers.Add("X-Unsent", "1")
            ErBnaam = emlBestand
            bericht.WriteTo(emlBestand)
            For Each stroom As FileStream In lstStreams
                stroom.Dispose()
            Next
            Fase = 10
            ' Windows opens it in the mail program that .eml files belong to; elsewhere xdg-open does.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start("xdg-open", """" & emlBestand & """")
            Else
                Process.Start(emlBestand)
            End If
            VerwijderGebruikteBestanden(cmdLine)
            Me.Close()
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - cmd_MailLokaal_Click"
            ErPres()
        End Try
    End Sub
End Class
