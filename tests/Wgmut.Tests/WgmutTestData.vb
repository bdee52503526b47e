''' <summary>
''' A started module on a fresh data folder with administration 001 made through FrmNweWg, and
''' helpers that act as the user: click, answer modal windows, read the files back.
''' </summary>
Public Module WgmutTestData
    Private Const Verborgen As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

    Public Sub Gestart(Optional metWerkgever As Boolean = True)
        Call New WgmutOpruimen().Dispose()
        Gezien.Clear()
        Bewaak()
        MaakDataMap()
        instellingen.ReadFile()
        StartAltijd()
        StartDezeModule()
        StarterAlGedaan = True
        If metWerkgever Then NieuweWerkgever("001", "Demo BV")
    End Sub

    ''' <summary>The new-employer form as a user fills it: name, first template, Aanmaken; then frmWgMut is closed.</summary>
    Public Sub NieuweWerkgever(nr As String, naam As String)
        WgNr = nr
        Dim nwe As New FrmNweWg
        nwe.Show()
        nwe.TxtNaam.Text = naam
        nwe.LstBra.SelectedIndex = 0
        Klik(nwe.CmdMaak)
        Sluit(Of frmWgMut)()
    End Sub

    Public Function Kies() As frmWgKies
        Return Global.Wgmut.My.MyProject.Forms.frmWgKies
    End Function

    Public Function OpenWerkgever(nr As String) As frmWgMut
        Kies.Show()
        Kies.lst_WerkGevers.SelectedIndex = Kies.lst_WerkGevers.FindString(nr)
        Klik(Kies.CmdOpen)
        Return Open(Of frmWgMut)()
    End Function

    Public Function Open(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    Public Sub Sluit(Of T As Form)()
        Dim f As T = Open(Of T)()
        If f IsNot Nothing Then f.Close()
    End Sub

    ''' <summary>Clicks as a user: the tab pages the button sits on are brought to the front first.</summary>
    Public Sub Klik(knop As Button)
        Dim c As Control = knop
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        Loop
        knop.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Raises a control event as the mouse or keyboard does (OnClick, OnLeave, ...).</summary>
    Public Sub Doe(c As Control, methode As String)
        GetType(Control).GetMethod(methode, Verborgen).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private ReadOnly Stappen As New Queue(Of Action(Of Form))
    Private ReadOnly Gedaan As New HashSet(Of Form)
    <ThreadStatic> Private Klok As Windows.Forms.Timer

    ''' <summary>
    ''' From Gestart on, each modal window that opens gets the next step queued by MetDialogen, or is
    ''' closed when none is left, so no test waits for a click. Gezien gets caption and text of each.
    ''' </summary>
    Private Sub Bewaak()
        Klok?.Dispose()
        Stappen.Clear()
        Klok = New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Klok.Tick, Sub()
                                  Gedaan.RemoveWhere(Function(f) Not f.Visible)
                                  For Each venster As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Gedaan.Add(f)).ToList
                                      Gezien.Add(venster.Text & ": " & venster.GetType.GetField("msgbox_text", Verborgen)?.GetValue(venster))
                                      ' Posted, so a window the step opens is met by the next tick.
                                      Dim stap As Action(Of Form) = If(Stappen.Count > 0, Stappen.Dequeue(), Sub(v) v.Close())
                                      venster.BeginInvoke(Sub() stap(venster))
                                  Next
                              End Sub
        Klok.Start()
    End Sub

    Public Sub MetDialogen(actie As Action, ParamArray antwoorden() As Action(Of Form))
        For Each a In antwoorden : Stappen.Enqueue(a) : Next
        actie()
    End Sub

    Public Function Antwoord(r As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = r
    End Function

    ''' <summary>The file dialog as a user fills it: the path typed in its file-name box, then Open.</summary>
    Public Function KiesBestand(bestand As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = bestand
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Public Function Regels(bestand As String) As String()
        Return File.ReadAllLines(Pad & bestand).Select(Function(r) r.Replace("""", "")).ToArray
    End Function

    ''' <summary>Replaces line n (1-based) of a data file.</summary>
    Public Sub ZetRegel(bestand As String, n As Integer, waarde As String)
        Dim r() As String = File.ReadAllLines(Pad & bestand)
        r(n - 1) = """" & waarde & """"
        File.WriteAllLines(Pad & bestand, r)
    End Sub

    ''' <summary>A program in the data folder that writes its arguments to naam.args.</summary>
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

    ''' <summary>Employee 0001 of 001 with every deduction on (fields 94 and 95) and one slip.</summary>
    Public Sub Werknemer()
        File.WriteAllText(Pad & "001/001emdex.dat", """0001 Jansen""" & vbCrLf)
        Dim em = Enumerable.Repeat("", 211).ToArray
        em(0) = "Jansen" : em(40) = "0;0;0;0;0;0;0;0;0" : em(42) = "17;100;;;;;;0;0;0;0"
        em(93) = New String("1"c, 30) : em(94) = em(93)
        File.WriteAllLines(Pad & "001/001EM0001.dat", em.Select(Function(r) """" & r & """"))
        File.WriteAllLines(Pad & "001/001SL0001.dat", {"STARTSLIP;1;31/01/2024;1;;;;;1", "100;3000", "EINDESLIP;;"})
    End Sub
End Module

''' <summary>Disposes every form when the collection is done, so none is left to a finalizer.</summary>
<CollectionDefinition("Wgmut")>
Public Class WgmutCollectie
    Implements ICollectionFixture(Of WgmutOpruimen)
End Class

Public Class WgmutOpruimen
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
        Dim forms As Object = Global.Wgmut.My.MyProject.Forms
        For Each veld In forms.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
            TryCast(veld.GetValue(forms), Form)?.Dispose()
        Next
    End Sub
End Class
