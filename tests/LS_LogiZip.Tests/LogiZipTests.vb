Imports C1.C1Zip
Imports LS_LogiZip

''' <summary>The jobs of LogiZip, each from its main form as a user does them.</summary>
Public Class LogiZipTests

    Private Shared Function Zip(map As String) As String
        Return Directory.GetFiles(map, "*.zip").Single
    End Function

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
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Typ("geheim"), Typ("geheim"), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        Assert.True(Opent(Zip(doel), "geheim"))
        Assert.False(Opent(Zip(doel), "fout"))
    End Sub

    <Fact>
    Public Sub KopierenEnTerugzetten()
        Dim hoofd = Gestart()
        Dim doel = Doelmap()
        hoofd.rdb_Kopieer.Checked = True
        MetDialogen(Sub() Klik(hoofd.cmd_ZipSelectie), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        Assert.True(File.Exists(doel & "/001/001wg.dat"))
        Assert.True(File.Exists(doel & "/instel.kop"))

        Directory.Delete(Pad & "001", True)
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("1"))
        Dim terug = Open(Of frm_CopierenTerug)()
        terug.lst_Administraties.SetSelected(0, True)
        MetDialogen(Sub() Klik(terug.cmd_AdministratiesTerug), Antwoord(DialogResult.OK))
        Assert.True(File.Exists(Pad & "001/001emdex.dat"))
    End Sub

    <Fact>
    Public Sub HelpdeskZipEnUitpakken()
        Dim hoofd = Gestart()
        Dim doel = Doelmap()
        MetDialogen(Sub() Klik(hoofd.btnZipHelpdesk), Kies(hoofd.fbd_DirBestemming, doel), Antwoord(DialogResult.OK))
        Assert.True(Opent(Zip(doel), "<HELPDESK_ZIP_PASSWORD>"))
        Assert.Contains("Met wachtwoord", Gezien.Last)

        File.Delete(Pad & "001/001emdex.dat")
        MetDialogen(Sub() Klik(hoofd.cmd_TerugCopieren), Typ("2"))
        Dim uit = Open(Of frm_Unzip)()
        uit.lst_ZipBestanden.SelectedIndex = 0
        uit.lst_Administraties.SetSelected(0, True)
        MetDialogen(Sub() Klik(uit.cmd_Unzip), Typ("<HELPDESK_ZIP_PASSWORD>"), Antwoord(DialogResult.Yes), Antwoord(DialogResult.OK))
        Assert.True(File.Exists(Pad & "001/001emdex.dat"))
    End Sub

    <Fact>
    Public Sub PdfsVerwijderen()
        Dim hoofd = Gestart()
        MetDialogen(Sub() Klik(hoofd.BtnRemovePDF), Antwoord(DialogResult.OK))
        Assert.False(File.Exists(Pad & "001/slip.pdf"))
        Assert.True(File.Exists(Pad & "001/001wg.dat"))
        Assert.Contains("Er zijn 1 PDF bestanden verwijderd.", Gezien.Last)
    End Sub
End Class
