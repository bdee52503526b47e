Imports Wabjaar

''' <summary>The jobs of wabjaar.exe, run from its main form on the stored returns.</summary>
Public Class WabTests
    <Fact>
    Public Sub Herzieningstoets_TeltContracturenVerloondeUrenEnOverschrijding()
        MaakWerkgevers()
        Werknemer("001", "0001", "Jansen", "111222333", "15/03/1980")
        Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 130, 3000))
        Aangifte("001", 2, Iv("001", "0001", "111222333", 20, 130, 3000))
        Dim pr = Toets(0)
        Assert.True(Gezien.Count = 0, String.Join("|", Gezien))
        Dim t = Tabel(pr, 1)
        Assert.Equal({"BSN", "AwfLaag", "VerlUren", "UitzUren", "ContrUren Laag", "Kaldagen laag", "Toets1 gemCUW", "ContrUren Alles", "Toets2 Overschr%"}, t(0))
        ' 2 x 20 x 52/12 contract hours over 60 days: 20.2 a week rounded up; 260 paid hours are 50% over
        Assert.Equal({"111222333", "6.000,00", "260,00", "0,00", "173,33", "60", "21", "173,33", "50"}, t(1))
        Assert.Equal(2, Tabel(pr, 2).Length)
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMailViaSyteRexPrinterkeuzeEnPrint()
        MaakWerkgevers()
        Werknemer("001", "0001", "Jansen", "111222333", "15/03/1980")
        Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 130, 3000))
        Dim pr = Toets(0)
        MetOpslaan(Sub() pr.cmdPDF.PerformClick())
        Dim pdf = File.ReadAllText(Pad & "001WABherzieningstoets.pdf")
        Assert.StartsWith("%PDF", pdf) : Assert.DoesNotContain("/Encrypt", pdf)        ' no password given
        LokaleServer.MaakOpnameProgramma(Pad.TrimEnd(Sep), "SyteRex.exe")
        MetOpslaan(Sub() pr.cmdEmail.PerformClick(), "geheim")
        Dim mailPdf = Pad & "001" & Sep & "LMail001WABHerzieningstoets.pdf"
        Assert.Contains("/Encrypt", File.ReadAllText(mailPdf))                     ' the password given protects the attachment
        Assert.Equal("""geheim""", File.ReadAllLines(Pad & "001" & Sep & "001wg.dat")(38))        ' and is kept (chkOpslaan)
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal("wg@test.example", mail(0))
        Assert.Contains(mail, Function(r) r.Replace("\", Sep) = mailPdf)
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
        Gezien.Clear()
        MetMeldingenDicht(Sub() pr.cmdSetup.PerformClick())
        Assert.Equal({"Print: "}, Gezien)                                           ' closing the choice prints nothing
        Gezien.Clear()
        MetMeldingenDicht(Sub() pr.cmdPrint.PerformClick())
        Assert.All(Gezien, Sub(g) Assert.Contains("No printers are installed", g))  ' all a machine without printer may say
    End Sub
End Class
