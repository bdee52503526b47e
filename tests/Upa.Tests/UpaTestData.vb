''' <summary>
''' A data folder with one TKP employer (001) whose first block holds the product UPATKP-P0001-1001,
''' one employee (0001) with a January payslip that holds a premium line of that block, and helpers
''' that use the forms as a user does.
''' </summary>
Public Module UpaTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever() As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")   ' dates are dd/MM/yyyy
        ModLA.AlleVarLeeg() : ModLA.StartAlGedaan = False : ModLA.AllTheWay = False : ModLA.NULversie = False
        ModLA.UpaVoorTKP = False : ModLA.HInwteller = 0 : ModLA.VanHist = False : DemoVersie = False : Gezien.Clear()
        Zet("instel.kop", 10, """83""") : Zet("instel.kop", 13, """/KNO255/""")     ' keuzeMenu TKP and button colour, as the menu sets them
        Zet("licgeg.kop", 3, "Jan Contact") : Zet("licgeg.kop", 4, "0301234567")
        Zet("licgeg.kop", 18, map) : Zet("licgeg.kop", 19, "654321")                ' submit folder, TKP relation number
        Dim fondsen = File.ReadAllLines(map & "fondsen.fix").ToList
        fondsen.Insert(fondsen.Count - 1, "9;TKP pensioen;;UPATKP-P0001-1001;;;;;;;;;;;;;;;;;;;;")
        File.WriteAllLines(map & "fondsen.fix", fondsen)
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Werkgever Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim w As String = Wg & Sep & Wg
        Schrijf(w & "wg.dat", 950, {1, "Werkgever Test"}, {7, "Jan Contact"}, {8, "0301234567"}, {10, "wg@test.example"}, {12, "123456789L01"},
                {14, "003"}, {18, "38"}, {33, "123456"}, {36, map}, {51, "J"}, {52, "UPATKP-P0001-1001"})
        File.WriteAllText(map & w & "emdex.dat", "0001 Jansen" & vbCrLf)
        Schrijf(w & "EM0001.dat", 211, {1, "Jansen"}, {2, "J."}, {3, "Dorpsstraat"}, {4, "12"}, {5, "1234 AB"}, {6, "Utrecht"},
                {7, "NEDERLAND"}, {9, "111222333"}, {10, "15/03/1980"}, {11, "1M"}, {14, "01/01/2020"}, {37, "1"}, {40, "01"},
                {41, "0;0;0;0;0;0;0;0;0"}, {42, "0"}, {43, "17;100;;;;;;0;0;0;0"}, {45, "0017 - Bouw"}, {70, "15"}, {91, "3000"},
                {94, "1"}, {95, "0"})
        File.WriteAllLines(map & w & "LK.dat", Enumerable.Range(100, 100).Select(Function(c) "Loon;1;" & c & ";0;0;Loon;0;2"))
        File.WriteAllLines(map & w & "RESER.DAT", Enumerable.Repeat("", 270))
        Dim slip = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
        slip(0) = "STARTSLIP;1;31/01/2024;;;;;;1;;;;;;"
        slip(3) = ";160;;;;;;;;;;;;;"                                   ' SL(4,2): working hours
        slip(4) = ";;;160;;;;;;;;;;;"                                   ' SL(5,4): hours worked
        slip(5) = ";;;;3000;;;;;;;;;;"                                  ' SL(6,5): wage
        slip(17) = ";15/03/1980;;;;;;;;;;;;;"                           ' SL(18,2): birth date
        slip(18) = ";1111;;;;;;;;;;;;;"                                 ' SL(19,2): wage flags
        slip(19) = "201;3000;-50.00;;;01/01/2024;;23;160;2500;;;;;"     ' premium line of WG block 1
        slip(20) = "EINDESLIP;;;;;;;;;;;;;;"
        File.WriteAllLines(map & w & "SL0001.dat", slip)
        GeneralFunctions.instellingen.ReadFile()
        Return map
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

    ''' <summary>Processes window messages until the condition holds or 60 seconds have passed.</summary>
    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(60)
        Do Until klaar() OrElse Now > tot
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop
        Return klaar()
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    Public Function Start() As Frm0WgKies
        Dim hoofd As New Frm0WgKies : hoofd.Show() : Wacht(Function() hoofd.Visible)
        Return hoofd
    End Function

    ''' <summary>Opens employer 001, picks January and clicks Volgende through every step to the print screen.</summary>
    Public Function MaakAangifte(Optional voor As Action(Of Frm1Tijdvak) = Nothing) As Frm6PrLA
        Start().CmdOpen.PerformClick()
        Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
        Dim tv = Open(Of Frm1Tijdvak)()
        tv.lstTV.SelectedIndex = 1
        voor?.Invoke(tv)
        tv.cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm2Log1)() IsNot Nothing AndAlso Open(Of Frm2Log1)().cmdOK.Enabled)
        Open(Of Frm2Log1)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm3Log2)() IsNot Nothing AndAlso Open(Of Frm3Log2)().cmdOK.Enabled)
        Open(Of Frm3Log2)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm4Afzender)() IsNot Nothing)
        Open(Of Frm4Afzender)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm5Log3)() IsNot Nothing AndAlso Open(Of Frm5Log3)().cmdOK.Enabled)
        Open(Of Frm5Log3)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
        Return Open(Of Frm6PrLA)()
    End Function

    Public Function Xml() As String
        Return File.ReadAllText(Pad & Wg & Sep & "upaxml.tmp")
    End Function

    ''' <summary>A stand-in for an outside program that notes how it was started.</summary>
    Public Sub Programma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$0 $@"" >> " & Pad & "gestart.txt" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    ''' <summary>The cell texts of the print table whose first cell is kop.</summary>
    Public Function Tabel(prla As Frm6PrLA, kop As String) As String()()
        Dim t = prla.CP.Body.Children.OfType(Of C1.C1Preview.RenderTable).First(Function(r) r.Cells(0, 0).Text = kop)
        Dim rijen As New List(Of String())
        Do
            Dim rij = Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(rijen.Count, c).Text, "")).ToArray
            If rij.All(Function(s) s = "") Then Return rijen.ToArray
            rijen.Add(rij)
        Loop
    End Function
End Module
