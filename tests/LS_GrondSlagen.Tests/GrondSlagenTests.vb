Imports LS_GrondSlagen

''' <summary>The jobs of grondies.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class GrondSlagenTests

    <Fact>
    Public Sub Start_KiesWerkgever_OpentPeriodeScherm()
        ' MaakWerkgever disposes any open forms and rewrites the data folder. Each test therefore
        ' starts with one employer whose employee 0001 has a January and a February slip.
        MaakWerkgever()
        Dim kp As frm_KeuzePeriode = Nothing
        MetMeldingenDicht(Sub() kp = KiesPeriode())
        ' Gezien stays empty when no message box came up. If one did, the join lists the messages
        ' in the failure text.
        Assert.True(Gezien.Count = 0, String.Join(" | ", Gezien))
        ' Choosing the employer sets WgNr to 001, puts that number in the range screen's title and
        ' hides the main form.
        Assert.Equal("001", WgNr)
        Assert.Equal("Printen Grondslagen en Premies 001.", kp.Text)
        Assert.False(LS_GrondSlagen.My.MyProject.Forms.frm_KiesWerkGever.Visible)
    End Sub

    <Fact>
    Public Sub Printen_AllePeriodes_TotalenPerWerkgeverEnWerknemer()
        MaakWerkgever()
        Dim pf As frm_PrintGrondSlag = Nothing
        MetMeldingenDicht(Sub() pf = Print(KiesPeriode()))
        Assert.True(Gezien.Count = 0, String.Join(" | ", Gezien))
        ' The expected totals cover both slips. The base is 3000 + 3000 = 6.000,00, the employee
        ' pension is -50 twice, shown as 100,00, the employer pension is 80 twice = 160,00, and
        ' the days are 21 + 21 = 42.
        Dim totaal = {"1", "Pensioen", "Totaal", "0,00", "6.000,00", "100,00", "6.000,00", "160,00", "42"}
        Assert.Equal({totaal}, Tabel(pf, "Grondslagen1"))                                  ' employer
        Assert.Equal({totaal}, Tabel(pf, "Grondslagen2"))                                  ' employee 0001; 0002 has no slips
        Assert.Equal("Alle periodes", pf.Bereik())
    End Sub

    <Fact>
    Public Sub Printen_PeriodeKeuze_AlleenGekozenPeriodes_EnBoekingenPerPeriode()
        MaakWerkgever()
        Dim pf As frm_PrintGrondSlag = Nothing
        MetMeldingenDicht(Sub()
                              Dim kp = KiesPeriode()
                              ' Only period 2 is chosen, so the base halves to 3.000,00. With the
                              ' cumulative option off and bookings per deduction on, the employee
                              ' row is labelled 2 instead of Totaal.
                              kp.chk_AllePeriodes.Checked = False
                              kp.lgs_PeriodeVan.AddValue(2) : kp.lgs_PeriodeTM.AddValue(2)
                              kp.chk_CumulatiefWn.Checked = False : kp.chk_BoekingPerInhouding.Checked = True
                              pf = Print(kp)
                          End Sub)
        Assert.True(Gezien.Count = 0, String.Join(" | ", Gezien))
        Assert.Equal("3.000,00", Tabel(pf, "Grondslagen1")(0)(4))
        Assert.Equal({"1", "Pensioen", "2", "0,00", "3.000,00", "50,00", "3.000,00", "80,00", "21"}, Tabel(pf, "Grondslagen2").Single)
        Assert.Equal("Periode 2 t/m 2", pf.Bereik())
    End Sub

    <Fact>
    Public Sub Printen_Tijdvak_AlleenSlipsBinnenDeData()
        MaakWerkgever()
        Dim pf As frm_PrintGrondSlag = Nothing
        MetMeldingenDicht(Sub()
                              Dim kp = KiesPeriode()
                              ' The range 01/01 to 31/01 keeps only the slip dated 31/01, so
                              ' column 5 shows a single month's 50,00. The label is built from
                              ' ditJaar, not from the year on the slips.
                              kp.chk_AllePeriodes.Checked = False : kp.rdb_Tijdvak.Checked = True
                              kp.lgs_TijdvakVan.AddValue("01/01") : kp.lgs_TijdvakTM.AddValue("31/01")
                              pf = Print(kp)
                          End Sub)
        Assert.True(Gezien.Count = 0, String.Join(" | ", Gezien))
        Assert.Equal("50,00", Tabel(pf, "Grondslagen1")(0)(5))
        Assert.Equal("Tijdvak 01-01-" & ditJaar & " t/m 31-01-" & ditJaar, pf.Bereik())
    End Sub

    <Fact>
    Public Sub Printen_VanNaTotEnMet_MeldtEnDruktNiet()
        MaakWerkgever()
        Dim kp As frm_KeuzePeriode = Nothing
        MetMeldingenDicht(Sub()
                              kp = KiesPeriode()
                              kp.chk_AllePeriodes.Checked = False
                              ' From 3 to 2 is a backward range. Print returns Nothing because the
                              ' print form never opens, and the dates 01/03 to 01/02 go the same
                              ' way. Gezien holds both messages in that order, and the range
                              ' screen stays visible.
                              kp.lgs_PeriodeVan.AddValue(3) : kp.lgs_PeriodeTM.AddValue(2)
                              Assert.Null(Print(kp))
                              kp.rdb_Tijdvak.Checked = True
                              kp.lgs_TijdvakVan.AddValue("01/03") : kp.lgs_TijdvakTM.AddValue("01/02")
                              Assert.Null(Print(kp))
                          End Sub)
        Assert.Equal({"LogiSal: Periode t/m is kleiner dan Periode van.", "LogiSal: Datum t/m is kleiner dan Datum van."}, Gezien)
        Assert.True(kp.Visible)
    End Sub

    <Fact>
    Public Sub Email_MaaktPdfEnStartSyteRex_TerugToontPeriodeScherm()
        MaakWerkgever()
        ' A program is put in the data folder under this name so that its start can be read back
        ' through Gestart.
        LokaleServer.MaakOpnameProgramma(Pad.TrimEnd(Sep(0)), "SyteRex.exe")
        Dim pf As frm_PrintGrondSlag = Nothing
        MetMeldingenDicht(Sub()
                              pf = Print(KiesPeriode())
                              pf.cmd_Email.PerformClick()
                              ' The program starts on its own, so Wacht polls for up to 30 seconds
                              ' until Gestart reports a command line.
                              Wacht(Function() LokaleServer.Gestart(Pad) <> "")
                              pf.cmd_Terug.PerformClick()
                          End Sub)
        Assert.True(Gezien.Count = 0, String.Join(" | ", Gezien))
        ' The PDF is named after the employer number followed by grondslagen, and it must begin
        ' with the %PDF signature. The command line is compared with its quotes removed and must
        ' end with the login name.
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "001" & Sep & "001grondslagen.pdf").Substring(0, 4))
        Assert.EndsWith(("SyteRex.exe " & gebruiker.loginNaam).Trim, LokaleServer.Gestart(Pad).Replace("""", "").Trim)
        Assert.NotNull(Open(Of frm_KeuzePeriode)())
    End Sub

    <Fact>
    Public Sub Printen_WhkGrondslagEenKeerPerSlip()
        MaakWerkgever()                                                     ' no Aof base (SL(13,4)), WHK base 3000 (SL(13,5))
        Dim w As String = Pad & "001" & Sep & "001"
        Dim wg = File.ReadAllLines(w & "wg.dat") : wg(351) = "WNSWHK*" : File.WriteAllLines(w & "wg.dat", wg)
        Dim sl = File.ReadAllLines(w & "SL0001.dat")
        For Each r In {12, 34} : sl(r) = ";;;;3000;;;;;;;;;;" : sl(r + 6) = ";0001;;;;;;;;;;;;;" : Next
        File.WriteAllLines(w & "SL0001.dat", sl)
        Dim pf As frm_PrintGrondSlag = Nothing
        MetMeldingenDicht(Sub() pf = Print(KiesPeriode()))
        Assert.True(Gezien.Count = 0, String.Join(" | ", Gezien))
        ' Index 1 is the row after the pension row. Two slips at 3000 give 6.000,00 in column 3,
        ' and the days add up to 21 + 21 = 42.
        Assert.Equal({"11", "", "Totaal", "6.000,00", "0,00", "0,00", "0,00", "0,00", "42"}, Tabel(pf, "Grondslagen1")(1))   ' 3000 a slip, counted once
    End Sub
End Class
