''' <summary>
''' Checks how the import wizard refuses or corrects its input. Each test starts from a fresh data
''' folder through Gestart and clicks the wizard steps up to the rule under test. Outcomes are read
''' from the messages collected in Gezien, the log list of Frm5LAcontr, the forms that are open and
''' the employee files written for employer 001. Stops are covered for an employer with employees, a
''' missing period, folder or selection, mixed withholding numbers, a non-return message and a cash
''' wage code out of range; corrections are covered for bad social security and duplicate personnel
''' numbers.
''' </summary>
Public Class RegelTests
    ''' <summary>
    ''' Fields of one income relation in the order Bericht expects: personnel number 12, social
    ''' security number, name and wage.
    ''' </summary>
    Private ReadOnly Jansen As String() = {"12", "123456782", "Jansen", "3000.00"}

    <Fact> Sub WeigertEenWerkgeverMetWerknemers()
        Gestart(True)
        KiesWerkgever()
        Assert.Contains(Gezien, Function(m) m.Contains("waar al werknemers zijn aangemaakt"))
        Assert.True(F.Frm0Start.Visible)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(v) v.Name = "Frm2Tijdvak")
    End Sub

    ''' <summary>
    ''' Gezien is cleared after the start screen, so exactly three messages must follow: no period
    ''' at index 0, a folder that does not exist, and no message selected; the period at index 4 is
    ''' accepted.
    ''' </summary>
    <Fact> Sub GaatNietVerderZonderTijdvakMapOfBericht()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen))
        KiesWerkgever()
        F.Frm2Tijdvak.lstLaTv.SelectedIndex = 0
        Klik(F.Frm2Tijdvak.cmd_Volgende)
        F.Frm2Tijdvak.lstLaTv.SelectedIndex = 4
        Klik(F.Frm2Tijdvak.cmd_Volgende)
        F.Frm3MapLA.txtBron.Text = map & "-weg"
        Klik(F.Frm3MapLA.cmd_Volgende)
        F.Frm3MapLA.txtBron.Text = map
        Klik(F.Frm3MapLA.cmd_Volgende)
        Klik(F.Frm4Las.cmd_Volgende)
        Assert.Equal(3, Gezien.Count)
        Assert.Contains("eerst een keuze", Gezien(0)) : Assert.Contains("niet gevonden", Gezien(1)) : Assert.Contains("eerst bestanden selecteren", Gezien(2))
        Assert.StartsWith("301/0131/1200", WG(21))
        Assert.True(F.Frm4Las.Visible)
    End Sub

    <Fact> Sub WeigertBerichtenVanTweeInhoudingsplichtigen()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen), Bericht("987654321L01", Jansen))
        KiesWerkgever()
        KiesBerichten(map)
        Assert.Contains("FATAAL: Dit loonheffingnummer is ongelijk aan die van ander bericht.", F.Frm5LAcontr.LstLog.Items.Cast(Of String))
        Assert.False(F.Frm5LAcontr.cmd_Volgende.Enabled)
    End Sub

    ''' <summary>
    ''' The second message has no Loonaangifte element; it is logged as fatal and left out, so only
    ''' LA01.XML remains selected.
    ''' </summary>
    <Fact> Sub LaatEenBerichtZonderLoonaangifteWeg()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen), "<Iets>ander</Iets>")
        KiesWerkgever()
        KiesBerichten(map)
        Assert.Contains("FATAAL: Kenmerk <LOONAANGIFTE in bericht niet gevonden.", F.Frm5LAcontr.LstLog.Items.Cast(Of String))
        Assert.Equal(1, LASelectDexLaatste)
        Assert.Equal("LA01.XML", LV(0, 1))
    End Sub

    ''' <summary>
    ''' A code of 15 fails the three-position check and 099 the range check; neither lets the wizard
    ''' reach Frm7WgEmps.
    ''' </summary>
    <Fact> Sub WeigertEenLooncodeBuiten100Tot199()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen))
        KiesWerkgever()
        KiesBerichten(map)
        Importeer("15")
        Importeer("099")
        Assert.Equal(2, Gezien.Count) : Assert.EndsWith("3 posities", Gezien(0)) : Assert.EndsWith("100 t/m 199", Gezien(1))
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(v) v.Name = "Frm7WgEmps")
    End Sub

    ''' <summary>
    ''' Jansen's number is stored as 1234.56.782; Pietersen's seven-digit number is refused, and his
    ''' field stays empty instead of keeping Jansen's.
    ''' </summary>
    <Fact> Sub NeemtEenOngeldigSofinummerNietOverVanDeVorigeWerknemer()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen, {"15", "1234567", "Pietersen", "2500.00"}))
        KiesWerkgever()
        KiesBerichten(map)
        Importeer()
        Assert.Equal({"1234.56.782", ""}, {Regels("001EM0001.dat")(8), Regels("001EM0002.dat")(8)})
        Assert.Contains("Sofinummer is geen 9 posities. WORDT NIET OPGENOMEN: 1234567", F.Frm7WgEmps.LL.Items.Cast(Of String))
    End Sub

    ''' <summary>
    ''' With numbers taken over, Jansen gets 0012; A0012 would take the same number, so Pietersen is
    ''' given 9001 and a notice is shown.
    ''' </summary>
    <Fact> Sub GeeftEenDubbelPersoneelsnummerEenNieuwNummer()
        Dim map = Gestart(False, Bericht("123456789L01", Jansen, {"A0012", "23456789", "Pietersen", "2500.00"}))
        KiesWerkgever()
        KiesBerichten(map)
        Importeer("150", True)
        Assert.Equal("Jansen", Regels("001EM0012.dat")(0))
        Assert.Equal("Pietersen", Regels("001EM9001.dat")(0))
        Assert.Contains(Gezien, Function(m) m.Contains("Er zijn meldingen"))
    End Sub
End Class
