''' <summary>
''' A data folder with one employer (001) and two employees whose January and February slips hold a
''' SPAWW line, and helpers that use the forms as a user does.
''' </summary>
Public Module SpawwTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar
    Public ReadOnly WgDat As String = Wg & Sep & Wg & "wg.dat"

    Public Sub Sluit()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
    End Sub

    Public Function MaakWerkgever() As String
        Sluit()
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Paww BV" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        ' WG(11): IBAN in 34 characters, then the BIC; WG(40) position 40 = 1: no password question.
        Dim wgRegels = Enumerable.Repeat("", 950).ToArray
        wgRegels(0) = "Paww BV" : wgRegels(9) = "wg@test.example" : wgRegels(10) = "NL91ABNA0417164300".PadRight(34) & "ABNANL2A".PadRight(11)
        wgRegels(11) = "123.456.789" : wgRegels(26) = "12" : wgRegels(35) = map : wgRegels(39) = New String("0"c, 39) & "1"
        wgRegels(43) = "SendSlipMethod=EmailWithPdf"
        File.WriteAllLines(map & WgDat, wgRegels)
        File.WriteAllLines(map & Wg & Sep & Wg & "emdex.dat", {"0001 Jansen", "0002 Pietersen"})
        Slips("0001", {"1", "31/01/2024", "-12.50", "2500"}, {"2", "29/02/2024", "-13.00", "2600"})
        Slips("0002", {"1", "31/01/2024", "-7.50", "1500"})
        instellingen.ReadFile()
        Return map
    End Function

    ''' <summary>One slip per (period, date, SPAWW amount, premium wage): header rows, the SPAWW line as row 20.</summary>
    Public Sub Slips(nr As String, ParamArray boekingen()() As String)
        Dim regels As New List(Of String)
        For Each b In boekingen
            Dim slip = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
            slip(0) = "STARTSLIP;" & b(0) & ";" & b(1) & ";;;;;;;;;;;;"
            slip(19) = "250;;" & b(2) & ";;;;;;;;" & b(3) & ";;;;Spaww"
            slip(20) = "EINDESLIP;;;;;;;;;;;;;;"
            regels.AddRange(slip)
        Next
        File.WriteAllLines(Pad & Wg & Sep & Wg & "SL" & nr & ".dat", regels)
    End Sub

    ''' <summary>
    ''' Runs actie and answers each modal window as it opens: a String is typed into its text or file
    ''' name box and confirmed, or names the message-box button to press; an Action(Of Form) fills the
    ''' window, which is then closed. Windows with no answer left are closed. Gezien keeps each title and text.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As Object)
        Dim rij As New Queue(Of Object)(antwoorden)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim antw = If(rij.Count > 0, rij.Dequeue(), Nothing)
                    Dim invoer = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                    Dim knop = Alle(venster).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = TryCast(antw, String))
                    If TypeOf antw Is Action(Of Form) Then
                        CType(antw, Action(Of Form))(venster) : venster.Close()
                    ElseIf knop IsNot Nothing Then
                        knop.PerformClick()
                    ElseIf antw IsNot Nothing AndAlso invoer IsNot Nothing Then
                        invoer.Text = CStr(antw)
                        If venster.AcceptButton IsNot Nothing Then venster.AcceptButton.PerformClick() Else venster.Close()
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
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Starts the program, opens employer 001, lets voor fill in the period form and presses OK,
    ''' answering the dialogs on the way. Returns the statement form with its document built, or Nothing.
    ''' </summary>
    Public Function Staat(voor As Action(Of Frm_KeuzePer), ParamArray antwoorden() As Object) As frm_PrintPaww
        MetAntwoorden(Sub()
                          Dim hoofd As New frm_WerkgeverKies : hoofd.Show()
                          hoofd.cmd_Openen.PerformClick()
                          Dim keuze = Open(Of Frm_KeuzePer)()
                          voor?.Invoke(keuze)
                          keuze.CmdGo.PerformClick()
                          Application.DoEvents()
                      End Sub, antwoorden)
        Return Open(Of frm_PrintPaww)()
    End Function

    ''' <summary>The cell texts of the figures table: the header row, then a row per period.</summary>
    Public Function Tabel(f As frm_PrintPaww) As String()()
        Dim t = f.CP.Body.Children.OfType(Of C1.C1Preview.RenderTable).Last
        Return Enumerable.Range(0, t.Rows.Count).Select(Function(r) Enumerable.Range(0, 5).Select(Function(c) If(t.Cells(r, c).Text, "")).ToArray).
            TakeWhile(Function(r) r(0) <> "").ToArray
    End Function
End Module
