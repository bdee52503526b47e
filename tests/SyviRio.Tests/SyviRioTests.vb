Imports Ionic.Zip
Imports Vorm = SyviRio.My.MyProject

Public Class SyviRioTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance builds its own folder name from a fresh GUID, so no test sees another's
    ''' files. xUnit makes a new instance per test, so the constructor and Dispose wrap every single
    ''' test.
    ''' </summary>
    Private ReadOnly map As String = Path.Combine(Path.GetTempPath(), "syvirio" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Seeds the folder with one .xml and one .txt file. The tests tell the jobs apart by which of
    ''' the two they touch.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(map)
        File.WriteAllText(Path.Combine(map, "a.xml"), "<loon/>")
        File.WriteAllText(Path.Combine(map, "b.txt"), "tekst")
    End Sub

    ''' <summary>
    ''' Setting a My.Forms default instance to Nothing disposes it. The next access then builds a
    ''' fresh form, so no test inherits another's form state.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Vorm.Forms.frm_Crypt = Nothing
        Vorm.Forms.frm_C1Zip = Nothing
        Vorm.Forms.Frm_Ww = Nothing
    End Sub

    ' Runs actie and answers each dialog that opens (the folder choice, set on map; a message) with OK.
    Private Sub MetOK(ByVal actie As Action)
        CrMap = map
        ' A Windows Forms timer ticks on the UI thread, inside the message loop that a modal
        ' dialog runs. That is how it can answer dialogs while actie is blocked on ShowDialog.
        Dim klok As New Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  ' ToList takes a copy first, because clicking OK or closing a
                                  ' form changes Application.OpenForms during the loop.
                                  For Each venster As Form In Application.OpenForms.Cast(Of Form).ToList
                                      If venster.Modal Then
                                          ' When the window's type has a private msgbox_text
                                          ' field, its value is added after the title. Otherwise
                                          ' the ?. gives Nothing and only "title: " is recorded.
                                          Gezien.Add(venster.Text & ": " & venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(venster))
                                          ' The match ignores case, so both "Ok" and "OK" are
                                          ' clicked. A modal window without such a button is
                                          ' closed instead.
                                          Dim ok = venster.Controls.OfType(Of Button).FirstOrDefault(Function(k) k.Text.ToUpper = "OK")
                                          If ok IsNot Nothing Then ok.PerformClick() Else venster.Close()
                                      End If
                                  Next
                              End Sub
        klok.Start()
        Try
            actie()
        Finally
            ' Because the timer is disposed in Finally, it stops even when actie throws. It can
            ' then not answer dialogs in the next test.
            klok.Dispose()
        End Try
    End Sub

    ' Opens the start form, clicks the job's button and, where asked, enters the password.
    Private Shared Sub Kies(ByVal knop As Func(Of Frm_Start, Button), Optional ByVal ww As String = Nothing)
        ' A new start form per call; knop picks which button to click, so one helper serves every
        ' job.
        Dim start As New Frm_Start
        start.Show()
        knop(start).PerformClick()
        ' Only the jobs that take a password pass ww. The password form is filled through its
        ' default instance, then Volgende is clicked.
        If ww IsNot Nothing Then
            Vorm.Forms.Frm_Ww.txtWachtwoord.Text = ww
            Vorm.Forms.Frm_Ww.btnVolgende.PerformClick()
        End If
    End Sub

    ' The user leaves the text box (focus does not move under Xvfb).
    Private Shared Sub Verlaat(ByVal vak As Control)
        ' OnLostFocus is protected, so it is invoked by reflection. This raises LostFocus and any
        ' checks hung on it, as leaving the box with Tab would.
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(vak, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The folder is chosen through a dialog that MetOK answers with OK, the job button is clicked,
    ''' and the items of f.LL come back as strings.
    ''' </summary>
    Private Function Regels() As String()
        Dim f = Vorm.Forms.frm_Crypt
        MetOK(Sub() f.btn_Map.PerformClick())
        f.btn_Crypt.PerformClick()
        Return f.LL.Items.Cast(Of String).ToArray
    End Function

    <Fact>
    Public Sub LIS_VersleuteltDeXmlBestandenVanDeMap_EnSlaatGedaneOver()
        Kies(Function(s) s.btn_LIS)
        Assert.Contains("Versleutelen voor LIS gelukt.", Regels())
        ' The LIS run leaves b.txt alone: no encrypted copy is made for the file that is not XML.
        Assert.False(File.Exists(Path.Combine(map, "lhcrypt.b.txt")))
        ' The plain a.xml is removed, so the decrypt below must recreate it from the encrypted
        ' copy; True decrypts, False (as in the test below) encrypts. Reading back "<loon/>"
        ' proves the round trip.
        File.Delete(Path.Combine(map, "a.xml"))
        Assert.True(SelnoDor.lhCryptor.RobsCrypt(map & "/", "a.xml", True, "<LIS-WACHTWOORD>"))
        Assert.Equal("<loon/>", File.ReadAllText(Path.Combine(map, "a.xml")))
        ' A second run over the same folder finds the copy from the first run and reports it.
        Assert.Contains("Het versleutelde bestand bestaat al.", Regels())
    End Sub

    <Fact>
    Public Sub EigenWachtwoord_VersleuteltAlleBestanden()
        ' "geheim123" passes the password check that rejects both passwords in
        ' Wachtwoord_KortOfMetSpatie.
        Kies(Function(s) s.btn_Versleutel, "geheim123")
        ' With the extension box cleared, the job takes every file, including the b.txt that the
        ' LIS run skips.
        Vorm.Forms.frm_Crypt.chkExtensie.Checked = False
        Assert.Contains("Versleutelen met uw wachtwoord gelukt.", Regels())
        File.Delete(Path.Combine(map, "b.txt"))
        Assert.True(SelnoDor.lhCryptor.RobsCrypt(map & "/", "b.txt", True, "geheim123"))
        Assert.Equal("tekst", File.ReadAllText(Path.Combine(map, "b.txt")))
    End Sub

    <Fact>
    Public Sub Ontsleutelen_ZetDeBestandenTerug_EnMeldtEenFoutWachtwoord()
        ' a.xml is encrypted with the password the job will get, b.txt with another one. The plain
        ' files are then deleted, so only the decrypt can bring them back.
        SelnoDor.lhCryptor.RobsCrypt(map & "/", "a.xml", False, "geheim123")
        SelnoDor.lhCryptor.RobsCrypt(map & "/", "b.txt", False, "anders123")
        File.Delete(Path.Combine(map, "a.xml"))
        File.Delete(Path.Combine(map, "b.txt"))
        CrExt = "XML"
        Kies(Function(s) s.btn_Ontsleutel, "geheim123")
        ' Only lines starting with "..." are compared, one per file and in this order: a.xml
        ' decrypts, b.txt fails on its other password and stays absent.
        Assert.Equal({"...Geslaagd", "...MISLUKT <<<<<<"}, Regels().Where(Function(r) r.StartsWith("...")).ToArray)
        Assert.Equal("<loon/>", File.ReadAllText(Path.Combine(map, "a.xml")))
        Assert.False(File.Exists(Path.Combine(map, "b.txt")))
    End Sub

    <Fact>
    Public Sub Zip_PaktDeMapInMetHetWachtwoord()
        Dim zip As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".zip")
        ' The target already exists and is not a zip, so the job must replace it. If it did not,
        ' ZipFile.Read below would fail.
        File.WriteAllText(zip, "oud")
        Kies(Function(s) s.btn_C1Zip, "geheim123")
        Dim f = Vorm.Forms.frm_C1Zip
        f.txt_Opslag.Text = zip
        ' Only leaving the box makes the form take the name; the folder pick then writes the zip.
        Verlaat(f.txt_Opslag)
        MetOK(Sub() f.btn_KiesMap.PerformClick())
        Using z = ZipFile.Read(zip)
            ' The two entries are the seeded files. a.xml opens with the job's password, while
            ' b.txt refuses a wrong one, so its entry is encrypted too.
            Assert.Equal(2, z.Entries.Count)
            Dim inhoud As New MemoryStream
            z("a.xml").ExtractWithPassword(inhoud, "geheim123")
            Assert.Equal("<loon/>", Text.Encoding.UTF8.GetString(inhoud.ToArray))
            Assert.ThrowsAny(Of Exception)(Sub() z("b.txt").ExtractWithPassword(New MemoryStream, "fout1234"))
        End Using
    End Sub

    <Fact>
    Public Sub Zip_WeigertEenNaamZonderZip()
        Kies(Function(s) s.btn_C1Zip, "geheim123")
        Dim f = Vorm.Forms.frm_C1Zip
        f.txt_Opslag.Text = Path.Combine(map, "pak.rar")
        ' A .rar name is refused when the box is left: the message shows and the box is emptied.
        MetMeldingenDicht(Sub() Verlaat(f.txt_Opslag))
        Assert.Contains("Melding: Bestandsnaam moet eindigen op .ZIP. Probeer het met de knop rechts.", Gezien)
        Assert.Equal("", f.txt_Opslag.Text)
    End Sub

    <Fact>
    Public Sub Wachtwoord_KortOfMetSpatie_WordtGeweigerd()
        ' GekozenWw and Gezien are both cleared first. The asserts then count only this test's
        ' rejections and prove that neither password was stored.
        GekozenWw = ""
        Gezien.Clear()
        For Each ww In {"kort123", "met spatie"}
            MetMeldingenDicht(Sub() Kies(Function(s) s.btn_Versleutel, ww))
        Next
        Assert.Equal(2, Gezien.Where(Function(g) g.StartsWith("Wachtwoord niet akkoord")).Count)
        Assert.Equal("", GekozenWw)
    End Sub

    <Fact>
    Public Sub Update_VergelijktDeVersieVanDeServerMetDeExe()
        ' The check looks in the program's own folder, here the test runner's.
        File.Copy(GetType(Frm_Start).Assembly.Location, Path.Combine(Application.StartupPath, "syvirio.exe"), True)
        Using server As New LokaleServer
            ' The update check is pointed at the local server, whose Bestanden map answers file
            ' names with the bytes set here.
            Global.SyviRio.My.MySettings.Default("UpdateAdres") = server.Adres
            Dim start As New Frm_Start
            start.Show()
            Gezien.Clear()
            ' "2099" yields the newer-version message and "2024" the not-newer one. After that the
            ' server holds no file, so the download fails, giving the third message in this order.
            For Each versie In {"2099", "2024"}
                server.Bestanden("lcrypt.txt") = Text.Encoding.ASCII.GetBytes(versie & vbCrLf)
                MetMeldingenDicht(Sub() start.btnUpdate.PerformClick())
            Next
            server.Bestanden.Clear()
            MetMeldingenDicht(Sub() start.btnUpdate.PerformClick())
        End Using
        ' Removes the copied exe and updateversie.txt from the program folder.
        File.Delete(Path.Combine(Application.StartupPath, "syvirio.exe")) : File.Delete(Path.Combine(Application.StartupPath, "updateversie.txt"))
        Assert.Equal({"SyviRio Update: Er is een nieuwere versie beschikbaar. Het updaten start nu. ",
                      "SyviRio Update: Er is geen nieuwere versie beschikbaar.",
                      "SyviRio Update: Downloaden versiefile niet gelukt. Probeert u het later nog eens."}, Gezien)
    End Sub

    <Fact>
    Public Sub MapEnFilter_WordenOnthouden()
        ' The values are written, blanked, then read back. Getting the same folder and filter back
        ' shows that SchrijfLL stores them and LeesLL restores them.
        CrPad = map : CrMap = map : CrExt = "XML"
        SchrijfLL()
        CrMap = "" : CrExt = ""
        LeesLL()
        Assert.Equal({map, "XML"}, {CrMap, CrExt})
    End Sub
End Class
