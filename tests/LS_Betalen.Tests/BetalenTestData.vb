''' <summary>
''' A data folder with one employer (001) and three employees with January slips (Jansen also one
''' in February), and helpers that use the forms as a user does.
''' </summary>
Public Module BetalenTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    ''' <summary>Closes every window without its closing questions, as when the program ends.</summary>
    Public Sub Sluit()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
    End Sub

    ''' <summary>The fixed-width bank line: IBAN in 34 characters, BIC in 11, then room for text, name and town.</summary>
    Public Function Bank(iban As String, Optional bic As String = "") As String
        Return iban.PadRight(34) & bic.PadRight(11) & Space(77)
    End Function

    Public Function MaakWerkgever() As String
        Sluit()
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")   ' dates are dd/MM/yyyy
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Betaal BV" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim w As String = Wg & Sep & Wg
        ' WG(40) position 40 = 1: never ask for a password, and WG(39) holds none.
        Schrijf(w & "wg.dat", 950, {1, "Betaal BV"}, {10, "wg@test.example"}, {11, Bank("NL91ABNA0417164300", "ABNANL2A").Substring(0, 45)},
                {14, "001"}, {27, "1"}, {28, "31/01"}, {36, map}, {40, New String("0"c, 39) & "1"}, {44, "SendSlipMethod=EmailWithPdf"})
        File.WriteAllLines(map & w & "emdex.dat", {"0001 Jansen", "0002 Pietersen", "0003 Klaasen"})
        Werknemer("0001", "Jansen", "Utrecht", Bank("NL44RABO0123456789"), {"31/01/2024", "2500.00"}, {"29/02/2024", "2600.00"})
        Werknemer("0002", "Pietersen", "Gouda", Bank("NL20INGB0001234567", "INGBNL2A"), {"31/01/2024", "1800.50"})
        Werknemer("0003", "Klaasen", "Delft", Bank("NL00XXXX0000000000"), {"31/01/2024", "1000.00"})
        File.Copy(map & "MASLK.FIX", map & w & "LK.dat")
        File.Copy(map & "MASRESER.FIX", map & w & "RESER.DAT")
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    ''' <summary>An employee with one booking per (period date, net amount[, slip row 20]); the period is the month.</summary>
    Public Sub Werknemer(nr As String, naam As String, plaats As String, bankRegel As String, ParamArray boekingen()() As String)
        Schrijf(Wg & Sep & Wg & "EM" & nr & ".dat", 211, {1, naam}, {2, "J."}, {6, plaats}, {16, bankRegel},
                {41, "0;0;0;0;0;0;0;0;0"}, {43, "17;100;;;;;;0;0;0;0"})
        Dim slips As New List(Of String)
        For Each b In boekingen
            Dim slip = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
            slip(0) = "STARTSLIP;" & CInt(Mid(b(0), 4, 2)) & ";" & b(0) & ";" & b(0) & " 10:00:00;1;;;;;;;;;;"
            slip(2) = ";;;;" & b(1) & ";;;;;;;;;;"                     ' SL(3,5): net pay
            If b.Length > 2 Then slip(19) = b(2)
            slip(20) = "EINDESLIP;;;;;;;;;;;;;;"
            slips.AddRange(slip)
        Next
        File.WriteAllLines(Pad & Wg & Sep & Wg & "SL" & nr & ".dat", slips)
    End Sub

    ''' <summary>Writes a file of n lines holding the given (line number, value) pairs.</summary>
    Private Sub Schrijf(bestand As String, n As Integer, ParamArray velden()() As Object)
        File.WriteAllLines(Pad & bestand, Enumerable.Repeat("", n))
        For Each v In velden : Zet(bestand, CInt(v(0)), CStr(v(1))) : Next
    End Sub

    ''' <summary>Sets line n (from 1) of a file in the data folder.</summary>
    Public Sub Zet(bestand As String, n As Integer, waarde As String)
        Dim regels = File.ReadAllLines(Pad & bestand)
        regels(n - 1) = waarde
        File.WriteAllLines(Pad & bestand, regels)
    End Sub

    ''' <summary>
    ''' Runs actie and answers each modal window as it opens: an input or file dialog gets the next
    ''' answer typed and confirmed, a message box gets the button named by the next answer or is
    ''' closed. Gezien keeps the title and text of each.
    ''' A common dialog is answered after half a second: Mono's file dialog reads its folder on a
    ''' worker thread, which fails on a dialog closed before.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As String)
        Dim rij As New Queue(Of String)(antwoorden)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        Dim wacht As New Dictionary(Of Form, Integer)
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    wacht(venster) = If(wacht.ContainsKey(venster), wacht(venster), 0) + 1
                    If venster.GetType.Name = "DialogForm" AndAlso wacht(venster) < 10 Then Continue For
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim invoer = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                    Dim knop = Alle(venster).OfType(Of Button).FirstOrDefault(Function(b) rij.Count > 0 AndAlso b.Text.Replace("&", "") = rij.Peek)
                    If invoer IsNot Nothing AndAlso rij.Count > 0 Then
                        invoer.Text = rij.Dequeue()
                        If venster.AcceptButton IsNot Nothing Then venster.AcceptButton.PerformClick() Else venster.Close()
                    ElseIf knop IsNot Nothing Then
                        rij.Dequeue() : knop.PerformClick()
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
    ''' Starts the program, opens employer 001, lets voor fill in the choice form and presses Ok,
    ''' answering the dialogs on the way. Returns the print form, or Nothing when none opened.
    ''' </summary>
    Public Function Betaalstaat(voor As Action(Of frmBetaalSlipPeriode), ParamArray antwoorden() As String) As frmPrintKasStaat
        MetAntwoorden(Sub()
                          Dim hoofd As New frmWerkgeverKies : hoofd.Show()
                          hoofd.cmd_Openen.PerformClick()
                          Dim keuze = Open(Of frmBetaalSlipPeriode)()
                          voor?.Invoke(keuze)
                          keuze.cmd_Ok.PerformClick()
                      End Sub, antwoorden)
        Return Open(Of frmPrintKasStaat)()
    End Function

    ''' <summary>The cell texts of the statement table, from the first data row to the total.</summary>
    Public Function Tabel(f As frmPrintKasStaat) As String()()
        Dim doc = CType(GetType(frmPrintKasStaat).GetField("report", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), C1.C1Preview.C1PrintDocument)
        Dim t = doc.Body.Children.OfType(Of C1.C1Preview.RenderTable).Single
        Dim rijen As New List(Of String())
        Do
            Dim rij = Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(rijen.Count + 1, c).Text, "")).ToArray
            If rij.All(Function(s) s = "") Then Return rijen.ToArray
            rijen.Add(rij)
        Loop
    End Function

    ''' <summary>The plain texts of the statement, in order.</summary>
    Public Function Teksten(f As frmPrintKasStaat) As String()
        Dim doc = CType(GetType(frmPrintKasStaat).GetField("report", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), C1.C1Preview.C1PrintDocument)
        Return doc.Body.Children.OfType(Of C1.C1Preview.RenderText).Select(Function(r) r.Text).ToArray
    End Function
End Module
