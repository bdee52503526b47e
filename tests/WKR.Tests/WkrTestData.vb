''' <summary>
''' A started module on a fresh data folder with employer 001: code 105 marked WKR ("R" at LK row 4
''' char 28), code 106 not, and employee 0001 with a white-table slip in period 1 (wage 3000, 105:
''' 100, 106: 50) and a green-table slip in period 2 (wage 200, 105: 300). Free space 1.92% up to
''' 400000, 1.18% above.
''' </summary>
Public Module WkrTestData
    Public Sub Gestart()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
        Gezien.Clear()
        Dim map As String = MaakDataMap()
        Dim w As String = map & "001" & Path.DirectorySeparatorChar & "001"
        File.WriteAllText(map & "DEXWG.KOP", """001 Test BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        Dim wg = File.ReadAllLines(map & "ALGEMEEN.BRA") : wg(0) = """Test BV"""
        File.WriteAllLines(w & "wg.dat", wg)
        File.WriteAllLines(w & "LK.dat", Enumerable.Range(100, 100).Select(Function(c) "Kosten;1;" & c & ";" & If(c = 105, New String("N"c, 27) & "RNN", "0") & ";0;Kosten;0;2"))
        File.WriteAllText(w & "emdex.dat", """0001 Jansen""" & vbCrLf)
        Dim slips As New List(Of String)
        For Each s In {New With {.P = 1, .Tabel = "1111", .Loon = 3000, .Regels = {"105;1;100", "106;1;50"}},
                       New With {.P = 2, .Tabel = "0002", .Loon = 200, .Regels = {"105;1;300"}}}
            Dim slip = Enumerable.Repeat(New String(";"c, 14), 19).ToList
            slip(0) = "STARTSLIP;" & s.P & ";28/0" & s.P & "/2024;;;;;;1;;;;;;"
            slip(1) = s.Tabel & New String(";"c, 14)
            slip(5) = ";;;;" & s.Loon & ";;;;;;;;;;"
            slip.AddRange(s.Regels.Select(Function(r) r & New String(";"c, 12)))
            slip.Add("EINDESLIP;;;;;;;;;;;;;;")
            slips.AddRange(slip)
        Next
        File.WriteAllLines(w & "SL0001.dat", slips)
        gebruiker = New objUser     ' a test before may have blocked 001 for the user
        instellingen.ReadFile()
        StartAltijd()
        StartDezeModule()
        StarterAlGedaan = True
        AP(12) = 400000 : AP(24) = 1.92 : AP(22) = 1.18
    End Sub

    Public Function Kies() As frmWgKies
        Return Global.WKR.My.MyProject.Forms.frmWgKies
    End Function

    ''' <summary>Chooses employer 001 in the chooser and opens it, as the user does.</summary>
    Public Function OpenHfd() As FrmWkrHfd
        Kies.Show()
        Kies.lst_WerkGevers.SelectedIndex = Kies.lst_WerkGevers.FindString("001")
        MetAntwoorden(Sub() Kies.CmdOpen.PerformClick())
        Return Open(Of FrmWkrHfd)()
    End Function

    Public Function Open(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>A line of quoted fields as WKR.DAT and EINDH.DAT hold them.</summary>
    Public Function Rij(ParamArray velden() As String) As String
        Return String.Join(",", velden.Select(Function(v) """" & v & """"))
    End Function

    Public Function Regels(bestand As String) As String()
        Return File.ReadAllLines(Pad & bestand)
    End Function

    ''' <summary>
    ''' Runs actie and answers each modal window: an input box gets the next answer and Ok, a message
    ''' box the button with the next answer as text, or is closed. Gezien keeps each text.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As String)
        Dim rij As New Queue(Of String)(antwoorden)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim knoppen = Alle(venster).OfType(Of Button).ToList
                    Dim invoer = Alle(venster).OfType(Of TextBox).FirstOrDefault
                    If invoer IsNot Nothing AndAlso rij.Count > 0 Then
                        invoer.Text = rij.Dequeue()
                        knoppen.First(Function(b) b.Text = "&Ok").PerformClick()
                    ElseIf rij.Count > 0 AndAlso knoppen.Any(Function(b) b.Text.Replace("&", "") = rij.Peek) Then
                        Dim naam = rij.Dequeue()
                        knoppen.First(Function(b) b.Text.Replace("&", "") = naam).PerformClick()
                    Else
                        venster.Close()
                    End If
                Next
            End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
            Application.DoEvents()
        Finally
            klok.Dispose()
        End Try
    End Sub

    Private Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function
End Module
