Imports C1.C1Zip
Imports LS_LogiZip

''' <summary>The jobs of LogiZip, each from its main form as a user does them.</summary>
Public Class LogiZipTests

    ''' <summary>
    ''' Single throws unless exactly one archive is in the folder, so each target must come from a
    ''' fresh Doelmap call.
    ''' </summary>
    Private Shared Function Zip(map As String) As String
        Return Directory.GetFiles(map, "*.zip").Single
    End Function

    ''' <summary>
    ''' Returns True only when the archive holds the 001 employer file and the given password passes
    ''' the check on the first entry; the other entries are not tried.
    ''' </summary>
    Private Shared Function Opent(zipBestand As String, wachtwoord As String) As Boolean
        Dim z As New C1ZipFile
        z.Open(zipBestand)
        z.Password = wachtwoord
        Return z.Entries.Any(Function(e) e.FileName = "001/001wg.dat") AndAlso z.Entries(0).CheckPassword
    End Function

    <Fact>
    Public Sub ZipMetWachtwoord()
        Dim hoofd = Gestart()
        Dim doel = Doelmap()
        hoofd.chk_Ww.Checked = True
        ' With chk_Ww on, the first two answers type the password and its repeat; then the folder
        ' browser gets the target and the closing message is confirmed.
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Typ("geheim"), Typ("geheim"), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        Assert.True(Opent(Zip(doel), "geheim"))
        Assert.False(Opent(Zip(doel), "fout"))
    End Sub

    <Fact>
    Public Sub KopierenEnTerugzetten()
        Dim hoofd = Gestart()
        Dim doel = Doelmap()
        ' rdb_Kopieer copies instead of zipping, so the checks look for plain files, including the
        ' shared ones at the top of the data folder.
        hoofd.rdb_Kopieer.Checked = True
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        Assert.True(File.Exists(doel & "/001/001wg.dat"))
        Assert.True(File.Exists(doel & "/instel.kop"))
        Assert.True(File.Exists(doel & "/ALGPERC.FIX") AndAlso File.Exists(doel & "/DEXWG.KOP"))

        Directory.Delete(Pad & "001", True)
        ' Answering 1 leads to the restore-from-copy form, while answering 2, as the other tests
        ' do, leads to frm_Unzip.
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("1"))
        Dim terug = Open(Of frm_CopierenTerug)()
        terug.lst_Administraties.SetSelected(0, True)
        MetDialogen(Sub() Klik(terug.cmd_AdministratiesTerug), Antwoord(DialogResult.OK))
        Assert.True(File.Exists(Pad & "001/001emdex.dat"))

        ' Einde after a restore starts instell.exe for the reorganisation.
        File.WriteAllText(Pad & "instell.exe", "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Pad & "gestart.txt""" & vbLf)
        ' The script records its arguments in gestart.txt and must be executable before the
        ' program can start it.
        Process.Start("chmod", "+x " & Pad & "instell.exe").WaitForExit()
        Klik(terug.cmd_Einde)
        Assert.Equal("VanJaarX", instellingen.keuzeMenu)
        ' The started process may finish after Klik returns, so the file is polled for up to ten
        ' seconds.
        Dim tot As Date = Now.AddSeconds(10)
        Do Until File.Exists(Pad & "gestart.txt") OrElse Now > tot : Threading.Thread.Sleep(50) : Loop
        Assert.True(File.Exists(Pad & "gestart.txt"))
    End Sub

    <Fact>
    Public Sub ZipMeerdereAdministraties()
        Dim hoofd = Gestart()
        ' Administration 002 exists only as a folder with one file and an extra list entry; it is
        ' not in the index file.
        Directory.CreateDirectory(Pad & "002")
        File.WriteAllText(Pad & "002/002wg.dat", "x")
        hoofd.lst_WerkGevers.Items.Add("002 Tweede BV")
        Klik(hoofd.btnSelectAll)
        Dim doel = Doelmap()
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        Dim z As New C1ZipFile
        z.Open(Zip(doel))
        ' The first three characters of each entry name are its administration folder, so both
        ' numbers must appear.
        Assert.Equal({"001", "002"}, z.Entries.Select(Function(e) e.FileName.Substring(0, 3)).Distinct.OrderBy(Function(n) n))
        Assert.False(Directory.EnumerateDirectories(Pad, "TeZippenMap*").Any)
    End Sub

    <Fact>
    Public Sub DoelIsProgrammamapGeweigerd()
        Dim hoofd = Gestart()
        ' Pad now ends in a backslash while the chosen folder has none, so the refusal must hold
        ' when the two spellings differ.
        Pad = Pad.TrimEnd("/"c) & "\"
        MetDialogen(Sub() Klik(hoofd.btnZipHelpdesk), Kies(hoofd.fbd_DirBestemming, Pad.TrimEnd("\"c)), Antwoord(DialogResult.OK))
        Assert.Contains("U mag de map van LogiSal zelf niet selecteren", Gezien.Last)
        Assert.Empty(Directory.GetFiles(Pad, "*.zip"))
    End Sub

    <Fact>
    Public Sub WachtwoordenMoetenKloppen()
        Dim hoofd = Gestart()
        Dim doel = Doelmap()
        hoofd.chk_Ww.Checked = True
        ' The repeat differs from the first entry, so no folder browser appears and the OK answers
        ' the mismatch message.
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Typ("geheim"), Typ("anders"), Antwoord(DialogResult.OK))
        Assert.Contains("Wachtwoorden zijn ongelijk.", Gezien.Last)
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Typ("geheim"), Typ("geheim"), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))

        File.Delete(Pad & "001/001emdex.dat")
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("2"))
        Dim uit = Open(Of frm_Unzip)()
        uit.lst_ZipBestanden.SelectedIndex = 0
        uit.lst_Administraties.SetSelected(0, True)
        ' The wrong password is followed by an empty answer to the next prompt, and the restore
        ' must stop without recreating the deleted index file.
        MetDialogen(Sub() Klik(uit.cmd_Unzip), Typ("fout"), Typ(""), Antwoord(DialogResult.OK))
        Assert.Contains("Wachtwoord niet correct", Gezien.Last)
        Assert.False(File.Exists(Pad & "001/001emdex.dat"))
    End Sub

    <Fact>
    Public Sub UitpakkenBuitenDeMapGeweigerd()
        Dim hoofd = Gestart()
        Dim bron = Doelmap()
        ' The archive gets one normal entry and one whose relative path climbs two levels above
        ' the extraction folder.
        Using zip = Compression.ZipFile.Open(bron & "/kwaad.zip", Compression.ZipArchiveMode.Create)
            For Each naam In {"001/001wg.dat", "001/../../kwaad.txt"}
                Using w As New StreamWriter(zip.CreateEntry(naam).Open()) : w.Write("x") : End Using
            Next
        End Using
        instellingen.copieerAdres = bron & "/"
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("2"))
        Dim uit = Open(Of frm_Unzip)()
        uit.lst_ZipBestanden.SelectedIndex = 0
        uit.lst_Administraties.SetSelected(0, True)
        ' Yes confirms the restore and OK closes its message; the normal entry is written, while
        ' the climbing one is only listed as skipped.
        MetDialogen(Sub() Klik(uit.cmd_Unzip), Antwoord(DialogResult.Yes), Antwoord(DialogResult.OK))
        Assert.Equal("x", File.ReadAllText(Pad & "001/001wg.dat"))
        Assert.False(File.Exists(Path.GetFullPath(Pad & "../kwaad.txt")))
        Assert.Contains("Bestand 001/../../kwaad.txt overgeslagen.", uit.lst_Administraties.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub TerugzettenUitAnderJaarGeweigerd()
        Dim hoofd = Gestart()
        Dim bron = Doelmap()
        Directory.CreateDirectory(bron & "/001")
        File.Copy(Pad & "001/001wg.dat", bron & "/001/001wg.dat")
        File.Copy(Pad & "001/001emdex.dat", bron & "/001/001emdex.dat")
        ' An algperc.fix of 33 lines that all hold 2019 marks the copy as being from that year, so
        ' the restore is refused and the list left empty.
        File.WriteAllLines(bron & "/algperc.fix", Enumerable.Repeat("""2019""", 33))
        instellingen.copieerAdres = bron & "/"
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("1"), Antwoord(DialogResult.OK))
        Assert.Contains("uit het jaar 2019 terugzetten", Gezien.Last)
        Assert.Equal(0, Open(Of frm_CopierenTerug)().lst_Administraties.Items.Count)
    End Sub

    <Fact>
    Public Sub HelpdeskZipEnUitpakken()
        Dim hoofd = Gestart()
        Dim doel = Doelmap()
        MetDialogen(Sub() Klik(hoofd.btnZipHelpdesk), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        ' The helpdesk zip is made without asking for a password, yet Opent shows it is protected
        ' with the password used here.
        Assert.True(Opent(Zip(doel), "<HELPDESK_ZIP_PASSWORD>"))
        Assert.Contains("Met wachtwoord", Gezien.Last)

        File.Delete(Pad & "001/001emdex.dat")
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("2"))
        Dim uit = Open(Of frm_Unzip)()
        uit.lst_ZipBestanden.SelectedIndex = 0
        uit.lst_Administraties.SetSelected(0, True)
        ' The unzip asks for the password first; Yes and OK then confirm the restore and close its
        ' message.
        MetDialogen(Sub() Klik(uit.cmd_Unzip), Typ("<HELPDESK_ZIP_PASSWORD>"), Antwoord(DialogResult.Yes), Antwoord(DialogResult.OK))
        Assert.True(File.Exists(Pad & "001/001emdex.dat"))
    End Sub

    <Fact>
    Public Sub PdfsVerwijderen()
        Dim hoofd = Gestart()
        ' Only the .pdf file is removed; the employer file beside it stays and the message counts
        ' one removal.
        MetDialogen(Sub() Klik(hoofd.BtnRemovePDF), Antwoord(DialogResult.OK))
        Assert.False(File.Exists(Pad & "001/slip.pdf"))
        Assert.True(File.Exists(Pad & "001/001wg.dat"))
        Assert.Contains("Er zijn 1 PDF bestanden verwijderd.", Gezien.Last)
    End Sub

    <Fact>
    Public Sub TerugzettenUitKopieBuitenDeProgrammamap()
        Dim hoofd = Gestart()
        ' The source lies under the system temp folder, outside the data folder, and its employer
        ' file name differs in case from the one Gestart writes.
        Dim bron = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N")) & "/"
        Directory.CreateDirectory(bron & "001")
        File.Copy(Pad & "001/001wg.dat", bron & "001/001WG.dat")
        File.Copy(Pad & "001/001emdex.dat", bron & "001/001emdex.dat")
        ' Unquoted 2019 lines also count as another year.
        File.WriteAllLines(bron & "ALGPERC.FIX", Enumerable.Repeat("2019", 33))
        instellingen.copieerAdres = bron
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("1"), Antwoord(DialogResult.OK))
        Assert.Contains("uit het jaar 2019 terugzetten", Gezien.Last)
        File.Delete(bron & "ALGPERC.FIX")
        ' With the year file gone, leaving through cmd_Terug and opening the restore again must
        ' list administration 001 from the same source.
        Klik(Open(Of frm_CopierenTerug)().cmd_Terug)
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("1"))
        Assert.StartsWith("001 ", Open(Of frm_CopierenTerug)().lst_Administraties.Items(0))
    End Sub

    <Fact>
    Public Sub GeweigerdeKopieZetNietsTerug()
        Dim hoofd = Gestart()
        Dim goed = Doelmap(), fout = Doelmap()
        For Each map In {goed, fout}
            Directory.CreateDirectory(map & "/001")
            File.Copy(Pad & "001/001wg.dat", map & "/001/001wg.dat")
            File.Copy(Pad & "001/001emdex.dat", map & "/001/001emdex.dat")
        Next
        ' Only the second folder carries the other-year file.
        File.WriteAllLines(fout & "/algperc.fix", Enumerable.Repeat("2019", 33))
        instellingen.copieerAdres = goed & "/"
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("1"))
        Dim terug = Open(Of frm_CopierenTerug)()
        terug.lst_Administraties.SetSelected(0, True)
        ' cmd_Dir switches the source to the refused folder through fbd_GetBron, and the refusal
        ' message follows.
        MetDialogen(Sub() Klik(terug.cmd_Dir), Kies(terug.fbd_GetBron, fout), Antwoord(DialogResult.OK))
        Assert.Contains("uit het jaar 2019 terugzetten", Gezien.Last)
        Directory.Delete(Pad & "001", True)
        ' After the refusal the restore puts nothing back, neither from the refused folder nor
        ' from the good one chosen before.
        MetDialogen(Sub() Klik(terug.cmd_AdministratiesTerug), Antwoord(DialogResult.OK))
        Assert.False(Directory.Exists(Pad & "001"))
    End Sub
End Class
