''' <summary>
''' A data folder with employer 001 (wage codes 100 Salaris and 106 Pensioen, linked to the
''' deduction in WG(80)), and helpers that use the forms as a user does.
''' </summary>
Public Module LoonCodesTestData
    Public Const Srt0 As String = "0000000000NNNNNNNNNNNNNNNRRNPR0"
    Public ReadOnly Lk As String = Path.Combine("001", "001lk.dat")

    ''' <summary>One line of an lk.dat file: code - 100, name, kind, flags, debit, credit, factor/link, amount.</summary>
    Public Function Regel(i As Integer, Optional naam As String = "", Optional soort As String = "00", Optional vlag As String = Srt0,
                          Optional d As String = "0", Optional c As String = "0", Optional f As String = "0", Optional b As String = "", Optional s As String = ";") As String
        Return String.Join(s, {Str(i), naam, soort, vlag, d, c, f, b}.Select(Function(v) """" & v & """"))
    End Function

    Public Function LoonCodes(Optional s As String = ";") As String()
        Return Enumerable.Range(0, 100).Select(Function(i) If(i = 0, Regel(0, "Salaris", "01", "1100101011JNNNNNNJNNNNNNNRRJPR0", "1", "50", s:=s),
                                                             If(i = 6, Regel(6, "Pensioen", "16", "0000000000NNNNNNNJNNNNNJNRRNPR0", "20", "70", "902", s:=s), Regel(i, s:=s)))).ToArray
    End Function

    Public Sub MaakWerkgever()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        WGDexlaatste = 0 : quitingApplication = False : gegevensGewijzigd = False : Gezien.Clear()
        File.WriteAllText(Pad & "DEXWG.KOP", """001 Bedrijf 001""" & vbCrLf)
        Directory.CreateDirectory(Pad & "001")
        Dim wg = File.ReadAllLines(Pad & "ALGEMEEN.BRA")
        wg(0) = "Bedrijf 001" : wg(9) = "wg@test.example" : wg(79) = "Pensioenfonds"
        File.WriteAllLines(Pad & Path.Combine("001", "001wg.dat"), wg)
        File.WriteAllLines(Pad & Lk, LoonCodes())
        File.Copy(Pad & "MASGRT.FIX", Pad & Path.Combine("001", "001grt.dat"))
        For Each m In {"maslk.fix", "masgrt.fix", "grondslagen.fix"}   ' the casing the reader uses, also without the view
            If Not File.Exists(Pad & m) Then File.Copy(Pad & m.ToUpper, Pad & m)
        Next
        File.WriteAllLines(Pad & "maslk.fix", LoonCodes())
        instellingen.ReadFile()
    End Sub

    ''' <summary>Raises a control's event as a user's action does (Click, LostFocus, Leave).</summary>
    Public Sub Doe(c As Control, gebeurtenis As String)
        GetType(Control).GetMethod("On" & gebeurtenis, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Starts looncode's main form and opens the selected employer (or the master).</summary>
    Public Function Open(Optional master As Boolean = False) As frm_LoonCode
        Dim kies As New frm_KiesWerkgever : kies.Show()
        If master Then kies.cmd_Master.PerformClick() Else kies.cmd_Openen.PerformClick()
        Return Application.OpenForms.OfType(Of frm_LoonCode).LastOrDefault
    End Function

    ''' <summary>Selects code 100 + i in the list as a click does.</summary>
    Public Sub Kies(lc As frm_LoonCode, i As Integer)
        lc.lst_LoonCodes.SelectedIndex = i : Doe(lc.lst_LoonCodes, "Click")
    End Sub

    ''' <summary>
    ''' Runs actie and handles each modal window as it opens with the next step: a text clicks the
    ''' button of that name, an Action(Of Form) does what it says; without a step the window is
    ''' closed. Gezien keeps the title and text of each.
    ''' </summary>
    Public Sub MetVensters(actie As Action, ParamArray stappen() As Object)
        Dim rij As New Queue(Of Object)(stappen)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        Dim fout As Exception = Nothing
        Dim bezig As Form = Nothing
        AddHandler klok.Tick,
            Sub()
                ' only the front window, and out of the timer's own call, so that a window it opens is handled too
                Dim v = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If v Is Nothing OrElse v Is bezig Then Return
                bezig = v
                Dim tekst = v.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Gezien.Add(v.Text & ": " & If(tekst?.GetValue(v), ""))
                Dim stap = If(rij.Count > 0, rij.Dequeue, Nothing)
                v.BeginInvoke(Sub()
                                  Try
                                      If TypeOf stap Is Action(Of Form) Then
                                          CType(stap, Action(Of Form))(v)
                                      ElseIf stap IsNot Nothing AndAlso Knop(v, CStr(stap)) IsNot Nothing Then
                                          Knop(v, CStr(stap)).PerformClick()
                                      Else
                                          v.Close()
                                      End If
                                  Catch ex As Exception
                                      fout = If(fout, ex) : v.Close()
                                  End Try
                                  bezig = Nothing
                              End Sub)
            End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            klok.Dispose()
        End Try
        If fout IsNot Nothing Then Throw fout
    End Sub

    ''' <summary>Types tekst into an input or file dialog and confirms it.</summary>
    Public Function Typ(tekst As String) As Action(Of Form)
        Return Sub(f)
                   Dim invoer = If(Alle(f).OfType(Of TextBox).FirstOrDefault, Alle(f).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                   invoer.Text = tekst
                   Call If(f.AcceptButton, Knop(f, "OK")).PerformClick()
               End Sub
    End Function

    Public Function Knop(f As Form, tekst As String) As Button
        Return Alle(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "").ToUpper = tekst.ToUpper)
    End Function

    Private Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function

    ''' <summary>Processes window messages until the condition holds or 30 seconds have passed.</summary>
    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(30)
        Do : Application.DoEvents() : Threading.Thread.Sleep(5) : Loop Until klaar() OrElse Now > tot
        Return klaar()
    End Function
End Module
