Imports Loonaangifte

''' <summary>
''' The jobs of loonaangifte.exe, each run from its main form on the test employer as a user does.
''' </summary>
<Collection("Formulieren")>
Public Class AangifteTests
    <Fact>
    Public Sub Aangifte_TeltDeLoonstrookEnSlaatXmlEnHistorieOp()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        ' The answers go to the dialogs that making the return brings, and prla keeps the return's
        ' form for the next steps.
        MetAntwoorden(Sub() prla = MaakAangifte())
        Dim xml = TempXml()
        Assert.Contains("<DatAanvTv>2024-01-01</DatAanvTv>", xml)
        ' Wage totals appear as whole numbers, while the withheld tax and premiums keep two
        ' decimals.
        Assert.Contains("<TotLnLbPh>3000</TotLnLbPh>", xml)
        Assert.Contains("<IngLbPh>500.00</IngLbPh>", xml)
        Assert.Contains("<PrAofLg>76.80</PrAofLg>", xml)
        Assert.Contains("<PrAwfLg>79.20</PrAwfLg>", xml)
        Assert.Contains("<TotPrlnAwfAnwLg>3000</TotPrlnAwfAnwLg>", xml)
        Assert.Contains("<TotTeBet>670</TotTeBet>", xml)
        Assert.Contains("<IndWAO>J</IndWAO>", xml)

        ' "Save" answers the file dialog. The saved file, read as ISO-8859-1, must match the
        ' temporary XML exactly, and a history file .xlh must appear in the employer's folder.
        MetAntwoorden(Sub() prla.cmdXml.PerformClick(), "Save")
        Dim opgeslagen = Enig(Pad, "logi*.xml")
        Assert.Equal(xml, File.ReadAllText(opgeslagen, Text.Encoding.GetEncoding("ISO-8859-1")))
        ' Called for its check only; the result is not used.
        Enig(Pad & Wg, "*.xlh")
    End Sub

    <Fact>
    Public Sub Aangifte_WerknemerZonderNumIV_KrijgtHetNummerZonderVoorloopnullen()
        MaakWerkgever()
        ' With field 37 of the employee blank, NumIV falls back to the employee number without
        ' leading zeros: 0001 gives 1.
        Zet(Wg & Sep & Wg & "EM0001.dat", 37, "")
        MetAntwoorden(Sub() MaakAangifte())
        Assert.Contains("<NumIV>1</NumIV>", TempXml())
    End Sub

    <Fact>
    Public Sub Tijdvak_AlIngediend_NeeKeertTerugEnJaGaatDoor()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        MetAntwoorden(Sub() prla.cmdXml.PerformClick(), "Save")
        MetAntwoorden(Sub() prla.Close())
        ' Clearing AllTheWay makes the next start ask about the period that was already submitted.
        ModLA.AllTheWay = False                                          ' a new start, without Snel
        ' The first Yes continues to the question about the submitted period, and No there returns
        ' to the employer choice without opening Frm3Log2.
        MetAntwoorden(Sub() TelSlips().cmdOK.PerformClick(), "Yes", "No")
        Assert.NotNull(Open(Of Frm0WgKies)())
        Assert.Null(Open(Of Frm3Log2)())
        Open(Of Frm0WgKies)().Close()
        MetAntwoorden(Sub()
                          TelSlips().cmdOK.PerformClick()
                          ' Wacht keeps the answers active until the log form shows, since it
                          ' opens after the click returns.
                          Wacht(Function() Open(Of Frm3Log2)() IsNot Nothing)
                      End Sub, "Yes", "Yes")
        Assert.NotNull(Open(Of Frm3Log2)())
        Assert.Null(Open(Of Frm0WgKies)())
    End Sub

    <Fact>
    Public Sub Afdrukken_PdfMetWachtwoordLogiPoortWebEnVersleuteldNaarLis()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        ' The answers are the PDF path and then the password, so the file must contain an /Encrypt
        ' entry.
        MetAntwoorden(Sub() prla.cmdPDF.PerformClick(), Pad & "la.pdf", "geheim")
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "la.pdf"))
        MetAntwoorden(Sub() prla.cmdXmlLP.PerformClick(), "No")
        Enig(Pad & "lp", "*.xml")
        MetAntwoorden(Sub() prla.cmdWebLA.PerformClick())
        MetAntwoorden(Sub() Open(Of FrmPrWebLA)().Close())
        ' the mail program is not in the test folder, so its start fails after the mail is prepared
        MetAntwoorden(Sub() prla.cmdLis.PerformClick())
        Dim versleuteld = Enig(Pad & Wg, "lhcrypt.*")
        Assert.DoesNotContain("<Loonaangifte", File.ReadAllText(versleuteld))
        ' Substring drops the data folder and the next four characters, and the mail file must
        ' name the rest of the encrypted file's path.
        Assert.Contains(versleuteld.Substring(Pad.Length + 4), File.ReadAllText(Enig(Pad, "emeel*.txt")))
    End Sub

    <Fact>
    Public Sub Mail_PdfEnMailgegevensVoorSyteRex()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        ' The empty answer clicks the first button of the dialog.
        MetAntwoorden(Sub() prla.cmdEmail.PerformClick(), "")
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & Wg & Sep & "LMail001Loonaangifte.pdf"))
        Assert.Contains("LMail001Loonaangifte.pdf", File.ReadAllText(Enig(Pad, "emeel*.txt")))
    End Sub

    <Fact>
    Public Sub Sepa_BetaalbestandVanWerkgeverAanBelastingdienst()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        ' The date is typed as dd-MM-yyyy and must come out in ReqdExctnDt as yyyy-MM-dd. The
        ' amount 670.00 matches TotTeBet in the return.
        Dim datum = Date.Today.AddDays(3).ToString("dd-MM-yyyy")
        MetAntwoorden(Sub() prla.btnSepa.PerformClick(), datum, "Save", "")
        Dim sepa = File.ReadAllText(Enig(Pad, "sepa001loonaangifte*.xml"))
        Assert.Contains("<InstdAmt Ccy=""EUR"">670.00</InstdAmt>", sepa)
        Assert.Contains("<IBAN>NL91ABNA0417164300</IBAN>", sepa)
        Assert.Contains("<IBAN>NL86INGB0002445588</IBAN>", sepa)
        Assert.Contains("<ReqdExctnDt>" & Date.Today.AddDays(3).ToString("yyyy-MM-dd") & "</ReqdExctnDt>", sepa)
    End Sub

    <Fact>
    Public Sub Jaarloonopgaaf_XmlVoorHetHeleJaar()
        MaakWerkgever()
        ' the designer hides this button since the tax office stopped asking for the statement
        MetAntwoorden(Sub()
                          Dim hoofd = Start()
                          ' PerformClick does nothing on a hidden button, so the button is made
                          ' visible first.
                          hoofd.cmdJop.Visible = True
                          hoofd.cmdJop.PerformClick()
                          Wacht(Function() Open(Of Frm4Afzender)() IsNot Nothing)
                          Open(Of Frm4Afzender)().cmdOK.PerformClick()
                          Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
                      End Sub, "Yes")
        Dim xml = TempXml()
        Assert.Contains("Jaarloonopgaaf/2024/01", xml)
        Assert.Contains("<LnLbPh>3000.00</LnLbPh>", xml)
    End Sub

    <Fact>
    Public Sub Cumulatief_JaaroverzichtVanDeIngediendeAangiften()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        MetAntwoorden(Sub() prla.cmdXml.PerformClick(), "Save")
        MetAntwoorden(Sub() prla.Close())
        ' Opening the cumulative overview after one saved return must switch to cumulative mode
        ' and show its 500.00 withheld tax again.
        MetAntwoorden(Sub()
                          Start().CumLA.PerformClick()
                          Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
                      End Sub)
        Assert.True(ModLA.CumulatiefLA)
        Assert.Equal(500.0, IngLbPh(0, 1, 0))
        Assert.NotNull(Open(Of Frm6PrLA)())
    End Sub

    <Fact>
    Public Sub Serie_AangifteXmlPerWerkgeverInDeMap()
        MaakWerkgever()
        ' The fifth line of the script file holds the employer code that the series runs over.
        File.WriteAllLines(Pad & "SCRIPT1.KOP", {"Alle werkgevers", "", "", "", Wg})
        Dim serie As FrmLaSerie = Nothing
        MetAntwoorden(Sub()
                          Start().CmdLaSerie.PerformClick()
                          Wacht(Function() Open(Of FrmLaSerie)() IsNot Nothing)
                          serie = Open(Of FrmLaSerie)()
                          ' The storage folder and the second period are set directly before OK,
                          ' so the series writes its XML into lp.
                          serie.lblOpslag.Text = Pad & "lp"
                          serie.lstTV.SelectedIndex = 1
                          serie.cmdOK.PerformClick()
                      End Sub)
        Dim xml = File.ReadAllText(Enig(Pad & "lp", "*.xml"))
        Assert.Contains("<TotLnLbPh>3000</TotLnLbPh>", xml)
        Enig(Pad & Wg, "*.xlh")
    End Sub

    <Fact>
    Public Sub Historie_ToontHeropentEnVerwijdert()
        MaakWerkgever()
        Dim prla As Frm6PrLA = Nothing
        MetAntwoorden(Sub() prla = MaakAangifte())
        MetAntwoorden(Sub() prla.cmdXml.PerformClick(), "Save")
        MetAntwoorden(Sub() prla.Close())
        Dim hist As FrmHist = Nothing
        MetAntwoorden(Sub()
                          Start().CmdHist1.PerformClick()
                          Wacht(Function() Open(Of FrmHist)() IsNot Nothing)
                          hist = Open(Of FrmHist)()
                      End Sub)
        ' One saved return gives one history entry.
        Assert.Equal(1, hist.lstHist.Items.Count)
        MetAntwoorden(Sub()
                          hist.cmdZien.PerformClick()
                          Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
                      End Sub)
        ' Viewing from history sets VanHist on the reopened return.
        Assert.True(ModLA.VanHist)
        MetAntwoorden(Sub() Open(Of Frm6PrLA)().Close())
        Dim xlh = Enig(Pad & Wg, "*.xlh")
        ' Yes confirms the delete, which renames the history file with a .KIL ending instead of
        ' removing it.
        MetAntwoorden(Sub() hist.CmdWeg.PerformClick(), "Yes")
        Assert.False(File.Exists(xlh))
        Assert.True(File.Exists(xlh & ".KIL"))
    End Sub

    <Fact>
    Public Sub TussentijdseCijfers_VoorlopigePdfEnMail()
        MaakWerkgever()
        Dim pr1 As FrmPr1 = Nothing
        MetAntwoorden(Sub()
                          ' The interim figures open from the slip counter without making a
                          ' return, and the PDF path answers the file dialog.
                          TelSlips().cmdTusPrint.PerformClick()
                          Wacht(Function() Open(Of FrmPr1)() IsNot Nothing)
                          pr1 = Open(Of FrmPr1)()
                      End Sub)
        MetAntwoorden(Sub() pr1.cmdPDF.PerformClick(), Pad & "voorlopig.pdf")
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "voorlopig.pdf"))
        MetAntwoorden(Sub() pr1.cmdEmail.PerformClick())
        ' The mail copy of the interim figures is written into the employer's folder.
        Assert.True(File.Exists(Pad & Wg & Sep & "LMail001CijfersLA.pdf"))
    End Sub

    <Fact>
    Public Sub MaakLA_HetProgrammaGaatDoorNaarHetTijdvak()
        MaakWerkgever()
        ' the program as it starts: My.Application runs the main form until the program ends
        Dim app = GetType(Frm0WgKies).Assembly.GetType("Loonaangifte.My.MyProject").GetProperty("Application", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim tijdvakOpen As Integer = 0
        Dim klok As New Timer With {.Interval = 100}
        AddHandler klok.Tick, Sub()
                                  Dim hoofd = Open(Of Frm0WgKies)()
                                  ' The main form's Open is clicked only until the period form
                                  ' appears.
                                  If hoofd IsNot Nothing AndAlso tijdvakOpen = 0 Then hoofd.CmdOpen.PerformClick()
                                  If Open(Of Frm1Tijdvak)() IsNot Nothing Then tijdvakOpen += 1
                                  ' The period form is counted on each tick it is open, and it is
                                  ' closed on the fifth tick, which ends the run.
                                  If tijdvakOpen = 5 Then Open(Of Frm1Tijdvak)().Close()
                              End Sub
        klok.Start()
        MetAntwoorden(Sub() CType(app, ApplicationServices.WindowsFormsApplicationBase).Run({}))
        klok.Dispose()
        ' the period form stays while the program runs on after the main form has closed
        Assert.Equal(5, tijdvakOpen)
    End Sub

    <Fact>
    Public Sub Kiezen_ZoekenZonderTreffer_OpentNiets()
        MaakWerkgever()
        Dim hoofd As Frm0WgKies = Nothing
        MetAntwoorden(Sub()
                          hoofd = Start()
                          hoofd.txt_Zoek.Text = "Niemand"
                          hoofd.CmdOpen.PerformClick()
                      End Sub)
        ' A search with no match may show no dialog, open no period form and keep the main form.
        ' The last opened employer stays 001.
        Assert.Empty(Gezien)
        Assert.Null(Open(Of Frm1Tijdvak)())
        Assert.False(hoofd.IsDisposed)
        Assert.Equal("001", GeneralFunctions.instellingen.werkGeverLaatstGeopend)
    End Sub

    <Fact>
    Public Sub Openen_MetMeerDan500SignalenVanDeBelastingdienst()
        MaakWerkgever()
        ' The file has 501 signal lines, one more than 500.
        File.WriteAllLines(Pad & "FOUTENLA.FIX", Enumerable.Range(1, 501).Select(Function(n) "99999999" & n.ToString("000") & "L01;1;Signaal " & n))
        MetAntwoorden(Sub()
                          Start().CmdOpen.PerformClick()
                          Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
                      End Sub)
        Assert.NotNull(Open(Of Frm1Tijdvak)())
    End Sub

    <Fact>
    Public Sub Aangifte_MetMeerDan100OpgeslagenAangiften()
        MaakWerkgever()
        For n = 1 To 101
            ' The test writes 101 empty saved-return files, one more than 100, in the employer's
            ' folder.
            File.WriteAllText(Pad & Wg & Sep & "LOGI123456789L01LA2412" & n.ToString("0000") & "2400000.XLH", "")
        Next
        MetAntwoorden(Sub() MaakAangifte())
        ' No dialog may report an unexpected error, and the return must still be made with its
        ' totals.
        Assert.DoesNotContain(Gezien, Function(g) g.Contains("onverwachte fout"))
        Assert.Contains("<TotLnLbPh>3000</TotLnLbPh>", TempXml())
    End Sub
End Class
