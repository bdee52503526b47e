''' <summary>
''' The jobs of wijzigdatum.exe on employer 001 with employees 0001 (three bookings: period 1 twice
''' and period 2) and 0002 (no slip file), run from its forms as a user does.
''' </summary>
Public Class WijzigDatumTests
    ''' <summary>
    ''' Relative to Pad, so it resolves inside whichever data folder MaakDataMap set up;
    ''' Path.DirectorySeparatorChar keeps it valid on any platform.
    ''' </summary>
    Private Shared ReadOnly Slips As String = "001" & Path.DirectorySeparatorChar & "001SL0001.dat"

    Private Shared Sub MaakWerkgever()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        MaakDataMap()
        instellingen.ReadFile()
        ' These flags and the Gezien log are shared, so they are reset here to keep one test's
        ' state from reaching the next; Start_GeenKopieGemaaktStopt checks quitingApplication
        ' afterwards.
        StarterAlGedaan = False : quitingApplication = False : BeginddDoen = False : Gezien.Clear()
        Dim map As String = Pad & "001" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(map)
        File.WriteAllLines(Pad & "DEXWG.KOP", {"001 Testbedrijf"})
        Dim wg = Enumerable.Repeat("", 950).ToArray
        wg(0) = "Testbedrijf" : wg(26) = "1" : wg(27) = "31/01/2024" : wg(43) = "SendSlipMethod=EmailWithPdf"
        File.WriteAllLines(map & "001wg.dat", wg)
        File.WriteAllLines(map & "001emdex.dat", {"0001 Jansen", "0002 Pietersen"})
        ' The order is period 1, period 2, period 1, giving 33 rows. STARTSLIP rows are at 0, 11
        ' and 22, and the begin-date rows are at 9, 20 and 31, which the tests index directly.
        File.WriteAllLines(Pad & Slips, Boeking(1, "31/01/2024").Concat(Boeking(2, "29/02/2024")).Concat(Boeking(1, "31/01/2024")))
    End Sub

    ''' <summary>A booking: STARTSLIP row, begin date in row 10, EINDESLIP.</summary>
    Private Shared Function Boeking(periode As Integer, datum As String) As String()
        ' Every row, filled or not, has 14 semicolons (15 fields), so a split always gives the
        ' same field count.
        Dim rijen = Enumerable.Repeat(New String(";"c, 14), 11).ToArray
        rijen(0) = "STARTSLIP;" & periode & ";" & datum & ";;;;;;1;;;;;;"
        rijen(9) = datum & ";" & datum & New String(";"c, 13)
        rijen(10) = "EINDESLIP" & New String(";"c, 14)
        Return rijen
    End Function

    ''' <summary>Runs actie; each message box is answered with antwoord.</summary>
    Private Shared Sub MetAntwoord(antwoord As DialogResult, actie As Action)
        ' Ticks run on the UI thread while a modal message loop pumps, so each box is logged with
        ' its msgbox_text and closed by setting DialogResult while actie waits inside ShowDialog.
        Dim klok As New Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                                      Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                      Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                                      venster.DialogResult = antwoord
                                  Next
                              End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            klok.Dispose()
        End Try
    End Sub

    ''' <summary>From the start form to Frm2Param of employer 001, answering Yes.</summary>
    Private Shared Function Parameters() As Frm2Param
        Dim start As New Frm0Start
        start.Show()
        MetAntwoord(DialogResult.Yes, Sub() start.cmd_Volgende.PerformClick())
        Dim kies = Application.OpenForms.OfType(Of Frm1Wg).Single
        ' The employer list is filled from DEXWG.KOP, so its text must match the line written in
        ' MaakWerkgever.
        Assert.Equal("001 Testbedrijf", kies.lst_WerkGevers.Text)
        kies.CmdOpen.PerformClick()
        Return Application.OpenForms.OfType(Of Frm2Param).Single
    End Function

    ''' <summary>
    ''' nieuw is typed as eight digits, ddMMyyyy. The form is returned after Start so the caller can
    ''' read lblResultaat.
    ''' </summary>
    Private Shared Function Wijzig(nieuw As String, Optional begindatum As Boolean = False) As Frm3Doen
        Dim param = Parameters()
        param.PDnieuw.Text = nieuw
        param.chk_Begindatum.Checked = begindatum
        MetAntwoord(DialogResult.Yes, Sub() param.cmd_Volgende.PerformClick())
        Dim doen = Application.OpenForms.OfType(Of Frm3Doen).Single
        doen.cmd_Start.PerformClick()
        Return doen
    End Function

    <Fact>
    Public Sub Wijzigen_PeriodedatumInBoekingenVanDePeriode()
        MaakWerkgever()
        ' Only the two period-1 bookings move from 31/01/2024 to 01/02/2024, hence "2". The
        ' period-2 booking, the begin dates and the row count stay the same, and employee 0002
        ' gets no slip file.
        Dim doen = Wijzig("01022024")
        Assert.Equal("2 boeking(en) gewijzigd.", doen.lblResultaat.Text)
        Dim rijen = File.ReadAllLines(Pad & Slips)
        Assert.Equal({"STARTSLIP;1;01/02/2024", "STARTSLIP;2;29/02/2024", "STARTSLIP;1;01/02/2024"},
                     rijen.Where(Function(r) r.StartsWith("STARTSLIP")).Select(Function(r) String.Join(";", r.Split(";"c).Take(3))))
        Assert.Equal(33, rijen.Length)
        Assert.StartsWith("31/01/2024;", rijen(9))                    ' the begin date stays
        Assert.False(File.Exists(Pad & "001" & Path.DirectorySeparatorChar & "001SL0002.dat"))
    End Sub

    <Fact>
    Public Sub Wijzigen_BegindatumIpvPeriodedatum()
        MaakWerkgever()
        Dim doen = Wijzig("01022024", True)
        Assert.Equal("2 boeking(en) gewijzigd.", doen.lblResultaat.Text)
        Dim rijen = File.ReadAllLines(Pad & Slips)
        ' With the begin-date box checked, only the first field of the date row changes in the
        ' period-1 bookings. Substring(0, 21) covers both dates, dd/MM/yyyy;dd/MM/yyyy.
        Assert.Equal({"01/02/2024;31/01/2024", "29/02/2024;29/02/2024", "01/02/2024;31/01/2024"}, {rijen(9), rijen(20), rijen(31)}.Select(Function(r) r.Substring(0, 21)))
        Assert.StartsWith("STARTSLIP;1;31/01/2024;", rijen(0))
    End Sub

    <Fact>
    Public Sub Parameters_OngeldigeOfGelijkeDatumGaatNietDoor()
        MaakWerkgever()
        Dim param = Parameters()
        ' Day 32 is rejected as an invalid date, and 31012024 equals the existing period date.
        ' Neither one may open Frm3Doen.
        For Each nieuw In {"32012024", "31012024"}
            param.PDnieuw.Text = nieuw
            MetAntwoord(DialogResult.Yes, Sub() param.cmd_Volgende.PerformClick())
        Next
        ' Substring(23) removes the 23-character caption prefix "Wijzigen periodedatum: ".
        Assert.Equal({"Datum(formaat) niet goed. Nr. 2", "Datums zijn gelijk aan elkaar"}, Gezien.Where(Function(g) g.StartsWith("Wijzigen periodedatum: ")).Select(Function(g) g.Substring(23)))
        Assert.Empty(Application.OpenForms.OfType(Of Frm3Doen))
    End Sub

    <Fact>
    Public Sub Start_GeenKopieGemaaktStopt()
        MaakWerkgever()
        Dim start As New Frm0Start
        start.Show()
        ' Answering No to the start question ends the program.
        MetAntwoord(DialogResult.No, Sub() start.cmd_Volgende.PerformClick())
        Assert.True(quitingApplication)
    End Sub
End Class
