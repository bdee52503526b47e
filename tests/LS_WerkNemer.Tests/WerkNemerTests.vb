''' <summary>The jobs of EmplMut, each clicked through from the chooser as the program joins them.</summary>
Public Class WerkNemerTests
    Inherits WerkNemerTest

    ''' <summary>
    ''' Fields are 1-based and stored one per line in quotes, so field veld is line veld - 1 with
    ''' the quotes trimmed. For example, Regel("0001", 1) gives "Jansen".
    ''' </summary>
    Private Shared Function Regel(nr As String, veld As Integer) As String
        Return File.ReadAllLines(Pad & "001/001EM" & nr & ".dat")(veld - 1).Trim(""""c)
    End Function

    <Fact>
    Public Sub Openen_ZoektEnOpentDeWerknemerEnMerktHemInGebruik()
        ' A second employee gives the search something to filter out. "piet" must match Pietersen
        ' despite the capital, and must leave out 0001 Jansen.
        MaakWerknemer("0002", "Pietersen")
        Dim kies As frm_KiesWerknemer = KiesScherm()
        Assert.Equal("001 Proef BV", kies.lst_WerkGevers.SelectedItem)
        kies.txt_Zoek.Text = "piet"
        Assert.Equal({"0002 Pietersen"}, kies.lst_WerkNemers.Items.Cast(Of String)())
        kies.cmd_Openen.PerformClick()
        Assert.Equal("Pietersen", Open(Of frm_WerkNemer)().txt_AchterNaam.Text.Trim)
        ' Opening writes the record's file name into openbest.fix, the same in-use mark that
        ' RegelTests sets by hand.
        Assert.Contains("001EM0002.dat", File.ReadAllText(Pad & "openbest.fix"))
        ' No dialog may appear on a plain open.
        Assert.Empty(Getoond)
    End Sub

    <Fact>
    Public Sub Nieuw_MaaktHetVolgendeNummerUitHetMasterRecord()
        ' The chooser's dialog is answered with Aanmaken, so the new employee is made.
        Antwoord("Aanmaken")
        KiesScherm().cmd_Nieuw.PerformClick()
        ' Employee 0001 already exists, so the new record is 0002, and it starts with an empty
        ' surname.
        Assert.Equal("", Regel("0002", 1))
        Assert.Contains("0002", File.ReadAllText(Pad & "001/001emdex.dat"))
        Assert.Equal("0002", File.ReadAllLines(Pad & "001/001wg.dat")(28).Trim(""""c))
        Assert.Equal("Nr. 0002", Open(Of frm_WerkNemer)().lbl_WerkNemerNummer.Text)
    End Sub

    <Fact>
    Public Sub Kopieren_BijDezelfdeWerkgever_NeemtDeGegevensOver()
        ' Yes accepts copying the open employee and Aanmaken makes the copy. The copy keeps the
        ' surname but leaves the start date empty.
        Antwoord("Yes", "Aanmaken")
        KiesScherm().btnKopieerEmp.PerformClick()
        Assert.Equal("Jansen", Regel("0002", 1))
        Assert.True(Open(Of frm_WerkNemer)().lgs_DatumInDienst.IsEmpty)
    End Sub

    <Fact>
    Public Sub Export_StartPrintWerkNemerGegevensMetDeLogin()
        ' The recorded program stands in the data folder. Gestart gives what was started, and the
        ' last line must end with the program, the login name and FromWerknemer.
        LokaleServer.MaakOpnameProgramma(Pad, "PrintWerkNemerGegevens.exe")
        Dim kies As frm_KiesWerknemer = KiesScherm()
        gebruiker.loginNaam = "sup"
        kies.cmd_Export.PerformClick()
        Assert.EndsWith("PrintWerkNemerGegevens.exe sup FromWerknemer" & vbLf, LokaleServer.Gestart(Pad))
    End Sub

    <Fact>
    Public Sub Wijzigen_BewaartBijVolgendeEnTerug()
        MaakWerknemer("0002", "Pietersen")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.txt_AchterNaam.Text = "Jansen-Smit"
        ' Values go in as dd-MM-yyyy, and the record stores them as dd/MM/yyyy, as the check on
        ' field 14 shows.
        wn.lgs_DatumInDienst.AddValue("01-02-2024")
        ' Cancel answers the dialog that moving to the next employee brings.
        Antwoord("Cancel")
        ' Volgende saves 0001 first and then loads the next employee in the index, 0002, which is
        ' why the surname becomes Pietersen.
        wn.Cmd_Volgende.PerformClick()
        Assert.Equal("Jansen-Smit", Regel("0001", 1).Trim)
        Assert.Equal("01/02/2024", Regel("0001", 14))
        Assert.Equal("Pietersen", wn.txt_AchterNaam.Text.Trim)
        wn.lgs_DatumInDienst.AddValue("01-03-2024")
        Antwoord("Cancel")
        ' Terug saves the employee now shown, 0002, and returns to the chooser, which must then be
        ' open exactly once.
        wn.cmd_Terug.PerformClick()
        Assert.Equal("01/03/2024", Regel("0002", 14))
        Assert.Single(Application.OpenForms.OfType(Of frm_KiesWerknemer)())
    End Sub

    <Fact>
    Public Sub Postcode_BlijftNaWoonlandEnWordtBewaard()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.txt_Postcode.Text = "3512 BB"
        ' Focus passes through the country box; the postcode typed before it must survive that and
        ' be saved in field 5.
        wn.ActiveControl = wn.cbo_Woonland
        wn.ActiveControl = wn.txt_Email
        wn.cmd_Terug.PerformClick()
        Assert.Equal("3512 BB", Regel("0001", 5))
    End Sub

    <Fact>
    Public Sub Woonland_EenEuLandGeeftInwonerEu()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        ' Choosing an EU country and leaving the box must set field 69 to 1 when the record is
        ' saved.
        wn.cbo_Woonland.Text = "BE - België"
        wn.ActiveControl = wn.cbo_Woonland
        wn.ActiveControl = wn.txt_Email
        wn.cmd_Terug.PerformClick()
        Assert.Equal("1", Regel("0001", 69))
    End Sub

    <Fact>
    Public Sub Reservering_ToontEenNegatieveBeginstandNaastEenBedrag()
        Dim res As String() = File.ReadAllLines(Pad & "001/001RESER.DAT")
        res(0) = """J""" : res(1) = """Vakantiegeld""" : res(8) = """12"""
        File.WriteAllLines(Pad & "001/001RESER.DAT", res)
        ' Field 111 of the employee carries the beginning balance, and the form must show it as
        ' -12.5.
        Veld("001EM0001.dat", 111, "JNN  000000001250001250-")
        Assert.Equal(-12.5, OpenWerknemer("0001").lgs_ReserveringBegin.GetalAsDouble)
    End Sub

    <Fact>
    Public Sub Looncode_ToevoegenKomtInHetLooncodebestand()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.tbc_WerkNemer.SelectedTab = wn.tpg_LoonED
        wn.cmd_LoonCodeToevoegen.PerformClick()
        ' The trailing space in "105 " keeps FindString, which matches from the start of an item,
        ' off longer codes such as 1050.
        wn.lst_LoonCodes.SelectedIndex = wn.lst_LoonCodes.FindString("105 ")
        wn.lgs_LoonCodeBedrag.AddValue("2500")
        wn.cmd_LoonCodeUitvoeren.PerformClick()
        Assert.Equal("105", wn.dgv_LoonCodes.Rows(0).Cells(0).Value)
        wn.cmd_Terug.PerformClick()
        ' The payroll-code file stores each code as a pair of lines: the code, then the amount
        ' with two decimals.
        Assert.Equal({"""105""", """2500.00"""}, File.ReadAllLines(Pad & "001/001LK0001.dat").Take(2))
    End Sub

    <Fact>
    Public Sub RoosterEnCao_VullenDeVelden()
        ' Field 25 of the employer holds the collective agreement that the CAO button later copies
        ' into employee field 45.
        Veld("001wg.dat", 25, "633 - Schoonmaak")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.tbc_WerkNemer.SelectedTab = wn.tpg_LoonED
        Antwoord(Sub(f)
                     Dim rooster As frm_Rooster = DirectCast(f, frm_Rooster)
                     ' 8 hours on three days gives 24 hours a week and 3 wage days. Focus goes to
                     ' each box before its value is set, so its leave handling counts it.
                     For Each dag As SelnoDorNumberBox In {rooster.lgs_UrenMaandag, rooster.lgs_UrenDinsdag, rooster.lgs_UrenWoensdag}
                         rooster.ActiveControl = dag
                         dag.AddValue(8)
                     Next
                     rooster.ActiveControl = rooster.cmd_Einde
                     rooster.cmd_Einde.PerformClick()
                 End Sub)
        wn.cmd_Rooster.PerformClick()
        Assert.Equal(24.0, wn.lgs_UrenWeek.GetalAsDouble)
        Assert.Equal(3, wn.lgs_LoonDagenWeek.GetalAsInteger)
        wn.tbc_WerkNemer.SelectedTab = wn.tpg_CAO
        wn.cmd_CAO.PerformClick()
        wn.cmd_Terug.PerformClick()
        ' The 28 digits are read as seven groups of four. The first three groups are 0800 for the
        ' three filled days, and the rest are zero.
        Assert.Equal("0800080008000000000000000000", Regel("0001", 86))
        Assert.Equal("633 - Schoonmaak", Regel("0001", 45))
    End Sub

    <Fact>
    Public Sub Cumulatieven_GewijzigdKomenInHetRecord()
        ' Field 104 is set beforehand to check that closing the cumulatives form leaves the fields
        ' it did not change alone.
        Veld("001EM0001.dat", 104, "160.00")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Antwoord(Sub(f)
                     Dim cum As frm_Cumulatieven = DirectCast(f, frm_Cumulatieven)
                     cum.lgs_LoonDagen.AddValue("12")
                     cum.cmd_Einde.PerformClick()
                 End Sub)
        wn.cmd_Cumulatieven.PerformClick()
        wn.cmd_Terug.PerformClick()
        ' The 12 wage days typed in the cumulatives form are saved in field 107 with two decimals.
        Assert.Equal("12.00", Regel("0001", 107))
        Assert.Equal("160.00", Regel("0001", 104))
    End Sub

    <Fact>
    Public Sub WebImport_VultDeNieuweWerknemerUitDeZip()
        Dim zip As String = Pad & "import.zip"
        Using bestand As New Ionic.Zip.ZipFile()
            bestand.Password = "<import-zip-password>"
            ' Nine lines of the opening tag come before the values the import reads.
            bestand.AddEntry("emp.xml", String.Join(vbCrLf, Enumerable.Repeat("<LogiSalImportEmp>", 9)) & vbCrLf &
                "<SignNm>De Vries</SignNm>" & vbCrLf & "<Bsn>111222333</Bsn>" & vbCrLf & "<GebDat>1990-5-17</GebDat>" & vbCrLf & "<Did>2024-3-1</Did>")
            bestand.Save(zip)
        End Using
        Antwoord("Aanmaken")
        KiesScherm().cmd_Nieuw.PerformClick()
        ' The answers in order are the file dialog, then OK, Cancel and Yes for the dialogs that
        ' follow it.
        Antwoord(Bestand(zip), "OK", "Cancel", "Yes")
        Open(Of frm_WerkNemer)().cmd_WebImport.PerformClick()
        Assert.Equal("De Vries", Regel("0002", 1).Trim)
        ' The BSN 111222333 is stored in the record grouped with dots. The dates 1990-5-17 and
        ' 2024-3-1 are stored as dd/MM/yyyy with zero padding.
        Assert.Equal("1112.22.333", Regel("0002", 9))
        Assert.Equal("17/05/1990", Regel("0002", 10))
        Assert.Equal("01/03/2024", Regel("0002", 14))
    End Sub

    <Fact>
    Public Sub Edm_SchrijftDeEerstedagsmelding()
        ' Field 12 of the employer holds the payroll tax number that the first-day report must
        ' carry in LhNr.
        Veld("001wg.dat", 12, "123456789L01")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Dim xml As String = Pad & "edm.xml"
        Antwoord("OK", Bestand(xml), "OK")
        wn.cmd_Edm.PerformClick()
        Dim tekst As String = File.ReadAllText(xml)
        Assert.Contains("http://xml.belastingdienst.nl/schemas/Eerstedagsmelding/2008/01", tekst)
        Assert.Contains("<LhNr>123456789L01</LhNr>", tekst)
        Assert.Contains("<SofiNr>111222333</SofiNr>", tekst)
        ' The surname Jansen is written in capitals in the report.
        Assert.Contains("<SignNm>JANSEN</SignNm>", tekst)
    End Sub

    <Fact>
    Public Sub Stamkaart_MaaktPdfEnMailtHemViaSyteRex()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.txt_Email.Text = "jansen@example.org"
        gebruiker.loginNaam = "sup"
        Antwoord(Sub(f)
                     Dim print As frm_PrintWerknemer = DirectCast(f, frm_PrintWerknemer)
                     print.cmd_Email.PerformClick()
                     print.Close()
                 End Sub)
        wn.cmd_StamKaart.PerformClick()
        Assert.EndsWith("SyteRex.exe sup" & vbLf, LokaleServer.Gestart(Pad))
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "001/LMail001stamWerknemer0001.pdf"))
        ' The mail file Emeel plus the login name starts with the address, subject, body and the
        ' full path of the PDF with a backslash separator.
        Assert.Equal({"jansen@example.org", "Stamkaart", "Bijgaand uw stamkaart", Pad & "001\LMail001stamWerknemer0001.pdf"}, File.ReadAllLines(Pad & "Emeelsup.txt").Take(4))
    End Sub

    <Fact>
    Public Sub MsvPrint_OpBlancoPapierAlsPdf()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Dim pdf As String = Pad & "msv.pdf"
        ' Each dialog takes the next answer: OK, then the print form clicks PDF and closes, then
        ' the file dialog receives the PDF path.
        Antwoord("OK", Sub(f)
                           Dim print As frm_PrintWerknemer = DirectCast(f, frm_PrintWerknemer)
                           print.cmd_PDF.PerformClick()
                           print.Close()
                       End Sub, Bestand(pdf))
        wn.cmd_MsvPrint.PerformClick()
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
    End Sub

    <Fact>
    Public Sub MsvPrint_ElkeVerzekeringToontHaarEigenJaNeen()
        ' Employer field 50 names an insurance with J in field 51, while field 81 holds N. Row 1
        ' of the Verzekeringen table must show Ja, taken from the insurance's own flag.
        Veld("001wg.dat", 50, "Aof basis") : Veld("001wg.dat", 51, "J") : Veld("001wg.dat", 81, "N")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Dim rij As String() = Nothing
        Antwoord("OK", Sub(f)
                           Dim tabel = New SelnoDor.ReportFunctions().FindTable(DirectCast(f, frm_PrintWerknemer).cpp_PrintPreview.Document, "Verzekeringen")
                           rij = {tabel.Cells(1, 0).Text, tabel.Cells(1, 1).Text}
                           f.Close()
                       End Sub)
        wn.cmd_MsvPrint.PerformClick()
        Assert.Equal({"Aof basis", "Ja"}, rij)
    End Sub

    <Fact>
    Public Sub LbVerklaring_AlsPdf()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Dim pdf As String = Pad & "lb.pdf"
        Antwoord(Sub(f)
                     Dim lb As frm_LBverklaring = DirectCast(f, frm_LBverklaring)
                     lb.cmdPDF.PerformClick()
                     lb.Close()
                 End Sub, Bestand(pdf))
        wn.btnLBverklaring.PerformClick()
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
    End Sub

    <Fact>
    Public Sub LbVerklaring_ElkeRijVanDeLoonheffingskortingHeeftEenLabel()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Dim labels As String() = Nothing
        Antwoord(Sub(f)
                     Dim tabel = DirectCast(f, frm_LBverklaring).CP.Body.Children.OfType(Of C1.C1Preview.RenderTable).First(Function(t) t.Cells(0, 0).Text = "Loonheffingskorting toepassen")
                     labels = {tabel.Cells(1, 0).Text, tabel.Cells(2, 0).Text}
                     f.Close()
                 End Sub)
        wn.btnLBverklaring.PerformClick()
        ' Rows 1 and 2 below the heading must both carry the label, not only the first.
        Assert.Equal({"Loonheffingskorting toepassen", "Loonheffingskorting toepassen"}, labels)
    End Sub

    <Fact>
    Public Sub MailWachtwoord_NaarDeWerknemerViaSyteRex()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.tbc_WerkNemer.SelectedTab = wn.tpg_Instelling
        wn.txt_Email.Text = "jansen@example.org"
        wn.txtWwPdfSpec.Text = "geheim12"
        gebruiker.loginNaam = "sup"
        wn.BtnMail.PerformClick()
        Assert.EndsWith("SyteRex.exe sup" & vbLf, LokaleServer.Gestart(Pad))
        ' The first three lines of the mail file are the address, the subject and the body with
        ' the password.
        Assert.Equal({"jansen@example.org", "Wachtwoord salarisspecificatie ", "Wij sturen u het wachtwoord voor LogiSal Salarisspecificatie:  geheim12"}, File.ReadAllLines(Pad & "Emeelsup.txt").Take(3))
    End Sub

    <Theory>
    <InlineData(200, "De Medewerker App is bijgewerkt en er is een activatie-mail gestuurd naar het opgegeven e-mailadres.")>
    <InlineData(404, "Er is iets fout gegaan bij het updaten van het e-mailadres in de Medewerker app." & vbCrLf & vbCrLf & "Deze werknemer is niet gevonden in de Medewerker App.")>
    Public Sub MedewerkerApp_PostHetNieuweEmailadres(code As Integer, melding As String)
        ' The send-slip method in employer field 44 is set so that the app button has its work to
        ' do.
        Veld("001wg.dat", 44, "SendSlipMethod=NorratecOnly")
        Using server As New LokaleServer With {.AntwoordCode = code}
            ' The setting points the form at the local server, whose AntwoordCode decides between
            ' the success and not-found messages.
            LS_WerkNemer.My.MySettings.Default("NorratecAdres") = server.Adres
            Dim wn As frm_WerkNemer = OpenWerknemer("0001")
            wn.txt_Email.Text = " Jansen@Example.org"
            Antwoord("OK", "OK")
            wn.BtnUpdateNorratec.PerformClick()
            Assert.Contains("{""EmpEmail"":""jansen@example.org"",""EmpHashedBsnNr"":""MTExMi4yMi4zMzM="",""LogisalKlantNr"":""" & LogiKlantnr & """}", server.Posts.Single())
            ' The second dialog, Getoond(1), carries the outcome of the post.
            Assert.StartsWith(melding, Getoond(1))
        End Using
    End Sub

    <Fact>
    Public Sub Bestand_OpentHetGekozenDocument()
        Dim document As String = LokaleServer.MaakOpnameProgramma(Pad, "contract.exe")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        wn.tbc_WerkNemer.SelectedTab = wn.tpg_Extra
        Antwoord(Bestand(document))
        wn.cmd_Bestand.PerformClick()
        Assert.EndsWith("contract.exe" & vbLf, LokaleServer.Gestart(Pad))
        ' The chosen path is stored with the employee as well as opened.
        Assert.Equal(document, Emp(51))
    End Sub

    <Fact>
    Public Sub VpmExport_VraagtEerstOmActiverenBijDeWerkgever()
        ' Without the export being activated for the employer, the only dialog shown is the
        ' request to activate it first.
        KiesScherm().cmd_Vpm.PerformClick()
        Assert.StartsWith("U dient EERST het exporteren naar VPmeld/Plato te activeren", Getoond.Single())
    End Sub
End Class
