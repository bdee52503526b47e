Imports System.Globalization
Imports System.Text

Public Class HoofdMenuTests
    Implements IDisposable
    Private ReadOnly server As New LokaleServer

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("nl-NL")
        MaakDataMap()
        instellingen.ReadFile()
        ' The print forms of PrintTests set the quit flag when they close, as before a program ends.
        quitingApplication = False
        Global.DaldaRia.My.MySettings.Default("UpdateAdres") = server.Adres
        server.Bestanden("fondsenlijst/2024/fondsenSettings.php") = Encoding.UTF8.GetBytes("{""lastModifiedDate"":""2020-01-01"",""lastModifiedTime"":""00:00:00""}")
    End Sub

    Private Function OpenMenu() As frm_HoofdMenu
        ' The daily update check (with its demo tip) ran today already.
        instellingen.laatsteUpdateCheck = Date.Today.ToString("dd-MM-yyyy")
        StartAltijd()
        Starter()
        gebruiker.loginNaam = "sup"
        Dim menu As New frm_HoofdMenu
        menu.Show()
        Return menu
    End Function

    <Fact>
    Public Sub Start_ShowsTheMenuWithLicenceHolderAndYear()
        Using menu As frm_HoofdMenu = OpenMenu()
            Assert.Contains("2024", menu.Text)
            Assert.Contains("DEMONSTRATIE", menu.ToolStripStatusLabel1.Text)
            Assert.Equal(ConvertToUncPath(Pad), My.Computer.Registry.CurrentUser.OpenSubKey("Logisal2024\Settings").GetValue("OpgestartIn"))
        End Using
    End Sub

    <Fact>
    Public Sub MenuItems_StartTheirProgramWithTheLoginAndTheChoice()
        For Each naam As String In {"WgMut.exe", "eindheffing.exe", "instell.exe"}
            LokaleServer.MaakOpnameProgramma(Pad.TrimEnd("/"c), naam)
        Next
        Using menu As frm_HoofdMenu = OpenMenu()
            menu.btnWg.PerformClick()
            Assert.Matches("WgMut\.exe""? sup", LokaleServer.Gestart(Pad))
            File.Delete(Pad & "gestart.txt")
            menu.AfdrachtverminderingNietLoongerelateerdToolStripMenuItem.PerformClick()
            Assert.Matches("eindheffing\.exe""? sup", LokaleServer.Gestart(Pad))
            Assert.Equal("21", New objInstellingen().keuzeMenu)
            File.Delete(Pad & "gestart.txt")
            menu.SectorenToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Branchemaster fondsenlijst").PerformClick()
            Assert.Matches("instell\.exe""? sup", LokaleServer.Gestart(Pad))
            Assert.Equal("30", New objInstellingen().keuzeMenu)
        End Using
    End Sub

    <Fact>
    Public Sub Renlavio_NewerVersionIsDownloadedOverTheExeBeforeItStarts()
        Dim nieuw As String = LokaleServer.MaakOpnameProgramma(Pad.TrimEnd("/"c), "nieuw.exe")
        File.WriteAllText(Pad & "RENLAVIO.exe", "oud")
        server.Bestanden("renlavio2024.txt") = Encoding.ASCII.GetBytes("2024.2.0.0")
        server.Bestanden("renlavio2024.nwe") = File.ReadAllBytes(nieuw)
        Using menu As frm_HoofdMenu = OpenMenu(), meldingen As New MeldingenSluiter
            menu.LPGAPGToolStripMenuItem.PerformClick()
            Assert.Equal(File.ReadAllBytes(nieuw), File.ReadAllBytes(Pad & "RENLAVIO.exe"))
            Assert.Matches("RENLAVIO\.exe""? sup", LokaleServer.Gestart(Pad))
            Assert.Equal("70", New objInstellingen().keuzeMenu)
        End Using
    End Sub

    <Fact>
    Public Sub ReturnPrograms_FindTheirVersionFileOnTheLocalUpdateServer()
        Dim site As String = Path.Combine(Path.GetDirectoryName(GetType(HoofdMenuTests).Assembly.Location), "..", "..", "..", "stubs", "localserver", "site")
        For Each bestand As String In Directory.GetFiles(site)
            server.Bestanden(Path.GetFileName(bestand)) = File.ReadAllBytes(bestand)
        Next
        For Each naam As String In {"loonaangifte.exe", "RENLAVIO.exe", "UPA.EXE", "PloDiv.exe"}
            LokaleServer.MaakOpnameProgramma(Pad.TrimEnd("/"c), naam)
        Next
        Gezien.Clear()
        Using menu As frm_HoofdMenu = OpenMenu()
            MetMeldingenDicht(Sub()
                                  menu.LoonaangifteToolStripMenuItem.PerformClick()
                                  menu.LPGAPGToolStripMenuItem.PerformClick()
                                  menu.tsmUpaVoorZorg.PerformClick()
                                  menu.PLOUitzendStiPPToolStripMenuItem.PerformClick()
                              End Sub)
        End Using
        For Each modul In {"LA", "RENLAVIO", "UPA", "DIV"}
            Assert.DoesNotContain(Gezien, Function(m) m.Contains("Downloaden " & modul & " "))
        Next
        Assert.Equal(File.ReadAllText(Path.Combine(site, "la2024.txt")), File.ReadAllText(Pad & "chkLAversie.txt"))
        Assert.Equal(File.ReadAllText(Path.Combine(site, "renlavio2024.txt")), File.ReadAllText(Pad & "chkAPGversie.txt"))
        Assert.Equal(File.ReadAllText(Path.Combine(site, "upa2024.txt")), File.ReadAllText(Pad & "chkUPAversie.txt"))
        Assert.Equal(File.ReadAllText(Path.Combine(site, "div2024.txt")), File.ReadAllText(Pad & "chkDIVversie.txt"))
    End Sub

    <Fact>
    Public Sub UpdateCheck_FindsANewerVersionOnlyWhenItDiffers()
        StartAltijd()
        server.Bestanden("lsu2024.txt") = Encoding.ASCII.GetBytes("2024.1.0.0002")
        Assert.True(IsNewVersionAvailable())
        Assert.Equal("2024.1.0.0002", instellingen.versieNummerInternet)
        server.Bestanden("lsu2024.txt") = Encoding.ASCII.GetBytes(instellingen.versieNummer)
        Assert.False(IsNewVersionAvailable())
    End Sub

    <Fact>
    Public Sub MultiUserLogin_ChecksTheNameInTheListAndThePasswordOfItsUserFile()
        instellingen.multiUser = "199959"
        Dim nieuw As New objUser With {.loginNaam = "ABC"}
        nieuw.WriteFile(True)
        Using edit As New frm_Gebruiker With {.SetGebruikersNaam = "ABC"}
            edit.Show()
            edit.txt_Wachtwoord.Text = "geheim7"
            edit.cmd_Ok.PerformClick()
        End Using
        Users(1) = "ABC"
        Using login As New frm_LoginUser
            Assert.False(login.CheckLogin("ABC", "geheim"))
            Assert.False(login.CheckLogin("XYZ", "geheim7"))
            Assert.True(login.CheckLogin("abc", "geheim7"))
        End Using
        Assert.Equal("ABC", instellingen.currentUser)
        Assert.Equal(Date.Today.ToShortDateString, gebruiker.ingelogdLaatst)
    End Sub

    <Fact>
    Public Sub MultiUserFirstStart_ReadsTheShippedUserListAndOffersTheSupervisor()
        instellingen.multiUser = "199959"
        Gezien.Clear()
        MetMeldingenDicht(Sub() LeesUserList())
        Assert.Empty(Gezien)
        Using login As New frm_LoginUser
            login.Show()
            Assert.Equal({"SUP"}, login.cbo_Gebruiker.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub SingleUserLogin_RefusesAWrongPasswordAndAcceptsTheSettingsPassword()
        instellingen.wachtWoord = "open"
        Using login As New frm_Login, meldingen As New MeldingenSluiter
            login.Show()
            login.txt_Wachtwoord.Text = "fout"
            login.cmd_Ok.PerformClick()
            Assert.Equal(DialogResult.None, login.DialogResult)
            Assert.Equal("", login.txt_Wachtwoord.Text)
            login.txt_Wachtwoord.Text = "open"
            login.cmd_Ok.PerformClick()
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub Users_OkInTheUserDialogEnablesTheListAgain()
        instellingen.multiUser = "199959"
        LeesUserList()
        Dim nieuw As New objUser With {.loginNaam = "ABC"}
        nieuw.WriteFile(True)
        Users(1) = "ABC"
        Using klok As New Timer With {.Interval = 50, .Enabled = True}, lijst As New frm_LijstGebruikers
            AddHandler klok.Tick, Sub()
                                      For Each edit In Application.OpenForms.OfType(Of frm_Gebruiker).Where(Function(f) f.Visible).ToList
                                          edit.txt_Wachtwoord.Text = "geheim7"
                                          edit.cmd_Ok.PerformClick()
                                      Next
                                  End Sub
            lijst.Show()
            lijst.lst_Users.SelectedItem = "ABC"
            lijst.cmd_Bewerken.PerformClick()
            Assert.True(lijst.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Users_NewUserNamedSupIsRefusedAndTheSupervisorKept()
        instellingen.multiUser = "199959"
        LeesUserList()
        SchrijfUserSupervisor()
        Dim sup As String = File.ReadAllText(Pad & "usersup.kop")
        Dim meldingen As New List(Of String)
        Using klok As New Timer With {.Interval = 50, .Enabled = True}, lijst As New frm_LijstGebruikers
            AddHandler klok.Tick, Sub()
                                      For Each venster As Form In Application.OpenForms.Cast(Of Form).ToList
                                          If venster.GetType.Name = "frm_InputBox" Then
                                              venster.Controls.Find("txt_Input", True)(0).Text = "SUP"
                                              CType(venster.Controls.Find("cmd_Ok", True)(0), Button).PerformClick()
                                          ElseIf venster.Modal Then
                                              meldingen.Add(CStr(venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(venster)))
                                              venster.Close()
                                          End If
                                      Next
                                  End Sub
            lijst.Show()
            lijst.cmd_Toevoegen.PerformClick()
        End Using
        Assert.Equal({"Gebruikersnaam bestaat al. Verzoek niet gehonoreerd."}, meldingen)
        Assert.Equal(sup, File.ReadAllText(Pad & "usersup.kop"))
    End Sub

    <Fact>
    Public Sub Users_OkForTheSupervisorKeepsItsEmailAndReturnContact()
        instellingen.multiUser = "199959"
        SchrijfUserSupervisor()
        Dim sup As New objUser
        sup.ReadFile(instellingen, "SUP")
        sup.EmailGebruiker = "sup@voorbeeld.nl" : sup.naamInLoonAangifte = "Jansen" : sup.telInLoonAangifte = "0201234567"
        sup.WriteFile()
        gebruiker.ReadFile(instellingen, "SUP")
        Using edit As New frm_Gebruiker With {.SetGebruikersNaam = "SUP"}, meldingen As New MeldingenSluiter
            edit.Show()
            edit.cmd_Ok.PerformClick()
        End Using
        sup = New objUser
        sup.ReadFile(instellingen, "SUP")
        Assert.Equal({"sup@voorbeeld.nl", "Jansen", "0201234567"}, {sup.EmailGebruiker, sup.naamInLoonAangifte, sup.telInLoonAangifte})
    End Sub

    <Fact>
    Public Sub LicenceHolder_BeconNumberWithALeadingZeroIsKept()
        Using lic As New frm_LicentieGegevens, meldingen As New MeldingenSluiter
            lic.Show()
            lic.lgs_BeconNummer.AddValue("012348")
            GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lic.lgs_BeconNummer, {EventArgs.Empty})
            Assert.Equal("012348", lic.lgs_BeconNummer.Text)
            Assert.False(quitingApplication)
        End Using
    End Sub

    <Fact>
    Public Sub Stp_RunOfALeaverEndsOnTheLeavingDate()
        Dim oud As String = WG(21)
        WG(21) = "1"
        Dim emp(100) As String
        For i As Integer = 0 To 100 : emp(i) = "" : Next
        emp(14) = "01/01/2020" : emp(19) = "15/01/2024" : emp(43) = ";;;;;"
        Dim slip(4, 14) As String
        slip(0, 1) = "1" : slip(1, 2) = "1" : slip(4, 10) = "1000"
        Try
            Assert.Equal("15/01/2024", StpMethods.GetPopulatedStpEntry("0001", emp, WG, slip).run_date_end)
        Finally
            WG(21) = oud
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Dispose()
    End Sub
End Class
