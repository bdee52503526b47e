Imports System.IO.Compression
Imports Microsoft.Win32

Public Class SilentUpdateTests
    Private Shared Function Zip(ParamArray bestanden() As String) As Byte()
        Using ms As New MemoryStream
            Using archief As New ZipArchive(ms, ZipArchiveMode.Create, True)
                For i As Integer = 0 To bestanden.Length - 1 Step 2
                    Using schrijver As New StreamWriter(archief.CreateEntry(bestanden(i)).Open())
                        schrijver.Write(bestanden(i + 1))
                    End Using
                Next
            End Using
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>Runs the updater on a fresh data folder holding oud.dll, with the server offering the zip.</summary>
    Private Shared Function Bijwerken(zip As Byte(), Optional voorbereiden As Action(Of String) = Nothing) As String
        Dim map As String = MaakDataMap()
        File.WriteAllText(map & "oud.dll", "oud")
        LokaleServer.MaakOpnameProgramma(map, "selnodor2024.exe")
        voorbereiden?.Invoke(map)
        Registry.CurrentUser.CreateSubKey("Logisal2024\Settings").SetValue("OpgestartIn", map)
        Gezien.Clear()
        Using server As New LokaleServer
            If zip IsNot Nothing Then server.Bestanden("updsilent2024.zip") = zip
            Global.SilentUpdate.My.MySettings.Default("UpdateAdres") = server.Adres.TrimEnd("/"c)
            MetMeldingenDicht(Sub() Call New Global.SilentUpdate.Form1().ExecuteUpdate())
        End Using
        Return map
    End Function

    <Fact>
    Public Sub Update_ReplacesFilesSetsTheVersionCleansUpAndStartsTheMainProgram()
        Dim map = Bijwerken(Zip("versie.txt", "2024.1.0.0002", "oud.dll", "nieuw", "extra.dll", "erbij", "SilentUpdate.exe", "niet"))
        Assert.Equal("nieuw", File.ReadAllText(map & "oud.dll"))
        Assert.Equal("erbij", File.ReadAllText(map & "extra.dll"))
        Assert.False(File.Exists(map & "SilentUpdate.exe"))
        Assert.Equal("2024.1.0.0002", File.ReadAllLines(map & "instel.kop")(6))
        Assert.Empty(Directory.GetDirectories(map, "tmp*"))
        Assert.False(File.Exists(map & "updsilent2024.zip"))
        Assert.Contains("selnodor2024.exe", LokaleServer.Gestart(map))
    End Sub

    <Fact>
    Public Sub Update_WithAFolderEntryInTheZip_ReplacesTheFiles()
        Dim map = Bijwerken(Zip("versie.txt", "2024.1.0.0002", "docs/", "", "oud.dll", "nieuw"))
        Assert.Equal("nieuw", File.ReadAllText(map & "oud.dll"))
    End Sub

    <Fact>
    Public Sub NoUpdateOnTheServer_JustStartsTheMainProgram()
        Dim map = Bijwerken(Nothing)
        Assert.Empty(Gezien)
        Assert.Equal("oud", File.ReadAllText(map & "oud.dll"))
        Assert.Contains("selnodor2024.exe", LokaleServer.Gestart(map))
    End Sub

    <Fact>
    Public Sub WrongYearOrAFileInUse_RestoresTheOldFiles()
        ' A link to a path that does not exist can't be written, as a file in use can't on Windows.
        Dim map = Bijwerken(Zip("versie.txt", "2023.5.0.0001", "oud.dll", "nieuw"))
        Assert.Contains("(ValidateDownloadedVersion)", Gezien.Single)
        Assert.Equal("oud", File.ReadAllText(map & "oud.dll"))

        map = Bijwerken(Zip("versie.txt", "2024.1.0.0002", "oud.dll", "nieuw", "bezet.dll", "x"), Sub(m) Process.Start("ln", "-s /niet/te/schrijven " & m & "bezet.dll").WaitForExit())
        Assert.Contains("in gebruik", Gezien.Single)
        Assert.Equal("oud", File.ReadAllText(map & "oud.dll"))
        Assert.Empty(Directory.GetDirectories(map, "tmp*"))
    End Sub
End Class
