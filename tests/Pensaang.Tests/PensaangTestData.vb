''' <summary>
''' A data folder with one TKP employer (001) whose first block holds the pension product PATKP-PENS,
''' one employee (0001) with a January payslip that holds a premium line of that block, and helpers
''' that use the forms as a user does.
''' </summary>
Public Module PensaangTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever() As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Application.DoEvents()                      ' takes up the quit that an earlier Application.Exit left for the next dialog
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")   ' dates are dd/MM/yyyy
        ModLA.AlleVarLeeg() : ModLA.StartAlGedaan = False : ModLA.AllTheWay = False : ModLA.NULversie = False
        ModLA.PAvoorTKP = False : ModLA.PAvoorAZL = False : ModLA.VanHist = False : DemoVersie = False : Gezien.Clear()
        Zet("instel.kop", 10, """69""")                                              ' keuzeMenu TKP, as the menu sets it
        Zet("licgeg.kop", 3, "Jan Contact") : Zet("licgeg.kop", 4, "0301234567")    ' sender: the licence holder
        Zet("licgeg.kop", 18, map)                                                  ' submit folder
        Zet("fondsen.fix", 4, "4;TKP pensioen;;PATKP-PENS;;;;;;;;;;;;;;;;;;;;" & vbCrLf & "0;einde;;;;;;;;;;;;;;;;;;;;;;")
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Werkgever Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg) : Directory.CreateDirectory(map & "wg36")
        Dim w As String = Wg & Sep & Wg
        Schrijf(w & "wg.dat", 950, {1, "Werkgever Test"}, {7, "Jan Contact"}, {8, "0301234567"}, {10, "wg@test.example"}, {12, "123456789L01"},
                {14, "003"}, {18, "38"}, {21, Maanden()}, {36, map & "wg36"}, {51, "J"}, {52, "PATKP-PENS"})
        File.WriteAllText(map & w & "emdex.dat", "0001 Jansen" & vbCrLf)
        Schrijf(w & "EM0001.dat", 211, {1, "Jansen"}, {2, "J."}, {3, "Dorpsstraat"}, {4, "12"}, {5, "1234 AB"}, {6, "Utrecht"},
                {7, "NEDERLAND"}, {9, "111222333"}, {10, "15/03/1980"}, {11, "1M"}, {14, "01/01/2020"}, {37, "1"}, {40, "1"},
                {41, "0;0;0;0;0;0;0;0;0"}, {42, "0"}, {43, "17;100;;;;;;0;0;0;0"}, {70, "15"}, {94, "1"}, {95, "0"})
        File.WriteAllLines(map & w & "LK.dat", Enumerable.Range(100, 100).Select(Function(c) "Loon;1;" & c & ";0;0;Loon;0;2"))
        File.WriteAllLines(map & w & "RESER.DAT", Enumerable.Repeat("", 270))
        Dim slip = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
        slip(0) = "STARTSLIP;1;31/01/2024;;;;;;1;;;;;;"
        slip(1) = ";;Maand;;;;;;;;;;;;"
        slip(5) = ";;;;3000;;;;;;;;;;"                                  ' SL(6,5): wage
        slip(16) = ";;;;0*0*0*0*0*0*0*0*;;;;;;;;;;"                     ' SL(17,5): premium bases
        slip(17) = ";15/03/1980;;;;;;;;;;;;;"                           ' SL(18,2): birth date
        slip(18) = ";1111;;;;;;;;;;;;;"                                 ' SL(19,2): wage flags
        slip(19) = "201;3000;-50.00;;;01/01/2024;;23;160;2500;;;;;"     ' premium line of WG block 1
        slip(20) = "EINDESLIP;;;;;;;;;;;;;;"
        File.WriteAllLines(map & w & "SL0001.dat", slip)
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    ''' <summary>WG(21): "0" (monthly returns), then per month its first and last day as dd/MM.</summary>
    Private Function Maanden() As String
        Return "0" & String.Concat(Enumerable.Range(1, 12).Select(Function(m) $"01/{m:00}{Date.DaysInMonth(2024, m)}/{m:00}"))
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
    ''' Runs actie and answers each modal window as it opens: a file dialog is accepted as it stands,
    ''' a text box gets the next answer typed, a message box gets the button named by the next answer
    ''' or is closed. Gezien keeps the title and text of each.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As String)
        Dim rij As New Queue(Of String)(antwoorden)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim invoer = Alle(venster).OfType(Of TextBox).FirstOrDefault
                    Dim knop = Alle(venster).OfType(Of Button).FirstOrDefault(Function(b) rij.Count > 0 AndAlso b.Text.Replace("&", "") = rij.Peek)
                    If venster.GetType.Name = "DialogForm" Then
                        venster.AcceptButton.PerformClick()
                    ElseIf invoer IsNot Nothing AndAlso rij.Count > 0 Then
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
        Dim hoofd As New Frm0WgKies : hoofd.Show() : Wacht(Function() hoofd.Visible OrElse hoofd.IsDisposed)
        Return hoofd
    End Function

    ''' <summary>Opens employer 001, picks the given month and clicks Volgende up to the sender form; Nothing where a step stops.</summary>
    Public Function TotAfzender(Optional maand As Integer = 1) As Frm4Afzender
        Start().CmdOpen.PerformClick()
        Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
        Dim tv = Open(Of Frm1Tijdvak)()
        tv.lstTV.SelectedIndex = maand
        tv.cmdOK.PerformClick()
        If Open(Of Frm2Log1)() Is Nothing Then Return Nothing
        Wacht(Function() Open(Of Frm2Log1)().cmdOK.Enabled)
        Open(Of Frm2Log1)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm3Log2)() IsNot Nothing AndAlso Open(Of Frm3Log2)().cmdOK.Enabled)
        Open(Of Frm3Log2)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm4Afzender)() IsNot Nothing)
        Return Open(Of Frm4Afzender)()
    End Function

    ''' <summary>Goes on from the sender form with Volgende to the print screen.</summary>
    Public Function MaakAangifte() As Frm6PrLA
        TotAfzender().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm5Log3)() IsNot Nothing AndAlso Open(Of Frm5Log3)().cmdOK.Enabled)
        Open(Of Frm5Log3)().cmdOK.PerformClick()
        Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing)
        Return Open(Of Frm6PrLA)()
    End Function

    Public Function Xml() As String
        Return File.ReadAllText(Pad & Wg & Sep & "pensxml.tmp")
    End Function

    ''' <summary>A stand-in for an outside program that notes how it was started.</summary>
    Public Sub Programma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$0 $@"" >> " & Pad & "gestart.txt" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub

    ''' <summary>The filled rows of the print table whose first cell is kop.</summary>
    Public Function Tabel(prla As Frm6PrLA, kop As String) As String()()
        Dim t = prla.CP.Body.Children.OfType(Of C1.C1Preview.RenderTable).First(Function(r) r.Cells(0, 0).Text = kop)
        Return Enumerable.Range(0, 20).Select(Function(r) Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(r, c).Text, "").Trim).ToArray) _
                         .Where(Function(rij) rij.Any(Function(s) s <> "")).ToArray
    End Function
End Module
