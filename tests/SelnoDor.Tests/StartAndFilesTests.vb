Imports System.IO


Public Class StartAndFilesTests
    <Fact>
    Public Sub StartAltijd_OnTheShippedData_ReadsSettingsIndexAndYear()
        MaakDataMap()
        instellingen.ReadFile()
        File.WriteAllLines(Pad & "DEXWG.KOP", {"""001 Bakkerij Jansen""", """002 Garage Smit"""})
        StartAltijd()
        Assert.Equal("DEMONSTRATIE", instellingen.naamKantoor)
        Assert.True(DemoVersie)
        Assert.Equal(2, WGDexlaatste)
        Assert.Equal(2024, ditJaar)
    End Sub

    <Fact>
    Public Sub Instellingen_WrittenAndReadBack_KeepEveryFieldAndTheCurrentUser()
        MaakDataMap()
        Dim geschreven As New objInstellingen With {.naamKantoor = "Kantoor", .keuzeMenu = "70", .layOutCode = 105, .werkGeverLaatstGeopend = "003"}
        geschreven.WriteFile(New objUser With {.loginNaam = "piet"})
        Dim gelezen As New objInstellingen
        Assert.Equal("Kantoor", gelezen.naamKantoor)
        Assert.Equal("70", gelezen.keuzeMenu)
        Assert.Equal(105, gelezen.layOutCode)
        Assert.Equal("003", gelezen.werkGeverLaatstGeopend)
        Assert.Equal("piet", gelezen.currentUser)
    End Sub

    <Fact>
    Public Sub User_IsKeptOnlyInMultiUserMode()
        MaakDataMap()
        Dim multi As New objInstellingen With {.multiUser = "199959"}
        Dim schrijver As New objUser With {.loginNaam = "piet", .wachtWoord = "geheim", .rechten = "1101", .werkGeverVolgorde = "2", .EmailGebruiker = "piet@example.org"}
        schrijver.WriteFile()
        Dim lezer As New objUser
        lezer.ReadFile(multi, "piet")
        Assert.Equal("geheim", lezer.wachtWoord)
        Assert.Equal("1101", lezer.rechten)
        Assert.Equal("piet@example.org", lezer.EmailGebruiker)

        Dim enkel As New objUser
        enkel.ReadFile(New objInstellingen With {.multiUser = "030555"}, "piet")
        Assert.Null(enkel.wachtWoord)
    End Sub

    <Fact>
    Public Sub MailGegevens_SeriesFileWrittenAndReadBack()
        MaakDataMap()
        Dim bijlage As String = Pad & "slip1.pdf"
        File.WriteAllText(bijlage, "pdf")
        Dim lijst As New List(Of objMailGegevens) From {New objMailGegevens With {.Email = "a@example.org", .Attachment = bijlage, .WerkNemerNaam = "Jansen"}}
        Assert.True(New objMailGegevens().WriteFile(lijst, objMailGegevens.eOptie.MailOnderdeelsPdf, "piet"))
        Assert.True(File.Exists(Pad & "SyteRexSlipFilespiet.tmp"))
        Dim gelezen As New List(Of objMailGegevens)
        Assert.True(New objMailGegevens().ReadFile(gelezen, objMailGegevens.eOptie.SeriePrintenSlips, "piet"))
        Assert.Equal("a@example.org", gelezen.Single.Email)
        Assert.Equal(bijlage, gelezen.Single.Attachment)
    End Sub

    <Fact>
    Public Sub LeesEmployeeLoonCodes_AnEmptyPairKeepsItsSlot()
        MaakDataMap()
        WgNr = "001" : EmpNr = "0001" : Directory.CreateDirectory(Pad & WgNr)
        Array.Clear(Wlk, 0, Wlk.Length)
        Wlk(1, 1) = "101" : Wlk(2, 1) = "3000" : Wlk(1, 3) = "102" : Wlk(2, 3) = "50"
        SchrijfLooncodesWn()                                      ' slot 2 is written as two "" lines
        LeesEmployeeLoonCodes()
        Assert.Equal({"102", "50"}, {Wlk(1, 3), Wlk(2, 3)})
    End Sub

    <Fact>
    Public Sub VPMeldSchrijven_AppendsToTheImpFileWhateverItsCase()
        MaakDataMap()
        File.WriteAllText(Pad & "IMP000002.TXT", "")
        WG(45) = Pad : WG(12) = ""
        For i = 0 To 211 : Emp(i) = "" : Next
        Emp(10) = "15/03/1980" : Emp(11) = "1M"
        MetMeldingenDicht(Sub() VPMeldSchrijven(False, False))
        Assert.StartsWith("""_PS1.1"";", File.ReadAllText(Pad & "IMP000002.TXT"))
    End Sub
End Class
