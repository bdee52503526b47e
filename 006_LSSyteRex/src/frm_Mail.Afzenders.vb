Imports System.IO
Imports System.IO.Directory
Imports SelnoDor.GeneralFunctions
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Gmail.v1.Data
Imports Google.Apis.Services
Imports Google.Apis.Util.Store
Imports System.Net.Mail
Imports MimeKit


Partial Public Class frm_Mail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starter points the help provider at lshelp13.chm and merges the user's settings when
    ''' multi-user mode is on. It then loads the mail server list into Meelservers and LstServers,
    ''' and the saved senders into Afzenders. Fase is raised step by step, and ErBnaam names the
    ''' file being opened, so the values in place when the Catch calls ErPres show how far loading
    ''' got.
    ''' </summary>
    Private Sub Starter()
        Try
            Dim myStream As StreamReader

            Fase = 0
            ErBnaam = ""

            Fase = 10
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"
            Fase = 20

            ' instellingen samenvoegen wanneer meerdere gebruikers
            If instellingen.multiUser = "199959" Then ' is multiUser ?
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            '* Mailservers inlezen.
            Fase = 30
            Dim TwTmp() As String
            Dim Lnr As Integer
            Lnr = 1
            ' Row 1 is always the "Zelf invullen" choice, so rows read from the file start at 2.
            ' If MAILSERVERS.FIX is absent, MSlaatste stays 1 and the list box shows only that
            ' entry.
            Meelservers(Lnr, 1) = "Zelf invullen"
            MSlaatste = Lnr
            If System.IO.File.Exists(Pad & "MAILSERVERS.FIX") Then
                Fase = 31
                ErBnaam = Pad & "MAILSERVERS.FIX"
                myStream = New StreamReader(ErBnaam)
                Using myStream
                    While myStream.EndOfStream = False
                        ' Each line is split on semicolons and needs at least five fields. A
                        ' shorter line raises IndexOutOfRangeException, which ends the whole
                        ' routine in the Catch, so the list box and the senders are not loaded.
                        TwTmp = myStream.ReadLine.Split(";"c)
                        Lnr = Lnr + 1
                        Meelservers(Lnr, 1) = TwTmp(0)
                        Meelservers(Lnr, 2) = TwTmp(1)
                        Meelservers(Lnr, 3) = TwTmp(2)
                        Meelservers(Lnr, 4) = TwTmp(3)
                        Meelservers(Lnr, 5) = TwTmp(4)
                    End While
                End Using
                MSlaatste = Lnr
            End If
            '** Mailservers in de listbox zetten
            Fase = 40
            ' Items are added in row order, so list box index i corresponds to Meelservers row i +
            ' 1.
            For Lnr = 1 To MSlaatste
                'Listbox vullings
                LstServers.Items.Add(Meelservers(Lnr, 1))
            Next Lnr

            '* Standaard afzenders.
            Fase = 50
            AfzLaatste = 0

            ' Rows 0 to 20, columns 0 to 11 of Afzenders are reset to empty strings before the
            ' file is read.
            For Lnr = 0 To 20
                For Idx As Integer = 0 To 11
                    Afzenders(Lnr, Idx) = ""
                Next
            Next

            Fase = 60
            Lnr = 0
            If File.Exists(Pad & "MailAfzs.kop") = True Then
                Fase = 61
                ErBnaam = Pad & "MailAfzs.kop"
                Dim afzs() As String
                Using afzStream As New StreamReader(ErBnaam)
                    While afzStream.EndOfStream = False
                        ' Each line holds twelve comma-separated fields, stored in columns 1 to 12
                        ' in the order SchrijfAfzNaarBestand writes them. Per VulAfzender: 1 name,
                        ' 2 server, 3 user, 4 password, 5 sender address, 6 sender name, 7
                        ' authentication flag, 8 port, 9 STARTTLS flag, 11 BCC, 12 pause. Fields
                        ' are not quoted, so a value containing a comma shifts every following
                        ' field when the file is read back.
                        afzs = afzStream.ReadLine.Split(","c)
                        Lnr = Lnr + 1
                        Afzenders(Lnr, 1) = afzs(0)
                        Afzenders(Lnr, 2) = afzs(1)
                        Afzenders(Lnr, 3) = afzs(2)
                        Afzenders(Lnr, 4) = afzs(3)
                        Afzenders(Lnr, 5) = afzs(4)
                        Afzenders(Lnr, 6) = afzs(5)
                        Afzenders(Lnr, 7) = afzs(6)
                        Afzenders(Lnr, 8) = afzs(7)
                        Afzenders(Lnr, 9) = afzs(8)
                        Afzenders(Lnr, 10) = afzs(9)
                        Afzenders(Lnr, 11) = afzs(10)
                        Afzenders(Lnr, 12) = afzs(11)
                    End While
                End Using
                ' AfzLaatste is the number of rows loaded, counted from 1, and is the upper bound
                ' SchrijfAfzNaarBestand saves.
                AfzLaatste = Lnr
            End If

            '** Vul TextBoxen met teksten
            Fase = 70
            ' With no saved senders the label reads "0". cmd_SmtpSend_Click then writes the screen
            ' into row 0, which SchrijfAfzNaarBestand does not save because it starts at row 1.
            If AfzLaatste = 0 Then
                lblAfzNr.Text = "0"
            End If


            Fase = 99
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - Starter"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Copies row ffNr of Afzenders into the controls and stores ffNr in lblAfzNr.
    ''' cmd_SmtpSend_Click reads that label to know which row to write back. The "1"/"0" flags
    ''' written by SchrijfAfzenders are turned back into check box states through ConvertToInt32 and
    ''' ConvertToBoolean.
    ''' </summary>
    Sub VulAfzender(ByVal ffNr As Integer)
        Try
            Fase = 1
            txt_Naam.Text = Afzenders(ffNr, 1)
            txt_MailServer.Text = Afzenders(ffNr, 2)
            chk_Authenticatie.Checked = ConvertToBoolean(ConvertToInt32(Afzenders(ffNr, 7)))
            txt_UserName.Text = Afzenders(ffNr, 3)
            txt_Password.Text = Afzenders(ffNr, 4)
            txt_AfzEmail.Text = Afzenders(ffNr, 5)
            txt_AfzNaam.Text = Afzenders(ffNr, 6)
            txt_BCC.Text = Afzenders(ffNr, 11)
            GPoort.Text = Afzenders(ffNr, 8)
            chk_SSLUseStart.Checked = ConvertToBoolean(ConvertToInt32(Afzenders(ffNr, 9)))
            lgs_PauzeTussenMails.Text = Afzenders(ffNr, 12)

            lblAfzNr.Text = ffNr.ToString
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulAfzender"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors VulAfzender in the other direction and changes only the in-memory array;
    ''' SchrijfAfzNaarBestand persists it. Check boxes become "1" or "0". AfzLaatste is not changed
    ''' here, so a row numbered above AfzLaatste is kept in memory but never written to the file.
    ''' </summary>
    Sub SchrijfAfzenders(ByVal ffnr As Integer)
        Try
            Fase = 1
            Afzenders(ffnr, 1) = txt_Naam.Text
            Afzenders(ffnr, 2) = txt_MailServer.Text
            If chk_Authenticatie.Checked Then
                Afzenders(ffnr, 7) = "1"
            Else
                Afzenders(ffnr, 7) = "0"
            End If
            Afzenders(ffnr, 3) = txt_UserName.Text
            Afzenders(ffnr, 4) = txt_Password.Text
            Afzenders(ffnr, 5) = txt_AfzEmail.Text
            Afzenders(ffnr, 6) = txt_AfzNaam.Text
            Afzenders(ffnr, 11) = txt_BCC.Text
            Afzenders(ffnr, 8) = GPoort.Text
            If chk_SSLUseStart.Checked Then
                Afzenders(ffnr, 9) = "1"
            Else
                Afzenders(ffnr, 9) = "0"
            End If
            Afzenders(ffnr, 12) = lgs_PauzeTussenMails.Text



        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - SchrijfAfzenders"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' File.CreateText replaces the whole file with rows 1 to AfzLaatste. Fields 1 to 11 each get a
    ''' trailing comma and field 12 none, giving exactly eleven commas per line, so Starter's Split
    ''' yields twelve parts. For example, a row with only name "A" becomes "A,,,,,,,,,,,".
    ''' </summary>
    Sub SchrijfAfzNaarBestand()
        Try
            Fase = 100
            ErBnaam = Pad & "MailAfzs.kop"
            Dim myStream As StreamWriter = File.CreateText(ErBnaam)

            Dim lijnBuffer As String = ""
            For fnr As Integer = 1 To AfzLaatste
                lijnBuffer = ""
                For ffNr As Integer = 1 To 11
                    lijnBuffer = lijnBuffer & Afzenders(fnr, ffNr) & ","
                Next
                lijnBuffer = lijnBuffer & Afzenders(fnr, 12)
                myStream.WriteLine(lijnBuffer)
            Next fnr

            myStream.Flush()
            myStream.Close()
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - SchrijfAfzNaarBestand"
            ErPres()
        End Try
    End Sub

    '* Zet een tekstveld string in een getal.
    Private Function convertToLI(ByVal ffS As String) As Integer
        ' Val reads the leading number of the text, and the result is mapped to an index: 587
        ' gives 1, 465 gives 2, 2626 gives 3, anything else gives 0. For example, "465" returns 2,
        ' and "abc" makes Val return 0, so the result is 0.
        Dim functie As Integer = 0
        Try
            Dim ffV As Double
            ffV = Val(ffS)
            If ffV = 587 Then
                functie = 1
            Else
                If ffV = 465 Then
                    functie = 2
                Else
                    If ffV = 2626 Then
                        functie = 3
                    Else
                        functie = 0
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - convertToLI"
            ErPres()
        End Try

        ' Assigning to the function name sets the return value, so after an exception the caller
        ' still gets functie as it stood.
        convertToLI = functie
    End Function

    ''' <summary>
    ''' Closing checks the mail server field first. Answering Yes puts focus on the field and
    ''' returns with the form still open; answering No sets LeaveZonderOpslaan and closes.
    ''' </summary>
    Private Sub cmd_Einde_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            If txt_MailServer.Text.Trim() = "" Then
                If MessageBox.Show("Veld Mailserver is leeg. Wilt u dat invullen? Anders wordt dit niet opgeslagen.", "Einde", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Try
                        txt_MailServer.Focus()
                    Catch ex As Exception

                    End Try
                    Return
                Else
                    LeaveZonderOpslaan = True
                    Me.Close()
                    QuitApplication()
                End If

            End If


            ' Versterking mailinstellingen (Ticket #18184)
            mailInstellingen.smtpServer = txt_MailServer.Text.Trim()
            mailInstellingen.smtpGebruikersNaam = txt_UserName.Text.Trim()
            mailInstellingen.smtpWachtWoord = txt_Password.Text.Trim()

            ' CheckEmail decides where the text goes: a valid address becomes afzender, and any
            ' other text is stored as afzenderDisplayName, leaving afzender as it was.
            If CheckEmail(txt_AfzEmail.Text, False) Then
                mailInstellingen.afzender = txt_AfzEmail.Text
            Else
                mailInstellingen.afzenderDisplayName = txt_AfzEmail.Text
            End If

            ' poortIndex receives the raw port text, not the index that convertToLI would produce.
            ' Unlike ZetSchermOmNaarComponent, this handler does not copy CC or BCC.
            mailInstellingen.poortIndex = GPoort.Text
            mailInstellingen.authenticatie = chk_Authenticatie.Checked
            mailInstellingen.tlsStart = chk_SSLUseStart.Checked

            Me.Close()
            QuitApplication()
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Before the file dialog opens, the handler tries to start it in a folder derived from the
    ''' first attachment path. Then it adds the chosen file and asks whether attachments should be
    ''' deleted after sending.
    ''' </summary>
    Private Sub cmd_Toevoegen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Toevoegen.Click
        Dim FirstEmail As String
        Dim postjaar As String
        Dim postPunt As Integer

        Try
            Fase = 0
            ErBnaam = ""

            Try

                FirstEmail = ""
                For Each TwTmp As String In listMailGegevens(0).listAttachments
                    FirstEmail = TwTmp
                    Exit For
                Next

                postjaar = "logisal" & ditJaar.ToString
                ' The marker is "logisal" plus ditJaar; with a four-digit value it is 11
                ' characters long. InStr returns a 1-based position p, and Substring(p + 11, 3)
                ' skips the marker plus one separator. For example, with "c:\logisal" & ditJaar &
                ' "\042\a.pdf", p is 4 and Substring(15, 3) gives "042".
                postPunt = InStr(FirstEmail.ToLower, postjaar)
                If postPunt > 0 Then
                    WgNr = FirstEmail.Substring(postPunt + 11, 3)
                    LeesWgStam()
                    ' WG(36), filled by LeesWgStam for WgNr, becomes the start folder only if
                    ' Directory.Exists confirms it. The empty inner Catch means no attachments, or
                    ' a path too short for Substring, just leaves the dialog's default folder.
                    If Exists(WG(36)) Then
                        ofd_BestandToevoegen.InitialDirectory = WG(36)
                    End If
                End If
            Catch exL As Exception

            End Try

            Dim lvItem As ListViewItem
            If ofd_BestandToevoegen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The file is appended to both the list view and
                ' listMailGegevens(0).listAttachments, which keeps list view index i equal to
                ' attachment index i. cmd_Verwijder_Click relies on that.
                lvItem = New ListViewItem(ofd_BestandToevoegen.FileName)
                lsv_Bijlages.Items.Add(lvItem)
                ' ook toevoegen aan mailbestandlijst
                listMailGegevens(0).listAttachments.Add(ofd_BestandToevoegen.FileName)
                BestandToegevoegd = True
            End If
            'werkfile voor alle bestanden.
            Delbests = False
            ' The question is asked even if the dialog was cancelled, and each click resets
            ' Delbests, so the last answer counts. cmd_SmtpSend_Click reads Delbests only when
            ' BestandToegevoegd is True.
            MessKop = "Uw bestanden"
            MessBody = "Wilt u dat de bestanden (na het versturen) worden verwijderd? "
            If MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                Delbests = True
            End If

        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - cmd_Toevoegen_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Only the first selected item is removed. Its index is taken before removal and then used to
    ''' remove the matching entry from listAttachments.
    ''' </summary>
    Private Sub cmd_Verwijder_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd_Verwijder.Click
        Try
            Fase = 0
            ErBnaam = ""

            If lsv_Bijlages.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer de bijlage die verwijderd moet worden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim lvi As Integer
                lvi = lsv_Bijlages.Items.IndexOf(lsv_Bijlages.SelectedItems(0))
                lsv_Bijlages.SelectedItems(0).Remove()
                listMailGegevens(0).listAttachments.RemoveAt(lvi)
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - cmd_Verwijder_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears both the list view and the attachment list so their indexes stay aligned.
    ''' </summary>
    Private Sub cmd_VerwijderAll_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd_VerwijderAll.Click
        Try
            Fase = 0
            ErBnaam = ""

            lsv_Bijlages.Items.Clear()
            listMailGegevens(0).listAttachments.Clear()
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - cmd_VerwijderAll_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' In SERIELA mode, a click on row n asks about "regel n + 1", removes listMailGegevens entry
    ''' n, rebuilds the view with FillListView and scrolls to the row above. For example, clicking
    ''' the third row removes index 2 and shows index 1. If nothing is selected, SelectedItems(0)
    ''' throws and the Catch handles it.
    ''' </summary>
    Private Sub lsv_Bijlages_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lsv_Bijlages.Click
        Try
            Fase = 0
            ErBnaam = ""

            If lsv_Bijlages.Items.Count = 0 Then
                Exit Sub
            End If

            If cmdLine = "SERIELA" Then
                Dim lvi As Integer = lsv_Bijlages.Items.IndexOf(lsv_Bijlages.SelectedItems(0))
                If MessageBox.Show("Wilt u regel " & CStr(1 + lvi) & " verwijderen?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                    listMailGegevens.RemoveAt(lvi)
                    FillListView(Me, cmdLine)
                    If lvi > 0 Then
                        lsv_Bijlages.EnsureVisible(lvi - 1)
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - lsv_Bijlages_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' On Yes, TekstGetal 1 to 5 selects Pad &amp; "mailtekst1.kop" through "mailtekst5.kop"; for
    ''' example, 3 gives mailtekst3.kop. Any other TekstGetal keeps the text only in
    ''' listMailGegevens(0).BodyTekst and writes no file. On No nothing is stored.
    ''' </summary>
    Private Sub OpslaanMailTekstGewijzigd()
        Try

            If MessageBox.Show("Wilt u de tekst opslaan?", "Mail tekst gewijzigd.", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                Dim fName As String
                fName = Pad & "mailtekst"
                Select Case TekstGetal
                    Case 1 : fName = fName & "1.kop"
                    Case 2 : fName = fName & "2.kop"
                    Case 3 : fName = fName & "3.kop"
                    Case 4 : fName = fName & "4.kop"
                    Case 5 : fName = fName & "5.kop"
                    Case Else
                        listMailGegevens(0).BodyTekst = txt_Body.Text
                        Exit Sub
                End Select
                ErBnaam = fName
                ' This StreamWriter constructor overwrites the file, and WriteLine adds a trailing
                ' line break after the body.
                Dim myStream As StreamWriter = New StreamWriter(fName)
                myStream.WriteLine(txt_Body.Text)
                myStream.Close()
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - OpslaanMailTekstGewijzigd"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the screen into mailInstellingen, including CC and BCC. The server text is not
    ''' trimmed here, although cmd_SmtpSend_Click tests it with Trim.
    ''' </summary>
    Public Sub ZetSchermOmNaarComponent()
        Try
            mailInstellingen.smtpServer = txt_MailServer.Text
            mailInstellingen.smtpGebruikersNaam = txt_UserName.Text.Trim()
            mailInstellingen.smtpWachtWoord = txt_Password.Text.Trim()

            If CheckEmail(txt_AfzEmail.Text, False) Then
                mailInstellingen.afzender = txt_AfzEmail.Text
            Else
                mailInstellingen.afzenderDisplayName = txt_AfzEmail.Text
            End If

            mailInstellingen.poortIndex = GPoort.Text
            mailInstellingen.authenticatie = chk_Authenticatie.Checked
            mailInstellingen.tlsStart = chk_SSLUseStart.Checked
            mailInstellingen.bcc = txt_BCC.Text
            mailInstellingen.cc = txt_CC.Text
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - ZetSchermOmNaarComponent"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Writes the screen into sender row lblAfzNr, copies it into mailInstellingen and saves
    ''' MailAfzs.kop, all before any sending, so edits persist even if sending fails. An empty
    ''' server only triggers a notice; CheckSmtpSettings decides whether anything is sent.
    ''' </summary>
    Private Sub cmd_SmtpSend_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd_SmtpSend.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The label holds the row set by VulAfzender; "0" means row 0, which is not saved to
            ' file.
            Dim afzNr As Integer = ConvertToInt32(lblAfzNr.Text)

            SchrijfAfzenders(afzNr)
            ZetSchermOmNaarComponent()
            SchrijfAfzNaarBestand()

            If (mailInstellingen.smtpServer.Trim() = "") Then
                MessageBox.Show("De mailserver is leeg. Maak eerst een mailserver/afzender aan via de knop Nieuw.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Fase = 1 is the value in effect while sending, because the two assignments before it
            ' are overwritten at once.
            Fase = 429
            Fase = 456
            Me.Cursor = Cursors.WaitCursor
            Fase = 1
            cmd_SmtpSend.Text = "Moment a.u.b."
            cmd_SmtpSend.Enabled = False
            If CheckSmtpSettings() Then
                Select Case cmdLine
                    ' These four commands go to SendBulkMail and set LaIsVerstuurd. Every other
                    ' command sends a single mail built from listMailGegevens(0).
                    Case "SERIELA", "SERIEJO", "SERIEPRINTENSLIPS", "SERIEPRINTENKOSTPRIJS"
                        SendBulkMail(cmdLine)
                        LaIsVerstuurd = True
                    Case Else
                        If CreateAndSendMail(cmdLine, listMailGegevens(0)) Then
                            ' Files are deleted when no file was added by hand, or when one was
                            ' added and the user chose deletion. They are kept only when files
                            ' were added and deletion was declined.
                            If BestandToegevoegd Then
                                If Delbests Then
                                    VerwijderGebruikteBestanden(cmdLine)
                                End If
                            Else
                                VerwijderGebruikteBestanden(cmdLine)
                            End If
                            MessageBox.Show("E-mail(s) is/zijn verstuurd.", "SyteRex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        End If
                End Select
            End If
            ' The button and cursor are restored when CheckSmtpSettings fails or a single send
            ' returns False, leaving the form open. The Catch restores them as well.
            cmd_SmtpSend.Text = "Verstuur via &SMTP"
            cmd_SmtpSend.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - cmd_SmtpSend_Click"
            ErPres()

            Me.Cursor = Cursors.Default
            cmd_SmtpSend.Text = "Verstuur via &SMTP"
            cmd_SmtpSend.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Vul de e-mail geadresseerde
    ''' </summary>
    ''' <param name="mailItem">e-mailgegevens opgegeven, vul dan met deze waarden ipv de standaard waarden.</param>

    Private Sub VulMailAan(ByRef mail As MailBee.SmtpMail.Smtp, Optional ByVal mailItem As SelnoDor.objMailGegevens = Nothing)
        ' Without mailItem, addresses from txt_Aan are appended to the existing To list. With
        ' mailItem, To is cleared first, so reusing one Smtp object per recipient does not pile up
        ' addresses. Parts are not trimmed: "a; b" adds "a" and " b".
        Try
            Fase = 0
            ErBnaam = ""

            'Aan vullen met standaard?
            If mailItem Is Nothing Then
                If (txt_Aan.Text.Trim.Length > 0) Then
                    For Each aanItem As String In txt_Aan.Text.Split(";"c)
                        mail.To.Add(aanItem)
                    Next
                End If
            Else
                'Specifieke opdracht aan mail toevoegen.
                mail.To.Clear()
                For Each aanItem As String In mailItem.Email.Split(";"c)
                    mail.To.Add(aanItem)
                Next aanItem
            End If

        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulMailAan"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Vul de e-mail geadresseerde
    ''' </summary>
    ''' <param name="mailItem">e-mailgegevens opgegeven, vul dan met deze waarden ipv de standaard waarden.</param>

    Private Sub VulMailAanGoogle(ByRef mail As MimeKit.MimeMessage, Optional ByVal mailItem As SelnoDor.objMailGegevens = Nothing)
        ' Same rules as VulMailAan, for a MimeKit message; each part becomes a MailboxAddress with
        ' an empty display name.
        Try
            Fase = 0
            ErBnaam = ""

            'Aan vullen met standaard?
            If mailItem Is Nothing Then
                If (txt_Aan.Text.Trim.Length > 0) Then
                    For Each aanItem As String In txt_Aan.Text.Split(";"c)
                        mail.To.Add(New MailboxAddress("", aanItem))
                    Next
                End If
            Else
                'Specifieke opdracht aan mail toevoegen.
                mail.To.Clear()
                For Each aanItem As String In mailItem.Email.Split(";"c)
                    mail.To.Add(New MailboxAddress("", aanItem))
                Next aanItem
            End If

        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulMailAan"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Splits txt_CC on semicolons and appends each part to Cc without clearing it first. A blank
    ''' or whitespace-only field adds nothing.
    ''' </summary>
    Private Sub VulMailCc(ByRef mail As MailBee.SmtpMail.Smtp)
        Try
            Fase = 0
            ErBnaam = ""

            If (txt_CC.Text.Trim.Length > 0) Then
                For Each aanItem As String In txt_CC.Text.Split(";"c)
                    mail.Cc.Add(aanItem)
                Next
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulMailCc"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' MimeKit counterpart of VulMailCc, wrapping each part in a MailboxAddress with an empty
    ''' display name.
    ''' </summary>
    Private Sub VulMailCcGoogle(ByRef mail As MimeKit.MimeMessage)
        Try
            Fase = 0
            ErBnaam = ""

            If (txt_CC.Text.Trim.Length > 0) Then
                For Each aanItem As String In txt_CC.Text.Split(";"c)
                    mail.Cc.Add(New MailboxAddress("", aanItem))
                Next
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulMailCc"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Splits txt_BCC on semicolons and appends each part to Bcc, skipping a blank field. Existing
    ''' entries are kept.
    ''' </summary>
    Private Sub VulMailBcc(ByRef mail As MailBee.SmtpMail.Smtp)
        Try
            Fase = 0
            ErBnaam = ""

            If (txt_BCC.Text.Trim.Length > 0) Then
                For Each aanItem As String In txt_BCC.Text.Split(";"c)
                    mail.Bcc.Add(aanItem)
                Next
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulMailBcc"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' MimeKit counterpart of VulMailBcc, with the same skip rule for a blank field.
    ''' </summary>
    Private Sub VulMailBccGoogle(ByRef mail As MimeKit.MimeMessage)
        Try
            Fase = 0
            ErBnaam = ""

            If (txt_BCC.Text.Trim.Length > 0) Then
                For Each aanItem As String In txt_BCC.Text.Split(";"c)
                    mail.Bcc.Add(New MailboxAddress("", aanItem))
                Next
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - VulMailBcc"
            ErPres()
        End Try
    End Sub

End Class
