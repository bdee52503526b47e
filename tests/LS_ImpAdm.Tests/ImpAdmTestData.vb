Imports Microsoft.Win32

''' <summary>
''' Last year's installation (2023, found through the registry as the main program leaves it) with
''' employers 001 and 002, each with employee 0001 Jansen in service and 0002 Pietersen gone in 2022,
''' this year's installation as Pad, and helpers that walk the wizard as a user does.
''' </summary>
Public Module ImpAdmTestData
    Public Bron As String
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Sub Gestart()
        For Each f In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
        Gezien.Clear()
        Bron = MaakDataMap()
        File.WriteAllLines(Bron & "ALGPERC.FIX", File.ReadAllLines(Bron & "ALGPERC.FIX").Select(Function(r, i) If(i = 32, "2023", r)))
        Werkgever("001", "Bouw BV")
        Werkgever("002", "Schilder BV")
        MaakDataMap()
        instellingen.ReadFile()
        StarterAlGedaan = False
        ImpAdmGeneral.importSettings = New objImportSettings
        Registry.CurrentUser.CreateSubKey("LogiSal2023\Settings").SetValue("OpgestartIn", Bron)
    End Sub

    Public Sub Werkgever(nr As String, naam As String, Optional slipJaar As String = "2023")
        Dim w = Bron & nr & Sep & nr
        Directory.CreateDirectory(Bron & nr)
        File.WriteAllLines(w & "WG.dat", File.ReadAllLines(Bron & "ALGEMEEN.BRA").Select(Function(r, i) If(i = 0, naam, r)))
        File.WriteAllLines(w & "emdex.dat", {"0001 Jansen", "0002 Pietersen"})
        File.Copy(Bron & "MASLK.FIX", w & "lk.dat")
        File.Copy(Bron & "MASRESER.FIX", w & "reser.dat")
        File.WriteAllLines(w & "grt.dat", Enumerable.Repeat("Grootboek", 100))
        For Each wn In {"0001", "0002"}
            Dim em = Enumerable.Repeat("", 211).ToArray
            em(0) = "Jansen" : em(9) = "15/03/1980" : em(13) = "01/01/2020" : em(17) = If(wn = "0001", "0", "1") : em(18) = "31/12/2022"
            em(40) = "0;0;0;0;0;0;0;0;0" : em(41) = "5" : em(42) = "17;100;;;;;;0;0;0;0" : em(69) = "35"
            For t = 110 To 118 : em(t) = New String("0"c, 24) : Next
            em(110) = New String("0"c, 17) & "0012345"                  ' 123,45 reserved at the start of last year
            File.WriteAllLines(w & "EM" & wn & ".dat", em.Select(Function(r) """" & r & """"))
            File.WriteAllLines(w & "SL" & wn & ".dat", {"STARTSLIP;1;31/01/" & slipJaar & ";;;;;;1", ";", ";", ";", ";", ";;;;3000", "EINDESLIP",
                                                       "STARTSLIP;2;28/02/" & slipJaar & ";;;;;;2", ";", ";", ";", ";", ";;;;2500", "EINDESLIP"})
        Next
    End Sub

    Public Function Stap(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    Public Sub Klik(knop As Button)
        knop.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs actie and answers each modal window as it opens with the next of antwoorden, or closes
    ''' it when none is left; Gezien keeps the title and text of each.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As DialogResult)
        Dim rij As New Queue(Of DialogResult)(antwoorden), gedaan As New HashSet(Of Form)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  For Each v In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso gedaan.Add(f)).ToList
                                      Gezien.Add(v.Text & ": " & v.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(v))
                                      If rij.Count > 0 Then v.DialogResult = rij.Dequeue() Else v.Close()
                                  Next
                              End Sub
        klok.Start()
        Try
            actie()
        Finally
            klok.Dispose()
        End Try
    End Sub

    ''' <summary>From the start form to the employers of last year, as listed after Start.</summary>
    Public Function Werkgevers() As frm_03KiesWerkGever
        Dim start As New frm_01Start
        start.Show()
        Klik(start.cmd_Volgende)
        Klik(Stap(Of frm_02WerkGevers).btnStart)
        Klik(Stap(Of frm_02WerkGevers).cmd_Volgende)
        Return Stap(Of frm_03KiesWerkGever)()
    End Function

    ''' <summary>Selects the employers whose lines start with the given numbers and goes on.</summary>
    Public Sub Kies(ParamArray nummers() As String)
        Dim kies = Stap(Of frm_03KiesWerkGever)()
        For i = 0 To kies.lst_Werkgevers.Items.Count - 1
            kies.lst_Werkgevers.SetSelected(i, nummers.Contains(kies.lst_Werkgevers.Items(i).ToString.Substring(0, 3)))
        Next
        Klik(kies.cmd_Volgende)
    End Sub

    ''' <summary>From the options through confirmation to the import, then Start.</summary>
    Public Function Importeer() As frm_07StartImport
        Dim import As frm_07StartImport = Nothing
        MetAntwoorden(Sub()
                          Klik(Stap(Of frm_05ImportOptions).cmd_Volgende)
                          Klik(Stap(Of frm_06Confirm).cmd_Volgende)
                          import = Stap(Of frm_07StartImport)()
                          Klik(import.cmd_Volgende)
                      End Sub)
        Return import
    End Function

    ''' <summary>A program in the data folder that notes its start in naam.gestart.</summary>
    Public Sub NepProgramma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Pad & naam & ".gestart""" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    Public Function IsGestart(naam As String) As Boolean
        Dim tot As Date = Now.AddSeconds(10)
        Do Until File.Exists(Pad & naam & ".gestart") OrElse Now > tot : Threading.Thread.Sleep(50) : Loop
        Return File.Exists(Pad & naam & ".gestart")
    End Function

    Public Function Regels(bestand As String) As String()
        Return File.ReadAllLines(Pad & bestand).Select(Function(r) r.Replace("""", "")).ToArray
    End Function
End Module

