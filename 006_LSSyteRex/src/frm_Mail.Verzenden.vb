' Sends the mail composed on the form, either as one message or as a series, and prepares the form
' for each kind of series. When the configured SMTP server is smtp.gmail.com, a message is built
' with MimeKit and sent through the Gmail API service; otherwise a MailBee Smtp object is built
' and sent over SMTP. SendBulkMail walks the shared listMailGegevens, hands each entry to a
' per-item sender chosen by the same server test, shows totals in a frm_MailLog window and writes
' the list back through objMailGegevens.WriteFile. The Set...Instellingen routines load
' listMailGegevens with ReadFile before calling FillListView, which builds the list view from that
' shared list, so the list must be filled first. Most routines reset Fase and erBnaam on entry,
' and their outer Catch blocks set erModule and call erPres.
Imports SelnoDor
Imports System.IO
Imports System.Text
Imports Google.Apis.Gmail.v1
Imports MailBee.SmtpMail

Partial Public Class frm_Mail

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the single mail whose fields are on the form, with item supplying the series-specific
    ''' data. It returns True only when the send call returned without an exception. The path is
    ''' chosen by comparing the server name exactly with "smtp.gmail.com", so a differently cased
    ''' name goes the SMTP route.
    ''' </summary>
    Private Function CreateAndSendMail(optie As String, item As objMailGegevens) As Boolean
        Dim mailSmtp As New Smtp
        Dim gmailSvc As New GmailService()
        'Controleren of het een Gmail account is
        Try
            ' Fase is raised at each checkpoint, so the last value reached marks the step in
            ' progress; 99 means success and 199 means a failed send.
            Fase = 0
            erBnaam = ""
            If Me.mailInstellingen.smtpServer = "smtp.gmail.com" Then
                Try
                    Fase = 10
                    Dim mimeMsg As New MimeKit.MimeMessage()
                    ' SetMailGoogle returns the complete MIME message (headers, body and item's
                    ' data), which replaces the empty instance created on the line before.
                    mimeMsg = SetMailGoogle(txt_Onderwerp.Text, txt_Body.Text, txt_AfzEmail.Text, txt_Aan.Text, txt_BCC.Text, txt_CC.Text, item)
                    Fase = 20
                    ' The Gmail service comes from SetOAuth2GmailSettings, so the send is
                    ' authorised by that OAuth2 setup rather than by the SMTP user name and
                    ' password.
                    gmailSvc = SetOAuth2GmailSettings()
                    Fase = 30
                    Dim gmailMessage As Google.Apis.Gmail.v1.Data.Message = New Google.Apis.Gmail.v1.Data.Message()
                    Fase = 40
                    Dim memStream As MemoryStream = New MemoryStream()
                    ' The Gmail API takes the message as raw RFC 822 text, so the MimeKit message
                    ' is serialised into memory first.
                    mimeMsg.WriteTo(memStream)
                    Fase = 50
                    Dim rawMessage As Byte() = memStream.ToArray()
                    ' The bytes are turned into a string here, and StringToBase64url then produces
                    ' the URL-safe Base64 form that the Raw property expects.
                    Dim rawMessageString As String = Encoding.UTF8.GetString(rawMessage)
                    Fase = 60
                    gmailMessage.Raw = StringToBase64url(rawMessageString)
                    Fase = 70
                    ' "me" is the Gmail API's alias for the account that the OAuth2 credentials
                    ' belong to.
                    gmailSvc.Users.Messages.Send(gmailMessage, "me").Execute()
                    ' The streams in lstStreams are disposed only after Execute has returned, so
                    ' they stay open while the message is serialised and sent.
                    For Each streams In lstStreams
                        streams.Dispose()
                    Next
                    Fase = 99
                    Return True
                Catch ex As Exception
                    Fase = 199
                    Return False
                End Try
            Else
                Fase = 10
                ' SMTP route: SetMail builds the MailBee message from the same form fields that
                ' the Gmail route uses.
                mailSmtp = SetMail(txt_Onderwerp.Text, txt_Body.Text, txt_AfzEmail.Text, txt_Aan.Text, txt_BCC.Text, txt_CC.Text)
                Fase = 20
                ' Attachments are added from the command line and from item before the server is
                ' attached and the message is sent.
                SetAtachments(mailSmtp, Me.cmdLine, item)
                Fase = 30
                Dim smtpSrv As SmtpServer = New SmtpServer
                Fase = 32
                ' The SmtpServer created on the line above is replaced by the one that
                ' SetSMTPSettings builds from the stored settings.
                smtpSrv = SetSMTPSettings()
                Fase = 34
                mailSmtp.SmtpServers.Add(smtpSrv)
                Fase = 40
                Try
                    ' A rejected login or connection surfaces here as an exception, which the
                    ' Catch turns into a dialog and a False result.
                    mailSmtp.Send()
                    Fase = 50
                    mailSmtp.Dispose()
                    Fase = 99
                    Return True
                Catch ex As Exception
                    ' Inside a Catch, Visual Basic fills the Err object from the exception, so
                    ' FoutInMailSend can show the server's message through Err.Description. It
                    ' must run before Err.Clear, which empties that description.
                    FoutInMailSend()
                    Err.Clear()
                    Fase = 60
                    mailSmtp.Dispose()
                    Fase = 199
                    Return False
                End Try
            End If
        Catch ex As Exception
            ' Failures outside the two inner Try blocks, such as building the SMTP message or its
            ' attachments, end up here and return False.
            erModule = "SyteRex - frm_Mail - CreateAndSendMail"
            erPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows a warning that the mail was not sent, followed by the text of Err.Description. It is
    ''' meaningful only when called while Err still holds the failure, as the SMTP Catch in
    ''' CreateAndSendMail does.
    ''' </summary>
    Private Sub FoutInMailSend()
        Dim msg As String
        Try
            ' The message says the mail was not sent, that the server's own message follows, and
            ' that the HELP button gives tips.
            msg = "Er is een fout opgetreden tijdens het versturen van de mail. "
            msg = msg + Environment.NewLine
            msg = msg + "De mail is niet verstuurd."
            msg = msg + Environment.NewLine
            msg = msg + "Hieronder wordt de melding van de server weergegeven."
            msg = msg + Environment.NewLine
            msg = msg + "Druk op de knop HELP voor tips om de problemen op te lossen. "
            msg = msg + Environment.NewLine
            msg = msg + Environment.NewLine
            msg = msg + Err.Description
            ' The last argument is used as the help file path, which is what gives this dialog the
            ' HELP button that the message text points to.
            MessageBox.Show(
                Me,
                msg,
                "Fout in verzenden mail",
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button1,
                CType(0, MessageBoxOptions),
                "https://support.example/kennisbank/the-server-has-rejected-authentication-data-sent-by-the-client-logisal")

        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - FoutInMailSend"
            erPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends every entry of listMailGegevens in turn and shows progress and totals in a separate
    ''' log window. Afterwards it saves the list through WriteFile for the four known series
    ''' options. The optie value selects which archive list is written and is also passed to each
    ''' per-item send.
    ''' </summary>
    Private Function SendBulkMail(optie As String) As Boolean
        'Optie is een bericht dat is toegevoegd als een lijstsnummer uit Cellijst
        Dim counterInt As Integer = 0
        Dim counterIntNiet As Integer = 0
        Dim counterBoolean As Boolean = False
        Dim itemMailGegevens As objMailGegevens
        Dim pauseTime As Integer
        Dim log As frm_MailLog
        Try
            Fase = 0
            erBnaam = ""
            ' The log window opens before sending starts, and its Print and End buttons are
            ' disabled until all items are done.
            log = New frm_MailLog
            log.Show()
            'Voorkom onnodige activiteit
            Cursor = Cursors.WaitCursor
            ' Refresh forces an immediate repaint, because the loop below runs on the UI thread
            ' and would otherwise leave the log window unpainted.
            log.txt_Log.Text = "Mailproces is gestart: " + DateTime.Now.ToString() + Environment.NewLine
            log.cmd_Print.Enabled = False
            log.cmd_Einde.Enabled = False
            log.Refresh()
            'Pauzeer tijdens verzenden?
            pauseTime = 0
            ' The pause setting is read in seconds and is left at 0 when the field is empty.
            If lgs_PauzeTussenMails.IsEmpty = False Then
                pauseTime = lgs_PauzeTussenMails.GetalAsInteger
            End If
            ' Resending is offered only if at least one entry is already marked as sent. Example:
            ' with 5 entries of which 2 were sent, answering Yes sends all 5, while No or no
            ' question at all sends only the 3 unsent ones.
            If listMailGegevens.FindIndex(Function(x) x.MailVerzonden = True) >= 0 Then
                'Er zijn een of meerdere mails al verstuurd
                If MessageBox.Show("U heeft al één of meerdere mails verstuurd. Wilt u deze opnieuw versturen",
                    applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    counterBoolean = True
                End If
            End If
            'Alle mails versturen
            For Each item In listMailGegevens
                ' The Gmail or SMTP per-item sender is chosen by the same exact server-name test
                ' as in CreateAndSendMail.
                If counterBoolean = True Then
                    'We sturen de mail opnieuw
                    If Me.mailInstellingen.smtpServer = "smtp.gmail.com" Then
                        VerzendEenMailVanSerieGoogle(item, log, optie, counterInt, counterIntNiet)
                    Else
                        VerzendEenMailVanSerie(item, log, optie, counterInt, counterIntNiet)
                    End If

                Else
                    'alleen mails versturen die nog niet verstuurd zijn
                    If item.MailVerzonden = False Then
                        ' When resending is not chosen, entries whose MailVerzonden is already
                        ' True are skipped here.
                        If Me.mailInstellingen.smtpServer = "smtp.gmail.com" Then
                            VerzendEenMailVanSerieGoogle(item, log, optie, counterInt, counterIntNiet)
                        Else
                            VerzendEenMailVanSerie(item, log, optie, counterInt, counterIntNiet)
                        End If

                    End If
                End If
                'Even pauzeren?
                If pauseTime > 0 Then
                    ' The pause runs after every entry, including skipped ones and the last one.
                    ' Example: a setting of 3 gives Sleep(3000), a 3 second wait.
                    System.Threading.Thread.Sleep(pauseTime * 1000) 'tussen twee mails pauzeren.
                End If
            Next
            ' The totals reported are the values of counterInt and counterIntNiet as left by the
            ' per-item send calls.
            log.txt_Log.Text = log.txt_Log.Text + Environment.NewLine +
                "Mailproces is klaar: " + DateTime.Now.ToString() + Environment.NewLine + Environment.NewLine +
                "Totaal mails verstuurd: " + CStr(counterInt)
            ' The "not sent" line appears only when at least one send failed.
            If counterIntNiet <> 0 Then
                log.txt_Log.Text = log.txt_Log.Text + Environment.NewLine + "Totaal mails niet verstuurd: " + CStr(counterIntNiet)
            End If
            ' Moving the caret to the end and scrolling keeps the totals visible when the log is
            ' longer than the box.
            log.txt_Log.Select(log.txt_Log.TextLength, 0)
            log.txt_Log.ScrollToCaret()
            log.cmd_Print.Enabled = True
            log.cmd_Einde.Enabled = True
            Cursor = Cursors.Default
            log.Refresh()

            ' WriteFile saves the whole list, including each entry's MailVerzonden state, under
            ' the archive matching optie. Any other optie value writes nothing.
            itemMailGegevens = New objMailGegevens
            'Schrijf het bestand file: mailArchief.txt op de klanten map
            Select Case optie
                Case "SERIELA"
                    'Loonaangifte
                    itemMailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.listLA, gebruiker.loginNaam)
                Case "SERIEPRINTENSLIPS"
                    'PrintenSlips
                    itemMailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.listPrintenSlips, gebruiker.loginNaam)
                Case "SERIEPRINTENKOSTPRIJS"
                    'PrintenKostprijs
                    itemMailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.listPrintenKostprijs, gebruiker.loginNaam)
                Case "SERIEJO"
                    'Jaaropgaaf
                    itemMailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.listJO, gebruiker.loginNaam)
            End Select
            Return True
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SendBulkMail"
            erPres()
            ' In a Boolean function, Nothing converts to False, so an exception makes the function
            ' return False.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads the general mail list (listLog) into listMailGegevens and copies the first entry's
    ''' address, subject and body into frm. If ReadFile finds no list, the form fields are left
    ''' unchanged.
    ''' </summary>
    Private Sub SetMailGegevens(frm As frm_Mail)
        Try
            Fase = 0
            erBnaam = ""
            Dim itemMailGegevens As objMailGegevens = New objMailGegevens()
            ' ReadFile fills the shared listMailGegevens, which FillListView and the lines below
            ' read.
            If itemMailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.listLog, gebruiker.loginNaam) = False Then
                'Geen lijst gevonden
                Exit Sub
            End If
            ' "Overig" matches no series case in FillListView, so the view shows the first entry's
            ' attachment list.
            Call Me.FillListView(frm, "Overig")
            Fase = 75
            ' Only entry 0 is used. An empty list makes Item(0) throw, and the Catch reports it.
            frm.txt_Aan.Text = listMailGegevens.Item(0).Email
            frm.txt_Onderwerp.Text = listMailGegevens.Item(0).Onderwerp
            Fase = 81
            frm.txt_Body.Text = "Geachte heer/mevrouw," + Environment.NewLine + Environment.NewLine + listMailGegevens.Item(0).BodyTekst
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SetMailGegevens"
            erPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets the form title for one of two modes. When opened from the main menu, the form only
    ''' manages senders and loads no mail list; otherwise the title explains sending and the pending
    ''' mail data is loaded.
    ''' </summary>
    Private Sub SetOverigeInstellingen(frm As frm_Mail)
        Try
            Fase = 0
            erBnaam = ""
            If KomtVanHoofdmenu = True Then
                'Form-start
                frm.lbl_FormTitle.Text = "E-mail Instellingen:     Klik op HELP (rechts) voor uitleg." + Environment.NewLine +
                "In dit scherm kunt u geen mail versturen. Alleen afzenders/smtp instellen.  " + Environment.NewLine +
                "U kunt links 20 afzenders/smtp-adressen aanmaken. Klik op Nieuw.  " + Environment.NewLine +
                "U beschikt over meerdere standaard sjablonen voor gebruikelijke smtp-servers."


            Else
                'Nog geen mail verstuurd
                frm.lbl_FormTitle.Text = "E-mail versturen met LogiSal:     Klik op HELP (rechts) voor uitleg." + Environment.NewLine +
                "U kunt links 20 afzenders/smtp-adressen aanmaken. Klik op Nieuw.  " + Environment.NewLine +
                "U beschikt over meerdere standaard sjablonen voor gebruikelijke smtp-servers." + Environment.NewLine +
                "Kies met de <> toetsen de gewenste (smtp-)afzender en klik op Verstuur via SMTP."
                ' Only the sending mode loads mail data, so the settings-only mode leaves the
                ' address, subject and body empty.
                SetMailGegevens(frm)
            End If
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SetOverigeInstellingen"
            erPres()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form for mailing cost-price specifications to a list of employees, one entry
    ''' per employee, loaded from the listPrintenKostprijs archive.
    ''' </summary>
    Private Sub SetSeriePrintenKostPrijsInstellingen(frm As frm_Mail)
        Try
            Fase = 0
            erBnaam = ""
            ' Sending through the local mail client is hidden for all series, since each entry is
            ' sent separately by SendBulkMail.
            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Emailen kostprijsgegevens klaar." + Environment.NewLine +
                "Het onderwerp wordt door LogiSal bepaald." + Environment.NewLine +
                "Pas de tekst eventueel aan." + Environment.NewLine + Environment.NewLine +
                "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."
            frm.txt_Onderwerp.Text = "Kostprijsspecificaties"
            Dim itemMailGegevens As New objMailGegevens()
            ' If no list file is found, the method stops with only the title and the first subject
            ' set, and the list-editing buttons stay visible.
            If itemMailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.listPrintenKostprijs, gebruiker.loginNaam) = False Then
                'Geen lijst gevonden
                Exit Sub
            End If
            ' The "SeriePrintenSlips" option gives this series the same columns as the salary
            ' slips, including the employer-number check.
            Call Me.FillListView(frm, "SeriePrintenSlips")
            frm.cmd_Toevoegen.Visible = False
            frm.cmd_Verwijder.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.txt_CC.Visible = False
            frm.lbl_CC.Visible = False
            frm.txt_Aan.Text = "Lijst van werknemers"
            ' The first subject set above is replaced once the list has loaded, and the booking
            ' year is appended to it.
            frm.txt_Onderwerp.Text = "Kostprijsspecificaties " + instellingen.boekJaar
            frm.txt_Onderwerp.Enabled = True
            ' The list view grows by 40 pixels, which takes up space freed by the hidden CC field.
            frm.lsv_Bijlages.Height += 40
            Fase = 245
            frm.txt_Body.Text = "Geachte heer/mevrouw," + Environment.NewLine + Environment.NewLine +
                "Bijgaand sturen wij u uw kostprijsspecificatie."
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SetSeriePrintenKostPrijsInstellingen"
            erPres()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form for mailing salary slips per employee from the listPrintenSlips archive.
    ''' It follows the same order as the cost-price setup: set the title, read the list, build the
    ''' view, then lock the recipient and list controls.
    ''' </summary>
    Public Sub SetSeriePrintenSlipsInstellingen(frm As frm_Mail)
        Try
            Fase = 0
            erBnaam = ""
            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Emailen salarisspecificaties klaar." + Environment.NewLine +
                "Het onderwerp wordt door LogiSal bepaald." + Environment.NewLine +
                "Pas de tekst eventueel aan." + Environment.NewLine + Environment.NewLine +
                "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."
            frm.txt_Onderwerp.Text = "Salarisspecificaties"
            Dim itemMailGegevens As New objMailGegevens()
            ' An early exit here leaves the recipient field and the buttons in their default
            ' state.
            If itemMailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.listPrintenSlips, gebruiker.loginNaam) = False Then
                'Geen lijst gevonden
                Exit Sub
            End If
            Call Me.FillListView(frm, "SeriePrintenSlips")
            frm.cmd_Toevoegen.Visible = False
            frm.cmd_Verwijder.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.txt_CC.Visible = False
            frm.lbl_CC.Visible = False
            frm.txt_Aan.Text = "Lijst van werknemers"
            ' The subject field shows a placeholder and stays editable.
            frm.txt_Onderwerp.Text = "Wordt automatisch gegenereerd"
            frm.txt_Onderwerp.Enabled = True
            frm.lsv_Bijlages.Height += 40
            Fase = 245
            frm.txt_Body.Text = "Geachte heer/mevrouw," + Environment.NewLine + Environment.NewLine +
                "Bijgaand sturen wij u uw salarisspecificatie."
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SetSeriePrintenSlipsInstellingen"
            erPres()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form for mailing annual statements (jaaropgaven) from the listJO archive, with
    ''' one row per employee showing name, address and attachment.
    ''' </summary>
    Public Sub SetSerieJoInstellingen(frm As frm_Mail)
        Try
            Fase = 0
            erBnaam = ""
            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Email Jaaropgaven klaar." + Environment.NewLine +
                "Het onderwerp wordt door LogiSal bepaald." + Environment.NewLine +
                "Pas de tekst indien gewenst aan." + Environment.NewLine + Environment.NewLine +
                "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."
            frm.txt_Onderwerp.Text = "Jaaropgave"
            Dim itemMailGegevens As New objMailGegevens()
            ' When no list is found, the method stops before the controls are hidden and the body
            ' text is set.
            If itemMailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.listJO, gebruiker.loginNaam) = False Then
                'Geen lijst gevonden
                Exit Sub
            End If
            Call Me.FillListView(frm, "SerieJo")
            Fase = 541
            frm.cmd_Toevoegen.Visible = False
            frm.cmd_Verwijder.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.txt_CC.Visible = False
            frm.lbl_CC.Visible = False
            frm.txt_Aan.Text = "Lijst van werknemers"
            frm.txt_Onderwerp.Text = "Wordt automatisch gegenereerd"
            frm.txt_Onderwerp.Enabled = True
            frm.lsv_Bijlages.Height += 40
            Fase = 245
            frm.txt_Body.Text = "Geachte heer/mevrouw," + Environment.NewLine + Environment.NewLine +
                "Bijgaand sturen wij u uw jaaropgaaf."
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SetSerieJoInstellingen"
            erPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for mailing payroll tax returns from the listLA archive, with one row per
    ''' employer showing payment reference and amount.
    ''' </summary>
    Private Sub SetSerieLaInstellingen(frm As frm_Mail)
        Try
            Fase = 0
            erBnaam = ""
            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Emailen Loonaangiften klaar." + Environment.NewLine +
                "Het onderwerp wordt door LogiSal bepaald." + Environment.NewLine +
                "Pas de tekst eventueel aan. LogiSal vult deze aan met betaalkenmerk en bedrag." + Environment.NewLine + Environment.NewLine +
                "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."
            frm.txt_Onderwerp.Text = "Loonaangifte betaalinformatie"
            Dim itemMailGegevens As New objMailGegevens()
            ' The body below reads listMailGegevens(0), so it depends on this read having filled
            ' at least one entry. An empty list throws there, and the Catch reports it.
            If itemMailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.listLA, gebruiker.loginNaam) = False Then
                'Geen lijst gevonden
                Exit Sub
            End If
            Call Me.FillListView(frm, "SerieLa")
            Fase = 241
            frm.cmd_Toevoegen.Visible = False
            frm.cmd_Verwijder.Visible = False
            frm.cmd_VerwijderAll.Visible = False
            frm.txt_CC.Visible = False
            frm.lbl_CC.Visible = False
            frm.txt_Aan.Text = "Lijst van loonaangiften"
            frm.txt_Onderwerp.Text = "Loonaangifte <tijdvak> <klantnr+naam>"
            ' Unlike the other series, the subject field is disabled, because its placeholder
            ' shows a subject built per return from its period and client.
            frm.txt_Onderwerp.Enabled = False
            frm.lsv_Bijlages.Height += 40
            Fase = 245
            ' The payment deadline is taken from the first entry only. The body text says that the
            ' payment details follow below it.
            frm.txt_Body.Text = "Geachte heer/mevrouw," + Environment.NewLine + Environment.NewLine +
                "Wij hebben uw loonaangifte samengesteld en ingediend." + Environment.NewLine +
                "Het bedrag moet ontvangen zijn op " + listMailGegevens(0).OntvangstBetalingUiterlijk + "." + Environment.NewLine + Environment.NewLine +
                "Belastingdienst IBAN: NL86INGB0002445588 BIC: INGBNL2A." + Environment.NewLine +
                "Vanaf G-rekening: IBAN: NL78INGB0000444040 BIC: INGBNL2A." + Environment.NewLine + Environment.NewLine +
                "Deze e-mail is geautomatiseerd vervaardigd en daarom niet ondertekend." + Environment.NewLine + Environment.NewLine +
                "Hieronder vindt u de informatie voor het betalen."
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - SetSerieLaInstellingen"
            erPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds frm's list view from listMailGegevens. The optie value, compared without regard to
    ''' case, selects the column layout; any other value lists the first entry's attachments in a
    ''' single column.
    ''' </summary>
    Public Sub FillListView(frm As frm_Mail, optie As String)
        Try
            Fase = 0
            erBnaam = ""

            'Haal de attachments op
            frm.lsv_Bijlages.Columns.Clear()
            ' Columns and items are cleared first, so repeated calls do not stack columns or
            ' duplicate rows.
            frm.lsv_Bijlages.Items.Clear()
            'We vullen via kolommen
            If optie.ToUpper = "SERIELA" Then
                'loonaangifte
                frm.lsv_Bijlages.Columns.Add("Bedrijf", 200)
                frm.lsv_Bijlages.Columns.Add("Betalingskenmerk", 150)
                frm.lsv_Bijlages.Columns.Add("Bedrag", 100)
                frm.lsv_Bijlages.Columns.Add("E-mail", 150)
                ' One row per payroll return: the employer number goes in the first column, under
                ' the "Bedrijf" header.
                For Each item In listMailGegevens
                    Dim listItem As ListViewItem
                    listItem = New ListViewItem(item.WerkgeverNummer, 0)
                    listItem.SubItems.Add(item.BetaalKenmerk)
                    listItem.SubItems.Add(item.Bedrag)
                    listItem.SubItems.Add(item.Email)
                    frm.lsv_Bijlages.Items.Add(listItem)
                Next
            ElseIf optie.ToUpper = "SERIEJO" Then
                'jaaropgaven
                frm.lsv_Bijlages.Columns.Add("Werknemer", 140)
                frm.lsv_Bijlages.Columns.Add("E-mail", 140)
                frm.lsv_Bijlages.Columns.Add("Bijlage", 320)
                ' One row per employee with name, e-mail address and attachment path.
                For Each item In listMailGegevens
                    Dim listItem As ListViewItem
                    listItem = New ListViewItem(item.WerkNemerNaam, 0)
                    listItem.SubItems.Add(item.Email)
                    listItem.SubItems.Add(item.Attachment)
                    frm.lsv_Bijlages.Items.Add(listItem)
                Next
            ElseIf optie.ToUpper = "SERIEPRINTENSLIPS" Then
                'PrintenSlips
                frm.lsv_Bijlages.Columns.Add("Werknemer", 140)
                frm.lsv_Bijlages.Columns.Add("E-mail", 140)
                frm.lsv_Bijlages.Columns.Add("Bijlage", 150)
                frm.lsv_Bijlages.Columns.Add("Werkgever", 100)
                ' Besides filling rows, this loop sets erzijnmeerwgs when the employer number
                ' changes between entries.
                For Each item In listMailGegevens
                    Dim listItem As ListViewItem
                    listItem = New ListViewItem(item.WerkNemerNaam, 0)
                    listItem.SubItems.Add(item.Email)
                    listItem.SubItems.Add(item.Attachment)
                    listItem.SubItems.Add(item.WerkgeverNummer)
                    ' The Val(WgNr) <> 0 check keeps the first entry from counting as a change.
                    ' Example: for employer numbers 101, 101, 205 starting from an empty WgNr,
                    ' only the third entry sets the flag, because 205 differs from 101 and
                    ' Val("101") is not 0.
                    If item.WerkgeverNummer <> WgNr And Val(WgNr) <> 0 Then
                        erzijnmeerwgs = True
                    End If
                    ' WgNr and erzijnmeerwgs are not reset in this method, so their values carry
                    ' over to later calls.
                    WgNr = item.WerkgeverNummer
                    frm.lsv_Bijlages.Items.Add(listItem)
                Next
            Else
                'Een ander soort bijlage.
                frm.lsv_Bijlages.Columns.Add("Bijlage", frm.lsv_Bijlages.Width - 10)
                ' Only entry 0's listAttachments is shown. An empty listMailGegevens makes Item(0)
                ' throw, and the Catch reports it.
                For Each item In listMailGegevens.Item(0).listAttachments
                    frm.lsv_Bijlages.Items.Add(item)
                Next
            End If
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - FillListView"
            erPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the sender settings once the form is visible. If no sender exists yet, the user is
    ''' told and the new-sender flow starts at once; otherwise the sender given by Defaultje is
    ''' filled in.
    ''' </summary>
    Private Sub frm_Mail_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        'Dit is de beste plaats voor het laden van instellingen
        Try
            Me.BringToFront()
            ' An AfzLaatste of 0 is treated as "no sender created yet".
            If AfzLaatste = 0 Then
                lblAfzNr.Text = "0"
                'Er is nog geen afzender aangemaakt. Maak een nieuwe aan.
                MessageBox.Show("U dient uw eerste afzender aan te maken. Dat start nu.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnAfzNieuw_Click_1(sender, e)
            Else
                VulAfzender(Me.Defaultje)
            End If
            ' The form is brought to the front again because the message box and the new-sender
            ' flow can leave another window on top.
            Me.BringToFront()
        Catch ex As Exception
            erModule = "SyteRex - frm_Mail - frm_Mail_Shown"
            erPres()
        End Try
    End Sub

End Class
