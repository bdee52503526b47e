Imports System.Text.RegularExpressions

''' <summary>The jobs of upa.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class UpaTests

    <Fact>
    Public Sub Start_MetGeschipteData_LegtUitWaaromErGeenWerkgeverIs()
        MaakWerkgever()
        ' An empty DEXWG.KOP leaves the start form with no employer to list.
        File.WriteAllText(Pad & "DEXWG.KOP", "")
        Dim hoofd = Start()
        ' The title follows the TKP menu choice that MaakWerkgever writes into instel.kop.
        Assert.Equal("UPA voor TKP", hoofd.Text)
        Assert.True(hoofd.lblGeenWgs.Visible)
        Assert.False(hoofd.CmdOpen.Enabled)
    End Sub

    <Fact>
    Public Sub Aangifte_SchrijftXmlEnPrintPerWerknemer()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        ' No answers are queued, so every modal window would be closed and logged. Empty(Gezien)
        ' thus asserts that none opened.
        MetAntwoorden(Sub() prla = MaakAangifte())
        Assert.Empty(Gezien)
        Dim x = Xml()
        Assert.StartsWith("<?xml version=""1.0"" encoding=""ISO-8859-1"" ?>", x)
        Assert.Contains("<IdBer>TKPK", x)
        ' Traced from the slip's premium line "201;3000;-50.00;…;2500": 3000 becomes the premium
        ' base, the booked -50.00 becomes a positive 50.00, and 2500 becomes RegLn. The product
        ' code loses its "UPATKP-" part.
        Assert.Matches("<CollectieveAangifte>\s*<TotaalRegelingen>\s*<RelNrAansl>123456</RelNrAansl>\s*<RegKnmrk>P0001-1001</RegKnmrk>\s*<TotRegLn>2500.00</TotRegLn>\s*<TotGrslPremie>3000.00</TotGrslPremie>\s*<TotPremieReg>50.00</TotPremieReg>", x)
        Assert.Matches("<PersNr>0001</PersNr>\s*<NatuurlijkPersoon>\s*<SofiNr>111222333</SofiNr>", x)
        Assert.Contains("<LnLbPh>3000.00</LnLbPh>", x)
        Assert.Matches("<RegKnmrk>P0001-1001</RegKnmrk>\s*<RegLn>2500.00</RegLn>\s*<PremieGrslg>3000.00</PremieGrslg>\s*<PremieTot>50.00</PremieTot>", x)
        Dim perWerknemer = Tabel(prla, "Werknemer")
        ' Print row for the employee: number and BSN, product code, and the period from 2024-01-01
        ' to the slip date 31/01/2024. Amounts here are in nl-NL form with a comma, where the XML
        ' uses a point.
        Assert.Equal({"0001  111222333", "P0001-1001", "2024-01-01", "2024-01-31", "2.500,00", "3.000,00", "50,00", "160,00"}, perWerknemer(1))
        ' The closing row holds its label in column 0 and the premium total in column 6.
        Assert.Equal({"Totaal te betalen premies", "50,00"}, {perWerknemer.Last()(0), perWerknemer.Last()(6)})
    End Sub

    <Fact>
    Public Sub Intrekking_VanIngevoerdeWerknemer_StaatInAangifteEnPrint()
        MaakWerkgever()
        Dim intrek = Global.Upa.My.MyProject.Forms.frmIntrek        ' the dialog btnIntrek shows
        ' On Shown the intrekking dialog gets relation number 7 and a BSN, is confirmed and then
        ' closed.
        AddHandler intrek.Shown, Sub()
                                     intrek.lgsNumiv.Text = "7"
                                     intrek.lgs_BsnNummer.Text = "123456782"
                                     intrek.btnOk.PerformClick()
                                     intrek.btnKlaar.PerformClick()
                                 End Sub
        Dim prla As Frm6PrLA = Nothing
        ' The single queued "Yes" answers the question about a correction.
        MetAntwoorden(Sub() prla = MaakAangifte(Sub(tv) tv.btnIntrek.PerformClick()), "Yes")
        Assert.StartsWith("Correctie door intrekkingen", Gezien.Single)
        Assert.Matches("<InkomstenverhoudingIntrekking>\s*<NumIV>7</NumIV>\s*<SofiNr>123456782</SofiNr>", Xml())
        Assert.Contains("<TijdvakCorrectie>", Xml())
        ' In the withdrawal table the personnel-number cell stays empty, followed by 7 and the
        ' BSN.
        Assert.Equal({"", "7", "123456782"}, Tabel(prla, "PersNr")(1))
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMetWachtwoordEnPdfPerMailViaSyteRex()
        MaakWerkgever()
        Programma("SyteRex.exe")
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          prla.cmdPDF.PerformClick()
                          prla.cmdEmail.PerformClick()
                      End Sub, Pad & "aangifte.pdf", "geheim", "")
        ' "/Encrypt" in the file text shows the PDF carries a password.
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "aangifte.pdf"))
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "Pensioenaangifte.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal({"wg@test.example", "Pensioenaangifte Werkgever Test"}, mail.Take(2))
        Assert.Contains(mailPdf, mail)
        ' The script runs on its own, so Wacht polls up to 60 seconds for its log.
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
        Assert.Contains("SyteRex.exe", File.ReadAllText(Pad & "gestart.txt"))
    End Sub

    <Fact>
    Public Sub Indienen_XmlNaarMapVersleuteldPerMailEnNaarLogiPoort()
        MaakWerkgever()
        Programma("SyteRex.exe") : Programma("LogiPoort.exe")
        Zet("licgeg.kop", 17, Pad & "LogiPoort.exe")
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          DemoVersie = False              ' as on a licensed installation
                          prla.cmdXml.PerformClick()
                          prla.cmdLis.PerformClick()
                          prla.cmdXmlLP.PerformClick()
                      End Sub, Pad & "eigen.xml", "OK", "Yes")
        Assert.Equal(Xml(), File.ReadAllText(Pad & "eigen.xml"))
        Dim kenmerk = Path.GetFileNameWithoutExtension(Directory.GetFiles(Pad & Wg, "UPA_*_UPA.XLH").Single)
        ' The kenmerk holds 123456789L01 from wg.dat, TKPK, employer 001, year 24, period 01,
        ' T0001 and a 14-digit timestamp.
        Assert.Matches("^UPA_123456789L01_TKPK\d+W001J24P01T0001_\d{14}_UPA$", kenmerk)
        Dim versleuteld = Pad & Wg & Sep & "lhcrypt." & kenmerk & ".xml"
        ' The encrypted copy must differ from the plain XML.
        Assert.NotEqual(Xml(), File.ReadAllText(versleuteld))
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal({"loonaangifte@aangifte.example", kenmerk}, mail.Take(2))
        Assert.Contains(Pad & Wg & "\lhcrypt." & kenmerk & ".xml", mail)
        ' A plain copy named after the kenmerk also lands in the data folder.
        Assert.Equal(Xml(), File.ReadAllText(Pad & kenmerk & ".xml"))
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt") AndAlso File.ReadAllLines(Pad & "gestart.txt").Length = 2))
        ' Both scripts log their path as the first word. Sorting the file names descending puts
        ' SyteRex before LogiPoort whatever order they started in.
        Assert.Equal({"SyteRex.exe", "LogiPoort.exe"}, File.ReadAllLines(Pad & "gestart.txt").Select(Function(r) Path.GetFileName(r.Split(" "c)(0))).OrderByDescending(Function(n) n))
    End Sub

    <Fact>
    Public Sub Historie_ToontHeropentEnVerwijdertEenAangifte()
        MaakWerkgever()
        MetAntwoorden(Sub() MaakAangifte())
        ' A fake earlier submission: the XML just written, stored under a T0007 history name.
        Dim xlh = Pad & Wg & Sep & "UPA_123456789L01_TKPK1W001J24P01T0007_20240201100000_UPA.XLH"
        File.Copy(Pad & Wg & Sep & "upaxml.tmp", xlh)
        MetAntwoorden(Sub()
                          Start().CmdHist1.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          Dim hist = Open(Of FrmHist)()
                          Assert.StartsWith(Path.GetFileName(xlh) & " - Gemaakt 20", hist.lstHist.Items(0).ToString)
                          hist.cmdZien.PerformClick()
                          Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
                          Assert.Equal("0001  111222333", Tabel(Open(Of Frm6PrLA)(), "Werknemer")(1)(0))
                          Open(Of Frm6PrLA)().CmdEinde.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          Open(Of FrmHist)().CmdWeg.PerformClick()
                      End Sub, "Yes")
        Assert.False(File.Exists(xlh))
        ' The history form stays open after the delete, with an empty list.
        Assert.Empty(Open(Of FrmHist)().lstHist.Items)
    End Sub
    <Fact>
    Public Sub Licentie_NulEnDemoversie_MakenMaarDienenNietIn()
        MaakWerkgever()
        Zet("instel.kop", 7, """2024.0.0.0001""")
        GeneralFunctions.instellingen.ReadFile()
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          For Each knop In {prla.cmdLis, prla.cmdXmlLP, prla.cmdXml, prla.cmdCentraal}
                              knop.PerformClick()
                          Next
                      End Sub)
        ' The first message is the NULversie notice. Each of the four buttons then adds a demo
        ' message, and no XML or history file is written.
        Assert.Contains("NULversie", Gezien(0))
        Assert.Equal(4, Gezien.Skip(1).Count(Function(m) m.Contains("demoversie")))
        Assert.Empty(Directory.GetFiles(Pad, "*.xml", SearchOption.AllDirectories))
        Assert.Empty(Directory.GetFiles(Pad & Wg, "*.XLH"))
    End Sub

    <Fact>
    Public Sub Tijdvak_AlAangegeven_VraagtEerstEnNummertDoor()
        MaakWerkgever()
        ' An empty history file marks January as sent with T0007. The run asks about it first, and
        ' the new IdBer takes the next number, T0008.
        File.WriteAllText(Pad & Wg & Sep & "UPA_123456789L01_TKPK1W001J24P01T0007_20240201100000_UPA.XLH", "")
        MetAntwoorden(Sub() MaakAangifte(Sub(tv) Assert.Equal("01 (Mnd)  T=0007", tv.lstReeds.Items(0))), "Yes")
        Assert.StartsWith("Controle op tijdvak", Gezien.Single)
        Assert.Contains("W001J24P01T0008</IdBer>", Xml())
    End Sub

    <Fact>
    Public Sub Werknemer_ZonderLoonEnUitDienstVoorHetTijdvak_WordtNietAangegeven()
        MaakWerkgever()
        File.AppendAllText(Pad & Wg & Sep & Wg & "emdex.dat", "0002 Pietersen" & vbCrLf)
        File.Copy(Pad & Wg & Sep & Wg & "EM0001.dat", Pad & Wg & Sep & Wg & "EM0002.dat")
        Zet(Wg & Sep & Wg & "EM0002.dat", 9, "222333444") : Zet(Wg & Sep & Wg & "EM0002.dat", 19, "31/12/2023")
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Equal(1, Regex.Matches(Xml(), "<InkomstenverhoudingInitieel>").Count)
        Assert.DoesNotContain("222333444", Xml())
    End Sub

    <Fact>
    Public Sub Werknemer_ZonderBsn_WordtAangegevenZonderSofiNr()
        MaakWerkgever()
        ' A blank BSN gives no message, and NatuurlijkPersoon goes straight to Voorl.
        Zet(Wg & Sep & Wg & "EM0001.dat", 9, "")
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        Assert.Empty(Gezien)
        Assert.NotNull(prla)
        Assert.Matches("<PersNr>0001</PersNr>\s*<NatuurlijkPersoon>\s*<Voorl>", Xml())
        Assert.Contains("</NatuurlijkPersoon>", Xml())
    End Sub

    <Fact>
    Public Sub Adres_HuisnummerMetToevoeging_SchrijftDeToevoeging()
        ' "12-A" gives A and "12b" gives b: the number is 12, the last character is the addition,
        ' and "1234 AB" is written without the space.
        For Each huisnummer In {"12-A", "12b"}
            MaakWerkgever()
            Zet(Wg & Sep & Wg & "EM0001.dat", 4, huisnummer)
            MetAntwoorden(Sub() MaakAangifte())
            Assert.Matches("<HuisNr>12</HuisNr>\s*<HuisNrToev>" & huisnummer.Substring(huisnummer.Length - 1) & "</HuisNrToev>\s*<Pc>1234AB</Pc>", Xml())
        Next
    End Sub

    <Fact>
    Public Sub Productcode_MetEenKoppelteken_StaatInAangifte()
        MaakWerkgever()
        ' The product code loses its second part in both fondsen.fix and wg.dat, so RegKnmrk
        ' becomes "P0001".
        File.WriteAllText(Pad & "fondsen.fix", File.ReadAllText(Pad & "fondsen.fix").Replace("UPATKP-P0001-1001", "UPATKP-P0001"))
        Zet(Wg & Sep & Wg & "wg.dat", 52, "UPATKP-P0001")
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Empty(Gezien)
        Assert.Matches("<RelNrAansl>123456</RelNrAansl>\s*<RegKnmrk>P0001</RegKnmrk>\s*<TotRegLn>", Xml())
        Assert.Matches("<RelNrAansl>123456</RelNrAansl>\s*<RegKnmrk>P0001</RegKnmrk>\s*<RegLn>", Xml())
    End Sub

    <Fact>
    Public Sub Reservering_MetProductcode_TeltMeeInDePremie()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "RESER.DAT", 1, "J") : Zet(Wg & Sep & Wg & "RESER.DAT", 25, "UPATKP-P0001-1001")
        Zet(Wg & Sep & Wg & "SL0001.dat", 21, "951;1000;20.00;;;;;;;;;;;;")              ' reservation line of block 1
        File.AppendAllText(Pad & Wg & Sep & Wg & "SL0001.dat", "EINDESLIP;;;;;;;;;;;;;;" & vbCrLf)
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Empty(Gezien)
        ' RegLn 2500 + 1000 = 3500, the premium base stays 3000, and the premium is 50 + 20 = 70.
        Assert.Matches("<RegKnmrk>P0001-1001</RegKnmrk>\s*<RegLn>3500.00</RegLn>\s*<PremieGrslg>3000.00</PremieGrslg>\s*<PremieTot>70.00</PremieTot>", Xml())
    End Sub

    <Fact>
    Public Sub Reserveringen_TweeProducten_KrijgenElkHunEigenPremie()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "RESER.DAT", 1, "J") : Zet(Wg & Sep & Wg & "RESER.DAT", 25, "UPATKP-P0001-1001")
        Zet(Wg & Sep & Wg & "RESER.DAT", 31, "J") : Zet(Wg & Sep & Wg & "RESER.DAT", 55, "UPATKP-P0002-1002")
        Zet(Wg & Sep & Wg & "SL0001.dat", 21, "951;1000;20.00;;;;;;;;;;;;")              ' reservation lines of blocks 1 and 2
        File.AppendAllText(Pad & Wg & Sep & Wg & "SL0001.dat", "952;400;30.00;;;;;;;;;;;;" & vbCrLf & "EINDESLIP;;;;;;;;;;;;;;" & vbCrLf)
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Empty(Gezien)
        ' The second product gets only its own line: RegLn 400, premium base 0.00 and premium
        ' 30.00.
        Assert.Matches("<RegKnmrk>P0002-1002</RegKnmrk>\s*<RegLn>400.00</RegLn>\s*<PremieGrslg>0.00</PremieGrslg>\s*<PremieTot>30.00</PremieTot>", Xml())
    End Sub

    <Fact>
    Public Sub Zoeken_ZonderTreffer_OpentGeenWerkgever()
        MaakWerkgever()
        MetAntwoorden(Sub()
                          Dim hoofd = Start()
                          ' A search text that matches no employer leaves both Open and History
                          ' without effect and without a message.
                          hoofd.txt_ZoekWg.Text = "zzz"
                          hoofd.CmdOpen.PerformClick()
                          hoofd.CmdHist1.PerformClick()
                          Application.DoEvents()
                      End Sub)
        Assert.Empty(Gezien)
        Assert.Null(Open(Of Frm1Tijdvak)())
        Assert.Null(Open(Of FrmHist)())
    End Sub

    <Fact>
    Public Sub Regels_BedragenAfgekaptTekensGecontroleerdEnAardArbeidsverhouding()
        ' Mooigetal truncates to two decimals with a point, so 2.999 gives 2.99.
        ' AardArbeidsverhouding keeps "01" and gives "FF" for "05" and "00" for "1".
        Assert.Equal({"12.50", "7.00", "2.99"}, {ModLA.Mooigetal(12.5), ModLA.Mooigetal(7), ModLA.Mooigetal(2.999)})
        Assert.Equal({"01", "FF", "00"}, {ModLA.AardArbeidsverhouding("01"), ModLA.AardArbeidsverhouding("05"), ModLA.AardArbeidsverhouding("1")})
        Gezien.Clear()
        MetAntwoorden(Sub()
                          ' The clean fragment passes silently. In the second, ChrW(191) follows
                          ' "<Str>Dorps" (10 characters), so the single warning names character
                          ' 11.
                          ModLA.X = "<Str>Dorpsstraat</Str>" : ModLA.CheckIso8859()
                          ModLA.X = "<Str>Dorps" & ChrW(191) & "straat</Str>" : ModLA.CheckIso8859()
                      End Sub)
        Assert.StartsWith("Waarschuw Renvofen: Teken nr. 11", Gezien.Single)
    End Sub

    <Fact>
    Public Sub Bedrag_EenRestjeVanAftrekkenWordtNul()
        ' In doubles, 0.3 - 0.1 - 0.2 leaves a tiny negative rest instead of zero, and it must
        ' print as "0.00".
        Assert.Equal("0.00", ModLA.Mooigetal(0.3 - 0.1 - 0.2))
    End Sub
End Class
