Imports System.Xml.Linq

''' <summary>The jobs of spaww.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class SpawwTests
    ''' <summary>
    ''' Descendants matches only elements in this namespace, so Waarde and the SEPA assertions find
    ''' nothing if the file uses another default namespace.
    ''' </summary>
    Private Shared ReadOnly Ns As XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"
    ''' <summary>
    ''' The payment reference for period 1 has a 12-character prefix, then 8 digits for the employee
    ''' count (2), 20 digits for the premium wage (4000), 10 digits for the period (1) and a fixed
    ''' tail. The period 2 row changes exactly those parts, to 1, 2600 and 2.
    ''' </summary>
    Private Const Kenmerk1 As String = "000123456789" & "00000002" & "00000000000000004000" & "0000000001" & "0000000SAL"

    ''' <summary>
    ''' The SEPA tests need both periods set to 1, because the button refuses to make a file when
    ''' more than one period is chosen.
    ''' </summary>
    Private Shared Sub Periode1(f As Frm_KeuzePer)
        f.GPerVan.Text = "1" : f.GPerTM.Text = "1"
    End Sub

    Private Shared Function Waarde(naam As String) As String
        ' Reloads the file on every call and takes the first matching element; First throws when
        ' there is none, which fails the test.
        Return XDocument.Load(Pad & "sepa.xml").Descendants(Ns + naam).First.Value
    End Function

    <Fact>
    Public Sub Staat_TeltPremieloonPremieEnWerknemersPerPeriode()
        MaakWerkgever()
        Dim pr = Staat(Nothing)
        Assert.Empty(Gezien)
        ' In both rows the amount is half a percent of the premium wage: 4000 gives 20 and 2600
        ' gives 13.
        Assert.Equal({({"Per", "Premieloon", "Aangifte bedrag", "Wn", "Betaalkenmerk"}),
                      ({"1", "4000", "20", "2", Kenmerk1}),
                      ({"2", "2600", "13", "1", Kenmerk1.Substring(0, 12) & "00000001" & "00000000000000002600" & "0000000002" & "0000000SAL"})}, Tabel(pr))
    End Sub

    <Fact>
    Public Sub Tijdvak_TeltDeBoekingenBinnenDeDatumsOnderDeGevraagdePeriode()
        MaakWerkgever()
        ' Chooses the date range 01/02 to 31/12, and "3" answers the prompt asking which period
        ' these bookings belong to.
        Dim pr = Staat(Sub(f)
                           f.rdb_TijdVak.Checked = True
                           f.MebDdVan.Text = "01/02" : f.MebDdTm.Text = "31/12"
                       End Sub, "3")
        Assert.Equal({"Boekingen toekennen aan een periode: "}, Gezien)
        ' The totals equal period 2 in the test above, now labelled with the answered period 3.
        Assert.Equal({"3", "2600", "13", "1"}, Tabel(pr)(1).Take(4))
    End Sub

    <Fact>
    Public Sub PrintEnPrinterkeuze_SturenDeStaatNaarDePrinter()
        MaakWerkgever()
        Dim pr = Staat(Nothing)
        ' With no answers each modal window is closed; the setup dialog shows as a Print window
        ' with no text.
        MetAntwoorden(Sub() pr.cmd_Setup.PerformClick())
        Assert.Equal({"Print: "}, Gezien)
        Gezien.Clear()
        MetAntwoorden(Sub() pr.cmd_Print.PerformClick())
        ' Every message from the print attempt must report the missing printer, and both buttons
        ' must stay usable afterwards.
        Assert.All(Gezien, Sub(g) Assert.Contains("No printers are installed", g))
        Assert.True(pr.cmd_Print.Enabled And pr.cmd_Setup.Enabled)
    End Sub

    <Fact>
    Public Sub Pdf_KomtInHetGekozenBestand()
        MaakWerkgever()
        Dim pr = Staat(Nothing)
        ' The path is typed into the save dialog and confirmed; a PDF file starts with the "%PDF"
        ' header.
        MetAntwoorden(Sub() pr.cmd_PDF.PerformClick(), Pad & "staat.pdf")
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "staat.pdf"))
    End Sub

    <Fact>
    Public Sub Email_ZetDePdfKlaarEnStartSyteRex()
        MaakWerkgever()
        ' An executable named SyteRex.exe is placed in the data folder, so the mail step can start
        ' it and Gestart can report its command line.
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim pr = Staat(Nothing)
        ' The login name appears in the mail file's name and as the program's last argument, which
        ' the final assertion checks.
        gebruiker.loginNaam = "sup"
        MetAntwoorden(Sub() pr.cmd_Email.PerformClick())
        Dim pdf = Pad & Wg & "\LMail" & Wg & "Betalen.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        ' The mail file holds address, subject, body and attachment path, one per line.
        Assert.Equal({"wg@test.example", "PAWW staat", "Bijgaand uw PAWW staat", pdf}, File.ReadAllLines(Pad & "Emeelsup.txt"))
        Assert.EndsWith(" sup" & vbLf, LokaleServer.Gestart(Pad))
    End Sub

    <Fact>
    Public Sub Sepa_BetaaltDePremieVanDeWerkgeverAanPaww()
        MaakWerkgever()
        Dim pr = Staat(AddressOf Periode1)
        ' Answers are used in order: the payment date for its input box, then the file path for
        ' the save dialog.
        MetAntwoorden(Sub() pr.btnSepa.PerformClick(), "15-03-2030", Pad & "sepa.xml")
        ' One entry per window: the date prompt, the file dialog, and the confirmation naming the
        ' file.
        Assert.Equal({"Sepa: ", "Sepa bestand: ", "Sepa: Het Sepa bestand is gemaakt. " & Pad & "sepa.xml"}, Gezien)
        Dim doc = XDocument.Load(Pad & "sepa.xml")
        Assert.Equal({"NL91ABNA0417164300", "NL73RABO0313740488"}, doc.Descendants(Ns + "IBAN").Select(Function(e) e.Value))
        Assert.Equal({"ABNANL2A", "RABONL2U"}, doc.Descendants(Ns + "BIC").Select(Function(e) e.Value))
        ' In pain.001 the control sum appears in the group header and in the payment block, and
        ' the instructed amount once per transaction; all three equal period 1's 20, with a point
        ' and two decimals.
        Assert.Equal({"20.00", "20.00", "20.00"}, doc.Descendants.Where(Function(e) {"CtrlSum", "InstdAmt"}.Contains(e.Name.LocalName)).Select(Function(e) e.Value))
        ' A date typed day first is written in ISO form.
        Assert.Equal("2030-03-15", Waarde("ReqdExctnDt"))
        ' The unstructured remittance text is the period 1 reference.
        Assert.Equal(Kenmerk1, Waarde("Ustrd"))
    End Sub

    <Fact>
    Public Sub Sepa_WerkgeversnaamMetEnTekenEnAccenten_GeeftGeldigeXml()
        MaakWerkgever()
        Zet(1, "Jansen & Łódź")
        Dim pr = Staat(AddressOf Periode1)
        MetAntwoorden(Sub() pr.btnSepa.PerformClick(), "15-03-2030", Pad & "sepa.xml")
        Dim doc = XDocument.Load(Pad & "sepa.xml")
        Assert.Equal("Jansen & Łódź", doc.Descendants(Ns + "InitgPty").Single.Element(Ns + "Nm").Value)
        ' The debtor name drops the ampersand and the accents, so "Jansen & Łódź" becomes "Jansen
        ' Lodz" with the two spaces that stood around the sign.
        Assert.Equal("Jansen  Lodz", doc.Descendants(Ns + "Dbtr").Single.Element(Ns + "Nm").Value)
    End Sub

    <Fact>
    Public Sub Sepa_BetaaldatumMetJaarVoorop_StaatGoedInHetBestand()
        MaakWerkgever()
        Dim pr = Staat(AddressOf Periode1)
        ' A year-first date yields the same execution date as a day-first one.
        MetAntwoorden(Sub() pr.btnSepa.PerformClick(), "2030-03-15", Pad & "sepa.xml")
        Assert.Equal("2030-03-15", Waarde("ReqdExctnDt"))
    End Sub

    <Fact>
    Public Sub SepaZip_VraagtHetWachtwoordEnBewaartHetMetNietMeerVragen()
        MaakWerkgever()
        Zet(40, New String("0"c, 40))
        Dim pr = Staat(AddressOf Periode1)
        ' The last answer fills in the password window: a password, keep it, and do not ask again.
        MetAntwoorden(Sub() pr.btnSepa.PerformClick(), "15-03-2030", Pad & "sepa.xml",
                      New Action(Of Form)(Sub(v)
                                              Dim ww = CType(v, frm_PdfWachtwoord)
                                              ww.txtWw.Text = "geheim" : ww.chkOpslaan.Checked = True : ww.ChkNietVragen.Checked = True
                                          End Sub))
        ' Two saved files are reported: the XML and the password-protected zip.
        Assert.StartsWith("Sepa: Er zijn 2 bestanden opgeslagen", Gezien.Last)
        Using zip = Ionic.Zip.ZipFile.Read(Pad & "sepa.zip"), uit As New MemoryStream
            ' The zip's single entry must open with the typed password and match the XML byte for
            ' byte.
            zip.Single.ExtractWithPassword(uit, "geheim")
            Assert.Equal(File.ReadAllBytes(Pad & "sepa.xml"), uit.ToArray)
        End Using
        Dim wg = File.ReadAllLines(Pad & WgDat).Select(Function(r) r.Replace("""", "")).ToArray
        Assert.Equal("geheim", wg(38))
        Assert.Equal("1", wg(39).Substring(39, 1))
    End Sub

    <Fact>
    Public Sub Sepa_WeigertOngeldigeIbanMeerderePeriodenEnFouteDatum()
        MaakWerkgever()
        Dim pr = Staat(Nothing)
        ' With no period chosen, more than one period is selected, so the refusal comes before any
        ' prompt.
        MetAntwoorden(Sub() pr.btnSepa.PerformClick())
        Assert.Equal({applicationTitle & ": U kunt alleen een Sepa-bestand maken als u 1 periode heeft gekozen."}, Gezien)
        Sluit() : Gezien.Clear()
        pr = Staat(AddressOf Periode1)
        ' "5-3-2030" lacks leading zeros and is refused; "Cancel" goes to the next window, the
        ' error box.
        MetAntwoorden(Sub() pr.btnSepa.PerformClick(), "5-3-2030", "Cancel")
        Assert.Equal({"Sepa: ", "Fout: Datum (notatie) fout"}, Gezien)
        ' An IBAN with a wrong check digit, padded to the field width of 45.
        Zet(11, "NL00ABNA0417164300".PadRight(45))
        LeesWgStam() : Gezien.Clear()
        MetAntwoorden(Sub() pr.btnSepa.PerformClick())
        ' The IBAN check runs before the date prompt, so no prompt appears.
        Assert.Equal({applicationTitle & ": Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken."}, Gezien)
    End Sub

    <Fact>
    Public Sub Keuze_HoudtOmgekeerdePeriodenEnFouteDatumsTegen()
        MaakWerkgever()
        ' Staat yields Nothing when the input check stops it, and only the check's message is
        ' seen.
        Assert.Null(Staat(Sub(f)
                              f.GPerVan.Text = "3" : f.GPerTM.Text = "2"
                          End Sub))
        Assert.Equal({"Invoercontrole: Periode t/m is kleiner dan Periode van."}, Gezien)
        ' Each case gives a from date, a to date and the expected message: a date that does not
        ' exist, then a reversed range.
        For Each datums In {({"31/02", "31/12", "De door u ingevoerde datum bestaat niet"}), ({"01/03", "01/02", "Datum t/m is kleiner dan Datum van."})}
            Sluit() : Gezien.Clear()
            Assert.Null(Staat(Sub(f)
                                  f.rdb_TijdVak.Checked = True
                                  f.MebDdVan.Text = datums(0) : f.MebDdTm.Text = datums(1)
                              End Sub))
            Assert.Equal({"Invoercontrole: " & datums(2)}, Gezien)
        Next
    End Sub

    ''' <summary>Sets line n of the employer file.</summary>
    Private Shared Sub Zet(n As Integer, waarde As String)
        ' n counts from 1; the file must already have n lines or the index is out of range, and
        ' the whole file is rewritten.
        Dim regels = File.ReadAllLines(Pad & WgDat)
        regels(n - 1) = waarde
        File.WriteAllLines(Pad & WgDat, regels)
    End Sub
End Class
