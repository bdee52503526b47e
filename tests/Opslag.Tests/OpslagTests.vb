''' <summary>
''' Employer 001 with 0001 Jansen (department 1, scale salary 2000, wage code 105 = 1000) and
''' 0002 Pietersen (department 2, scale salary 3000, no wage codes); each test clicks through the
''' forms from FrmKies as a user does and closes them after.
''' </summary>
Public Class OpslagTests
    Implements IDisposable

    Public Sub New()
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        StarterAlGedaan = False : quitingApplication = False : SchaalSalVerh = False : Gezien.Clear()
        File.WriteAllText(map & "DEXWG.KOP", """001 Proef BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        File.WriteAllLines(map & "001/001wg.dat", Enumerable.Range(1, 950).Select(Function(i) """" & If(i = 1, "Proef BV", If(i = 10, "wg@test.example", "")) & """"))
        File.WriteAllLines(map & "001/001Afd.dat", Enumerable.Repeat("""""", 150))
        File.Copy(map & "MASLK.FIX", map & "001/001LK.dat")
        File.WriteAllText(map & "001/001emdex.dat", """0001 Jansen""" & vbCrLf & """0002 Pietersen""" & vbCrLf)
        For Each w In {({"0001", "Jansen", "1", "2000"}), ({"0002", "Pietersen", "2", "3000"})}
            Dim emp = File.ReadAllLines(map & "masEmp.fix")
            emp(0) = """" & w(1) & """" : emp(16) = """" & w(2) & """" : emp(90) = """" & w(3) & """"
            File.WriteAllLines(map & "001/001EM" & w(0) & ".dat", emp)
        Next
        File.WriteAllLines(map & "001/001LK0001.DAT", {"""105""", """1000.00"""})
        instellingen.ReadFile()
        instellingen.KnoppenHoofdmenu = "/KNO255/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
    End Sub

    Private Function Kies() As FrmKies
        Dim f As New FrmKies : f.Show() : Application.DoEvents()
        Return f
    End Function

    Private Function Open(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>FrmLK with its choices made, then Door and Start on FrmOpslag.</summary>
    Private Function Verhoog(kies As Action(Of FrmLK), procent As String) As FrmOpslag
        Dim lk = Open(Of FrmLK)()
        kies(lk) : lk.GP.Text = procent
        lk.CmdDoor.PerformClick()
        Dim op = Open(Of FrmOpslag)()
        op.CmdDoe.PerformClick()
        Return op
    End Function

    Private Function Regel(bestand As String, n As Integer) As String
        Return File.ReadAllLines(Pad & "001/" & bestand)(n - 1).Replace("""", "").Trim
    End Function

    <Fact> Sub KiesWerkgeverEnAfdeling()
        Dim k = Kies()
        Assert.Equal({"001 Proef BV"}, k.lst_Werkgevers.Items.Cast(Of String))
        Assert.Equal({"0001 Jansen", "0002 Pietersen"}, k.lst_Werknemers.Items.Cast(Of String))
        k.txtAfd.Text = "2" : k.txt_ZoekWn.Text = "e"
        Assert.Equal({"0002 Pietersen"}, k.lst_Werknemers.Items.Cast(Of String))
        k.CmdSortEmp.PerformClick()                      ' OK empties the department: all again
        Assert.Equal(2, k.lst_Werknemers.Items.Count)
    End Sub

    <Fact> Sub EenWerknemerSchaalsalaris()
        Kies().lst_Werknemers.SelectedIndex = 0
        Open(Of FrmKies)().CmdOpen.PerformClick()
        Verhoog(Sub(lk) lk.ChkSchaalSal.Checked = True, "3")
        Assert.Equal(2060, Val(Regel("001EM0001.dat", 91)))
        Assert.Equal("3000", Regel("001EM0002.dat", 91))
    End Sub

    <Fact> Sub AlleWerknemersLooncodeAfgerondNaarBoven()
        Kies().CmdAllen.PerformClick()
        Dim op = Verhoog(Sub(lk)
                             lk.LstLK.SelectedIndex = 5
                             lk.chk_Afronden.Checked = True : lk.rdb_AfrondingBoven.Checked = True
                         End Sub, "2.45")
        Assert.Equal({"105", "1025"}, {Regel("001LK0001.DAT", 1), Regel("001LK0001.DAT", 2)})
        Assert.Contains(op.LL.Items.Cast(Of String), Function(r) r.StartsWith("0002 Pietersen") AndAlso r.EndsWith("loonkode niet gevonden"))
        Assert.Equal(op.ToolStripProgressBar1.Maximum, op.ToolStripProgressBar1.Value)
        op.CmdDoe.Enabled = True : op.CmdDoe.PerformClick()   ' a second Start raises nothing again
        Assert.Equal("1025", Regel("001LK0001.DAT", 2))
    End Sub

    <Fact> Sub VerslagEnMail()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Kies().CmdAllen.PerformClick()
        Verhoog(Sub(lk) lk.ChkSchaalSal.Checked = True, "10").CmdPrint.PerformClick()
        Dim pr = Open(Of FrmPrOpslag)()
        Dim delen = CType(pr.Prev.Document, C1.C1Preview.C1PrintDocument).Body.Children
        Assert.Equal("Verslag Loonsverhoging 001 Proef BV", delen.OfType(Of C1.C1Preview.RenderText).First.Text)
        Dim t = delen.OfType(Of C1.C1Preview.RenderTable).Single
        Assert.Equal({"0001 Jansen", "2.000,00", "2.200,00", "200"}, Enumerable.Range(0, 4).Select(Function(c) t.Cells(1, c).Text))
        Assert.Equal("500", t.Cells(3, 3).Text)
        Assert.Equal(Color.Red.ToArgb, pr.cmdPrint.BackColor.ToArgb)
        pr.cmdEmail.PerformClick()
        Assert.True(File.Exists(Pad & "001/LMail001loonsverhoging.pdf"))
        Assert.StartsWith("wg@test.example", File.ReadAllText(Pad & "emeel.txt"))
        Dim tot = Now.AddSeconds(20)
        Do Until LokaleServer.Gestart(Pad) <> "" OrElse Now > tot : Threading.Thread.Sleep(100) : Loop
        Assert.Contains("SyteRex.exe", LokaleServer.Gestart(Pad))
    End Sub

    <Fact> Sub InvoercontrolesHoudenTegen()
        Dim k = Kies()
        k.lst_Werknemers.ClearSelected()
        MetMeldingenDicht(Sub() k.CmdOpen.PerformClick())
        k.CmdAllen.PerformClick()
        Dim lk = Open(Of FrmLK)()
        MetMeldingenDicht(Sub() lk.CmdDoor.PerformClick())                  ' no percentage
        lk.GP.Text = "3"
        MetMeldingenDicht(Sub() lk.CmdDoor.PerformClick())                  ' no wage code
        Assert.Equal({"Invoercontrole: U dient eerst een werknemer te kiezen.", "Invoercontrole: U dient eerst een percentage in te geven.",
                      "Invoercontrole: Kies een loonkode of selecteer schaalsalaris."}, Gezien)
        Assert.Null(Open(Of FrmOpslag)())
        lk.CmdTerug.PerformClick()
        Assert.True(Open(Of FrmKies)() IsNot Nothing)
    End Sub
End Class
