Imports System.Text
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the file names for the given module, reads the product version of the local executable
    ''' and downloads a version file from My.Settings.UpdateAdres. If the local version is older, it
    ''' downloads the new build and copies it over the executable. Every failure shows a message and
    ''' returns without throwing, so the callers in this form go on to start the executable they
    ''' already have, whether or not it was updated. Pad and UpdateAdres are joined to file names
    ''' directly, so each must already end with its separator.
    ''' </summary>
    Private Sub DownloadNieuwsteVersieBerichtenverkeer(ModNaam As String)
        Try
            Fase = 0
            Fase = 2
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - DownloadNieuwsteVersieBerichtenverkeer"

            Dim LoonAangBstand As String = ""
            Dim NieuweVersieNummr As String = ""
            Dim VersieNumBerAangever As String = ""
            Dim ProgrammaNaam As String = ""
            Dim Exenaam As String = ""
            Dim Versiebestand As String = ""
            Dim Nieuweversie As String = ""
            Dim Controlebestand As String = ""
            Dim chkLAversie As String = ""

            Fase = 4
            ' The names include ditJaar, so each year has its own update files: "LA" gives "LA",
            ' the year and ".NWE" for the new build, and "LA", the year and ".TXT" for the version
            ' file. Every Case also names a separate local check file to save the version text in.
            Select Case ModNaam
                Case "RENLAVIO"
                    ProgrammaNaam = "RENLAVIO"
                    Exenaam = "RENLAVIO.EXE"
                    Nieuweversie = "RENLAVIO" & ditJaar.ToString & ".NWE"
                    Versiebestand = "RENLAVIO" & ditJaar.ToString & ".TXT"
                    chkLAversie = "chkAPGversie.txt"

                Case "LA"
                    ProgrammaNaam = "LA"
                    Exenaam = "LOONAANGIFTE.EXE"
                    Nieuweversie = "LA" & ditJaar.ToString & ".NWE"
                    Versiebestand = "LA" & ditJaar.ToString & ".TXT"
                    chkLAversie = "chkLAversie.txt"


                Case "PA"
                    ProgrammaNaam = "PA"
                    Exenaam = "PensAang.EXE"
                    Nieuweversie = "PA" & ditJaar.ToString & ".NWE"
                    Versiebestand = "PA" & ditJaar.ToString & ".TXT"
                    chkLAversie = "chkPAversie.txt"

                Case "UPA"
                    ProgrammaNaam = "UPA"
                    Exenaam = "UPA.EXE"
                    Nieuweversie = "UPA" & ditJaar.ToString & ".NWE"
                    Versiebestand = "UPA" & ditJaar.ToString & ".TXT"
                    chkLAversie = "chkUPAversie.txt"


                Case "DIV"
                    ProgrammaNaam = "DIV"
                    Exenaam = "PLODIV.EXE"
                    Nieuweversie = "DIV" & ditJaar.ToString & ".NWE"
                    Versiebestand = "DIV" & ditJaar.ToString & ".TXT"
                    chkLAversie = "chkDIVversie.txt"

                ' An unknown module name skips the whole update.
                Case Else
                    MessageBox.Show("Naam module klopt niet. Programmafout" & Environment.NewLine &
                                "U kunt wel doorwerken.")
                    Exit Sub
            End Select

            Fase = 5
            ' Only the two download names are lowercased. Exenaam keeps its case, which does not
            ' matter to the file system.
            Nieuweversie = Nieuweversie.ToLower
            Versiebestand = Versiebestand.ToLower

            Fase = 6
            Try
                ' The version is read from the executable on disk. If that file is missing or has
                ' no product version, the fallback is the year followed by ".0.0.0", so any remote
                ' version of the same year with a nonzero later part counts as newer and gets
                ' installed.
                NieuweVersieNummr = FileVersionInfo.GetVersionInfo(Pad & Exenaam).ProductVersion.ToString()
            Catch ex As Exception
                NieuweVersieNummr = ditJaar.ToString & ".0.0.0"
            End Try

            Fase = 9
            Try
                ' The security protocol line after this sets ServicePointManager for the whole
                ' process, so later connections made by this program also use TLS 1.2.
                Dim WC As New System.Net.WebClient

                '  ----------------------------- 2022 toegevoegd; gebruik minimaal Tls12
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

                Fase = 88
                WC.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
                Fase = 89
                WC.Credentials = Net.CredentialCache.DefaultCredentials
                Fase = 91
                ' The remote version file is saved under the module's check file name in Pad,
                ' overwriting any copy left by an earlier run.
                WC.DownloadFile(My.Settings.UpdateAdres & Versiebestand, Pad & chkLAversie)

            Catch ex As Exception
                MessageBox.Show("Downloaden " & ModNaam & "  is NIET gelukt." & Environment.NewLine &
                                "Fout: " & Err.Description & Environment.NewLine &
                                "U kunt wel doorwerken.")
                Exit Sub
            End Try

            Fase = 10
            Try
                ErBnaam = Pad & chkLAversie
                Using ErBread As New System.IO.StreamReader(ErBnaam)
                    ' Only the first line is used. An empty file gives Nothing, and the Substring
                    ' below then throws to the outer catch, which reports through ErPres.
                    VersieNumBerAangever = ErBread.ReadLine
                End Using
            Catch ex As Exception
                MessageBox.Show("Lezen " & Pad & chkLAversie & " is NIET gelukt." & Environment.NewLine &
                                "Fout: " & Err.Description & Environment.NewLine &
                                "U kunt wel doorwerken.")
                Exit Sub
            End Try

            Fase = 11
            ' The first four characters of the remote version must equal ditJaar, which keeps one
            ' year's build from replacing another year's. A line shorter than four characters
            ' throws to the outer catch.
            If VersieNumBerAangever.Substring(0, 4) <> ditJaar.ToString Then
                MessageBox.Show("Jaar van nieuwe versie is niet gelijk aan ditjaar van LogiSal. " & ProgrammaNaam & ". Waarschuw de helpdesk. U kunt wel doorwerken. ")
                Exit Sub
            End If

            Fase = 12
            ' Nothing is downloaded when the versions are equal or the local one is newer.
            If VersieIsOuder(NieuweVersieNummr, VersieNumBerAangever) Then

                Fase = 15
                Try
                    Controlebestand = Pad & Nieuweversie
                    ErBnaam = Controlebestand
                    Dim WC As New System.Net.WebClient
                    '  ----------------------------- 2022 toegevoegd; gebruik minimaal Tls12
                    System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
                    Fase = 88
                    WC.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")

                    Fase = 89
                    WC.Credentials = Net.CredentialCache.DefaultCredentials
                    Fase = 91
                    ' The new build is first stored under the .nwe name, so a failed download
                    ' leaves the existing executable untouched.
                    WC.DownloadFile(My.Settings.UpdateAdres & Nieuweversie, Controlebestand)

                Catch ex As Exception
                    MessageBox.Show("Downloaden " & Nieuweversie & " is NIET gelukt." & Environment.NewLine &
                                    "Fout: " & Err.Description & Environment.NewLine &
                                    "U kunt wel doorwerken.")
                    Exit Sub
                End Try

                Fase = 16

                Try
                    ' Overwrite is True, so the old executable is replaced. If the executable
                    ' cannot be written, for example while it is running, the message shows Fase
                    ' 16 and the old version stays.
                    System.IO.File.Copy(Pad & Nieuweversie, Pad & Exenaam, True)

                Catch ex As Exception
                    MessageBox.Show("Bijgewerkt " & Exenaam & " naar nieuwste versie is NIET gelukt. Fase = " & Fase.ToString & Environment.NewLine &
                                    "Bestand: " & Controlebestand & "." & Environment.NewLine &
                                    "Fout: " & Err.Description & Environment.NewLine &
                                    "U kunt wel doorwerken.")
                    Exit Sub
                End Try

                Fase = 18
                Try
                    ' Delete errors are ignored, so the success message below is still shown. A
                    ' check file that stays behind is simply overwritten by the next download.
                    System.IO.File.Delete(Pad & chkLAversie)
                    System.IO.File.Delete(Pad & Nieuweversie)
                Catch ex As Exception
                End Try

                MessageBox.Show(Exenaam & " bijgewerkt naar nieuwste versie", "LogiSal Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Fase 99 marks that the method ran to its end.
            Fase = 99
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - DownloadNieuwsteVersieBerichtenverkeer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when lokaal is lower than remote. When both parse as System.Version, the
    ''' comparison goes part by part, so "1.9" is lower than "1.10". Version.TryParse needs two to
    ''' four numeric parts, so a bare "5" falls back to the plain string comparison. That comparison
    ''' goes character by character and would rank "1.10" below "1.9".
    ''' </summary>
    Private Function VersieIsOuder(lokaal As String, remote As String) As Boolean
        Dim vLokaal As Version = Nothing
        Dim vRemote As Version = Nothing
        If Version.TryParse(lokaal.Trim, vLokaal) AndAlso Version.TryParse(remote.Trim, vRemote) Then
            Return vLokaal < vRemote
        End If
        Return lokaal < remote
    End Function

    ''' <summary>
    ''' Every size change lays out the buttons again, including the size set by
    ''' InstellenKnoppenHoofdmenu.
    ''' </summary>
    Private Sub frm_HoofdMenu_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        RichtHetFormulierIn()
    End Sub

    ''' <summary>
    ''' Flows the twelve menu buttons left to right in a fixed order and wraps to a new row when the
    ''' client width runs out. Every step uses the width and height of btnBereken, so this relies on
    ''' all buttons having the same size, as InstellenKnoppenHoofdmenu sets them.
    ''' </summary>
    Public Sub RichtHetFormulierIn()
        Try
            Dim x As Integer
            Dim y As Integer
            Dim nieuwX As Integer
            Dim nieuwY As Integer

            ' The first row starts at x 1 and y 21. Each width threshold below moves every row
            ' down 20 more.
            x = 1
            y = 21

            nieuwX = btnBereken.Width
            nieuwY = btnBereken.Height

            Dim BreedteTbpls As Integer = ClientSize.Width

            ' These checks use the outer Width, not the client width, so a form 275 wide or
            ' narrower starts the buttons at y 61.
            If Width <= 550 Then  'naamBedrijf wordt lang
                y = y + 20
            End If
            If Width <= 275 Then  'naamBedrijf wordt lang
                y = y + 20
            End If

            btnBereken.Location = New Point(x, y)

            ' A button wraps when the one after it would reach the client edge. With a client
            ' width of 300 and buttons 100 wide, the second button goes at x 101, and 101 + 200 =
            ' 301 is at least 300, so the third starts a new row at x 1 and rows hold two buttons.
            ' A client area narrower than 1 plus twice the button width gives one column.
            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            BtnPrintenSlips.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnBetalen.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnWkr.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnLA.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnJournaal.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnWg.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnEmp.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnLooncode.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnVerwijder.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnHelp.Location = New Point(x, y)

            If (x + nieuwX + nieuwX) >= BreedteTbpls Then
                y = y + nieuwY
                x = 1
            Else
                x = x + nieuwX
            End If
            btnExit.Location = New Point(x, y)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - frm_HoofdMenu_ResizeEnd"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The button raises the menu item's Click, so the button and the menu entry share one handler
    ''' and one behaviour. The other PerformClick buttons below work the same way.
    ''' </summary>
    Private Sub btnBereken_Click(sender As Object, e As EventArgs) Handles btnBereken.Click
        Try
            Fase = 790
            ErBnaam = ""
            BerekenenWijzigenBoekenToolStripMenuItem.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnBereken_Click"
            ErPres()
        End Try
    End Sub

    Private Sub BtnPrintenSlips_Click(sender As Object, e As EventArgs) Handles BtnPrintenSlips.Click
        Try
            Fase = 791
            ErBnaam = ""
            PrintenSlipsToolStripMenuItem.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnprintenslips_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnBetalen_Click(sender As Object, e As EventArgs) Handles btnBetalen.Click
        Try
            Fase = 792
            ErBnaam = ""
            BetalenToolStripMenuItem.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnBetalen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnWkr_Click(sender As Object, e As EventArgs) Handles btnWkr.Click
        Try
            Fase = 793
            ErBnaam = ""
            SpaWW_toolstripmenuitem.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnWkr_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' When the module is already open, OK stops here and Cancel goes on to start another instance.
    ''' The update runs before Process.Start, so this launch gets the new build if the download
    ''' succeeds.
    ''' </summary>
    Private Sub btnLA_Click(sender As Object, e As EventArgs) Handles btnLA.Click
        Try
            Fase = 737
            ErBnaam = ""

            Fase = 800
            If LogiSalStartGeneral.CheckModuleAlInGebruik("loonaangifte") Then
                If MessageBox.Show("LogiSal Loonaangifte staat al open. Klik op OK en activeer Loonaangifte in uw taakbalk.",
               "Module dubbel",
               MessageBoxButtons.OKCancel,
               MessageBoxIcon.Exclamation) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 806
            DownloadNieuwsteVersieBerichtenverkeer("LA")

            ErBnaam = Pad & "loonaangifte.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnLA_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnJournaal_Click(sender As Object, e As EventArgs) Handles btnJournaal.Click
        Try
            Fase = 794
            ErBnaam = ""
            JounaalToolStripMenuItem.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnJournaal_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The executable is started with the login name as its only argument, without the version
    ''' check used for other modules.
    ''' </summary>
    Private Sub btnWg_Click(sender As Object, e As EventArgs) Handles btnWg.Click
        Try
            Fase = 709
            ErBnaam = ""
            ErBnaam = Pad & "WgMut.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnWg_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnEmp_Click(sender As Object, e As EventArgs) Handles btnEmp.Click
        Try
            Fase = 707
            ErBnaam = ""

            ErBnaam = Pad & "EmplMut.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnEmp_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' No Fase is set here, so an error is reported with whatever Fase the last action left.
    ''' </summary>
    Private Sub btnVerwijder_Click(sender As Object, e As EventArgs) Handles btnVerwijder.Click
        Try
            ErBnaam = Pad & "slipkill.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnVerwijderen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnLooncode_Click(sender As Object, e As EventArgs) Handles btnLooncode.Click
        Try
            Fase = 795
            ErBnaam = ""
            LooncodesToolStripMenuItem.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnLoonCode_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Process.Start opens the web address in the shell's default handler. A failure shows the
    ''' address held in ErBnaam and clears Err instead of calling ErPres.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Fase = 796
            ErBnaam = ""

            ErBnaam = "https://support.renvofen.nl/"
            Process.Start(ErBnaam)

        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " & ErBnaam)
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' The quit flag is set before Close, so it is already true while the form closes.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Try
            Fase = 706
            ErBnaam = ""
            quitingApplication = True
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - btnExit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Demo installs and the demo office name get none of these messages. Inside this branch
    ''' DemoVersie is False, so the order menu item is always hidden there. When the invoice message
    ''' is shown, the new-year and new-version messages wait for a later start.
    ''' </summary>
    Private Sub frm_HoofdMenu_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not DemoVersie AndAlso instellingen.naamKantoor.ToUpper.Trim <> "DEMONSTRATIEPAKKET" Then
            tsmLogiSalBestellen.Visible = DemoVersie

            If Not ShowInvoiceMessage() Then
                ShowNewYearMsg()
                ShowNewVersionMessage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the renewal notice is shown on this call. Before DateSerial(ditJaar,
    ''' 11, 1) it returns False. After that, character 9 of opties records that the notice was
    ''' shown, and it is written back to the settings so the notice appears once. A shorter opties
    ''' makes Mid return an empty string, so the notice is shown.
    ''' </summary>
    Private Function ShowInvoiceMessage() As Boolean
        Dim dtDatum As Date
        dtDatum = DateSerial(ditJaar, 11, 1)

        If DateTime.Now < dtDatum Then
            Return False
        End If

        If Mid(instellingen.opties, 9, 1) = "1" Then
            Return False
        Else
            MessageBox.Show("" &
                            "Uw abonnement wordt vanaf 1 december verlengd (tenzij opgezegd)." & vbCrLf & vbCrLf &
                            "U ontvangt begin december een e-mail van ons waarmee u uw nieuwe licentie kunt afrekenen in onze webshop." & vbCrLf & vbCrLf &
                            "Eventuele wijzigingen (e-mailadres, opzegging) stuurt u naar info@renvofen.nl.",
                            "LogiSal " & (ditJaar + 1).ToString(),
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

            instellingen.opties = VervangDeelString(instellingen.opties, 9, "1")
            instellingen.WriteFile(gebruiker)

            Return True
        End If
    End Function

    ''' <summary>
    ''' The window runs from the first day of month 1 of ditJaar + 1 up to the ninth day at
    ''' midnight, so the message only appears on days 1 to 8.
    ''' </summary>
    Private Sub ShowNewYearMsg()
        Dim dtStartDatum As Date = New Date(ditJaar + 1, 1, 1)
        Dim dtEindDatum As Date = New Date(ditJaar + 1, 1, 9)

        If DateTime.Now > dtEindDatum OrElse DateTime.Now < dtStartDatum Then
            Exit Sub
        End If

        ' The shown flag is stored in the registry under a key that includes ditJaar, not in
        ' opties. It is written before the message box, so the message is not repeated even if
        ' showing it fails.
        Dim regKey = "Logisal" + ditJaar.ToString()
        Dim isMsgShown = Methods.RegistryRead(regKey, "isNewYearMsgShown")

        If isMsgShown = "1" Then
            Exit Sub
        Else
            Methods.RegistryWrite(regKey, "isNewYearMsgShown", "1")
        End If

        Dim sb As New StringBuilder
        Dim huidigJaar = ditJaar.ToString()
        Dim nieuwJaar = (ditJaar + 1).ToString()

        sb.AppendLine("De allerbeste wensen voor het nieuwe jaar.")
        sb.AppendLine()
        sb.AppendLine("Afgelopen maand heeft u een e-mail ontvangen met daarin de uitleg voor verlenging van LogiSal voor " + nieuwJaar + ". Wanneer u deze e-mail niet heeft ontvangen, wilt u dit dan mailen naar helpdesk@renvofen.nl?")
        sb.AppendLine()
        sb.AppendLine("Vanaf 10 januari is LogiSal " + nieuwJaar + " te downloaden vanaf onze website www.salarispakket.example.")

        Dim msgTitle = "LogiSal " + huidigJaar

        MessageBox.Show(sb.ToString(), msgTitle,
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Starting on the tenth day of month 1 of ditJaar + 1, the user is asked once whether to open
    ''' the download page.
    ''' </summary>
    Private Sub ShowNewVersionMessage()
        Dim dtDatum As Date = DateSerial(ditJaar + 1, 1, 10)

        If DateTime.Now < dtDatum Then
            Exit Sub
        End If

        ' Padding with "0" guarantees that position 11 exists for both Mid and VervangDeelString.
        ' An opties of length 8 gets three zeros.
        Do While instellingen.opties.Length < 11
            instellingen.opties = instellingen.opties + "0"
        Loop

        If Mid(instellingen.opties, 11, 1) = "1" Then
            Exit Sub
        Else
            Dim msg = ""
            msg = msg + "LogiSal" + (ditJaar + 1).ToString() + " is beschikbaar."
            msg = msg + Environment.NewLine + "Wilt u LogiSal" & (ditJaar + 1).ToString() + " nu installeren via de website? "
            msg = msg + Environment.NewLine + "Deze vraag komt maar 1 keer. U kunt altijd via de website installeren"

            If MessageBox.Show(msg, "LogiSal " & (ditJaar + 1).ToString(),
               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Process.Start("https://www.salarispakket.example/downloads/")
            End If

            ' The flag is set whether the answer is Yes or No, which makes the question a single
            ' one.
            instellingen.opties = VervangDeelString(instellingen.opties, 11, "1")
            instellingen.WriteFile(gebruiker)
        End If
    End Sub

    ''' <summary>
    ''' Reads the licence data and returns True only when element 7 of LicGeg starts with four
    ''' characters that Val turns into a number above 0, and has at least six characters once spaces
    ''' are removed. For "1234 AB", Val gives 1234 and the stripped text "1234AB" has six
    ''' characters, so the result is True.
    ''' </summary>
    Private Function CheckPostcodeLicentiehouder() As Boolean
        Dim result As Boolean = False

        Try
            LeesLicentieGegevens()

            Fase = 332
            ' A value shorter than four characters makes Substring throw. The catch then clears
            ' Err and the function returns False.
            Dim postcode = LicGeg(7).Substring(0, 4)
            Dim postcodeWithoutSpaces = LicGeg(7).Replace(" ", "")
            If Val(postcode) > 0 And postcodeWithoutSpaces.Length >= 6 Then
                result = True
            Else
                Fase = 334
            End If
        Catch ex As Exception
            Err.Clear()
        End Try

        Return result
    End Function
End Class
