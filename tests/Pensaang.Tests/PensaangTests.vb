Imports System.Text.RegularExpressions

''' <summary>The jobs of PensAang.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class PensaangTests
    ''' <summary>
    ''' Takes the name, without extension, of the one .XLH file in the employer folder. Single
    ''' throws when there is none or more than one, so call it only after exactly one return has
    ''' been stored. The name is then reused as the base name of the .xml copies.
    ''' </summary>
    Private Shared Function Kenmerk() As String
        Return Path.GetFileNameWithoutExtension(Directory.GetFiles(Pad & Wg, "*.XLH").Single)
    End Function

    ''' <summary>
    ''' With the menu choice and the employer list both emptied, the program asks for the
    ''' administrator. The answer "3" gives the main form the AZL title. The program then reports
    ''' that no employer fits and closes itself.
    ''' </summary>
    <Fact>
    Public Sub Start_ZonderKoppeling_VraagtDeUitvoerderEnMeldtDatErGeenWerkgeverIs()
        MaakWerkgever()
        ' Zet only changes the file, so ReadFile reloads the settings and the emptied menu choice
        ' is the one the form reads.
        Zet("instel.kop", 10, """""") : File.WriteAllText(Pad & "DEXWG.KOP", "")
        GeneralFunctions.instellingen.ReadFile()
        Dim hoofd As Frm0WgKies = Nothing
        MetAntwoorden(Sub() hoofd = Start(), "3")
        ' The input box has no msgbox_text field, so only its title followed by ": " is recorded.
        ' It is Gezien(0) because it opens before the message box.
        Assert.Equal("LogiSal pensioenaangifte: ", Gezien(0))                       ' the input box that asks for the administrator
        Assert.Contains("geen werkgevers die geschikt zijn voor de pensioenaangifte PAAZL", Gezien(1))
        Assert.Equal("Pensioenaangifte AZL 2024", hoofd.Text)
        Assert.False(hoofd.CmdOpen.Enabled)
        Assert.True(hoofd.IsDisposed)                                                ' the program ends
    End Sub

    ''' <summary>
    ''' A search text that matches no employer leaves Open doing nothing. No window opens, the main
    ''' form stays, and the last-opened employer in the settings is still 001.
    ''' </summary>
    <Fact>
    Public Sub Kiezen_ZoekenZonderTreffer_OpentNiets()
        MaakWerkgever()
        Dim hoofd As Frm0WgKies = Nothing
        MetAntwoorden(Sub()
                          hoofd = Start()
                          hoofd.txt_ZoekWg.Text = "Niemand"
                          hoofd.CmdOpen.PerformClick()
                      End Sub)
        Assert.Empty(Gezien)
        Assert.Null(Open(Of Frm1Tijdvak)())
        Assert.False(hoofd.IsDisposed)
        Assert.Equal("001", GeneralFunctions.instellingen.werkGeverLaatstGeopend)
    End Sub

    <Fact>
    Public Sub Aangifte_SchrijftPensioenXmlEnPrintPerWerknemer()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        Assert.Empty(Gezien)
        Dim x = Xml()
        Assert.Contains("<Pensioenaangifte xmlns=""http://www.pensioenaangifte.nl/schemas/Pensioenaangifte/2020/1/0""", x)
        Assert.Contains("<IdBer>K6788W001J24T0001L123456789L01</IdBer>", x)
        Assert.Matches("<ContPers>Jan Contact</ContPers>\s*<TelNr>0301234567</TelNr>", x)
        Assert.Matches("<DatAanvTv>2024-01-01</DatAanvTv>\s*<DatEindTv>2024-01-31</DatEindTv>", x)
        Assert.Matches("<SofiNr>111222333</SofiNr>", x)
        Assert.Matches("<PrdctKnmrk>PENS</PrdctKnmrk>\s*<PgLn>0.00</PgLn>\s*<Premie>50.00</Premie>", x)
        ' The print table follows the nl-NL culture set in MaakWerkgever, so it shows 50,00 with a
        ' comma, while the XML uses a point.
        Dim perWerknemer = Tabel(prla, "Werknemer")
        Assert.Equal({"001EM0001  111222333", "38,00", "", "PENS", "2024-01-01", "2024-01-31", "0,00", "50,00", "0,00"}, perWerknemer(1))
        Assert.Equal({"Totaal te betalen premies", "50,00"}, {perWerknemer(2)(0), perWerknemer(2)(7)})
    End Sub

    <Fact>
    Public Sub Reservering_MetProductcode_TeltMeeInDePremie()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "RESER.DAT", 25, "PATKP-PENS")
        Zet(Wg & Sep & Wg & "SL0001.dat", 21, "951;1000;20.00;;;;;;;;;;;;")              ' reservation line of block 1
        File.AppendAllText(Pad & Wg & Sep & Wg & "SL0001.dat", "EINDESLIP;;;;;;;;;;;;;;" & vbCrLf)
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Empty(Gezien)
        Assert.Matches("<PrdctKnmrk>PENS</PrdctKnmrk>\s*<PgLn>0.00</PgLn>\s*<Premie>70.00</Premie>", Xml())
    End Sub

    <Fact>
    Public Sub Reserveringen_KorteProductcodeEnTweedeProduct_KrijgenElkHunEigenPremie()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "RESER.DAT", 25, "PENS1") : Zet(Wg & Sep & Wg & "RESER.DAT", 55, "PATKP-ANDER")
        Zet(Wg & Sep & Wg & "SL0001.dat", 21, "951;1000;20.00;;;;;;;;;;;;")              ' reservation lines of blocks 1 and 2
        File.AppendAllText(Pad & Wg & Sep & Wg & "SL0001.dat", "952;1000;30.00;;;;;;;;;;;;" & vbCrLf & "EINDESLIP;;;;;;;;;;;;;;" & vbCrLf)
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Empty(Gezien)
        Assert.Matches("<PrdctKnmrk></PrdctKnmrk>\s*<PgLn>0.00</PgLn>\s*<Premie>20.00</Premie>[\s\S]*<PrdctKnmrk>ANDER</PrdctKnmrk>\s*<PgLn>0.00</PgLn>\s*<Premie>30.00</Premie>", Xml())
    End Sub

    <Fact>
    Public Sub Aangifte_WerknemerZonderNumIV_KrijgtHetNummerZonderVoorloopnullen()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 37, "")
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Contains("<NumIV>1</NumIV>", Xml())
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMetWachtwoordEnPdfPerMailViaSyteRex()
        MaakWerkgever()
        Programma("SyteRex.exe")
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          prla.cmdPDF.PerformClick()
                          prla.cmdEmail.PerformClick()
                      End Sub, "geheim", "")
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "wg36" & Sep & Wg & "Pensioenaangifte TKPDET.pdf"))
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "Pensioenaangifte.pdf"
        Assert.DoesNotContain("/Encrypt", File.ReadAllText(mailPdf))
        Assert.Equal({"wg@test.example", "Pensioenaangifte", "Bijgaand het verslag van uw pensioenaangifte", mailPdf}, File.ReadAllLines(Pad & "Emeel.txt").Take(4))
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
        Assert.EndsWith("SyteRex.exe", File.ReadAllText(Pad & "gestart.txt").Trim)
    End Sub

    ''' <summary>
    ''' Each submit button leaves its own copy of the XML. The answers OK, OK and Yes are taken by
    ''' the message boxes in the order they open.
    ''' </summary>
    <Fact>
    Public Sub Indienen_XmlNaarMappenNaarLogiPoortEnVersleuteldPerMail()
        MaakWerkgever()
        Programma("SyteRex.exe") : Programma("LogiPoort.exe")
        Zet("licgeg.kop", 17, Pad & "LogiPoort.exe")
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          DemoVersie = False              ' as on a licensed installation
                          prla.cmdXml.PerformClick()
                          ' The copy in the data folder is deleted after each button, so the next
                          ' assertion or the final one proves that the following button wrote it
                          ' again.
                          File.Delete(Pad & Kenmerk() & ".xml")
                          prla.cmdCentraal.PerformClick()
                          Assert.Equal(Xml(), File.ReadAllText(Pad & Kenmerk() & ".xml"))
                          File.Delete(Pad & Kenmerk() & ".xml")
                          prla.cmdXmlBapi.PerformClick()
                          prla.cmdLis.PerformClick()
                      End Sub, "OK", "OK", "Yes")
        Dim k = Kenmerk()
        Assert.Matches("^LOGI123456789L01TKPDET00124010001\d{6}$", k)
        Assert.Equal(Xml(), File.ReadAllText(Pad & "wg36" & Sep & k & ".xml"))
        Assert.Equal(Xml(), File.ReadAllText(Pad & k & ".xml"))
        Assert.Equal(Xml(), File.ReadAllText(Pad & Wg & Sep & k & ".XLH"))
        Dim versleuteld = Pad & Wg & "\lhcrypt." & k & ".xml"
        Assert.NotEqual(Xml(), File.ReadAllText(versleuteld))
        ' Only the encrypted lhcrypt copy stays in the employer folder, next to the .XLH.
        Assert.False(File.Exists(Pad & Wg & Sep & k & ".xml"))
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        ' The subject takes the name from character 16 on, lower-cased. "LOGI123456789L01" is 4 +
        ' 9 + 3 = 16 characters, so the subject starts at TKPDET.
        Assert.Equal({"loonaangifte@renvofen.nl", "logi la123456789 sub01 " & k.Substring(16).ToLower}, mail.Take(2))
        Assert.Contains(versleuteld, mail)
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt") AndAlso File.ReadAllLines(Pad & "gestart.txt").Length = 2))
        Assert.Equal({"LogiPoort.exe", "SyteRex.exe"}, File.ReadAllLines(Pad & "gestart.txt").Select(Function(r) Path.GetFileName(r.Split(" "c)(0))).OrderBy(Function(n) n))
    End Sub

    ''' <summary>
    ''' The first run stores one return. The second run reopens it from history, shows its print
    ''' screen with the same premium of 50,00, and deletes it after the answer Yes.
    ''' </summary>
    <Fact>
    Public Sub Historie_ToontHeropentEnVerwijdertEenAangifte()
        MaakWerkgever()
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          DemoVersie = False
                          prla.cmdXml.PerformClick()
                      End Sub, "OK")
        Dim xlh = Pad & Wg & Sep & Kenmerk() & ".XLH"
        MetAntwoorden(Sub()
                          Start().CmdHist1.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          Dim hist = Open(Of FrmHist)()
                          ' The list entry shows the period number and month name, the .XLH name
                          ' and a creation date.
                          Assert.Matches("^01 - Januari " & Kenmerk() & ".XLH - Gemaakt 20\d\d-", hist.lstHist.Items(0).ToString)
                          hist.cmdZien.PerformClick()
                          Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
                          Assert.Equal("50,00", Tabel(Open(Of Frm6PrLA)(), "Werknemer")(1)(7))
                          Open(Of Frm6PrLA)().CmdEinde.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          Open(Of FrmHist)().CmdWeg.PerformClick()
                      End Sub, "Yes")
        Assert.False(File.Exists(xlh))
        Assert.Empty(Open(Of FrmHist)().lstHist.Items)
    End Sub

    <Fact>
    Public Sub Checklist_StartInstellMetDeLoginEnZetHetMenu()
        MaakWerkgever()
        Programma("Instell.exe")
        Environment.CurrentDirectory = Pad
        Start().cmdChecklist.PerformClick()
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
        Assert.EndsWith("Instell.exe", File.ReadAllText(Pad & "gestart.txt").Trim)
        Assert.Equal("""32""", File.ReadAllLines(Pad & "instel.kop")(9))
    End Sub

    ''' <summary>
    ''' Version 2024.0.0.0001 makes a zero version. The first message names it, and each of the four
    ''' buttons then gives one demo message. No .xml or .XLH is written.
    ''' </summary>
    <Fact>
    Public Sub Licentie_NulEnDemoversie_MakenMaarDienenNietInEnDemoAlleenPeriodeEen()
        MaakWerkgever()
        Zet("instel.kop", 7, """2024.0.0.0001""")
        GeneralFunctions.instellingen.ReadFile()
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          For Each knop In {prla.cmdXmlBapi, prla.cmdLis, prla.cmdXml, prla.cmdCentraal}
                              knop.PerformClick()
                          Next
                      End Sub)
        Assert.Contains("NULversie", Gezien(0))
        Assert.Equal(4, Gezien.Skip(1).Count(Function(m) m.Contains("demoversie pensioenaangiften niet echt indienen")))
        Assert.Empty(Directory.GetFiles(Pad, "*.xml", SearchOption.AllDirectories))
        Assert.Empty(Directory.GetFiles(Pad & Wg, "*.XLH"))

        ' A fresh folder resets the flags. Picking list index 2 then stops before Frm2Log1, so
        ' TotAfzender returns Nothing after one message.
        MaakWerkgever()
        MetAntwoorden(Sub() Assert.Null(TotAfzender(2)))
        Assert.StartsWith("Demonstratieversie LogiSal: U kunt in de Demonstratieversie alleen loonaangiften zien/maken van periode 1", Gezien.Single)
    End Sub

    ''' <summary>
    ''' A stored return for this period already carries number 0003. After the answer Yes, the new
    ''' IdBer carries 0004.
    ''' </summary>
    <Fact>
    Public Sub Tijdvak_AlAangegeven_VraagtEerstEnNummertDoor()
        MaakWerkgever()
        File.WriteAllText(Pad & Wg & Sep & "LOGI123456789L01TKPDET00124010003240201.XLH", "")
        MetAntwoorden(Sub() MaakAangifte(), "Yes")
        Assert.StartsWith("Controle op tijdvak: Voor dit tijdvak is reeds een aangifte samengesteld.", Gezien.Single)
        Assert.Contains("<IdBer>K6788W001J24T0004L123456789L01</IdBer>", Xml())
    End Sub

    ''' <summary>
    ''' For Centric the number goes on after the highest stored number rather than the last file.
    ''' With stored numbers 05 and 03, the new one is 06, in two digits.
    ''' </summary>
    <Fact>
    Public Sub Tijdvak_Centric_NummertDoorNaHetHoogsteVolgnummer()
        MaakWerkgever()
        Zet("instel.kop", 10, """82""") : GeneralFunctions.instellingen.ReadFile()
        Zet("fondsen.fix", 4, "4;Centric pensioen;;PACEN-PENS;;;;;;;;;;;;;;;;;;;;" & vbCrLf & "0;einde;;;;;;;;;;;;;;;;;;;;;;")
        Zet(Wg & Sep & Wg & "wg.dat", 52, "PACEN-PENS")
        File.WriteAllText(Pad & Wg & Sep & "LOGI123456789L01PACENT24010520240201.XLH", "")
        File.WriteAllText(Pad & Wg & Sep & "LOGI123456789L01PACENT24020320240301.XLH", "")
        ' MaakWerkgever resets PAvoorTKP and PAvoorAZL but not PAvoorCENTRIC, so the test clears
        ' that flag itself.
        Try
            MetAntwoorden(Sub() MaakAangifte(), "Yes")
        Finally
            ModLA.PAvoorCENTRIC = False
        End Try
        Assert.StartsWith("Controle op tijdvak: Voor dit tijdvak is reeds een aangifte samengesteld.", Gezien(0))
        Assert.Contains("<IdBer>K6788W001J24T06L123456789L01</IdBer>", Xml())
    End Sub

    ''' <summary>
    ''' Only a reduction dated inside a period is counted. 20/01 lies in period 1 (01/01 to 28/01),
    ''' so it gives 100. 31/12 lies after the last period, which ends on 29/12, so its 40 is
    ''' dropped, and the sum over all 13 periods is still 100.
    ''' </summary>
    <Fact>
    Public Sub Afdrachtvermindering_DatumInGeenTijdvak_TeltNergensMee()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "wg.dat", 21, "101/0128/0129/0125/0226/0224/0325/0321/0422/0419/0520/0516/0617/0614/0715/0711/0812/0808/0909/0906/1007/1003/1104/1101/1202/1229/12")   ' four-week periods; the last ends on 29/12
        File.WriteAllText(Pad & Wg & Sep & Wg & "SUBS.DAT", "1,20/01/2024,3H,100" & vbCrLf & "2,31/12/2024,3H,40" & vbCrLf)
        MetAntwoorden(Sub()
                          TotAfzender()
                          ' TotAfzender has already loaded the data, so the calculation is run
                          ' directly on a new Frm2Log1.
                          Using log1 As New Frm2Log1 : log1.Afdrachtverminderingen6() : End Using
                      End Sub)
        Assert.Equal({100.0, 100.0}, {ModLA.AVZeev(1, 0), Enumerable.Range(0, 13).Sum(Function(t) ModLA.AVZeev(1, t))})
    End Sub

    <Fact>
    Public Sub Afzender_ContactEnTelefoonnummerWordenGecontroleerd()
        MaakWerkgever()
        Zet("licgeg.kop", 3, "")
        Dim afz As Frm4Afzender = Nothing
        MetAntwoorden(Sub()
                          afz = TotAfzender()
                          afz.cmdOK.PerformClick()
                          afz.txtContPers.Text = "Piet" : afz.txtTelnr.Text = "030-1234" : afz.cmdOK.PerformClick()
                          afz.txtTelnr.Text = "030123456x" : afz.cmdOK.PerformClick()
                          afz.txtTelnr.Text = "+31301234567" : afz.cmdOK.PerformClick()
                      End Sub)
        Assert.Equal({": Geef een contactpersoon op.", ": Geef een telefoonnummer van minimaal 10 posities op (zonder -).",
                      ": Het telefoonnummer mag alleen cijfers bevatten. Het eerste teken mag ook + zijn."}, Gezien)
        Assert.True(Wacht(Function() Open(Of Frm5Log3)() IsNot Nothing))
        Assert.Equal({"""Piet""", """+31301234567"""}, File.ReadAllLines(Pad & "licgeg.kop").Skip(2).Take(2))
    End Sub

    <Fact>
    Public Sub Werknemers_UitDienstNietAangegevenEnOnbekendProductGemeld()
        MaakWerkgever()
        File.AppendAllText(Pad & Wg & Sep & Wg & "emdex.dat", "0002 Pietersen" & vbCrLf)
        File.Copy(Pad & Wg & Sep & Wg & "EM0001.dat", Pad & Wg & Sep & Wg & "EM0002.dat")
        Zet(Wg & Sep & Wg & "EM0002.dat", 9, "222333444") : Zet(Wg & Sep & Wg & "EM0002.dat", 19, "31/12/2023")
        Zet(Wg & Sep & Wg & "wg.dat", 52, "PATKP-ANDERS")
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        Assert.Equal(1, Regex.Matches(Xml(), "<InkomstenverhoudingInitieel>").Count)
        Assert.DoesNotContain("222333444", Xml())
        Assert.DoesNotContain("<Pensioengegevens>", Xml())
        Assert.StartsWith("Pensioenaangifte vermoedelijk niet goed", Gezien(0))
        Assert.Equal("0001  GEEN HERKENBARE PRODUCTCODE (PATKP-ANDERS) . WORDT NIET OPGENOMEN.", Tabel(prla, "Foutmeldingen (het nummer links is het werknemernummer):")(1)(0))
    End Sub

    ''' <summary>
    ''' Mooigetal cuts off rather than rounds, so 2.999 gives 2.99. MaakWerkgever is not called
    ''' here, so Gezien is cleared by hand.
    ''' </summary>
    <Fact>
    Public Sub Regels_BedragenAfgekaptEnTekensGecontroleerd()
        Assert.Equal({"12.50", "7.00", "2.99"}, {ModLA.Mooigetal(12.5), ModLA.Mooigetal(7), ModLA.Mooigetal(2.999)})
        Gezien.Clear()
        MetAntwoorden(Sub()
                          ModLA.X = "<Str>Dorpsstraat</Str>" : ModLA.CheckIso8859()
                          ' "<Str>" and "Dorps" are 5 characters each, so the added character is
                          ' number 11, the position the warning names.
                          ModLA.X = "<Str>Dorps" & ChrW(191) & "straat</Str>" : ModLA.CheckIso8859()
                      End Sub)
        Assert.StartsWith("Waarschuw Renvofen: Teken nr. 11", Gezien.Single)
    End Sub

    ''' <summary>
    ''' In floating point 0.3 - 0.1 - 0.2 leaves a tiny negative remainder, not zero, yet the result
    ''' must read 0.00.
    ''' </summary>
    <Fact>
    Public Sub Bedrag_EenRestjeVanAftrekkenWordtNul()
        MaakWerkgever()
        Assert.Equal("0.00", ModLA.Mooigetal(0.3 - 0.1 - 0.2))
    End Sub

    ''' <summary>
    ''' 101 wage return files, numbered 001 to 101, stand in the employer folder. They do not count
    ''' as earlier pension returns, so the number stays 0001 and no message appears.
    ''' </summary>
    <Fact>
    Public Sub Aangifte_MetMeerDan100LoonaangiftenInDeMap()
        MaakWerkgever()
        For k = 1 To 101 : File.WriteAllText(Pad & Wg & Sep & $"LOGI123456789L01LA24{k:000}20240201.XLH", "") : Next
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Empty(Gezien)
        Assert.Contains("<IdBer>K6788W001J24T0001L123456789L01</IdBer>", Xml())
    End Sub
End Class
