Imports LIV

''' <summary>The jobs of LIV.exe, run from its main form on the stored returns of employer 001.</summary>
Public Class LivTests
    ''' <summary>
    ''' The header row that Tabel returns first; every expected row has these fifteen columns in
    ''' this order, so index 12 is the subsidy total.
    ''' </summary>
    Private Shared ReadOnly Kop As String() = {"Naam", "Lft VJ", "ikv", "SV-loon", "Uren", "Uren AOW", "Gem Uurl", "uren LKVO", "uren LKVA", "uren LKVD", "uren LKVH", "Subs uur", "Subs tot", "Jeugd Liv uur", "Jeugd Liv subs"}

    <Fact>
    Public Sub Specificatie_TeltUrenEnLoonUitDeAangiftenEnBerekentLiv()
        MaakWerkgever()
        Aangifte(1, Iv("0001", "111222333", 160, 3000))
        Aangifte(2, Iv("0001", "111222333", 160, 3000))
        Dim pr = Specificatie()
        Assert.Empty(Gezien)
        ' (Mono's FormatNumber groups thousands even when asked not to)
        Assert.Equal({Kop,
                      New String() {"0001 Jansen", "43", "1", "6.000,00", "320", "0", "18,75", "0", "0", "0", "0", "0.50", "160,00", "", ""},
                      New String() {"Totaal alle subsidies dus incl jeugdliv", "", "", "", "", "", "", "", "", "", "", "", "160,00", "", ""}}, Tabel(pr))
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMailViaSyteRexPrinterkeuzeEnPrint()
        MaakWerkgever()
        Aangifte(1, Iv("0001", "111222333", 160, 3000))
        Dim pr = Specificatie()
        MetOpslaan(Sub() pr.cmdPDF.PerformClick())
        ' The file name is the employer number followed by LIV.
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "001LIV.pdf"))
        LokaleServer.MaakOpnameProgramma(Pad.TrimEnd(Sep), "SyteRex.exe")
        MetMeldingenDicht(Sub() pr.cmdEmail.PerformClick())
        Dim mailPdf = Pad & Wg & Sep & "LMail001LIV.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal("wg@test.example", mail(0))
        ' Backslashes in the mail list are turned into the platform separator before comparing, so
        ' the check also holds where Sep is a slash.
        Assert.Contains(mail, Function(r) r.Replace("\", Sep) = mailPdf)
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
        ' Cleared so that only what the printer choice and the print steps show is checked next.
        Gezien.Clear()
        MetMeldingenDicht(Sub() pr.cmdSetup.PerformClick())
        Assert.Equal({"Print: "}, Gezien)                                           ' closing the choice prints nothing
        Gezien.Clear()
        MetMeldingenDicht(Sub() pr.cmdPrint.PerformClick())
        Assert.All(Gezien, Sub(g) Assert.Contains("No printers are installed", g))  ' all a machine without printer may say
    End Sub
End Class
