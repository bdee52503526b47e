''' <summary>The jobs of Journaal.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class JournaalTests
    Private Shared ReadOnly JanuariJournaal As String()() = {
        ({"Rekeningnr. en naam", "Algemeen", "", "", "", "", "(sub)Totaal"}),
        ({"4000Lonen en salarissen", "3.000,00", "", "", "", "", "3.000,00"}),
        ({"1600Te betalen netto lonen", "-2.500,00", "", "", "", "", "-2.500,00"}),
        ({"1610Te betalen loonheffing", "-500,00", "", "", "", "", "-500,00"}),
        ({"Totaal", "0,00", "", "", "", "", "0,00"})}

    Private Shared Function Jrn() As String()
        Return Directory.GetFiles(Pad & Wg, "*.JRN").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray
    End Function

    ''' <summary>A stand-in for an outside program that notes how it was started.</summary>
    Private Shared Sub Programma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$0 $@"" >> " & Pad & "gestart.txt" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    <Fact>
    Public Sub Journaal_TeltDebetEnCreditPerGrootboekrekening()
        MaakWerkgever()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "1"))
        Assert.Empty(Gezien)
        Assert.Equal(JanuariJournaal, Tabel(pj))
    End Sub

    <Fact>
    Public Sub PaginaPerPeriode_ElkePeriodeOpEenEigenPaginaZonderLegeEerste()
        MaakWerkgever()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "2", voor:=Sub(kp) kp.ChkPPP.Checked = True))
        Dim pagina = GetType(C1.C1Preview.C1PrintDocument).GetField("Pages", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Equal(2, CType(pagina.GetValue(Document(pj)), IList).Count)
    End Sub

    <Fact>
    Public Sub Analyse_ToontElkePostPerWerknemerEnLooncode()
        MaakWerkgever()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("2", "", Function(h) h.CmdAnalyse))
        Assert.Empty(Gezien)
        Assert.Equal({({"Rekeningnr. en naam", "looncode", "per", "afd", "werknemer", "bedrag", "telling"}),
                      ({"1 = 4000Lonen en salarissen", "100", "2", "1", "0001", "3.100,00", "3.100,00"}),
                      ({"4 = 1600Te betalen netto lonen", "100", "2", "1", "0001", "-3.100,00", ""}),
                      ({"4 = 1600Te betalen netto lonen", "401", "2", "1", "0001", "500,00", "-2.600,00"}),
                      ({"5 = 1610Te betalen loonheffing", "401", "2", "1", "0001", "-500,00", "-500,00"})}, Tabel(pj).Skip(8))
    End Sub

    <Fact>
    Public Sub Boeken_SchrijftJrnDatHistorieHerdruktEnVerwijdert()
        MaakWerkgever()
        MetAntwoorden(Sub() Journaal("1", "2").CmdBoek.PerformClick())
        Assert.Equal({"00100101.JRN", "00100102.JRN"}, Jrn())
        Dim regels = File.ReadAllLines(Pad & Wg & Sep & "00100101.JRN")
        Assert.Equal(1001, regels.Length)
        Assert.StartsWith("1,""31/01/2024"",""", regels(0))
        Assert.EndsWith(""",0,0,0,0,0,0,0", regels(0))
        Assert.Equal("3000,0,0,0,0,0,0,0,0,0", regels(1))
        Assert.StartsWith("-2500,", regels(31))
        Sluit()
        MetAntwoorden(Sub()
                          Start().cmdHist.PerformClick()
                          Wacht(Function() Open(Of frm_05Hist)() IsNot Nothing)
                          Dim hist = Open(Of frm_05Hist)()
                          Assert.StartsWith("Nr. 001 Periode 1 31/01/2024    Maakdd: ", hist.LstHist.Items(0).ToString)
                          hist.LstHist.SelectedIndex = 0
                          hist.CmdPrint.PerformClick()
                          Wacht(Function() Open(Of Frm_05PrJourn)() IsNot Nothing)
                          Assert.Equal(JanuariJournaal, Tabel(Open(Of Frm_05PrJourn)()))
                          Open(Of Frm_05PrJourn)().cmd_Terug.PerformClick()
                          Wacht(Function() Open(Of frm_05Hist)() IsNot Nothing)
                          Open(Of frm_05Hist)().CmdDel.PerformClick()
                      End Sub)
        Assert.Equal({"00100102.JRN"}, Jrn())
        Assert.Equal(1, Open(Of frm_05Hist)().LstHist.Items.Count)
    End Sub

    <Fact>
    Public Sub Export_SchrijftRegelsVoorHetBoekhoudpakketEnBoekt()
        MaakWerkgever()
        MetAntwoorden(Sub() Journaal("1", "1").CmdExport.PerformClick(), Pad & "hulst.csv")
        Assert.Equal({"2024,1,20240131,4000,1,0,3000.00,EUR,Lonen en salarissen"}, File.ReadAllLines(Pad & "hulst.csv").Take(1))
        Assert.Equal({"00100101.JRN"}, Jrn())
    End Sub

    <Fact>
    Public Sub Serie_BoektEnBewaartPdfPerWerkgeverUitHetScript()
        MaakWerkgever()
        MaakWerkgever("002", False)
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub()
                          Start().btnSerie.PerformClick()
                          Wacht(Function() Open(Of frm_05Serie)() IsNot Nothing)
                          Dim serie = Open(Of frm_05Serie)()
                          serie.btn_Scripts.PerformClick()                ' both employers into script 1
                          Dim scripts = Open(Of Frm_05Scripts)()
                          Dim c = Function(naam As String) scripts.Controls.Find(naam, True)(0)
                          CType(c("rdb_Script1"), RadioButton).Checked = True
                          CType(c("txt_Naam"), TextBox).Text = "Maandwerk"
                          Dim lijst = CType(c("lst_Werkgevers"), ListBox)
                          lijst.SetSelected(0, True) : lijst.SetSelected(1, True)
                          CType(c("cmd_VoegToe"), Button).PerformClick()
                          CType(c("cmd_Opslaan"), Button).PerformClick()
                          scripts.Close()
                          serie.OptBulkKeuze2.Checked = True : serie.OptBulkKeuze1.Checked = True   ' Mono checks the first one on focus
                          Assert.Equal({"001 Bedrijf 001", "002 Bedrijf 002"}, serie.LL.Items.Cast(Of String))
                          serie.BtnOk.PerformClick()
                          Wacht(Function() Open(Of Frm_05KeuzePer)() IsNot Nothing)
                          Dim kp = Open(Of Frm_05KeuzePer)()
                          kp.GPerVan.Text = "1" : kp.GPerTM.Text = "2"
                          kp.CmdGo.PerformClick()
                          Wacht(Function() Open(Of Frm_05PrJourn)() IsNot Nothing)
                          pj = Open(Of Frm_05PrJourn)()
                      End Sub)
        Assert.Empty(Gezien)
        Assert.Equal("""Maandwerk""", File.ReadLines(Pad & "SCRIPT1.KOP").First)
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "001journaalPvan1Ptm2.pdf"))
        Assert.True(File.Exists(Pad & "002journaalPvan1Ptm2.pdf"))
        Assert.Equal({"00100101.JRN", "00100102.JRN"}, Jrn())
        Assert.Equal(3, pj.lstLog.Items.Count)
    End Sub

    <Fact>
    Public Sub Start_ZonderWerkgevers_ToontLegeLijstZonderFout()
        MaakWerkgever()
        File.WriteAllText(Pad & "DEXWG.KOP", "")
        MetAntwoorden(Sub() Assert.Equal(0, Start().lst_WerkGevers.Items.Count))
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Terug_KeertViaPeriodekeuzeTerugNaarDeWerkgeverkeuze()
        MaakWerkgever()
        Dim hoofd As Frm_05WgKies = Nothing
        MetAntwoorden(Sub()
                          Journaal("1", "1").cmd_Terug.PerformClick()
                          Wacht(Function() Open(Of Frm_05KeuzePer)() IsNot Nothing)
                          Open(Of Frm_05KeuzePer)().CmdTerug.PerformClick()
                          hoofd = Open(Of Frm_05WgKies)()
                      End Sub)
        Assert.Empty(Gezien)
        Assert.NotNull(hoofd)
    End Sub

    <Fact>
    Public Sub Grootboek_StartHetGrootboekprogrammaMetDeLoginnaam()
        MaakWerkgever()
        Programma("Grootboek.exe")
        Start().CmdGrootboek.PerformClick()
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
        Assert.Contains("Grootboek.exe", File.ReadAllText(Pad & "gestart.txt"))
    End Sub

    <Fact>
    Public Sub Uitvoer_PdfMetWachtwoordEnPdfPerMailViaSyteRex()
        MaakWerkgever()
        Programma("SyteRex.exe")
        MetAntwoorden(Sub()
                          Dim pj = Journaal("1", "1")
                          pj.cmd_PDF.PerformClick()
                          pj.cmd_Email.PerformClick()
                      End Sub, Pad & "journaal.pdf", "geheim", "")
        Assert.Contains("/Encrypt", File.ReadAllText(Pad & "journaal.pdf"))
        Dim mailPdf = Pad & Wg & "\LMail" & Wg & "Journaal.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(mailPdf))
        Dim mail = File.ReadAllLines(Pad & "Emeel.txt")
        Assert.Equal("wg@test.example", mail(0))
        Assert.Contains(mailPdf, mail)
        Assert.True(Wacht(Function() File.Exists(Pad & "gestart.txt")))
        Assert.Contains("SyteRex.exe", File.ReadAllText(Pad & "gestart.txt"))
    End Sub
    <Fact>
    Public Sub Boeken_AlGeboektePeriodeVraagtEerstEnAanvullendBoektHetVerschil()
        MaakWerkgever()
        MetAntwoorden(Sub() Journaal("1", "1").CmdBoek.PerformClick())
        Sluit()
        MetAntwoorden(Sub() Journaal("1", "1").CmdBoek.PerformClick(), "No")
        Assert.StartsWith("LogiSal Journaal: Er is al een geboekte jp van deze periode.", Gezien(1))
        Assert.Equal({"00100101.JRN"}, Jrn())
        Sluit()
        Dim slip = File.ReadAllText(Pad & Wg & Sep & Wg & "SL0001.dat").Replace("100;;3000;", "100;;3200;")
        File.WriteAllText(Pad & Wg & Sep & Wg & "SL0001.dat", slip)
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub()
                          pj = Journaal("1", "1", voor:=Sub(kp) kp.ChkAanv.Checked = True)
                          pj.CmdBoek.PerformClick()
                      End Sub)
        Assert.Equal({"4000Lonen en salarissen", "200,00", "", "", "", "", "200,00"}, Tabel(pj)(1))
        Assert.Equal({"1600Te betalen netto lonen", "-200,00", "", "", "", "", "-200,00"}, Tabel(pj)(2))
        Assert.Equal({"00100101.JRN", "00100201.JRN"}, Jrn())
        Assert.Equal("200,0,0,0,0,0,0,0,0,0", File.ReadAllLines(Pad & Wg & Sep & "00100201.JRN")(1))
    End Sub

    <Fact>
    Public Sub Tijdvak_NeemtSlipsBinnenDeDatumsOpInDeGekozenPeriode()
        MaakWerkgever()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub()
                          pj = Journaal("", "", voor:=Sub(kp)
                                                          kp.rdb_TijdVak.Checked = True
                                                          kp.MebDdVan.Text = "01/02" : kp.MebDdTm.Text = "29/02"
                                                      End Sub)
                          pj.CmdBoek.PerformClick()
                      End Sub, "2")
        Assert.Equal({"4000Lonen en salarissen", "3.100,00", "", "", "", "", "3.100,00"}, Tabel(pj)(1))
        Assert.StartsWith("2,""29-2-2024"",", File.ReadAllLines(Pad & Wg & Sep & "00100102.JRN")(0))
    End Sub

    <Fact>
    Public Sub Invoer_TmVoorVanOfGeenPakket_GeeftMeldingEnMaaktNiets()
        MaakWerkgever()
        MetAntwoorden(Sub() Journaal("5", "3"))
        Assert.Equal("Invoercontrole: Periode t/m is kleiner dan Periode van.", Gezien.Single)
        Assert.Null(Open(Of Frm_05PrJourn)())
        Zet(Wg & Sep & Wg & "Afd.dat", 101, "Geen")
        Sluit() : Gezien.Clear()
        MetAntwoorden(Sub() Journaal("1", "1").CmdExport.PerformClick())
        Assert.StartsWith("Export Boekhoudpakket niet mogelijk.: ", Gezien.Single)
        Assert.Empty(Jrn())
    End Sub

    <Fact>
    Public Sub Journaal_VoorEenWerkgeverUitHetSjabloon()
        MaakWerkgever()
        Dim sjabloon = File.ReadAllLines(Pad & "ALGEMEEN.BRA") : sjabloon(0) = "Bedrijf 001"
        File.WriteAllLines(Pad & Wg & Sep & Wg & "wg.dat", sjabloon)
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "1"))
        Assert.Empty(Gezien)
        Assert.Equal(JanuariJournaal(1), Tabel(pj)(1))
    End Sub

    <Fact>
    Public Sub Journaal_SjabloonBoektPawwVanDeNettoLonenOpEenEigenRekening()
        MaakWerkgever()
        Dim w = Pad & Wg & Sep & Wg                                              ' as WgMut makes a new employer
        File.Copy(Pad & "ALGEMEEN.BRA", w & "wg.dat", True) : File.Copy(Pad & "MASGRT.FIX", w & "GRT.DAT", True)
        File.Copy(Pad & "MASGRT2.FIX", w & "GRT2.DAT", True) : File.Copy(Pad & "MASLK.FIX", w & "LK.dat", True)
        File.WriteAllText(w & "SL0001.dat", File.ReadAllText(w & "SL0001.dat").Replace("401;", "221;;-3;;;;;;;;;;;;" & vbLf & "401;"))
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "1"))
        Assert.Empty(Gezien)
        Assert.Equal({({"1600 Te betalen netto lonen", "-2.497,00", "", "", "", "", "-2.497,00"}),
                      ({"1610 Te betalen loonheffing", "-500,00", "", "", "", "", "-500,00"}),
                      ({"1620 Te betalen pensioenpremie", "-3,00", "", "", "", "", "-3,00"}),
                      ({"Totaal", "0,00", "", "", "", "", "0,00"})}, Tabel(pj).Skip(2).Take(4))
    End Sub

    <Fact>
    Public Sub Export_ElkPakketUitBhpFix_MaaktEenRegel()
        MaakWerkgever()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "1"))
        Dim regel = GetType(Frm_05PrJourn).GetField("ExpRegel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim leeg As New List(Of String)
        For n = 8 To 50 : BHP(n) = "0" : Next                                     ' as a new employer's department file has them
        For Each pakket In File.ReadAllLines(Pad & "bhp.fix").Skip(1).Select(Function(r) r.Trim(""""c))
            BHP(1) = pakket
            MetAntwoorden(Sub() pj.XPakketkeus(1, 1, 1))                        ' period 1, ledger 4000, department 1
            If CStr(regel.GetValue(pj)) = "" Then leeg.Add(pakket)
        Next
        Assert.Empty(leeg)
    End Sub
    <Fact>
    Public Sub Historie_HerdruktEenGrootBedragTotOpDeCent()
        MaakWerkgever()
        File.WriteAllText(Pad & Wg & Sep & Wg & "SL0001.dat", File.ReadAllText(Pad & Wg & Sep & Wg & "SL0001.dat").Replace("100;;3000;", "100;;300000.05;"))
        MetAntwoorden(Sub() Journaal("1", "1").CmdBoek.PerformClick())
        Sluit()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub()
                          Start().cmdHist.PerformClick()
                          Wacht(Function() Open(Of frm_05Hist)() IsNot Nothing)
                          Open(Of frm_05Hist)().LstHist.SelectedIndex = 0
                          Open(Of frm_05Hist)().CmdPrint.PerformClick()
                          Wacht(Function() Open(Of Frm_05PrJourn)() IsNot Nothing)
                          pj = Open(Of Frm_05PrJourn)()
                      End Sub)
        Assert.Equal({"4000Lonen en salarissen", "300.000,05", "", "", "", "", "300.000,05"}, Tabel(pj)(1))
    End Sub

    <Fact>
    Public Sub Historie_VerwijdertAlleGeselecteerdeBoekingen()
        MaakWerkgever()
        MetAntwoorden(Sub() Journaal("1", "2").CmdBoek.PerformClick())
        Sluit()
        MetAntwoorden(Sub()
                          Start().cmdHist.PerformClick()
                          Wacht(Function() Open(Of frm_05Hist)() IsNot Nothing)
                          Dim hist = Open(Of frm_05Hist)()
                          hist.LstHist.SetSelected(0, True) : hist.LstHist.SetSelected(1, True)
                          hist.CmdDel.PerformClick()
                      End Sub)
        Assert.Empty(Jrn())
    End Sub

    <Fact>
    Public Sub Export_AnnulerenBijDeBestandskeuzeBoektEnSchrijftNiets()
        MaakWerkgever()
        MetAntwoorden(Sub() Journaal("1", "1").CmdExport.PerformClick())
        Assert.Empty(Jrn())
        Assert.False(File.Exists(Pad & "export.csv"))
    End Sub

    <Fact>
    Public Sub Export_RegelsHoudenHunVeldenEnRecordsGescheiden()
        MaakWerkgever()
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "1"))
        Dim regel = Function(pakket As String)
                        BHP(1) = pakket
                        MetAntwoorden(Sub() pj.XPakketkeus(1, 1, 1))
                        Return CStr(GetType(Frm_05PrJourn).GetField("ExpRegel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pj))
                    End Function
        For n = 8 To 50 : BHP(n) = "0" : Next
        Assert.Equal({"2", "6"}, regel("UNIT4").Split({Environment.NewLine}, StringSplitOptions.None).Select(Function(r) Left(r, 1)))
        Assert.Equal(11, regel("FIDURA").Split(","c).Length)
        BHP(6) = "Salaris januari, februari"
        Assert.Equal({"4000", "1", "31012024", "Salaris januari  februari", "3000.00", "D", ""}, regel("SYNTESS").Split(","c))
    End Sub

    <Fact>
    Public Sub Export_TijdvakMetEindheffing_DatumMetEencijferigeMaandInElkPakket()
        MaakWerkgever()
        ' a final levy in the range labels the period with the end date in the culture's short form, 31-1-2024
        File.WriteAllText(Pad & Wg & Sep & Wg & "EINDH.DAT", String.Join(",", {"1", "15/01/2024", "0", "Kerstpakket", "", "", "", "", "", "", "", "", "100", "", ""}.Select(Function(v) """" & v & """")))
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("", "", voor:=Sub(kp)
                                                          kp.rdb_TijdVak.Checked = True
                                                          kp.MebDdVan.Text = "01/01" : kp.MebDdTm.Text = "31/01"
                                                      End Sub), "1")
        Dim veld = Function(naam As String) GetType(Frm_05PrJourn).GetField(naam, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For n = 8 To 50 : BHP(n) = "0" : Next
        Dim fout As New List(Of String)
        For Each p In {({"EXACT-GLOBE", "31012024", "2"}), ({"ACCOUNTVIEW", "31/01/24", "1"}), ({"AMF2000", "20240131", "1"}),
                       ({"SAP", "31012024", "2"}), ({"WINADM", "310124", "1"}), ({"DAVI ACCOUNT/DAVILEX ONLINE", "310124", "1"}),
                       ({"HULST COMPUTER SYSTEMS", "20240131", "1"}), ({"INTERCHAIN", "310124", "1"}), ({"MUIS", "31012024", "1"}),
                       ({"SNELSTART", "31-01-2024", "1"}), ({"FIS2000", "20240131", "1"}), ({"KLUWER", "31012024", "1"}),
                       ({"REELEEZEE", "31012024", "1"}), ({"ACCEPT", "310124", "1"}), ({"UNIT4", "31012024", "2"}),
                       ({"TWINFIELD", "20240131", "1"}), ({"ADFAS", "31-01-2024", "1"})}
            BHP(1) = p(0) : veld("EersteKeer").SetValue(pj, True)
            MetAntwoorden(Sub() pj.XPakketkeus(1, 1, 1))
            Dim regel = CStr(veld("ExpRegel").GetValue(pj))
            If (regel.Length - regel.Replace(p(1), "").Length) \ p(1).Length <> CInt(p(2)) Then fout.Add(p(0) & ": " & regel)
        Next
        Assert.Empty(fout)
    End Sub

    <Fact>
    Public Sub Analyse_EindheffingBoektTegenOpDeTegenrekening()
        MaakWerkgever()
        File.WriteAllText(Pad & Wg & Sep & Wg & "EINDH.DAT", String.Join(",", {"1", "15/01/2024", "0", "Kerstpakket", "", "", "", "", "", "", "", "", "100", "", ""}.Select(Function(v) """" & v & """")))
        Dim pj As Frm_05PrJourn = Nothing
        MetAntwoorden(Sub() pj = Journaal("1", "1", Function(h) h.CmdAnalyse))
        Dim eerste = AnalyLaatste
        pj.Eindheffing()
        Dim bedragen = Enumerable.Range(eerste + 1, AnalyLaatste - eerste).Select(Function(i) AnalG(0, i)).ToList
        Assert.Contains(-100.0, bedragen)
        Assert.Equal(0.0, bedragen.Sum)
    End Sub
End Class
