Imports System.IO


Public Class LicenceListTests
    Private Shared Function Sleutel(niveau As String, Optional derde As String = "9") As String
        ' Only the characters the caps read matter here: 3, 4 and 16.
        Return "24" & derde & "7-2E46-31H7-" & niveau & "51G-42G7"
    End Function

    Private Shared Sub Werkgevers(aantal As Integer)
        File.WriteAllLines(Pad & "DEXWG.KOP", Enumerable.Range(1, aantal).Select(Function(i) """" & i.ToString("000") & " Werkgever " & i & """"))
        WGDexlaatste = 0
    End Sub

    <Fact>
    Public Sub WerkGever_CapsByLicenceLevelAndFiltersPerUser()
        MaakDataMap()
        Werkgevers(3)
        Dim lijst = New objListWerkGever().ReadFile(New objInstellingen With {.sleutel = Sleutel("5")})
        Assert.Equal({"001", "002", "003"}, lijst.Select(Function(w) w.nummer))

        Werkgevers(3)
        Dim gebruiker As New objUser With {.administratieBlocked1 = "002"}
        Assert.Equal({"001", "003"}, New objListWerkGever().ReadFile(New objInstellingen With {.sleutel = Sleutel("5")}, gebruiker).Select(Function(w) w.nummer))

        Werkgevers(3)
        Gezien.Clear()
        MetMeldingenDicht(Sub() lijst = New objListWerkGever().ReadFile(New objInstellingen With {.sleutel = Sleutel("1")}))
        Assert.Equal(2, lijst.Count)
        Assert.Contains("max. 2 administraties", Gezien.Single)
    End Sub

    <Fact>
    Public Sub WerkNemer_CapsByLicenceAndMenu16ReadsUpToTheCap()
        MaakDataMap()
        Directory.CreateDirectory(Pad & "001")
        File.WriteAllLines(Pad & "001/001emdex.dat", Enumerable.Range(1, 7).Select(Function(i) """" & i.ToString("0000") & " Naam " & i & """"))
        Dim lijst As List(Of objListWerkNemer) = Nothing
        Gezien.Clear()
        MetMeldingenDicht(Sub() lijst = New objListWerkNemer().ReadFile(New objInstellingen With {.sleutel = Sleutel("3")}, "001"))
        Assert.Empty(lijst)
        Assert.Contains("max. 5 werknemer", Gezien.Single)

        lijst = New objListWerkNemer().ReadFile(New objInstellingen With {.sleutel = Sleutel("3"), .keuzeMenu = "16"}, "001")
        Assert.Equal(5, lijst.Count)
        Assert.Equal("Naam 1", lijst(0).naam)

        lijst = New objListWerkNemer().ReadFile(New objInstellingen With {.sleutel = Sleutel("3", "8")}, "001")
        Assert.Equal(7, lijst.Count)
    End Sub
End Class
