''' <summary>
''' A started module on a fresh data folder, with administration 001 made through FrmNweWg as a user
''' makes it, and helpers that answer modal windows and wait for forms.
''' </summary>
Public Module WgmutTestData
    Public Function Gestart() As String
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
        Gezien.Clear()
        MaakDataMap()
        instellingen.ReadFile()
        WGDexlaatste = 0
        StartAltijd()
        StartDezeModule()
        StarterAlGedaan = True
        NieuweWerkgever("001", "Demo BV")
        Return Pad
    End Function

    ''' <summary>The new-employer form driven like a user: name, first template, Aanmaken; then frmWgMut is closed.</summary>
    Public Sub NieuweWerkgever(nr As String, naam As String)
        WgNr = nr
        Dim nwe As New FrmNweWg
        nwe.Show()
        nwe.TxtNaam.Text = naam
        nwe.LstBra.SelectedIndex = 0
        nwe.CmdMaak.PerformClick()
        Sluit(Of frmWgMut)()
    End Sub

    Public Function Open(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    Public Sub Sluit(Of T As Form)()
        Dim f As T = Open(Of T)()
        If f IsNot Nothing Then MetDialogen(Sub() f.Close())
    End Sub

    ''' <summary>
    ''' Runs actie; each modal window that opens meanwhile is handed to the next step, or closed when
    ''' no step is left. Gezien gets the caption and text of each.
    ''' </summary>
    Public Sub MetDialogen(actie As Action, ParamArray stappen() As Action(Of Form))
        Dim rij As New Queue(Of Action(Of Form))(stappen)
        Dim gedaan As New HashSet(Of Form)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  For Each venster As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Not gedaan.Contains(f)).ToList
                                      gedaan.Add(venster)
                                      Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                      Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                                      If rij.Count > 0 Then rij.Dequeue()(venster) Else venster.Close()
                                  Next
                              End Sub
        klok.Start()
        Try
            actie()
        Finally
            klok.Stop()
            klok.Dispose()
        End Try
    End Sub

    Public Function Antwoord(r As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = r
    End Function

    Public Function Regels(bestand As String) As String()
        Return File.ReadAllLines(Pad & bestand).Select(Function(r) r.Replace("""", "")).ToArray
    End Function
End Module

Public Module WgmutUi
    ''' <summary>Clicks a button as a user: the tab pages it sits on are brought to the front first.</summary>
    Public Sub Klik(knop As Button)
        Dim c As Control = knop
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        Loop
        knop.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A stand-in program in the data folder that writes its arguments to naam.args.</summary>
    Public Sub NepProgramma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Pad & naam & ".args""" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    Public Function Argumenten(naam As String) As String
        Dim tot As Date = Now.AddSeconds(10)
        Do Until File.Exists(Pad & naam & ".args") OrElse Now > tot : Threading.Thread.Sleep(50) : Loop
        Threading.Thread.Sleep(100)
        Return File.ReadAllText(Pad & naam & ".args").Trim
    End Function

    Public ReadOnly Property Kies As frmWgKies
        Get
            Return Global.Wgmut.My.MyProject.Forms.frmWgKies
        End Get
    End Property

    ''' <summary>The chooser shown on the data folder, then employer nr opened with Openen.</summary>
    Public Function OpenWerkgever(nr As String) As frmWgMut
        Kies.Show()
        Kies.lst_WerkGevers.SelectedIndex = Kies.lst_WerkGevers.FindString(nr)
        Klik(Kies.CmdOpen)
        Return Open(Of frmWgMut)()
    End Function
End Module

Public Module WgmutGebeurtenis
    ''' <summary>Raises a control event the way a mouse does (OnClick, OnDoubleClick, ...).</summary>
    Public Sub Doe(c As Control, methode As String)
        GetType(Control).GetMethod(methode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Replaces line n (1-based) of a data file.</summary>
    Public Sub ZetRegel(bestand As String, n As Integer, waarde As String)
        Dim r() As String = File.ReadAllLines(Pad & bestand)
        r(n - 1) = """" & waarde & """"
        File.WriteAllLines(Pad & bestand, r)
    End Sub
End Module
