Imports LIV

''' <summary>
''' The rules the specification rests on: the LIV wage band, minimum hours, cap and AOW hours, the
''' youth LIV, the LKV against LIV, which stored returns count, and a return that fits no period.
''' </summary>
Public Class RegelTests
    ''' <summary>
    ''' Puts the name in front of the fields, so fourteen fields make a full row in the order of the
    ''' header.
    ''' </summary>
    Private Shared Function Rij(naam As String, ParamArray velden() As String) As String()
        Return {naam}.Concat(velden).ToArray
    End Function

    <Fact>
    Public Sub Liv_UurloongrensMinimumUrenMaximumAowUrenEnJeugdLiv()
        MaakWerkgever()
        Zet("ALGPERC.FIX", 89, "150")
        Werknemer("0002", "Pietersen", "222333444", "01/01/1990")
        Werknemer("0003", "Klaassen", "333444555", "01/01/1990")
        Werknemer("0004", "Bakker", "444555666", "01/06/2003")
        Werknemer("0005", "Ouderen", "555666777", "01/01/1957")
        For m = 1 To 2
            Aangifte(m, Iv("0001", "111222333", 160, 3000) & Iv("0002", "222333444", 100, 1500) & Iv("0003", "333444555", 160, 4000) &
                        Iv("0004", "444555666", 160, 3000) & Iv("0005", "555666777", 160, 3000, "<Gebdat>1957-01-01</Gebdat>"))
        Next
        Dim t = Tabel(Specificatie())
        Assert.Equal(Rij("0001 Jansen", "43", "1", "6.000,00", "320", "0", "18,75", "0", "0", "0", "0", "0.50", "150,00", "", ""), t(1))     ' capped
        Assert.Equal(Rij("0002 Pietersen", "33", "1", "3.000,00", "200", "0", "15,00", "0", "0", "0", "0", "", "0,00", "", ""), t(2))    ' too few hours
        Assert.Equal(Rij("0003 Klaassen", "33", "1", "8.000,00", "320", "0", "25,00", "0", "0", "0", "0", "", "0,00", "", ""), t(3))     ' above the band
        Assert.Equal(Rij("0004 Bakker", "20", "1", "6.000,00", "320", "0", "18,75", "0", "0", "0", "0", "0.50", "150,00", "0,25", "30,00"), t(4))
        Assert.Equal(Rij("0005 Ouderen", "66", "1", "6.000,00", "0", "320", "18,75", "0", "0", "0", "0", "", "0,00", "", ""), t(5))
        Assert.Equal("330,00", t(6)(12))
    End Sub

    ''' <summary>
    ''' Jansen's return gives a start date of 2023-06-01, so he has 320 LKV hours at 1.00, giving
    ''' 320,00, more than the 160,00 LIV would give. Pietersen gets no LKV hours and keeps LIV at
    ''' 0.50 × 320 = 160,00.
    ''' </summary>
    <Fact>
    Public Sub Lkv_UrenBinnenDrieJaarNaAanvangEnHetHoogsteVoordeelTelt()
        MaakWerkgever()
        Zet("ALGPERC.FIX", 121, "1000")
        Werknemer("0002", "Pietersen", "222333444", "01/01/1990")
        For m = 1 To 2
            Aangifte(m, Iv("0001", "111222333", 160, 3000, "<DatAanv>2023-06-01</DatAanv>" & vbCrLf & "<IndAvrLkvOudrWn>J</IndAvrLkvOudrWn>") &
                        Iv("0002", "222333444", 160, 3000, "<IndAvrLkvOudrWn>J</IndAvrLkvOudrWn>"))
        Next
        Dim t = Tabel(Specificatie())
        Assert.Equal({"320", "1.00", "320,00"}, {t(1)(7), t(1)(11), t(1)(12)})
        Assert.Equal({"0", "0.50", "160,00"}, {t(2)(7), t(2)(11), t(2)(12)})    ' in service since 2020
    End Sub

    ''' <summary>
    ''' Of the two period-1 returns only the later one (170 hours) counts, and the month-2 return
    ''' with another loonheffingennummer is left out. The side job with the same BSN joins Jansen:
    ''' 170 + 160 = 330 hours over two income relations, 6000 / 330 = 18,18 per hour and 0.50 × 330
    ''' = 165,00.
    ''' </summary>
    <Fact>
    Public Sub Aangiften_LaatsteVanHetTijdvakTeltAnderLoonheffingennummerNietDubbelBsnSamen()
        MaakWerkgever()
        Werknemer("0002", "Jansen-Bijbaan", "111222333", "15/03/1980")
        Werknemer("0003", "Zonder Zw", "333444555", "01/01/1990")
        Aangifte(1, Iv("0001", "111222333", 160, 3000))
        Aangifte(1, Iv("0001", "111222333", 170, 3000) & Iv("0002", "111222333", 160, 3000) & Iv("0003", "333444555", 160, 3000, "<IndZW>N</IndZW>"))
        Aangifte(2, Iv("0001", "111222333", 160, 3000), "999999999L01")
        Dim pr = Specificatie()
        Dim t = Tabel(pr)
        Assert.Equal(Rij("0001 Jansen", "43", "2", "6.000,00", "330", "0", "18,18", "0", "0", "0", "0", "0.50", "165,00", "", ""), t(1))
        Assert.Equal({"0", "0,00", "0"}, {t(2)(2), t(2)(3), t(2)(4)})
        ' insured for WW but not for ZW: no wage counted, listed for checking
        Assert.Equal({"0,00", "160"}, {t(3)(3), t(3)(4)})
        ' Takes the last table of the preview body rather than the specification table that Tabel
        ' reads.
        Dim afwijkingen = pr.CP.Body.Children.OfType(Of C1.C1Preview.RenderTable).Last
        Assert.Equal({"3", "1", "1"}, Enumerable.Range(0, 3).Select(Function(k) afwijkingen.Cells(1, k).Text))
    End Sub

    <Fact>
    Public Sub BestandZonderLoonheffingennummer_WordtOvergeslagenEnDeVolgendeTellen()
        MaakWerkgever()
        ' A file named like a stored return but holding no loonheffingennummer; the month-2 return
        ' after it must still give 3.000,00 and 160 hours.
        File.WriteAllLines(Pad & Wg & Sep & "LOGI123456789L01LA24010000261214.XLH", {"<?xml version=""1.0"" encoding=""ISO-8859-1""?>", "<Iets>ander</Iets>"})
        Aangifte(2, Iv("0001", "111222333", 160, 3000))
        Dim t = Tabel(Specificatie())
        Assert.Equal({"0001 Jansen", "3.000,00", "160"}, {t(1)(0), t(1)(3), t(1)(4)})
    End Sub

    <Fact>
    Public Sub AangifteBuitenDeTijdvakken_StoptZonderOverzicht()
        MaakWerkgever()
        ' maanden:=2 makes one return span January to February, which matches no single period, so
        ' no specification opens and the log's OK button stays disabled.
        Aangifte(1, Iv("0001", "111222333", 160, 3000), maanden:=2)
        Assert.Null(Specificatie())
        Assert.Equal({"Loonaangifte stopt: Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."}, Gezien)
        Assert.Contains("FATAAL: PERIODE KLOPT NIET:  Van 2024-01-01 tot 2024-02-29", Open(Of Frm3Log2)().LL.Items.Cast(Of String))
        Assert.False(Open(Of Frm3Log2)().cmdOK.Enabled)
    End Sub
End Class
