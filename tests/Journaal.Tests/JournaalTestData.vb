''' <summary>
''' A data folder with employer 001 (ledger, wage codes, one department) whose employee 0001 has a
''' January and a February payslip, and helpers that use the forms as a user does (after the
''' approach of the Renlavio tests).
''' </summary>
Public Module JournaalTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    ''' <summary>Closes every window without its closing questions, as when the program ends.</summary>
    Public Sub Sluit()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
    End Sub

    Public Function MaakWerkgever(Optional nr As String = Wg, Optional nieuweMap As Boolean = True) As String
        If nieuweMap Then
            Sluit()
            MaakDataMap()
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")   ' decimal comma, dd/MM/yyyy
            Array.Clear(PerList, 0, PerList.Length) : Array.Clear(index, 0, index.Length) : WGDexlaatste = 0
            Serie = False : VBLdoen = False : quitingApplication = False : DemoVersie = False : Gezien.Clear()
            File.WriteAllText(Pad & "DEXWG.KOP", "")
        End If
        File.AppendAllText(Pad & "DEXWG.KOP", nr & " Bedrijf " & nr & vbCrLf)
        Directory.CreateDirectory(Pad & nr)
        Dim w As String = nr & Sep & nr
        Schrijf(w & "wg.dat", 950, {1, "Bedrijf " & nr}, {10, "wg@test.example"}, {27, "12"}, {28, "31/12"}, {36, Pad},
                {40, New String("0"c, 50)}, {44, "SendSlipMethod=EmailWithPdf"})
        ' 100 departments, then BHP: package, export file, account code length, decimals, minus, description, per booking
        Schrijf(w & "Afd.dat", 150, {1, "Algemeen"}, {101, "HULST COMPUTER SYSTEMS"}, {102, Pad & "export.csv"}, {103, "4"},
                {104, "0"}, {105, "0"}, {106, "0"}, {107, "0"})
        ' wage code 100+i: debit ledger 1, credit ledger 4
        File.WriteAllLines(Pad & w & "LK.dat", Enumerable.Range(100, 100).Select(Function(c) "Loon;1;" & c & ";0;1;4;0;2"))
        Schrijf(w & "GRT.DAT", 100, {1, "4000Lonen en salarissen"}, {4, "1600Te betalen netto lonen"}, {5, "1610Te betalen loonheffing"})
        ' code 401 posts debit ledger 4, credit ledger 5; the other pairs are not used here
        File.WriteAllLines(Pad & w & "GRT2.DAT", {"4", "5"}.Concat(Enumerable.Repeat("6", 18)))
        File.WriteAllLines(Pad & w & "RESER.DAT", Enumerable.Repeat("", 270))
        File.WriteAllText(Pad & w & "emdex.dat", "0001 Jansen" & vbCrLf)
        Dim slips As New List(Of String)
        For Each s In {({"1", "31/01/2024", "3000"}), ({"2", "29/02/2024", "3100"})}
            Dim slip = Enumerable.Repeat(New String(";"c, 14), 22).ToArray
            slip(0) = "STARTSLIP;" & s(0) & ";" & s(1) & ";;1;;;;1;;;;;;"     ' period, date, department 1
            slip(19) = "100;;" & s(2) & ";;;;;;;;;;;;"                       ' wage
            slip(20) = "401;;500;;;;;;;;;;;;"                                ' wage tax
            slip(21) = "EINDESLIP;;;;;;;;;;;;;;"
            slips.AddRange(slip)
        Next
        File.WriteAllLines(Pad & w & "SL0001.dat", slips)
        GeneralFunctions.instellingen.ReadFile()
        Return Pad
    End Function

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
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As String)
        Dim rij As New Queue(Of String)(antwoorden)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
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

    Private Actief As Form

    ''' <summary>
    ''' Processes window messages until the condition holds or 60 seconds have passed. The newest
    ''' visible window gets its Activated event when it comes to the front, as a window manager
    ''' gives it (Xvfb has none).
    ''' </summary>
    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(60)
        Do
            Dim voorste = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
            If voorste IsNot Nothing AndAlso voorste IsNot Actief Then
                Actief = voorste
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(voorste, {EventArgs.Empty})
            End If
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop Until klaar() OrElse Now > tot
        Return klaar()
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    Public Function Start() As Frm_05WgKies
        Dim hoofd As New Frm_05WgKies : hoofd.Show() : Wacht(Function() hoofd.Visible)
        Return hoofd
    End Function

    ''' <summary>Opens the period choice through knop of the main form, enters periods van..tm and goes on.</summary>
    Public Function Journaal(van As String, tm As String, Optional knop As Func(Of Frm_05WgKies, Button) = Nothing,
                             Optional voor As Action(Of Frm_05KeuzePer) = Nothing) As Frm_05PrJourn
        Dim hoofd = Start()
        If knop Is Nothing Then hoofd.CmdOpen.PerformClick() Else knop(hoofd).PerformClick()
        Wacht(Function() Open(Of Frm_05KeuzePer)() IsNot Nothing)
        Dim kp = Open(Of Frm_05KeuzePer)()
        kp.GPerVan.Text = van : kp.GPerTM.Text = tm
        voor?.Invoke(kp)
        kp.CmdGo.PerformClick()
        Wacht(Function() Open(Of Frm_05PrJourn)() IsNot Nothing OrElse kp.Visible)
        Return Open(Of Frm_05PrJourn)()
    End Function

    Public Function Document(f As Frm_05PrJourn) As C1.C1Preview.C1PrintDocument
        Return CType(GetType(Frm_05PrJourn).GetField("CP", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), C1.C1Preview.C1PrintDocument)
    End Function

    ''' <summary>The cell texts of the print tables, row by row.</summary>
    Public Function Tabel(f As Frm_05PrJourn) As String()()
        Dim rijen As New List(Of String())
        For Each t In Document(f).Body.Children.OfType(Of C1.C1Preview.RenderTable)
            Dim r As Integer = 0
            Do
                Dim rij = Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(r, c).Text, "")).ToArray
                If rij.All(Function(s) s = "") Then Exit Do
                rijen.Add(rij) : r += 1
            Loop
        Next
        Return rijen.ToArray
    End Function
End Module
