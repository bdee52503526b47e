''' <summary>The jobs of notities.exe, run from its main form on what a user chooses, and the rules they rest on.</summary>
Public Class NotitiesTests
    Private Shared Function Werknemers(pr As frm_PrintNotities) As String()
        ' The Werknemer values are taken from the report's texts, using the label–value pairing
        ' described above.
        Dim t = Teksten(pr)
        ' Each text that follows a "Werknemer" label is an employee heading, in report order.
        Return Enumerable.Range(0, t.Length).Where(Function(i) t(i) = "Werknemer").Select(Function(i) t(i + 1)).ToArray
    End Function

    <Fact>
    Public Sub Notities_ToontWerkgeverEnDeNotitiesPerWerknemerOpNaam()
        MaakWerkgever()
        Dim pr = Print(Sub(k) k.rdb_WerkNemerNaam.Checked = True)
        Assert.Empty(Gezien)
        Assert.False(LS_Notities.My.MyProject.Forms.frm_KiesWerkgever.Visible)
        Dim t = Teksten(pr)
        Assert.Equal({"Notities gesorteerd op naam", "Werkgever", "001 Proef BV", "Melding berekenen", "Eerst uren invoeren",
                      "Melding nieuwe wn", "Contract opvragen", "Notities werkgever", "Betaalt per kwartaal"}, t.Take(9))
        ' On name, employees sort by surname, and the one who left is still included.
        Assert.Equal({"0002 J. Aalders  Ans", "0003 J. Mol  Kees", "0001 J. Zwart  Piet"}, Werknemers(pr))
        ' Index 17 is where Mol's block starts: the employer part fills 0 to 8 and Aalders' eight
        ' texts fill 9 to 16.
        Assert.Equal({"Werknemer", "0003 J. Mol  Kees", "Gegevens", "Geslacht M   Afdeling 1   BSN 111222333   Geboren 01/02/1990",
                      "Dienstverband", "In dienst 01/01/2020   Uit dienst 31/03/2024   Einde contract", "Notities", "Vertrokken",
                      "Melding berekenen", "Eindafrekening"}, t.Skip(17).Take(10))
    End Sub

    <Fact>
    Public Sub OpNummerZonderOntslagen_LaatDeUitDienstGetredenWeg()
        MaakWerkgever()
        Dim pr = Print(Sub(k)
                           k.rdb_WerkNemerNummer.Checked = True
                           k.chk_OntslagenMeenemen.Checked = False
                       End Sub)
        ' On number, with dismissed employees left out, 0003 disappears.
        Assert.Equal({"0001 J. Zwart  Piet", "0002 J. Aalders  Ans"}, Werknemers(pr))
    End Sub

    <Fact>
    Public Sub ZonderOntslagen_TeltEenLeegDatumvakNietAlsUitDienst()
        MaakWerkgever()
        Dim em = Pad & Wg & "EM0002.dat"                                  ' what the empty date boxes store
        File.WriteAllLines(em, File.ReadAllLines(em).Select(Function(r, i) If(i = 14 OrElse i = 18, """  /  /""", r)))
        Dim pr = Print(Sub(k)
                           k.rdb_WerkNemerNummer.Checked = True
                           k.chk_OntslagenMeenemen.Checked = False
                       End Sub)
        ' A date box holding only its mask must not make 0002 count as dismissed.
        Assert.Equal({"0001 J. Zwart  Piet", "0002 J. Aalders  Ans"}, Werknemers(pr))
        Assert.DoesNotContain(Teksten(pr), Function(t) t.Contains("/  /"))
    End Sub

    <Fact>
    Public Sub ZonderNotitiebestanden_BlijvenDeNotitiesLeegOfDeBerekenmelding()
        MaakWerkgever()
        ' Every notes file of folder 001 is deleted, whatever its case, since the name is compared
        ' in upper case.
        For Each b In Directory.GetFiles(Pad & "001").Where(Function(f) Path.GetFileName(f).ToUpper.StartsWith("001TE")) : File.Delete(b) : Next
        Dim t = Teksten(Print())
        Assert.Empty(Gezien)
        ' With no employer notes, the heading is followed directly by the first employee.
        Assert.Equal({"Notities werkgever", "Werknemer"}, t.Skip(7).Take(2))
        Assert.Equal({"Notities", "Reiskosten vast", "Werknemer"}, t.Skip(14).Take(3))   ' 0002: Emp(20), shown once
    End Sub

    <Fact>
    Public Sub PrintEnPrinterkeuze_SturenDeNotitiesNaarDePrinterEnTerugToontDeKeuze()
        MaakWerkgever()
        Dim pr = Print()
        MetMeldingenDicht(Sub() pr.cmd_Setup.PerformClick())
        MetMeldingenDicht(Sub() pr.cmd_Print.PerformClick())
        ' Each recorded message must be either an empty Print message or the no-printer error.
        Assert.All(Gezien, Sub(g) Assert.Matches("^Print: $|No printers are installed", g))   ' all a machine without printer may say
        Assert.True(pr.cmd_Setup.Enabled)
        ' the printer error ends the program, so Terug is tried on the next start
        quitingApplication = False : pr = Print()
        ' Terug must show the chooser again.
        pr.cmd_Terug.PerformClick()
        Assert.True(LS_Notities.My.MyProject.Forms.frm_KiesWerkgever.Visible)
    End Sub

    <Fact>
    Public Sub Pdf_SchrijftDeGekozenPdf()
        MaakWerkgever()
        Dim pr = Print()
        ' The PDF path is typed into the save dialog.
        MetAntwoord(Sub() pr.cmd_PDF.PerformClick(), Pad & "notities.pdf")
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "notities.pdf"))
    End Sub

    <Fact>
    Public Sub Email_ZetDePdfEnHetMailbestandKlaarEnStartSyteRex()
        MaakWerkgever()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim pr = Print()
        ' The login name becomes part of the mail file name, Emeelsup.txt.
        gebruiker.loginNaam = "sup"
        pr.cmd_Email.PerformClick()
        Dim pdf = Pad & "001\LMail001Notities.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        ' Skip(1) passes over the first line. The next three are the subject, the body and the
        ' attachment path.
        Assert.Equal({"Notities", "Bijgaand uw notities", pdf}, File.ReadAllLines(Pad & "Emeelsup.txt").Skip(1).Take(3))
        ' The recorded start of the mail program must end with the login name.
        Assert.EndsWith(" sup" & vbLf, LokaleServer.Gestart(Pad))
    End Sub
End Class
