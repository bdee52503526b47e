''' <summary>
''' A data folder with employer 001 and three employees (Jansen, Bakker and the dismissed
''' Pietersen), and the screens of the program opened as a user does.
''' </summary>
Public Module PrintTestHulp
    Public Sub MaakWerkgever()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        ' Here the settings are read before the data is written.
        instellingen.ReadFile()
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        File.WriteAllText(map & "DEXWG.KOP", """001 Proef BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        File.WriteAllLines(map & "001/001wg.dat", Enumerable.Range(1, 950).Select(Function(i) If(i = 1, """Proef BV""", If(i = 10, """wg@proef.example""", If(i = 21, """0""", """""")))))
        ' The index starts empty, so Werknemer appends the employees in the order they are
        ' created.
        File.WriteAllText(map & "001/001emdex.dat", "")
        Werknemer("0001", "Jansen", "J.        van", "15/03/1980", "20", "00/00/0000", "0", "31/12/2025")
        Werknemer("0002", "Bakker", "P.", "01/06/1975", "10", "00/00/0000", "0", "00/00/0000")
        ' Only Pietersen has a dismissal flag of 1 and a leaving date.
        Werknemer("0003", "Pietersen", "K.", "20/01/1990", "10", "01/01/2020", "1", "00/00/0000")
    End Sub

    Private Sub Werknemer(nr As String, naam As String, voorletters As String, geboren As String, afd As String, uit As String, ontslag As String, einde As String)
        ' Each employee file starts from masEmp.fix in the data folder. Only the listed 1-based
        ' lines are replaced, each in quotes.
        Dim regels = File.ReadAllLines(Pad & "masEmp.fix")
        For Each v In {(1, naam), (2, voorletters), (3, "Dorpsstraat"), (4, "1"), (5, "1234 AB"), (6, "Utrecht"), (9, "11122233" & nr.Last), (10, geboren),
                       (11, "1M"), (14, "01/01/2020"), (15, einde), (17, afd), (18, ontslag), (19, uit), (91, "0"), (93, "40.00"), (108, "0")}
            regels(v.Item1 - 1) = """" & v.Item2 & """"
        Next
        File.WriteAllLines(Pad & "001/001EM" & nr & ".dat", regels)
        File.AppendAllText(Pad & "001/001emdex.dat", """" & nr & " " & naam & """" & vbCrLf)
    End Sub

    ''' <summary>The sort screen, opened from the employer chooser on employer 001.</summary>
    Public Function SorteerScherm() As frm_SorteringOpties
        ' A new chooser is created, not the default instance.
        Dim kies As New frm_KiesWerkGever
        MetMeldingenDicht(Sub()
                              kies.Show()
                              kies.cmd_Print.PerformClick()
                          End Sub)
        Return Open(Of frm_SorteringOpties)()
    End Function

    ''' <summary>The print screen for the list sorted on name, dismissed employees left out.</summary>
    Public Function PrintScherm() As frm_Print
        Dim sort = SorteerScherm()
        sort.rdb_Naam.Checked = True
        sort.chk_OntslagenWerknemers.Checked = False
        MetMeldingenDicht(Sub() sort.cmd_Print.PerformClick())
        Return Open(Of frm_Print)()
    End Function

    Public Function Open(Of T As Form)() As T
        ' LastOrDefault returns the form opened most recently, or Nothing when none is open.
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>The rows of a report table, header included, empty rows left out.</summary>
    Public Function Rijen(doc As C1.C1Preview.C1PrintDocument, naam As String) As String()
        Dim t = doc.Body.Children.OfType(Of C1.C1Preview.RenderTable).Single(Function(r) r.Name = naam)
        ' Reads rows 0 to 99, joining each row's cells with "|" and turning a missing text into
        ' "". A row with nothing but separators and spaces is left out.
        Return Enumerable.Range(0, 100).Select(Function(r) String.Join("|", Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(r, c).Text, "")))).
            Where(Function(s) s.Trim("|"c, " "c) <> "").ToArray()
    End Function

    ''' <summary>Runs actie; a file dialog that opens gets bestand as its name, any other dialog is closed.</summary>
    Public Sub MetBestand(bestand As String, actie As Action)
        Dim klok As New Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                ' Unlike MetAntwoord, this timer is never stopped. Every modal dialog open at each
                ' tick is handled, until actie returns.
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' The title and the private msgbox_text field, when present, are recorded in
                    ' Gezien so tests can assert on the messages.
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim naam = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                    ' A dialog with both a name box and an accept button gets the file name. Any
                    ' other dialog is closed.
                    If naam IsNot Nothing AndAlso venster.AcceptButton IsNot Nothing Then
                        naam.Text = bestand : venster.AcceptButton.PerformClick()
                    Else
                        venster.Close()
                    End If
                Next
            End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            klok.Dispose()
        End Try
    End Sub

    Private Function Alle(c As Control) As IEnumerable(Of Control)
        ' Same depth-first walk as in the notes helpers: each control, then all of its
        ' descendants.
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function
End Module
