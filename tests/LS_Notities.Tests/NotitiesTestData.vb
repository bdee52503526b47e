''' <summary>
''' A data folder with employer 001 and three employees (one left service, one without a notes
''' file), and helpers that use the forms as a user does.
''' </summary>
Public Module NotitiesTestData
    ''' <summary>
    ''' Folder 001 plus the file prefix 001, so Pad &amp; Wg &amp; "emdex.dat" names
    ''' 001/001emdex.dat.
    ''' </summary>
    Public ReadOnly Wg As String = "001" & Path.DirectorySeparatorChar & "001"

    Public Sub MaakWerkgever()
        ' Forms left open by an earlier test are disposed, so Application.OpenForms holds only
        ' what this test opens.
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        ' nl-NL gives dd/MM/yyyy dates and comma decimals, as the expected texts use.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        ' These flags and the message list are shared between tests, so they are reset here.
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        File.WriteAllText(map & "DEXWG.KOP", """001 Proef BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        Schrijf("wg.dat", 950, {1, "Proef BV"}, {6, "Eerst uren invoeren"}, {10, "wg@test.example"}, {19, "Contract opvragen"})
        ' The index lists the employees by number, not by name, so the sort-on-name test sees a
        ' different order.
        File.WriteAllLines(map & Wg & "emdex.dat", {"""0001 Zwart""", """0002 Aalders""", """0003 Mol"""})
        Werknemer("0001", "Zwart     Piet", "00/00/0000", "")
        Werknemer("0002", "Aalders   Ans", "00/00/0000", "Reiskosten vast")
        Werknemer("0003", "Mol       Kees", "31/03/2024", "Eindafrekening")
        ' No TE0002.dat is written, so 0002 has no notes file.
        Rtf("te.dat", "Betaalt per kwartaal")
        Rtf("TE0001.dat", "Vakantie in mei")
        Rtf("TE0003.dat", "Vertrokken")
        ' The settings are read again only after the folder is filled.
        instellingen.ReadFile()
    End Sub

    Private Sub Werknemer(nr As String, naam As String, uitDienst As String, bereken As String)
        Schrijf("EM" & nr & ".dat", 211, {1, "J."}, {2, naam}, {9, "11122233" & nr.Last}, {10, "01/02/1990"}, {11, "1M"}, {14, "01/01/2020"},
                {15, "00/00/0000"}, {17, "1"}, {18, If(uitDienst.StartsWith("00"), "0", "1")}, {19, uitDienst}, {20, bereken}, {41, "0;0;0;0;0;0;0;0;0"}, {43, "17;100;;;;;;0;0;0;0"})
    End Sub

    Public Sub Rtf(bestand As String, tekst As String)
        File.WriteAllText(Pad & Wg & bestand, "{\rtf1\ansi " & tekst & "\par}")
    End Sub

    ''' <summary>
    ''' Builds a file of n lines, each an empty quoted field. Each pair in velden then sets its
    ''' 1-based line: {1, "Proef BV"} fills index 0 with the quoted name.
    ''' </summary>
    Private Sub Schrijf(bestand As String, n As Integer, ParamArray velden()() As Object)
        Dim regels = Enumerable.Repeat("""""", n).ToArray
        For Each v In velden : regels(CInt(v(0)) - 1) = """" & CStr(v(1)) & """" : Next
        File.WriteAllLines(Pad & Wg & bestand, regels)
    End Sub

    ''' <summary>The chooser as notities.exe starts it; voor sets the options, then Print opens the preview.</summary>
    Public Function Print(Optional voor As Action(Of frm_KiesWerkgever) = Nothing) As frm_PrintNotities
        ' This is the form's default instance, the same one the tests later check for Visible.
        Dim kies = LS_Notities.My.MyProject.Forms.frm_KiesWerkgever
        MetMeldingenDicht(Sub()
                              kies.Show()
                              voor?.Invoke(kies)
                              kies.cmd_Print.PerformClick()
                          End Sub)
        ' Single fails the test unless exactly one preview is open.
        Return Application.OpenForms.OfType(Of frm_PrintNotities).Single
    End Function

    ''' <summary>The texts of the report, label and value after each other.</summary>
    Public Function Teksten(f As frm_PrintNotities) As String()
        ' The document is read from the form's private report field.
        Dim doc = CType(GetType(frm_PrintNotities).GetField("report", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), C1.C1Preview.C1PrintDocument)
        ' Single-space texts are spacers, so they are dropped.
        Return doc.Body.Children.OfType(Of C1.C1Preview.RenderText).Select(Function(r) r.Text).Where(Function(t) t <> " ").ToArray
    End Function

    ''' <summary>Runs actie and types tekst into the file dialog it opens, then confirms it.</summary>
    Public Sub MetAntwoord(actie As Action, tekst As String)
        Dim klok As New Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  ' The Tick event runs on the UI thread while the modal dialog
                                  ' pumps messages, so it sees the dialog that actie opened.
                                  Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                  If d Is Nothing Then Return
                                  ' The timer is stopped before answering, so only the first modal
                                  ' dialog receives the text.
                                  klok.Stop()
                                  ' The first text box takes the text; if there is none, the last
                                  ' control whose exact type is ComboBox takes it instead.
                                  Dim invoer = If(Alle(d).OfType(Of TextBox).FirstOrDefault, Alle(d).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                                  invoer.Text = tekst
                                  ' The dialog's accept button is clicked, or else the first
                                  ' button reading OK once "&" is removed.
                                  Call If(d.AcceptButton, Alle(d).OfType(Of Button).First(Function(b) b.Text.Replace("&", "").ToUpper = "OK")).PerformClick()
                              End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            ' Disposing in Finally stops the timer, even when actie throws, so it cannot fire in a
            ' later test.
            klok.Dispose()
        End Try
    End Sub

    Private Function Alle(c As Control) As IEnumerable(Of Control)
        ' Walks all descendant controls depth first, each control before its children.
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function
End Module
