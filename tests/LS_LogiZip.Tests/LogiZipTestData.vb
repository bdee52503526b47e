Imports LS_LogiZip

''' <summary>
''' A fresh data folder with administration 001 in the index, LogiZip's main form opened on it, and
''' helpers that act as the user: click, and answer each modal window in turn.
''' </summary>
Public Module LogiZipTestData
    Private ReadOnly Stappen As New Queue(Of Action(Of Form))
    Private ReadOnly Gedaan As New HashSet(Of Form)
    Private Klok As Windows.Forms.Timer

    Public Function Gestart() As frm_Copieren
        quitingApplication = True
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
        Gezien.Clear() : Bewaak()
        MaakDataMap()
        WGDexlaatste = 0 : quitingApplication = False
        File.WriteAllText(Pad & "DEXWG.KOP", """001 Demo BV""" & vbCrLf)
        Directory.CreateDirectory(Pad & "001")
        File.WriteAllLines(Pad & "001/001wg.dat", File.ReadAllLines(Pad & "ALGEMEEN.BRA"))
        File.WriteAllText(Pad & "001/001emdex.dat", """0001 Jansen""" & vbCrLf)
        File.WriteAllText(Pad & "001/slip.pdf", "%PDF")
        instellingen.ReadFile()
        Dim hoofd As New frm_Copieren
        hoofd.Show() : Application.DoEvents()
        Return hoofd
    End Function

    ''' <summary>A folder beside the data folder, as the folder browser gives it back.</summary>
    Public Function Doelmap() As String
        Dim map As String = Pad & "../doel" & Guid.NewGuid.ToString("N")
        Directory.CreateDirectory(map)
        Return Path.GetFullPath(map)
    End Function

    Private Sub Bewaak()
        Klok?.Dispose() : Stappen.Clear()
        Klok = New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Klok.Tick, Sub()
                                  Gedaan.RemoveWhere(Function(f) Not f.Visible)
                                  For Each venster As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Gedaan.Add(f)).ToList
                                      Gezien.Add(venster.Text & ": " & venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(venster))
                                      Dim stap As Action(Of Form) = If(Stappen.Count > 0, Stappen.Dequeue(), Sub(v) v.Close())
                                      venster.BeginInvoke(Sub() stap(venster))
                                  Next
                              End Sub
        Klok.Start()
    End Sub

    ''' <summary>Runs the action; each modal window it opens gets the next answer, or is closed.</summary>
    Public Sub MetDialogen(actie As Action, ParamArray antwoorden() As Action(Of Form))
        For Each a In antwoorden : Stappen.Enqueue(a) : Next
        actie()
        Application.DoEvents()
    End Sub

    Public Function Antwoord(r As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = r
    End Function

    ''' <summary>Types the text in the window's text box and presses its OK button.</summary>
    Public Function Typ(tekst As String) As Action(Of Form)
        Return Sub(f)
                   Dim alle As New List(Of Control)
                   Dim verzamel As Action(Of Control) = Sub(c)
                                                            alle.Add(c)
                                                            For Each k As Control In c.Controls : verzamel(k) : Next
                                                        End Sub
                   verzamel(f)
                   alle.OfType(Of TextBox).First.Text = tekst
                   alle.OfType(Of Button).First(Function(b) b.Text.Replace("&", "").ToUpper = "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>Picks the folder in the folder browser that is open.</summary>
    Public Function Kies(dialoog As FolderBrowserDialog, map As String) As Action(Of Form)
        Return Sub(f)
                   dialoog.SelectedPath = map
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    Public Sub Klik(knop As Button)
        knop.PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Open(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function
End Module
