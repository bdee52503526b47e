Imports Eindheffing

''' <summary>
''' A data folder with employer 001 and employee 0001, and helpers that start the program's main
''' form in a mode as the main menu does and wait for its windows.
''' </summary>
Public Module EhTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever(keuzeMenu As String) As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        StarterAlGedaan = False : Gezien.Clear() : EHBLaatste = 0 : SBlaatste = 0
        Zet("instel.kop", 10, """" & keuzeMenu & """")
        File.WriteAllText(map & "DEXWG.KOP", """" & Wg & " Testbedrijf""" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim w As String = Wg & Sep & Wg
        File.Copy(map & "ALGEMEEN.BRA", map & w & "WG.dat")
        Zet(w & "WG.dat", 1, """Testbedrijf""") : Zet(w & "WG.dat", 10, """wg@test.example""") : Zet(w & "WG.dat", 17, """101""")
        File.WriteAllText(map & w & "emdex.dat", """0001 Jansen""" & vbCrLf)
        Dim em = Enumerable.Repeat("""""", 211).ToArray
        em(0) = """Jansen""" : em(9) = """15/03/1980""" : em(13) = """01/01/2020""" : em(59) = """0""" : em(107) = """32000"""
        File.WriteAllLines(map & w & "EM0001.dat", em)
        File.Copy(map & "MASLK.FIX", map & w & "LK.DAT")
        ' rate table: lower bound of the annual wage in cell 1, the table percentage in cell 3
        File.WriteAllLines(map & "eindhef.fix", {"1;0;0", "", "", "20000;0;30", "30000;0;40", "40000;0;50"})
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    Public Sub Zet(bestand As String, n As Integer, waarde As String)
        Dim regels = File.ReadAllLines(Pad & bestand).ToList
        Do While regels.Count < n : regels.Add("") : Loop
        regels(n - 1) = waarde
        File.WriteAllLines(Pad & bestand, regels)
    End Sub

    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(30)
        Do Until klaar() OrElse Now > tot
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop
        Return klaar()
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>Shows the main form as the program does at its start.</summary>
    Public Function Start() As FrmEH
        Dim hoofd = Global.Eindheffing.My.MyProject.Forms.FrmEH
        MetMeldingenDicht(Sub() hoofd.Show())
        Wacht(Function() Not hoofd.Visible OrElse hoofd.List1.Items.Count > 0)
        Return hoofd
    End Function

    Public Function Regels(bestand As String) As String()
        Return If(File.Exists(Pad & Wg & Sep & Wg & bestand), File.ReadAllLines(Pad & Wg & Sep & Wg & bestand), {})
    End Function
End Module
