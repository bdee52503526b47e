Imports System.Reflection
Imports LS_SyteRex
Imports MimeKit

''' <summary>
''' SyteRex's jobs on its main form, with the sender pointed at the local SMTP stand-in
''' (stubs/smtp), the Gmail stand-in's folder and a stand-in for the user's mail program.
''' </summary>
<Collection("SelnoDor")>
Public Class SyteRexTests
    Implements IDisposable

    ''' <summary>
    ''' MaakDataMap runs as a field initializer, so it runs before the constructor body and its
    ''' ReadFile call.
    ''' </summary>
    Private ReadOnly map As String = MaakDataMap()
    Private ReadOnly ontvangen As String = Pad & "ontvangen"
    Private ReadOnly poort As Integer = VrijePoort()
    Private ReadOnly smtp As Process

    Public Sub New()
        instellingen.ReadFile()
        ' loginNaam is cleared, so the WriteFile and ReadFile calls in the tests all pass Nothing
        ' as the user.
        gebruiker.loginNaam = Nothing
        Dim root As String = Path.Combine(Path.GetDirectoryName(GetType(SyteRexTests).Assembly.Location), "..", "..", "..")
        smtp = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"""{Path.Combine(root, "stubs", "smtp", "smtp_standin.py")}"" {poort} ""{ontvangen}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        smtp.StandardOutput.ReadLine()
        ' The Gmail path writes its message into Pad & "gmail", which the Gmail test reads.
        Environment.SetEnvironmentVariable("SELNODOR_GMAIL_MAP", Pad & "gmail")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Pad & "config")
        Directory.CreateDirectory(Pad & "bin")
        ' A fake xdg-open script writes its first argument to geopend.txt. Putting Pad/bin at the
        ' front of PATH makes this script the one found.
        File.WriteAllText(Pad & "bin/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" > """ & Pad & "geopend.txt""" & vbLf)
        ' WaitForExit makes sure the script is executable before any test can call it.
        Process.Start("chmod", "+x """ & Pad & "bin/xdg-open""").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Pad & "bin:" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        smtp.Kill()
    End Sub

    ''' <summary>
    ''' Binding to port 0 makes the system pick a free port. Stopping the listener leaves that port
    ''' with nothing listening, which the failure test uses as an unreachable server.
    ''' </summary>
    Private Shared Function VrijePoort() As Integer
        Dim luisteraar As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        luisteraar.Start()
        VrijePoort = CType(luisteraar.LocalEndpoint, Net.IPEndPoint).Port
        luisteraar.Stop()
    End Function

    ''' <summary>One sender in MailAfzs.kop: name,server,user,password,email,name,auth,port,starttls,-,bcc,pause.</summary>
    Private Sub Afzender(server As String, poortNr As Integer)
        File.WriteAllText(Pad & "MailAfzs.kop", $"Lokaal,{server},,,kantoor@example.org,Kantoor,0,{poortNr},0,,archief@example.org,0")
    End Sub

    ''' <summary>The single mail that a print form hands over, with two attachments in map (default Pad).</summary>
    Private Function EenMail(Optional map As String = Nothing) As String()
        ' If(map, Pad) uses Pad when no folder is given, so the default is Pad & "loonstaat.pdf"
        ' and Pad & "extra.pdf".
        Dim bijlagen As String() = {If(map, Pad) & "loonstaat.pdf", If(map, Pad) & "extra.pdf"}
        ' The content names the file after its last \ or /. A path ending in \loonstaat.pdf
        ' therefore gets "inhoud van loonstaat.pdf", the text the SMTP test decodes.
        For Each bijlage In bijlagen : File.WriteAllText(bijlage, "inhoud van " & bijlage.Substring(bijlage.LastIndexOfAny({"\"c, "/"c}) + 1)) : Next
        Dim mail As New objMailGegevens With {.Email = "jan@example.org", .Onderwerp = "Loonstaat", .BodyTekst = "Zie bijlage."}
        mail.listAttachments.AddRange(bijlagen)
        ' The mail is handed over with the MaakMail option, the way a print form does it.
        Call New objMailGegevens().WriteFile(New List(Of objMailGegevens) From {mail}, objMailGegevens.eOptie.MaakMail, gebruiker.loginNaam)
        Return bijlagen
    End Function

    Private Shared Function Toon(schakelaar As String) As frm_Mail
        ' StarterAlGedaan is reset before each new form is shown.
        StarterAlGedaan = False
        Dim frm As New frm_Mail
        ' The private field cmdLine is set by reflection to stand for the command line. Values
        ' used are "INSTELLINGEN", "SERIEPRINTENSLIPS", "SERIELA", or "" for a single mail.
        GetType(frm_Mail).GetField("cmdLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, schakelaar)
        MetMeldingenDicht(Sub()
                              frm.Show()
                              Application.DoEvents()
                          End Sub)
        Return frm
    End Function

    Private Function Berichten() As MimeMessage()
        ' Before anything is received the folder may not exist, and that counts as no messages.
        If Not Directory.Exists(ontvangen) Then Return {}
        ' Messages are sorted by file name so callers see them in a fixed order.
        Return Directory.GetFiles(ontvangen).OrderBy(Function(f) f).Select(Function(f) MimeMessage.Load(f)).ToArray()
    End Function

    <Fact>
    Public Sub Instellingen_NieuweAfzenderUitSjabloon_WordtBewaard()
        File.WriteAllText(Pad & "MAILSERVERS.FIX", "Lokaal;127.0.0.1;0;2525;0")
        Dim frm As frm_Mail = Toon("INSTELLINGEN")
        Assert.True(frm.LstServers.Visible)
        frm.LstServers.SelectedIndex = 1
        ' Setting SelectedIndex raises SelectedIndexChanged, not Click. OnClick is invoked through
        ' reflection so the template is taken over as a user's click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.LstServers, {EventArgs.Empty})
        frm.txt_AfzEmail.Text = "kantoor@example.org"
        frm.txt_AfzNaam.Text = "Kantoor"
        frm.cmd_Einde.PerformClick()
        ' The stored sender is comma-separated. The template fills name, server, auth, port and
        ' starttls; the form fills the e-mail and name; user, password and bcc stay empty, and the
        ' last field is 1.
        Assert.Equal("Lokaal,127.0.0.1,,,kantoor@example.org,Kantoor,0,2525,0,,,1", File.ReadAllLines(Pad & "MailAfzs.kop").Single)
        Assert.Equal("01", File.ReadAllLines(Pad & "Maillaatste.kop").Single)
    End Sub

    <Fact>
    Public Sub EenMail_ViaSmtp_KomtAanEnDeGebruikteBestandenGaanWeg()
        Afzender("127.0.0.1", poort)
        ' The report programs join the folder and the file name with a backslash.
        Dim bijlagen As String() = EenMail(Pad.TrimEnd("/"c) & "\")
        Dim frm As frm_Mail = Toon("")
        frm.txt_CC.Text = "cc@example.org"
        ' Removing the second attachment leaves only loonstaat.pdf to send.
        frm.lsv_Bijlages.Items(1).Selected = True
        frm.cmd_Verwijder.PerformClick()
        MetMeldingenDicht(Sub() frm.cmd_SmtpSend.PerformClick())

        Dim bericht As MimeMessage = Berichten.Single
        Assert.Equal("jan@example.org", bericht.To.Mailboxes.Single.Address)
        Assert.Equal("cc@example.org", bericht.Cc.Mailboxes.Single.Address)
        Assert.Contains("archief@example.org", bericht.Headers("X-Envelope-To"))
        Assert.Equal("kantoor@example.org", bericht.From.Mailboxes.Single.Address)
        Assert.Equal("Loonstaat", bericht.Subject)
        Assert.Contains("Zie bijlage.", bericht.TextBody)
        ' The backslash-joined path still gives the bare name loonstaat.pdf as the attachment
        ' name.
        Dim bijlage As MimePart = bericht.Attachments.Cast(Of MimePart).Single
        Assert.Equal("loonstaat.pdf", bijlage.FileName)
        Dim inhoud As New MemoryStream
        bijlage.Content.DecodeTo(inhoud)
        Assert.Equal("inhoud van loonstaat.pdf", System.Text.Encoding.UTF8.GetString(inhoud.ToArray))
        ' After a successful send, the sent attachment and emeel.txt are deleted. The removed
        ' extra.pdf stays, and the form closes itself.
        Assert.False(File.Exists(bijlagen(0)))
        Assert.True(File.Exists(bijlagen(1)))
        Assert.False(File.Exists(Pad & "emeel.txt"))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub EenMail_ServerOnbereikbaar_MeldtFoutEnHoudtDeBestanden()
        ' Nothing listens on a fresh VrijePoort, so the connection fails.
        Afzender("127.0.0.1", VrijePoort())
        Dim bijlagen As String() = EenMail()
        Dim frm As frm_Mail = Toon("")
        Gezien.Clear()
        MetMeldingenDicht(Sub() frm.cmd_SmtpSend.PerformClick())
        ' The failure gives exactly one message. The attachment and emeel.txt are kept, and the
        ' form stays open, so the test disposes it itself.
        Assert.StartsWith("Fout in verzenden mail", Gezien.Single)
        Assert.True(File.Exists(bijlagen(0)))
        Assert.True(File.Exists(Pad & "emeel.txt"))
        Assert.False(frm.IsDisposed)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub EenMail_ViaEigenMailpakket_GaatAlsOnverzondenBerichtMetBijlagen()
        Afzender("127.0.0.1", poort)
        Dim bijlagen As String() = EenMail()
        Dim frm As frm_Mail = Toon("")
        frm.txt_CC.Text = "cc@example.org"
        MetMeldingenDicht(Sub() frm.cmd_MailLokaal.PerformClick())
        ' This waits at most 50 × 100 ms = 5 seconds. echo ends its output with a line feed, so a
        ' trailing vbLf means the script has finished writing.
        For i = 1 To 50
            If File.Exists(Pad & "geopend.txt") AndAlso File.ReadAllText(Pad & "geopend.txt").EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The script received the path of the message file handed to the mail program.
        Dim bericht As MimeMessage = MimeMessage.Load(File.ReadAllText(Pad & "geopend.txt").Trim)
        Assert.Equal("1", bericht.Headers("X-Unsent"))
        Assert.Equal("jan@example.org", bericht.To.Mailboxes.Single.Address)
        Assert.Equal("cc@example.org", bericht.Cc.Mailboxes.Single.Address)
        ' The sender's bcc address becomes a real Bcc header here, unlike in the SMTP send.
        Assert.Equal("archief@example.org", bericht.Bcc.Mailboxes.Single.Address)
        Assert.Equal("Loonstaat", bericht.Subject)
        Assert.Equal({"loonstaat.pdf", "extra.pdf"}, bericht.Attachments.Select(Function(b) b.ContentDisposition.FileName))
        ' After the hand-over, extra.pdf is removed and the form closes.
        Assert.False(File.Exists(bijlagen(1)))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Serie_Loonstroken_EenMailPerWerknemer_LogEnVerzondenVlaggen()
        Afzender("127.0.0.1", poort)
        Dim rijen As New List(Of objMailGegevens)
        ' There are three rows: Jansen has an address, Smit has an empty address, and Bakker is
        ' already marked as sent.
        For Each naam In {"Jansen", "Smit", "Bakker"}
            File.WriteAllText(Pad & naam & ".pdf", naam)
            rijen.Add(New objMailGegevens With {.WerkNemerNaam = naam, .Attachment = Pad & naam & ".pdf", .WerkgeverNummer = "001",
                      .Email = If(naam = "Smit", "", naam.ToLower & "@example.org"), .MailVerzonden = (naam = "Bakker")})
        Next
        Call New objMailGegevens().WriteFile(rijen, objMailGegevens.eOptie.listPrintenSlips, gebruiker.loginNaam)
        Dim frm As frm_Mail = Toon("SERIEPRINTENSLIPS")
        MetMeldingenDicht(Sub() frm.cmd_SmtpSend.PerformClick())

        ' Only Jansen's mail arrives. Smit has no address and Bakker was sent before.
        Dim bericht As MimeMessage = Berichten.Single
        Assert.Equal("jansen@example.org", bericht.To.Mailboxes.Single.Address)
        Assert.EndsWith("Jansen.pdf", bericht.Subject)
        Assert.StartsWith("Salarisspecificatie ", bericht.Subject)
        Assert.Equal("Jansen.pdf", bericht.Attachments.Single.ContentDisposition.FileName)
        Dim log As String = Application.OpenForms.OfType(Of frm_MailLog).Single.txt_Log.Text
        ' Jansen counts as sent and Smit as not sent; the already-sent Bakker is not counted in
        ' either.
        Assert.Contains("Totaal mails verstuurd: 1", log)
        Assert.Contains("Totaal mails niet verstuurd: 1", log)
        Dim terug As New List(Of objMailGegevens)
        Call New objMailGegevens().ReadFile(terug, objMailGegevens.eOptie.listPrintenSlips, gebruiker.loginNaam)
        ' Read back, the flags become True for Jansen (now sent), False for Smit and True for
        ' Bakker (unchanged).
        Assert.Equal({True, False, True}, terug.Select(Function(r) r.MailVerzonden))
        ' The log form stays open after the run, so the test disposes it along with the main form.
        Application.OpenForms.OfType(Of frm_MailLog).Single.Dispose()
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Serie_Loonaangiften_BodyMetBetaalgegevensPerWerkgever()
        Afzender("127.0.0.1", poort)
        ' All values are plain strings and go into the mail as given.
        Dim rij As New objMailGegevens With {.NaamTijdvak = "Maart 2024", .OntvangstBetalingUiterlijk = "30-04-2024", .WerkgeverNummer = "007",
            .BetaalKenmerk = "1234567890123456", .Bedrag = "1.234,56", .Email = "wg@example.org"}
        Call New objMailGegevens().WriteFile(New List(Of objMailGegevens) From {rij}, objMailGegevens.eOptie.listLA, gebruiker.loginNaam)
        Dim frm As frm_Mail = Toon("SERIELA")
        MetMeldingenDicht(Sub() frm.cmd_SmtpSend.PerformClick())

        Dim bericht As MimeMessage = Berichten.Single
        ' The subject joins "Loonaangifte", the period name and the employer number: Maart 2024
        ' and 007 give "Loonaangifte Maart 2024 - 007".
        Assert.Equal("Loonaangifte Maart 2024 - 007", bericht.Subject)
        Assert.Contains("ontvangen zijn op 30-04-2024", bericht.TextBody)
        Assert.Contains("Betalingskenmerk: 1234567890123456", bericht.TextBody)
        Assert.Contains("Bedrag: 1.234,56", bericht.TextBody)
        Application.OpenForms.OfType(Of frm_MailLog).Single.Dispose()
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Gmail_AanmeldknopVervangtSmtp_EnHetBerichtGaatNaarDeGmailApi()
        ' With smtp.gmail.com as the server, the form shows the Google sign-in button in place of
        ' the SMTP send button.
        Afzender("smtp.gmail.com", 465)
        EenMail()
        Dim frm As frm_Mail = Toon("")
        Assert.True(frm.GoogleSignButton.Visible)
        Assert.False(frm.cmd_SmtpSend.Visible)
        MetMeldingenDicht(Sub() frm.GoogleSignButton.PerformClick())

        ' The Gmail path writes its message into the folder named by SELNODOR_GMAIL_MAP, and it
        ' must be the only file there.
        Dim bericht As MimeMessage = MimeMessage.Load(Directory.GetFiles(Pad & "gmail").Single)
        Assert.Equal("jan@example.org", bericht.To.Mailboxes.Single.Address)
        Assert.Equal("Loonstaat", bericht.Subject)
        Assert.Equal({"loonstaat.pdf", "extra.pdf"}, bericht.Attachments.Select(Function(b) b.ContentDisposition.FileName))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Teksten_KnopLeestDeBewaardeTekst()
        Afzender("127.0.0.1", poort)
        EenMail()
        ' The second stored text is read from mailtekst2.kop, and the button puts it into the body
        ' unchanged.
        File.WriteAllText(Pad & "mailtekst2.kop", "Met vriendelijke groet")
        Dim frm As frm_Mail = Toon("")
        frm.btn_T2.PerformClick()
        Assert.Equal("Met vriendelijke groet", frm.txt_Body.Text)
        frm.Dispose()
    End Sub
End Class
