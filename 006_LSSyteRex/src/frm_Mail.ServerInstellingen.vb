' Holds the mail-server and sender settings handlers of the mail form, along with the send path
' behind the Google sign-in button. The send path first stores the current sender data, then
' checks the SMTP settings, and finally sends either a bulk run or a single message, depending on
' cmdLine. Changing the server text switches the form between password-based SMTP and Google
' sign-in. Changing the sender address checks the Google token folder to see whether that address
' already has a stored login.
Imports SelnoDor
Imports System.IO
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Util.Store

Partial Public Class frm_Mail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub chk_Authenticatie_CheckedChanged_1(sender As Object, e As EventArgs) Handles chk_Authenticatie.CheckedChanged
        Try
            ' Resets the shared Fase and ErBnaam values in GeneralFunctions before any work, as
            ' the send handler also does.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' The username and password boxes stay editable only while authentication is checked.
            If chk_Authenticatie.Checked Then
                ' Alleen gebruikersnaam en wachtwoord invullen wanneer authenticatie gevraagd wordt:
                txt_UserName.Enabled = True
                txt_Password.Enabled = True
            Else
                txt_UserName.Enabled = False
                txt_Password.Enabled = False
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - chk_Authenticatie_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub chk_SSLUseStart_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SSLUseStart.CheckedChanged
    End Sub


    Private Sub txt_AfzEmail_Leave(sender As Object, e As EventArgs) Handles txt_AfzEmail.Leave
        Try
            ' If the address is invalid, the user is warned and focus goes back to the box; a
            ' failed Focus call is ignored.
            If GeneralFunctions.CheckEmail(txt_AfzEmail.Text, False) = False Then
                MessageBox.Show("Dit emailadres is niet geldig", "E-mailadres", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Try
                    txt_AfzEmail.Focus()
                Catch aEx As Exception
                End Try

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub LstServers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstServers.SelectedIndexChanged
    End Sub

    Private Sub btnShowList_Click(sender As Object, e As EventArgs) Handles btnShowList.Click
        Try
            ' On an empty list, setting SelectedIndex to 0 throws, and the outer Catch then skips
            ' the remaining steps, so the list is not shown.
            LstServers.Height = 147
            LstServers.SelectedIndex = 0
            LstServers.BringToFront()
            LstServers.Visible = True
            Try
                LstServers.Focus()
            Catch glfEx As Exception
            End Try
        Catch ex As Exception
        End Try

    End Sub


    Private Sub btnBccUitleg_Click(sender As Object, e As EventArgs) Handles btnBccUitleg.Click
        Try
            MessageBox.Show("Als u hier een BCC-adres invult, dan wordt deze bij elke e-mail die u verstuurt verzonden naar het gevulde BCC e-mail adres. Ongeacht de werkgever. Dit wordt vooral gebruikt wanneer uw verzonden e-mails niet bij de verzonden items komen van uw e-mailadres.", "BCC-gebruik", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub txt_Password_Leave(sender As Object, e As EventArgs) Handles txt_Password.Leave
        Try
            Dim fout As Boolean = False
            ' InStr returns a position above zero for a comma anywhere in the text; the box is
            ' then cleared and focused again.
            If InStr(txt_Password.Text, ",") > 0 Then
                MessageBox.Show("U mag geen komma gebruiken in een wachtwoord", "Wachtwoord", MessageBoxButtons.OK, MessageBoxIcon.Information)
                fout = True
            End If
            If fout Then
                txt_Password.Text = ""
                txt_Password.Focus()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txt_Password_TextChanged(sender As Object, e As EventArgs) Handles txt_Password.TextChanged
    End Sub

    Private Sub GoogleSignButton_Click(sender As Object, e As EventArgs) Handles GoogleSignButton.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' The sender number shown in lblAfzNr goes to SchrijfAfzenders, then
            ' ZetSchermOmNaarComponent and SchrijfAfzNaarBestand run in that order, all before the
            ' settings are checked or anything is sent.
            Dim afzNummer As Integer = GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            SchrijfAfzenders(afzNummer)
            ZetSchermOmNaarComponent()
            SchrijfAfzNaarBestand()
            If Me.mailInstellingen.smtpServer.Trim = "" Then MessageBox.Show("De mailserver is leeg. Maak eerst een mailserver/afzender aan via de knop Nieuw.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            GeneralFunctions.Fase = 429

            GeneralFunctions.Fase = 456
            Me.Cursor = Cursors.WaitCursor
            GeneralFunctions.Fase = 1
            cmd_SmtpSend.Text = "Moment a.u.b."
            GoogleSignButton.Enabled = False

            ' Nothing is sent unless CheckSmtpSettings returns True; in that case the buttons are
            ' still restored below.
            If CheckSmtpSettings() Then
                Select Case cmdLine
                    ' These four command lines go through SendBulkMail and set LaIsVerstuurd, and
                    ' the form stays open.
                    Case "SERIELA", "SERIEJO", "SERIEPRINTENSLIPS", "SERIEPRINTENKOSTPRIJS"
                        SendBulkMail(cmdLine)
                        LaIsVerstuurd = True
                    Case Else
                        ' Uses the first prepared mail, or a new empty objMailGegevens when
                        ' listMailGegevens has no entries.
                        Dim myMail As objMailGegevens = If(listMailGegevens.Any, listMailGegevens(0), New objMailGegevens)
                        If CreateAndSendMail(cmdLine, myMail) Then

                            ' When a file was added, used files are removed only if Delbests is
                            ' set; otherwise they are always removed.
                            If BestandToegevoegd = True Then
                                If Delbests Then VerwijderGebruikteBestanden(cmdLine)
                            Else
                                VerwijderGebruikteBestanden(cmdLine)
                            End If
                            MessageBox.Show("E-mail(s) is/zijn verstuurd.", "SyteRex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        Else

                            MessageBox.Show("Er is iets mis gegaan bij het verzenden van de mail. Code: SyteRex-GSB")

                        End If
                End Select
            End If
            ' Restores the button texts, enables both buttons and resets the cursor on every path
            ' that throws no exception.
            cmd_SmtpSend.Text = "Verstuur via &SMTP"
            cmd_SmtpSend.Enabled = True
            GoogleSignButton.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "SyteRex - frm_Mail - cmd_SmtpSend_Click"
            GeneralFunctions.ErPres()
            ' The same restore happens here, so an exception does not leave the buttons disabled
            ' or the wait cursor showing.
            Me.Cursor = Cursors.Default
            cmd_SmtpSend.Text = "Verstuur via &SMTP"
            cmd_SmtpSend.Enabled = True
            GoogleSignButton.Enabled = True

        End Try


    End Sub

    Private Sub txt_MailServer_TextChanged(sender As Object, e As EventArgs) Handles txt_MailServer.TextChanged
        GoogleSignButton.Visible = False
        cmd_SmtpSend.Visible = True
        txt_Password.Visible = True
        lbl_Password.Visible = True
        GoogleLabel.Visible = False


        ' The comparison is exact and case-sensitive; any other text, including different case or
        ' extra spaces, keeps the password fields and the SMTP button.
        If txt_MailServer.Text = "smtp.gmail.com" Then
            GoogleSignButton.Visible = True
            cmd_SmtpSend.Visible = False
            txt_Password.Visible = False
            lbl_Password.Visible = False
            GoogleLabel.Visible = True
        End If


    End Sub


    Private Sub txt_AfzEmail_TextChanged(sender As Object, e As EventArgs) Handles txt_AfzEmail.TextChanged
        ' Opens the default token folder of the Google auth library; fullPath False places the
        ' folder under the user's application data.
        Dim myDirectory As New FileDataStore(GoogleWebAuthorizationBroker.Folder, False)
        Dim DirLocation As New DirectoryInfo(myDirectory.FolderPath)

        GoogleLabel.Text = "Inloggen met:"
        ' The label stays "Inloggen met:" unless a stored token file name ends, after its first
        ' dash, with exactly the typed address.
        If DirLocation.EnumerateFiles().Any Then
            For Each bestand As FileInfo In DirLocation.EnumerateFiles()

                Dim BestandsNaam As String = bestand.Name
                Dim mark As String = "-"
                Dim Startpos As Integer = InStr(BestandsNaam, mark)
                If BestandsNaam.Substring(Startpos + (mark.Length - 1)) = txt_AfzEmail.Text Then GoogleLabel.Text = "Verstuur met:"
            Next

        End If



    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base Dispose runs even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
