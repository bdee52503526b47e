Imports Loonaangifte

''' <summary>
''' The rules the return rests on: the licence limits, the end levies and reductions in the amount
''' due, the checks that reject a return, and the payment file's refusal of a bad account.
''' </summary>
<Collection("Formulieren")>
Public Class RegelTests
    <Fact>
    Public Sub Demo_AlleenPeriode1EnGeenIndiening()
        MaakWerkgever(demo:=True)
        MetAntwoorden(Sub()
                          Start().CmdOpen.PerformClick()
                          Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
                          Dim tv = Open(Of Frm1Tijdvak)()
                          tv.lstTV.SelectedIndex = 2
                          tv.cmdOK.PerformClick()
                      End Sub)
        Assert.Contains(Gezien, Function(g) g.Contains("alleen loonaangiften zien/maken van periode 1"))
        Assert.Null(Open(Of Frm2Log1)())

        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        MetAntwoorden(Sub() prla.cmdXml.PerformClick(), "Save")
        Assert.Contains(Gezien, Function(g) g.Contains("demoversie loonaangiften niet echt indienen"))
        Assert.Empty(Directory.GetFiles(Pad, "*.xml"))
    End Sub

    <Fact>
    Public Sub Eindheffingen_EnAfdrachtverminderingen_TellenInHetTeBetalen()
        MaakWerkgever()
        File.WriteAllText(Pad & Wg & Sep & Wg & "EINDH.DAT", "1,15/01/2024,,,,2G,,,,,,,150" & vbCrLf)
        File.WriteAllText(Pad & Wg & Sep & Wg & "SUBS.DAT", "1,20/01/2024,3H,100" & vbCrLf)
        MetAntwoorden(Sub() MaakAangifte())
        Dim xml = TempXml()
        Assert.Contains("<EHPubUitk>150</EHPubUitk>", xml)
        Assert.Contains("<AVZeev>100</AVZeev>", xml)
        Assert.Contains("<TotTeBet>720</TotTeBet>", xml)
    End Sub

    <Fact>
    Public Sub Eindheffingen_EnAfdrachtverminderingen_BuitenElkTijdvakTellenNergensMee()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "wg.dat", 21, "101/0128/0129/0125/0226/0224/0325/0321/0422/0419/0520/0516/0617/0614/0715/0711/0812/0808/0909/0906/1007/1003/1104/1101/1202/1229/12")   ' four-week periods; the last ends on 29/12
        File.WriteAllText(Pad & Wg & Sep & Wg & "EINDH.DAT", "1,15/01/2024,,,,2G,,,,,,,150" & vbCrLf & "2,31/12/2024,,,,2G,,,,,,,60" & vbCrLf)
        File.WriteAllText(Pad & Wg & Sep & Wg & "SUBS.DAT", "1,20/01/2024,3H,100" & vbCrLf & "2,31/12/2024,3H,40" & vbCrLf)
        MetAntwoorden(Sub() TelSlips())
        Assert.Equal({150.0, 150.0}, {ModLA.EHPublUitk(1, 0), Enumerable.Range(0, 13).Sum(Function(t) ModLA.EHPublUitk(1, t))})
        Assert.Equal({100.0, 100.0}, {ModLA.AVZeev(1, 0), Enumerable.Range(0, 13).Sum(Function(t) ModLA.AVZeev(1, t))})
    End Sub

    <Fact>
    Public Sub FoutePostcode_KeurtDeAangifteAf()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 5, "0123 AB")
        Dim log1 As Frm2Log1 = Nothing
        MetAntwoorden(Sub() log1 = TelSlips())
        Assert.True(ModLA.L1Fataal)
        Assert.Contains(log1.LL.Items.Cast(Of String), Function(r) r.StartsWith("POSTCODE FOUT"))
    End Sub

    <Fact>
    Public Sub HogeAwf_EnAofUitkering_GaanInHunEigenVakken()
        MaakWerkgever()
        Dim slip = File.ReadAllLines(Pad & Wg & Sep & Wg & "SL0001.dat")
        slip(21) = slip(21).Replace("AWFVast", "AWFFlex")
        File.WriteAllLines(Pad & Wg & Sep & Wg & "SL0001.dat", slip)
        Zet(Wg & Sep & Wg & "EM0001.dat", 58, "00001" & New String("0"c, 18) & "1" & New String("0"c, 6))
        MetAntwoorden(Sub() MaakAangifte())
        Dim xml = TempXml()
        Assert.Contains("<PrAwfHg>79.20</PrAwfHg>", xml)
        Assert.Contains("<PrlnAwfAnwHg>3000.00</PrlnAwfAnwHg>", xml)
        Assert.Contains("<PrAofUit>76.80</PrAofUit>", xml)
        Assert.Contains("<PrAofLg>0.00</PrAofLg>", xml)
    End Sub

    <Fact>
    Public Sub Sepa_WeigertEenOngeldigeIban()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "wg.dat", 11, "NL00ABNA0000000000")
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        MetAntwoorden(Sub() prla.btnSepa.PerformClick())
        Assert.Contains(Gezien, Function(g) g.Contains("IBAN van de werkgever is niet geldig"))
        Assert.Empty(Directory.GetFiles(Pad).Where(Function(f) Path.GetFileName(f).ToLower.StartsWith("sepa")))
    End Sub

    <Fact>
    Public Sub Bedrag_EenRestjeVanAftrekkenWordtNul()
        MaakWerkgever()
        Assert.Equal("0.00", ModLA.Mooigetal(0.3 - 0.1 - 0.2))
    End Sub

    <Fact>
    Public Sub LegeBsn_KeurtDeAangifteAf()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 9, "")
        MetAntwoorden(Sub()
                          Start().CmdOpen.PerformClick()
                          Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
                          Open(Of Frm1Tijdvak)().lstTV.SelectedIndex = 1
                          Open(Of Frm1Tijdvak)().CmdSnel.PerformClick()
                          Wacht(Function() Gezien.Any(Function(g) g.Contains("fatale fouten")))
                      End Sub)
        Assert.True(ModLA.FataalFout)
        Assert.Contains(Gezien, Function(g) g.Contains("Het xml-bestand kan NIET worden gemaakt"))
    End Sub

    <Fact>
    Public Sub OnbekendeEindheffing_IsEenVermoedelijkeFoutEnHetTellenGaatDoor()
        MaakWerkgever()
        File.WriteAllText(Pad & Wg & Sep & Wg & "EINDH.DAT", "1,15/01/2024,,,,2X,,,,,,,150" & vbCrLf)
        Dim log1 As Frm2Log1 = Nothing
        MetAntwoorden(Sub() log1 = TelSlips())
        Assert.Contains(Gezien, Function(g) g.Contains("EINDHEFFING 2X KAN NIET WORDEN TOEGEKEND"))
        Assert.True(ModLA.VermoedFout)
        Assert.True(log1.cmdOK.Enabled)
    End Sub

    <Fact>
    Public Sub TeLangLoonheffingennummer_MaaktGeenAangifte()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "wg.dat", 12, "1234567890L01")
        MetAntwoorden(Sub()
                          Start().CmdOpen.PerformClick()
                          Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
                          Open(Of Frm1Tijdvak)().lstTV.SelectedIndex = 1
                          Open(Of Frm1Tijdvak)().CmdSnel.PerformClick()
                          Wacht(Function() Gezien.Any(Function(g) g.Contains("Loonbelastingnummer is te lang")))
                      End Sub)
        Assert.Contains(Gezien, Function(g) g.Contains("Loonbelastingnummer is te lang"))
        Assert.Null(Open(Of Frm5Log3)())
        Assert.Null(Open(Of Frm6PrLA)())
        Assert.NotNull(Open(Of Frm4Afzender)())
    End Sub
End Class
