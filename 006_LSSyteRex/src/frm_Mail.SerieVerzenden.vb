' Sends single items of a mail series, either through the Gmail API with a MimeKit-built message
' or over SMTP with MailBee, raising the caller's success and failure counters and appending each
' result to a log form. The body text box is filled from numbered template files or from a
' generated standard text. TekstGewijzigd and KnopNr, set by the template buttons and the
' TextChanged and GotFocus handlers, decide whether txt_Body_LostFocus saves an edit. BovenSend,
' kept by the send button's hover events, lets that same handler start the send. Sender accounts
' live in the Afzenders table, slots 1 to AfzLaatste with at most 20; lblAfzNr shows the current
' slot, which is saved before the form moves to another, and new or cleared slots are filled from
' Meelservers presets picked in LstServers.
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Gmail.v1.Data
Imports Google.Apis.Util.Store
Imports Google.Apis.Services
Imports System.Text
Imports MailBee.Security
Imports MailBee.SmtpMail
Imports MimeKit
Imports SelnoDor


Partial Public Class frm_Mail
    Inherits System.Windows.Forms.Form

#Region "edit van tijdelijke afzenders "


#End Region

#Region "standaardmailtekst invullen"

#End Region


#Region "verzend een mail vanuit een geplande reeks"

    ''' <summary>
    ''' Sends one item of a series through the Gmail API: the message is built with MimeKit,
    ''' serialized, base64url-encoded and sent as the authenticated user "me". tellerSuccesvol and
    ''' tellerFailed are ByRef, so the caller's running totals for the whole series grow with each
    ''' item, and every outcome is appended as a line to the log form. An unexpected exception goes
    ''' to the outer handler, which reports it without changing either counter.
    ''' </summary>
    Private Sub VerzendEenMailVanSerieGoogle(ByVal mailItem As objMailGegevens, ByVal frm As frm_MailLog, ByVal optie As String, ByRef tellerSuccesvol As Integer, ByRef tellerFailed As Integer)
        Try
            Dim gmailService As GmailService
            Dim bodyBuilder As BodyBuilder
            Dim message As MimeMessage
            Dim mixed As Multipart
            Dim messageString As String
            Dim body As String
            gmailService = New GmailService()
            bodyBuilder = New BodyBuilder()
            message = New MimeMessage()
            mixed = New Multipart("mixed")
            ' Sender name and address come from the form's sender fields, so every item goes out
            ' with whatever sender is shown when the series runs.
            message.From.Add(New MailboxAddress(txt_AfzNaam.Text, txt_AfzEmail.Text))
            Dim succesvol As Boolean
            ' The marker text is compared after ToUpper, so any casing of "Geen e-mail!" counts as
            ' a missing address and the item is logged as failed without contacting the server.
            If mailItem.Email.ToUpper = "GEEN E-MAIL!" Then
                tellerFailed += 1
                frm.txt_Log.Text &= "FOUT Wg: " & mailItem.WerkgeverNummer & If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " & mailItem.WerkNemerNaam) & " Geen e-mailadres" & Environment.NewLine
                ' Moving the caret to the end and scrolling keeps the newest log line in view;
                ' Refresh redraws the log form because the series runs synchronously and the form
                ' would otherwise not repaint between items.
                frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                frm.txt_Log.ScrollToCaret()
                frm.Refresh()
            Else
                ' Addresses rejected by GeneralFunctions.CheckEmail are logged and counted as
                ' failed before any message is built.
                If Not GeneralFunctions.CheckEmail(mailItem.Email, False) Then
                    tellerFailed += 1
                    frm.txt_Log.Text &= "FOUT Wg: " & mailItem.WerkgeverNummer & If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " & mailItem.WerkNemerNaam) & " Foutief e-mailadres" & Environment.NewLine
                    frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                    frm.txt_Log.ScrollToCaret()
                    frm.Refresh()
                Else
                    ' Recipients and Bcc are filled by the helpers before subject and body, which
                    ' depend on optie.
                    VulMailAanGoogle(message, mailItem)
                    VulMailBccGoogle(message)
                    Dim body2 As String = ""
                    ' For the three print options the subject ends with the attachment's file
                    ' name: for "C:\map\slip_12.pdf", LastIndexOf finds the last backslash and
                    ' Substring returns "slip_12.pdf"; a path with no backslash gives -1 + 1 = 0,
                    ' so the whole string is used. Only "SERIELA" builds its body from the item
                    ' via CreateBody; the other options take the body text box.
                    Select Case optie
                        Case "SERIELA"
                            body2 = CreateBody(mailItem)
                            message.Subject = "Loonaangifte " & mailItem.NaamTijdvak & " - " & mailItem.WerkgeverNummer
                        Case "SERIEPRINTENSLIPS"
                            body2 = txt_Body.Text
                            message.Subject = "Salarisspecificatie " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                        Case "SERIEPRINTENKOSTPRIJS"
                            body2 = txt_Body.Text
                            message.Subject = "Kostprijsspecificatie " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                        Case "SERIEJO"
                            body2 = txt_Body.Text
                            message.Subject = "Jaaropgaaf " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                        Case Else
                            body2 = txt_Body.Text
                            message.Subject = txt_Onderwerp.Text
                    End Select
                    bodyBuilder.TextBody = body2
                    ' The attachment is added by file path; an item without one is sent as text
                    ' only.
                    If Not mailItem.Attachment = Nothing Then
                        bodyBuilder.Attachments.Add(mailItem.Attachment)
                    End If

                    message.Body = bodyBuilder.ToMessageBody()

                    ' gmailService is replaced here by the authorised service from
                    ' SetOAuth2GmailSettings, fetched once per item.
                    gmailService = SetOAuth2GmailSettings()

                    Dim gmailMessage As New Google.Apis.Gmail.v1.Data.Message


                    ' The complete MIME message, headers and attachment included, is written to
                    ' memory, decoded as UTF-8 and passed through StringToBase64url, because the
                    ' Gmail API takes the whole raw message in base64url form in the Raw property.
                    Dim messageStream As New System.IO.MemoryStream()
                    message.WriteTo(messageStream)
                    Dim messageBytes As Byte() = messageStream.ToArray()
                    Dim MessageString2 As String = System.Text.Encoding.UTF8.GetString(messageBytes)
                    gmailMessage.Raw = StringToBase64url(MessageString2)
                    Dim okVerzonden As Boolean
                    okVerzonden = False
                    Try
                        ' Any exception from the send call is swallowed and only leaves
                        ' okVerzonden False, so a rejected request is counted and logged as a
                        ' failed item instead of ending the series.
                        gmailService.Users.Messages.Send(gmailMessage, "me").Execute()
                        okVerzonden = True
                    Catch ex As Exception

                    End Try
                    'verwijder de attachment
                    Dim st As System.IO.FileStream
                    ' Every FileStream in lstStreams is disposed after the send attempt, whether
                    ' or not it succeeded.
                    For Each st In lstStreams
                        st.Dispose()
                    Next
                    If okVerzonden Then
                        ' MailVerzonden is set on the item itself, so the caller can tell
                        ' afterwards which items of the series went out.
                        mailItem.MailVerzonden = True
                        tellerSuccesvol += 1
                        frm.txt_Log.Text &= "Wg: " & mailItem.WerkgeverNummer & If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " & mailItem.WerkNemerNaam) & "    mail verstuurd naar " & mailItem.Email & Environment.NewLine
                        frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                        frm.txt_Log.ScrollToCaret()
                        frm.Refresh()
                    Else
                        tellerFailed += 1
                        frm.txt_Log.Text &= "FOUT Wn: " & mailItem.WerkNemerNaam & " email " & mailItem.Email & Environment.NewLine
                        frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                        frm.txt_Log.ScrollToCaret()
                        frm.Refresh()
                    End If

                End If
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - VerzendEenMailVanSerieGoogle"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Sends one item of a series over SMTP with MailBee, with the same address checks, subjects,
    ''' counters and log lines as the Gmail path. A new Smtp object is made for each item and
    ''' disposed in Finally, so nothing is kept between items, also when an exception reaches the
    ''' error handler.
    ''' </summary>
    Private Sub VerzendEenMailVanSerie(ByVal mailItem As objMailGegevens, ByVal frm As frm_MailLog, ByVal optie As String, ByRef tellerSuccesvol As Integer, ByRef tellerFailed As Integer)
        Dim Smtp As MailBee.SmtpMail.Smtp = Nothing         ' Object for sending messages.
        Try
            Dim Server As MailBee.SmtpMail.SmtpServer ' Object for defining SMTP server settings.

            Server = New SmtpServer ' Create SmtpServer object
            ' The SmtpServer created on the line before is replaced by the one SetSMTPSettings
            ' returns.
            Server = SetSMTPSettings()
            Smtp = New MailBee.SmtpMail.Smtp
            Smtp.SmtpServers.Add(Server)
            ' Email and DisplayName are assigned after AsString, so the address and name typed in
            ' the sender fields are the ones that end up in From.
            Smtp.From.AsString = mailInstellingen.afzender 'van
            Smtp.From.Email = txt_AfzEmail.Text
            Smtp.From.DisplayName = txt_AfzNaam.Text 'vanaf naam
            ' One sending thread, so the component handles this item's message on its own before
            ' the next item is started.
            Smtp.MaxThreadCount = 1
            Dim succesvol As Boolean
            If mailItem.Email.ToUpper = "GEEN E-MAIL!" Then
                tellerFailed += 1
                frm.txt_Log.Text &= "FOUT Wg: " & mailItem.WerkgeverNummer & If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " & mailItem.WerkNemerNaam) & " Geen e-mailadres" & Environment.NewLine
                frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                frm.txt_Log.ScrollToCaret()
                frm.Refresh()
            Else
                If Not GeneralFunctions.CheckEmail(mailItem.Email, False) Then
                    tellerFailed += 1
                    frm.txt_Log.Text &= "FOUT Wg: " & mailItem.WerkgeverNummer & If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " & mailItem.WerkNemerNaam) & " Foutief e-mailadres" & Environment.NewLine
                    frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                    frm.txt_Log.ScrollToCaret()
                    frm.Refresh()
                Else
                    VulMailAan(Smtp, mailItem)
                    VulMailBcc(Smtp)

                    Select Case optie
                        Case "SERIELA"
                            Dim body As String = CreateBody(mailItem)
                            Smtp.BodyPlainText = body
                            Smtp.Message.Subject = "Loonaangifte " & mailItem.NaamTijdvak & " - " & mailItem.WerkgeverNummer
                        Case "SERIEPRINTENSLIPS"
                            Smtp.BodyPlainText = txt_Body.Text
                            Smtp.Message.Subject = "Salarisspecificatie " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                        Case "SERIEPRINTENKOSTPRIJS"
                            Smtp.BodyPlainText = txt_Body.Text
                            Smtp.Message.Subject = "Kostprijsspecificatie " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                        Case "SERIEJO"
                            Smtp.BodyPlainText = txt_Body.Text
                            Smtp.Message.Subject = "Jaaropgaaf " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                        Case Else
                            Smtp.BodyPlainText = txt_Body.Text
                            Smtp.Message.Subject = txt_Onderwerp.Text
                    End Select
                    If Not mailItem.Attachment = Nothing Then
                        ' Clearing first leaves exactly one attachment on the message, the one of
                        ' this item.
                        Smtp.Message.Attachments.Clear()
                        Smtp.Message.Attachments.Add(mailItem.Attachment)
                    End If
                    ' The Boolean result of Send picks the success or failure branch below.
                    succesvol = Smtp.Send
                    If succesvol Then
                        mailItem.MailVerzonden = True
                        tellerSuccesvol += 1
                        frm.txt_Log.Text &= "Wg: " & mailItem.WerkgeverNummer & If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " & mailItem.WerkNemerNaam) & "    mail verstuurd naar " & mailItem.Email & Environment.NewLine
                        frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                        frm.txt_Log.ScrollToCaret()
                        frm.Refresh()
                    Else
                        tellerFailed += 1
                        frm.txt_Log.Text &= "FOUT Wn: " & mailItem.WerkNemerNaam & " email " & mailItem.Email & Environment.NewLine
                        frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                        frm.txt_Log.ScrollToCaret()
                        frm.Refresh()
                    End If

                End If
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - VerzendEenMailVanSerie"
            GeneralFunctions.ErPres()
        Finally
            'Sluit smtp-verbinding af
            If Smtp IsNot Nothing Then Smtp.Dispose()
        End Try

    End Sub

#End Region

    Private Sub txt_Afzender_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btn_T1_Click(sender As Object, e As EventArgs) Handles btn_T1.Click
        Try

            ' Loading the template fires TextChanged, which sets TekstGewijzigd; resetting it
            ' afterwards marks the freshly loaded text as unchanged, so it is not written back
            ' unedited. KnopNr records which template an edit belongs to.
            LeesMailTekst(1)
            TekstGewijzigd = False
            KnopNr = 1
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T1_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Loads template MailNr from GeneralFunctions.Pad, named "mailtekst" plus the number plus
    ''' ".kop", so MailNr 3 reads "mailtekst3.kop". The body is cleared first, so a missing file
    ''' leaves an empty body instead of the previous template's text.
    ''' </summary>
    Private Sub LeesMailTekst(ByVal MailNr As Integer)
        Try
            Dim bestandsnaam As String = GeneralFunctions.Pad & "mailtekst" & MailNr.ToString & ".kop"
            ' ErBnaam holds the file name so the error handler can report it if reading fails.
            GeneralFunctions.ErBnaam = bestandsnaam
            ' TekstGetal remembers which template number was loaded last.
            TekstGetal = MailNr
            txt_Body.Text = ""
            If System.IO.File.Exists(bestandsnaam) Then
                'als bestand bestaat copieert
                Dim MyFile As System.IO.StreamReader
                MyFile = System.IO.File.OpenText(bestandsnaam)
                Dim FileText As String = MyFile.ReadToEnd()
                MyFile.Close()
                txt_Body.Text = FileText
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - LeesMailTekst"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub txt_Body_GotFocus(sender As Object, e As EventArgs) Handles txt_Body.GotFocus
        ' Focus entering the body starts a fresh edit, so only changes made during this focus
        ' count as edits.
        TekstGewijzigd = False
    End Sub
    Private Sub txt_Body_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Body.LostFocus
        Try
            Dim SaveOld As Boolean
            ' BovenSend is read before the save runs; when True the pointer was over the send
            ' button as focus left the body, and the send is started from here after any save.
            SaveOld = BovenSend
            ' Saves only when KnopNr is not 0; the T-buttons set 1 to 5, while btn_T0 sets 0 for
            ' the generated standard text, so that text is never passed to
            ' OpslaanMailTekstGewijzigd.
            If (TekstGewijzigd And KnopNr <> 0) Then
                OpslaanMailTekstGewijzigd()
            End If
            If SaveOld Then
                cmd_SmtpSend_Click(sender, e)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - Body_Lostfocus"
            GeneralFunctions.ErPres()
        End Try
    End Sub


    Private Sub txt_Body_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Body.TextChanged
        Try
            ' Any change sets the flag, including one made by code assigning txt_Body.Text.
            TekstGewijzigd = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - txt_Body_TextChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub btn_T2_Click(sender As Object, e As EventArgs) Handles btn_T2.Click
        Try

            LeesMailTekst(2)
            TekstGewijzigd = False
            KnopNr = 2
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T2_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub btn_T3_Click(sender As Object, e As EventArgs) Handles btn_T3.Click
        Try
            LeesMailTekst(3)
            TekstGewijzigd = False
            KnopNr = 3
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T3_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub btn_T4_Click(sender As Object, e As EventArgs) Handles btn_T4.Click
        Try
            LeesMailTekst(4)
            TekstGewijzigd = False
            KnopNr = 4
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T4_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub btn_T5_Click(sender As Object, e As EventArgs) Handles btn_T5.Click
        Try
            LeesMailTekst(5)
            TekstGewijzigd = False
            KnopNr = 5
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T5_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub btn_T0_Click(sender As Object, e As EventArgs) Handles btn_T0.Click
        Try
            ' Builds the standard text from a fixed greeting, one blank line and the BodyTekst of
            ' the first item in listMailGegevens; an empty list makes Item(0) throw and the error
            ' handler reports it.
            txt_Body.Text = "Geachte heer/mevrouw," & Environment.NewLine & Environment.NewLine & listMailGegevens.Item(0).BodyTekst
            ' KnopNr 0 blocks the LostFocus save, so this generated text never replaces a numbered
            ' template.
            KnopNr = 0
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T0_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Try
            MessageBox.Show(Me, "Message with Help file.",
               "Help Caption",
               MessageBoxButtons.OK,
               MessageBoxIcon.Question,
               MessageBoxDefaultButton.Button1,
               0,
               "https://support.example/kennisbank/fout-in-fase-2")
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btn_T0_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_SmtpSend_MouseHover(sender As Object, e As EventArgs) Handles cmd_SmtpSend.MouseHover
        ' BovenSend is True only while the pointer is over the send button; txt_Body_LostFocus
        ' reads it.
        BovenSend = True
    End Sub

    Private Sub cmd_SmtpSend_MouseLeave(sender As Object, e As EventArgs) Handles cmd_SmtpSend.MouseLeave
        BovenSend = False
    End Sub
    Private Sub GPoort_Leave(sender As Object, e As EventArgs) Handles GPoort.Leave
        Try
            ' Val reads the leading number of the port text, so "465 " counts as 465. Port 25
            ' checks chk_SSLUseStart and 465 clears it; any other port leaves the checkbox as it
            ' was.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If Val(GPoort.Text) = 25 Then
                chk_SSLUseStart.Checked = True
            ElseIf Val(GPoort.Text) = 465 Then
                chk_SSLUseStart.Checked = False
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - GPoort_Leave"
            GeneralFunctions.ErPres()
        End Try

    End Sub

#Region "nieuwe afzender invullen"

#End Region

    Private Sub btnAfzOpslaan_Click(sender As Object, e As EventArgs) Handles btnAfzOpslaan.Click
        Try
            ' Saves into slot AfzLaatste, the highest slot in use, not the slot shown in lblAfzNr.
            SchrijfAfzenders(AfzLaatste)
            btnAfzOpslaan.Enabled = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btnAfzOpslaan_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub grp_Instellingen_Leave(sender As Object, e As EventArgs) Handles grp_Twee.Leave
        Try
            ' Leaving this group writes the sender table to file.
            SchrijfAfzNaarBestand()
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail -  grp_Instellingen_Leave"
            GeneralFunctions.ErPres()
        End Try
    End Sub

#Region "serverlijst"
#End Region

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click

        Try
            Process.Start("https://support.example/kennisbank/e-mail-instellingen")
        Catch
            MessageBox.Show("Start internet niet gelukt")
        End Try


    End Sub

#Region "nieuwer afzender & aanpassen bestaande afzender invullen"



    ''' <summary>
    ''' Starts entering a new sender: the shown slot is saved, an empty slot is chosen and
    ''' LstServers is shown so a server preset can be copied into it. Fase is stepped through rising
    ''' values as the method goes on, leaving in GeneralFunctions the last stage reached.
    ''' </summary>
    Private Sub btnAfzNieuw_Click_1(sender As Object, e As EventArgs) Handles btnAfzNieuw.Click
        Try
            'sluit afzender in opslaan wanneer die aanwezig was
            GeneralFunctions.Fase = 50
            Dim AfzOud As Integer = GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            ' lblAfzNr 0 means no slot is shown, so there is nothing to save.
            If Not AfzOud = 0 Then SchrijfAfzenders(AfzOud)
            'Maak een nieuwe afzender aan of
            'vul met een gegeven servergegevens een nieuwe afzender of
            'wijzig een mailserver-setting in een oude afzender
            GeneralFunctions.Fase = 100
            GeneralFunctions.Fase = 200
            ' And binds tighter than Or, so this reads (name is "LEEG", or name and server both
            ' blank) and a slot is shown; the shown slot is then already empty and is reused
            ' without searching.
            If (txt_Naam.Text = "LEEG" Or txt_Naam.Text.Trim = "" And txt_MailServer.Text.Trim = "") And Not AfzOud = 0 Then
                'dit is beginsituatie bij keuze individuele afzender of wijziging van serversetting
                LstServers.Height = 147
                ' Index 0 is the blank first entry, which LstServers_Click ignores, so nothing is
                ' copied until a real preset is clicked.
                LstServers.SelectedIndex = 0
                LstServers.BringToFront()
                LstServers.Visible = True
                Try
                    LstServers.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
            'Hier komen we bij het vullen van een nieuwe afzender
            GeneralFunctions.Fase = 300
            Dim ok As Boolean = False
            Dim x As Integer = 0
            For x = 1 To AfzLaatste
                ' Same precedence: a slot is free when column 1 is "LEEG", or when columns 1 and 2
                ' are both empty; the first free slot from 1 upward is taken.
                If Afzenders(x, 1) = "LEEG" Or Afzenders(x, 1) = "" And Afzenders(x, 2) = "" Then
                    VulAfzender(x)
                    lblAfzNr.Text = x.ToString
                    ok = True
                    Exit For
                End If
            Next
            GeneralFunctions.Fase = 400
            If ok Then
                If x > AfzLaatste Then AfzLaatste = x
                VulAfzender(x)
                LstServers.Height = 147
                LstServers.SelectedIndex = 0
                LstServers.BringToFront()
                LstServers.Visible = True
                Try
                    LstServers.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            Else
                ' No free slot was found, so the list grows by one at AfzLaatste + 1.
                'Eerst testen op aantal afzenders
                If AfzLaatste >= 20 Then
                    ' At most 20 slots: with AfzLaatste at 20 and none free, the new sender is
                    ' refused and nothing changes.
                    MessageBox.Show("U kunt niet meer dan 20 afzenders bewaren. ")
                    Exit Sub
                End If
                ' With AfzLaatste 7, it becomes 8 and the new, empty slot 8 is shown and filled.
                AfzLaatste += 1
                lblAfzNr.Text = AfzLaatste.ToString
                VulAfzender(AfzLaatste)
                LstServers.Height = 147
                LstServers.SelectedIndex = 0
                LstServers.BringToFront()
                LstServers.Visible = True
                Try
                    LstServers.Focus()
                Catch ex As Exception
                End Try
            End If
            ' Reached only when the table had to grow, since the other paths leave through Exit
            ' Sub.
            GeneralFunctions.Fase = 500
            GeneralFunctions.Fase = 599

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btnAfzNieuw_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shown slot instead of removing it, so the numbers of later slots stay the same.
    ''' Name and address become "LEEG", which btnAfzNieuw treats as free, and the cleared slot is
    ''' then shown and written back.
    ''' </summary>
    Private Sub btnAfzKill_Click_1(sender As Object, e As EventArgs) Handles btnAfzKill.Click
        Try
            Dim AfzOud As Integer = GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            Afzenders(AfzOud, 1) = "LEEG"
            Afzenders(AfzOud, 2) = "LEEG"
            Afzenders(AfzOud, 7) = "1"
            Afzenders(AfzOud, 3) = ""   'gewone naam
            Afzenders(AfzOud, 4) = ""  'server naam
            Afzenders(AfzOud, 5) = ""  'geen gebruikersnaam
            Afzenders(AfzOud, 6) = ""  'geen wachtwoord
            Afzenders(AfzOud, 10) = ""  'geen gebruikersnaam2
            Afzenders(AfzOud, 11) = ""  'geen wachtwoord2
            Afzenders(AfzOud, 8) = ""  'geen poort
            Afzenders(AfzOud, 9) = "0"   'geen ssl
            Afzenders(AfzOud, 12) = "1"   'geen auth gewoon
            VulAfzender(AfzOud)
            GeneralFunctions.Fase = 100
            SchrijfAfzenders(AfzOud)

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btnAfzKill_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the shown slot to the table and to file, then moves on with wrap-around: with
    ''' AfzLaatste 4, slot 4 gives 5, which is above 4, so slot 1 is shown.
    ''' </summary>
    Private Sub btnAfzVolg_Click_1(sender As Object, e As EventArgs) Handles btnAfzVolg.Click
        Try
            Dim AfzOud As Integer
            AfzOud = GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            SchrijfAfzenders(AfzOud)
            SchrijfAfzNaarBestand()
            Dim AfzNieuw As Integer = GeneralFunctions.ConvertToInt32(lblAfzNr.Text) + 1
            If AfzNieuw > AfzLaatste Then
                AfzNieuw = 1
            End If
            VulAfzender(AfzNieuw)

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btnAfzVolg_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnAfzVolg: from slot 1 the new number is 0, below 1, so the last slot AfzLaatste
    ''' is shown.
    ''' </summary>
    Private Sub btnAfzVorig_Click_1(sender As Object, e As EventArgs) Handles btnAfzVorig.Click
        Try
            Dim AfzOud As Integer
            AfzOud = GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            SchrijfAfzenders(AfzOud)
            SchrijfAfzNaarBestand()
            Dim AfzNieuw As Integer = GeneralFunctions.ConvertToInt32(lblAfzNr.Text) - 1
            If AfzNieuw < 1 Then
                AfzNieuw = AfzLaatste
            End If
            VulAfzender(AfzNieuw)

        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - btnAfzVorig_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the picked server preset into the shown sender slot. SelectedIndex counts from 0 and
    ''' Meelservers is read from 1, so the blank first entry gives x = 1 and is ignored; no
    ''' selection gives x = 0 and is ignored too.
    ''' </summary>
    Private Sub LstServers_Click(sender As Object, e As EventArgs) Handles LstServers.Click
        Try
            LstServers.Visible = False
            'vul de afzenderlijst met de gekozen lijst
            Dim AfzeOud As Integer
            AfzeOud = GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            GeneralFunctions.Fase = 3
            Dim x As Integer = LstServers.SelectedIndex + 1
            If x > 1 Then 'index hoger dan eerste blanco
                GeneralFunctions.Fase = 5
                ' Preset columns 1 to 5 go to sender columns 1, 2, 7, 8 and 9; the other sender
                ' columns keep their values.
                Afzenders(AfzeOud, 1) = Meelservers(x, 1) 'zelfde naam
                Afzenders(AfzeOud, 2) = Meelservers(x, 2) 'ander emailadres
                Afzenders(AfzeOud, 7) = Meelservers(x, 3)
                Afzenders(AfzeOud, 8) = Meelservers(x, 4)
                Afzenders(AfzeOud, 9) = Meelservers(x, 5)
                VulAfzender(AfzeOud)
                GeneralFunctions.Fase = 7
                'pauzeer ook tussen afzenders
                lgs_PauzeTussenMails.Text = "1"
            End If
            GeneralFunctions.Fase = 8
            ' Redraws the form after the list is hidden and the fields are refilled.
            Refresh()
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - LstServers_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub


#End Region

End Class
