Imports Eindheffing

''' <summary>
''' The jobs of eindheffing.exe through its own forms: the start in both menu modes, booking and
''' deleting final levies and remittance reductions, and the overview that is mailed; then the
''' rules they rest on.
''' </summary>
Public Class EindheffingTests
    ''' <summary>
    ''' A single double-quote character, used to build the quoted comma-separated fields that lines
    ''' of EINDH.DAT and SUBS.DAT are asserted against.
    ''' </summary>
    Private Const Q As String = """"

    ''' <summary>
    ''' Fills the main form as a user would (first employee if the list has one, category by list
    ''' index, description, base amount, period 1, period date) and clicks the book button; returns
    ''' the lines of EINDH.DAT, which are empty when a refused booking never wrote the file.
    ''' </summary>
    Private Function Boek(eh As FrmEH, categorie As Integer, bedrag As String, Optional datum As Date = #1/1/2024#) As String()
        MetMeldingenDicht(Sub()
                              If eh.LstEmp.Items.Count > 0 Then eh.LstEmp.SetSelected(0, True)
                              eh.LstCat.SelectedIndex = categorie
                              eh.TxtOmschr.Text = "Test" : eh.GGrondslag.Text = bedrag : eh.GPeriode.Text = "1"
                              eh.DtpPerDatum.Value = datum
                              eh.CmdOpen.PerformClick()
                          End Sub)
        Return Regels("EINDH.DAT")
    End Function

    <Fact>
    Public Sub Start_OpentHetScherm_VanHetMenuItem()
        ' Menu choice 20 opens the final-levy screen itself; choice 21 in the next block hides it
        ' and opens the remittance-reduction form instead, each with its own help address.
        MaakWerkgever("20")
        Dim eh = Start()
        Assert.True(eh.Visible)
        Assert.Equal("001 Testbedrijf", eh.List1.Text)
        Assert.Equal("eindheffing-logisal", HelpAdres)

        MaakWerkgever("21")
        eh = Start()
        Assert.True(Wacht(Function() Open(Of FrmSubs)() IsNot Nothing))
        Assert.False(eh.Visible)
        Assert.Equal("afdrachtvermindering-logisal", HelpAdres)
    End Sub

    <Fact>
    Public Sub Eindheffing_BoektEenRegel_DieDeLoonaangifteLeest()
        MaakWerkgever("20")
        ' Category 13 is the work-related costs scheme at 80%: 1000 × 80% gives the levy 800, and
        ' the third field, the employee number, stays empty for this category.
        Dim regels = Boek(Start(), 13, "1000")
        Assert.Equal({"1", "01/01/2024", "", "Test", "1000", "2L Werkkostenregeling", "", "", "", "", "", "80", "800", "", "2024"},
                     New FileIO.TextFieldParser(New StringReader(regels.Single)) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}.ReadFields())
    End Sub

    <Fact>
    Public Sub Eindheffing_PerWerknemer_NeemtHetTariefUitDeTabelVanDePeriode()
        MaakWerkgever("20")
        File.WriteAllLines(Pad & "eindhefap.fix", {"1;0;0", "", "", "20000;0;35", "30000;0;45", "40000;0;55"})
        Dim eh = Start()
        Boek(eh, 5, "1000")                          ' annual wage 32000: row 30000 of the January table
        Dim regels = Boek(eh, 5, "1000", #5/1/2024#) ' May: the April table
        ' Lines come in booking order: 1000 × 40% = 400 from eindhef.fix for January, then 1000 ×
        ' 45% = 450 from eindhefap.fix for May; category 5 also records employee 0001 in the third
        ' field.
        Assert.Equal(2, regels.Length)
        Assert.EndsWith($"{Q}40{Q},{Q}400{Q},{Q}{Q},{Q}{Q}", regels(0))
        Assert.EndsWith($"{Q}45{Q},{Q}450{Q},{Q}{Q},{Q}{Q}", regels(1))
        Assert.StartsWith($"{Q}1{Q},{Q}01/05/2024{Q},{Q}0001{Q}", regels(1))
    End Sub

    <Fact>
    Public Sub Eindheffing_MetDeMeegeleverdeTabel_BerekentDeHeffing()
        MaakWerkgever("20")
        ' The shipped rate table lies in a data folder three directory levels above the folder of
        ' the test assembly.
        Dim data = Path.Combine(Path.GetDirectoryName(GetType(EhTestData).Assembly.Location), "..", "..", "..", "data")
        File.Copy(Path.Combine(data, "eindhef.fix"), Pad & "eindhef.fix", True)
        Zet(Wg & Sep & Wg & "EM0001.dat", 60, Q & "1" & Q)    ' with tax credit; annual wage 32000
        Dim regels = Boek(Start(), 5, "1000")
        ' 1000 × 69.86% is 698.60, and the booked levy 698 shows the amount is cut to whole euros,
        ' not rounded.
        Assert.EndsWith($"{Q}69.86{Q},{Q}698{Q},{Q}{Q},{Q}{Q}", regels.Single)
    End Sub

    <Fact>
    Public Sub Eindheffing_ZonderCategorieOfBedrag_BoektNiets()
        MaakWerkgever("20")
        Dim eh = Start()
        ' Each refusal leaves EINDH.DAT unwritten: category 0 is no choice, an empty base amount
        ' is asked for, and category 2 is no longer offered; the three messages are checked in
        ' Gezien afterwards.
        Assert.Empty(Boek(eh, 0, "1000"))
        Assert.Empty(Boek(eh, 13, ""))
        Assert.Empty(Boek(eh, 2, "1000"))
        Assert.Contains(Gezien, Function(g) g.Contains("Selecteer een categorie."))
        Assert.Contains(Gezien, Function(g) g.Contains("Geef het bedrag voor de grondslag."))
        Assert.Contains(Gezien, Function(g) g.Contains("Optie niet meer beschikbaar"))
    End Sub

    <Fact>
    Public Sub Historie_VerwijdertDeGekozenEindheffing_EnHetOverzichtWordtGemaild()
        Dim map = MaakWerkgever("20")
        LokaleServer.MaakOpnameProgramma(map, "SyteRex.exe")
        Dim eh = Start()
        ' Levies 800 and 400 in that order; deleting the first history row must leave only the 400
        ' line.
        Boek(eh, 13, "1000") : Boek(eh, 13, "500")
        eh.CmdHist.PerformClick()
        Dim hist = Open(Of FrmEHhist)()
        Assert.Equal(2, hist.LH.Items.Count)
        hist.LH.Items(0).Selected = True
        MetMeldingenDicht(Sub() hist.CmdDel.PerformClick())
        Assert.Equal(1, hist.LH.Items.Count)
        Assert.Contains($"{Q}400{Q}", Regels("EINDH.DAT").Single)

        ' Mailing the overview is expected to write LMail001Eindheffing.PDF in the employer folder
        ' and to start SyteRex.exe, as recorded by the local server set up above.
        hist.CmdPrint.PerformClick()
        Dim pr = Open(Of FrmPrES)()
        MetMeldingenDicht(Sub() pr.cmdEmail.PerformClick())
        Assert.True(File.Exists(Pad & Wg & Sep & "LMail" & Wg & "Eindheffing.PDF"))
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(map))
    End Sub

    <Fact>
    Public Sub Afdrachtvermindering_BoektEnVerwijdert()
        MaakWerkgever("21")
        Start()
        Wacht(Function() Open(Of FrmSubs)() IsNot Nothing)
        Dim subs = Open(Of FrmSubs)()
        subs.TxtOmschr.Text = "S&O" : subs.GSubs.Text = "500"
        For Each cat In {1, 10}                     ' 3a is reserved; 3m books
            subs.LstSubs.SelectedIndex = cat
            MetMeldingenDicht(Sub() subs.CmdOpen.PerformClick())
        Next
        ' Only the 3m booking is written: number 01, the period date, category, amount and
        ' description.
        Assert.Equal({$"{Q}01{Q},{Q}01/01/2024{Q},{Q}3m Speur en ontwikkelingswerk{Q},{Q}500{Q},{Q}S&O{Q}"}, Regels("SUBS.DAT"))
        Assert.Contains(Gezien, Function(g) g.Contains("gereserveerd of vervallen"))

        subs.CmdHist.PerformClick()
        Dim hist = Open(Of FrmSubHist)()
        Assert.Equal(1, hist.LH.Items.Count)
        hist.LH.Items(0).Selected = True
        ' Deleting the only history row empties both SUBS.DAT and the list.
        MetMeldingenDicht(Sub() hist.CmdDel.PerformClick())
        Assert.Empty(Regels("SUBS.DAT"))
        Assert.Equal(0, hist.LH.Items.Count)
    End Sub

    <Fact>
    Public Sub Periodedatum_VolgtDeKalender_OokNaHemEenKeerOpenTeKlappen()
        ' Opens and closes the calendar of a date picker by calling its protected OnDropDown and
        ' OnCloseUp through reflection, as a user's click would; a date set afterwards must still
        ' reach the booked line.
        Dim klap = Sub(d As DateTimePicker)
                       For Each m In {"OnDropDown", "OnCloseUp"}
                           GetType(DateTimePicker).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, {EventArgs.Empty})
                       Next
                   End Sub
        MaakWerkgever("20")
        Dim eh = Start()
        klap(eh.DtpPerDatum)
        Assert.StartsWith($"{Q}1{Q},{Q}01/05/2024{Q}", Boek(eh, 13, "1000", #5/1/2024#).Single)

        MaakWerkgever("21")
        Start()
        Wacht(Function() Open(Of FrmSubs)() IsNot Nothing)
        Dim subs = Open(Of FrmSubs)()
        klap(subs.DtpPerDatum)
        subs.DtpPerDatum.Value = #5/1/2024#
        subs.TxtOmschr.Text = "S&O" : subs.GSubs.Text = "500" : subs.LstSubs.SelectedIndex = 10
        MetMeldingenDicht(Sub() subs.CmdOpen.PerformClick())
        Assert.StartsWith($"{Q}01{Q},{Q}01/05/2024{Q}", Regels("SUBS.DAT").Single)
    End Sub

    <Fact>
    Public Sub PseudoEindheffingRvu_IsTeKiezen_EnBoekt52Procent()
        MaakWerkgever("20")
        ' Category 7 is pseudo final levy RVU at a fixed 52%, so 1000 gives 520, and it must not
        ' be refused as no longer available.
        Dim regel = Boek(Start(), 7, "1000").Single
        Assert.DoesNotContain(Gezien, Function(g) g.Contains("niet meer beschikbaar"))
        Assert.Contains($"{Q}2I Pseudo-eindheffing RVU{Q}", regel)
        Assert.EndsWith($"{Q}52{Q},{Q}520{Q},{Q}{Q},{Q}{Q}", regel)
    End Sub
End Class
