Imports System.Text.RegularExpressions

''' <summary>The jobs of RENLAVIO.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class RenlavioTests
    ''' <summary>
    ''' A return file name for employer 001; the history and already-declared tests expect it to
    ''' read back as 2024 Jan with sequence number 0003.
    ''' </summary>
    Private Const XlhNaam As String = "sbc.M1234567.20240201.10.00.00.001J24P01V0003A0010L123456789L01.XLH"

    Private Shared Function Xml() As String
        ' Reads the XML that a return run writes to apgxml.tmp in the employer folder, fresh on
        ' each call.
        Return File.ReadAllText(Pad & Wg & Sep & "apgxml.tmp")
    End Function

    ''' <summary>A stand-in for an outside program that notes how it was started.</summary>
    Private Shared Sub Programma(naam As String)
        ' Writes a shell script that appends its own path and arguments to gestart.txt, so a test
        ' can see whether and how the program was started.
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$0 $@"" >> " & Pad & "gestart.txt" & vbLf)
        ' Marks the script executable and waits for chmod to finish, so the script can run before
        ' the test goes on.
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    <Fact>
    Public Sub Start_MetGeschipteData_LegtUitWaaromErGeenWerkgeverIs()
        MaakWerkgever()
        ' An empty employer list: the main form must say why and keep Open disabled. The title
        ' comes from the Bouw menu setting in instel.kop.
        File.WriteAllText(Pad & "DEXWG.KOP", "")
        Dim hoofd = Start()
        Assert.Equal("RENLAVIO Bouw", hoofd.Text)
        Assert.True(hoofd.lblGeenWgs.Visible)
        Assert.False(hoofd.CmdOpen.Enabled)
    End Sub

    <Fact>
    Public Sub Aangifte_SchrijftXmlEnPrintPerWerknemerEnProduct()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        ' Running inside MetAntwoorden catches any modal window, so an empty Gezien means none
        ' opened.
        MetAntwoorden(Sub() prla = MaakAangifte())
        Assert.Empty(Gezien)
        Dim x = Xml()
        Assert.StartsWith("<?xml version=""1.0"" encoding=""ISO-8859-1"" ?>", x)
        Assert.Contains("<periode>202401</periode>", x)
        Assert.Contains("<personeelsnummer>0001</personeelsnummer>", x)
        ' The booking's pension line holds -50.00; it appears three times without its sign, with a
        ' point and two decimals.
        Assert.Equal(3, Regex.Matches(x, "<premie>50.00</premie>").Count)   ' employee, aansluiting and levering
        Dim perWerknemer = Tabel(prla, "Werknemer")
        ' The print cells use nl-NL formatting. They hold number and BSN, the product without its
        ' RENLAVIO- prefix, 01/01/2024 as 2024-01-01, an empty cell, 2500 and 3000 from the
        ' pension line, the premium, and 160.
        Assert.Equal({"0001  111222333", "PPA-B", "2024-01-01", "", "2.500,00", "3.000,00", "50,00", "160,00"}, perWerknemer(1))
        ' The last row carries the total of 50,00.
        Assert.Equal("50,00", perWerknemer.Last()(6))
        Assert.Equal({"PPA-B", "2.500,00", "3.000,00", "50,00"}, Tabel(prla, "Product")(1))
    End Sub

    <Fact>
    Public Sub Intrekking_VanIngevoerdeWerknemer_StaatInAangifteEnPrint()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        ' The answer "7" is the personnel number to withdraw, written with four digits as 0007.
        MetAntwoorden(Sub() prla = MaakAangifte(Sub(tv) tv.btnIntrek.PerformClick()), "7")
        Assert.Matches("<inkomstenperiodeIntrekking>\s*<personeelsnummer>0007</personeelsnummer>", Xml())
        Assert.Equal("0007", Tabel(prla, "PersNr")(1)(0))
    End Sub

    <Fact>
    Public Sub Intrekking_ZonderNummer_TrektNiemandIn()
        MaakWerkgever()
        ' An empty answer withdraws nobody.
        MetAntwoorden(Sub() MaakAangifte(Sub(tv) tv.btnIntrek.PerformClick()), "")
        Assert.DoesNotContain("<inkomstenperiodeIntrekking>", Xml())
    End Sub

    <Fact>
    Public Sub Reservering_MetRenlavioProduct_BreektDeAangifteNietAf()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "RESER.DAT", 25, "RENLAVIO-PPA-B")        ' reservation 1 pays into the pension product
        Dim slips = File.ReadAllLines(Pad & Wg & Sep & Wg & "SL0001.dat").ToList
        ' Index 20 is the January booking's EINDESLIP line, so the new line goes in just before
        ' it, inside that booking.
        slips.Insert(20, "951;0;12.50;;;;;;;;;;;;")                      ' its line in the January booking
        File.WriteAllLines(Pad & Wg & Sep & Wg & "SL0001.dat", slips)
        MetAntwoorden(Sub() MaakAangifte())
        ' The run must end without any message and still write the return.
        Assert.Empty(Gezien)
        Assert.Contains("<personeelsnummer>0001</personeelsnummer>", Xml())
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMetWachtwoordEnPdfPerMailViaSyteRex()
        MaakWerkgever()
        Programma("SyteRex.exe")
        ' The answers, in order: the PDF path, the PDF password, and an empty answer for the next
        ' window.
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          prla.cmdPDF.PerformClick()
                          prla.cmdEmail.PerformClick()
                      End Sub, Pad & "aangifte.pdf", "geheim", "")
        ' "/Encrypt" in the file marks a password-protected PDF.
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "aangifte.pdf"))
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "Pensioenaangifte.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        ' The mail file starts with address and subject and lists the attachment path.
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal({"wg@test.example", "Pensioenaangifte Bouwbedrijf Test"}, mail.Take(2))
        Assert.Contains(mailPdf, mail)
        ' The script runs as a separate process, so the test waits up to 60 seconds for its note.
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
        Assert.Contains("SyteRex.exe", File.ReadAllText(Pad & "gestart.txt"))
    End Sub

    <Fact>
    Public Sub Historie_ToontHeropentEnVerwijdertEenAangifte()
        MaakWerkgever()
        MetAntwoorden(Sub() MaakAangifte())
        Dim xlh = Pad & Wg & Sep & XlhNaam
        ' Copying the written return under the history name makes it show as a past return.
        File.Copy(Pad & Wg & Sep & "apgxml.tmp", xlh)
        ' Closes every window so that Start builds a fresh main form.
        Sluit()
        MetAntwoorden(Sub()
                          Start().CmdHist1.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          Dim hist = Open(Of FrmHist)()
                          Assert.StartsWith(XlhNaam & " - Gemaakt ", hist.lstHist.Items(0).ToString)
                          hist.cmdZien.PerformClick()
                          Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
                          ' The table whose first cell is empty holds header fields; its "Volgnr
                          ' LogiSal" row must show 0003 in the third cell.
                          Assert.Equal("0003", Tabel(Open(Of Frm6PrLA)(), "").First(Function(r) r(0) = "Volgnr LogiSal")(2))
                          Open(Of Frm6PrLA)().CmdEinde.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          ' Delete asks for confirmation, which the "Yes" answer gives; the file
                          ' must then be gone.
                          Open(Of FrmHist)().CmdWeg.PerformClick()
                      End Sub, "Yes")
        Assert.False(File.Exists(xlh))
    End Sub

    <Fact>
    Public Sub Aansluitnummer_NietZestienTekens_OpentGeenTijdvak()
        MaakWerkgever()
        ' The connection number must be 16 characters long, like "003-000001234567" in the test
        ' data; "003-1234" has 8.
        Zet(Wg & Sep & Wg & "wg.dat", 13, "003-1234")
        ' "No" answers the warning, and no period window may open.
        MetAntwoorden(Sub() Start().CmdOpen.PerformClick(), "No")
        Assert.StartsWith("Aansluitnummer voor RENLAVIO", Gezien.Single)
        Assert.Null(Open(Of Frm1Tijdvak)())
    End Sub

    <Fact>
    Public Sub Licentie_NulEnDemoversie_MakenMaarDienenNietIn()
        MaakWerkgever()
        ' With this version string in instel.kop and the settings reread, the program must report
        ' itself as a NULversie.
        Zet("instel.kop", 7, """2024.0.0.0001""")
        GeneralFunctions.instellingen.ReadFile()
        MetAntwoorden(Sub()
                          Dim prla = MaakAangifte()
                          ' Each of the four submit buttons must be refused with a demoversie
                          ' message, and no XML or XLH file may be written.
                          For Each knop In {prla.cmdXmlBapi, prla.cmdLis, prla.cmdXml, prla.cmdCentraal}
                              knop.PerformClick()
                          Next
                      End Sub)
        Assert.Contains("NULversie", Gezien(0))
        Assert.Equal(4, Gezien.Skip(1).Count(Function(m) m.Contains("demoversie")))
        Assert.Empty(Directory.GetFiles(Pad, "*.xml", SearchOption.AllDirectories))
        Assert.Empty(Directory.GetFiles(Pad & Wg, "*.XLH"))
    End Sub

    <Fact>
    Public Sub Tijdvak_AlAangegeven_VraagtEerstEnNummertDoor()
        MaakWerkgever()
        ' An empty file under the return name marks January 2024 as already declared.
        File.WriteAllText(Pad & Wg & Sep & XlhNaam, "")
        MetAntwoorden(Sub() MaakAangifte(Sub(tv)
                                             Assert.Equal("2024 Jan V=0003", tv.lstReeds.Items(0))
                                             ' OK must leave this return's period code empty.
                                             tv.cmdOK.PerformClick()
                                             Assert.Equal("", ModLA.TijdvakcodeDezeAangifte)
                                         End Sub), "No", "Yes")
        Assert.Equal(2, Gezien.FindAll(Function(m) m.StartsWith("Controle op tijdvak")).Count)
        ' Numbering continues: the period code carries 0004, one above the existing 0003.
        Assert.Contains("<volgnummer>0011</volgnummer>", Xml())
        Assert.Contains("W001J24T0004L", Xml())
    End Sub

    <Fact>
    Public Sub Werknemers_UitzendDienstverbandTeltNietMeeEnFouteBeroepcodeIsFataal()
        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 43, "17;999;;;;;;0;0;0;0")
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        Assert.Contains(Gezien, Function(m) m.StartsWith("RENLAVIO niet goed"))
        Assert.False(prla.cmdXml.Visible)
        Assert.Contains("Code beroep = 999 combineert niet met Caocode 0017", Tabel(prla, "Foutmeldingen (het nummer links is het werknemernummer):")(1)(0))

        MaakWerkgever()
        Zet(Wg & Sep & Wg & "EM0001.dat", 40, "21")
        MetAntwoorden(Sub() MaakAangifte())
        Assert.DoesNotContain("<inkomstenverhouding>", Xml())
    End Sub

    <Fact>
    Public Sub Adres_HuisnummerMetToevoeging_SchrijftDeToevoeging()
        ' Both spellings split into house number 12 and the last character as addition; the
        ' postcode is written without its space.
        For Each huisnummer In {"12-A", "12b"}
            MaakWerkgever()
            Zet(Wg & Sep & Wg & "EM0001.dat", 4, huisnummer)
            MetAntwoorden(Sub() MaakAangifte())
            Assert.Matches("<huisnummer>12</huisnummer>\s*<huisnummertoevoeging>" & huisnummer.Substring(huisnummer.Length - 1) & "</huisnummertoevoeging>\s*<postcode>1234AB</postcode>", Xml())
        Next
    End Sub

    <Fact>
    Public Sub Xmlwaarden_TweeDecimalenZonderAfrondenEnAlleenIso8859()
        ' Mooigetal truncates rather than rounds: 2.999 gives 2.99, not 3.00.
        Assert.Equal({"12.50", "7.00", "2.99"}, {ModLA.Mooigetal(12.5), ModLA.Mooigetal(7), ModLA.Mooigetal(2.999)})
        Gezien.Clear()
        MetAntwoorden(Sub()
                          ' The first text passes silently. The second warns once, giving the
                          ' character's 1-based position: 12 for the tag plus 5 for "Dorps" puts ¿
                          ' at 18.
                          ModLA.X = "<straatnaam>Dorpsstraat</straatnaam>" : ModLA.CheckIso8859()
                          ModLA.X = "<straatnaam>Dorps¿straat</straatnaam>" : ModLA.CheckIso8859()
                      End Sub)
        Assert.StartsWith("Waarschuw Renvofen: Teken nr. 18 :¿", Gezien.Single)
    End Sub
End Class
