''' <summary>
''' A data folder with one employer (001) whose first deduction links to fund 4 of fondsen.fix, two
''' employees (0001 with bookings in periods 1 and 3, 0002 without), and a runner that starts
''' instell.exe's Sub Main for a keuzeMenu value and works its forms as a user does.
''' </summary>
Public Module InstellTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar
    Public ReadOnly W As String = Wg & Sep & Wg

    Public Function MaakWerkgever() As String
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        Gezien.Clear() : Sectlaatste = 0
        Zet("instel.kop", 13, """/KNO255/""")
        Dim fondsen = File.ReadAllLines(map & "fondsen.fix").ToList
        fondsen.Insert(3, "4;PGB pensioen;2024;PGB*;16322.00;137800.00;15.5;8.25;J;*;*;21;PGBP;x;HK=003;J;;;*;*;*;*;0;")
        File.WriteAllLines(map & "fondsen.fix", fondsen)
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Werkgever Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim wgRegels = File.ReadAllLines(map & "ALGEMEEN.BRA")
        wgRegels(0) = "Werkgever Test" : wgRegels(9) = "wg@test.example" : wgRegels(49) = "Pensioen" : wgRegels(50) = "J" : wgRegels(72) = "4"
        File.WriteAllLines(map & W & "wg.dat", wgRegels)
        File.WriteAllText(map & W & "emdex.dat", "0001 Jansen, J." & vbCrLf & "0002 Pietersen, P." & vbCrLf)
        For Each nr In {"0001", "0002"}
            Dim em = Enumerable.Repeat("", 211).ToArray
            em(0) = If(nr = "0001", "Jansen", "Pietersen") : em(29) = Left(em(0), 1) & "." : em(9) = "15/03/1980" : em(210) = "01/03/2024"
            em(40) = "0;0;0;0;0;0;0;0;0" : em(42) = "17;100;;;;;;0;0;0;0"
            File.WriteAllLines(map & W & "EM" & nr & ".dat", em)
        Next
        File.WriteAllLines(map & W & "SL0001.dat", {"STARTSLIP;1;31/01/2024;;;;;;1;;;;;;", "EINDESLIP;;;;;;;;;;;;;;",
                                                    "STARTSLIP;3;31/03/2024;;;;;;2;;;;;;", "EINDESLIP;;;;;;;;;;;;;;"})
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    ''' <summary>Sets line n (from 1) of a file in the data folder.</summary>
    Public Sub Zet(bestand As String, n As Integer, waarde As String)
        Dim regels = File.ReadAllLines(Pad & bestand)
        regels(n - 1) = waarde
        File.WriteAllLines(Pad & bestand, regels)
    End Sub

    ''' <summary>A step of a run: once a visible form of type T is open (and als holds), actie is done on it.</summary>
    Public Function Stap(Of T As Form)(actie As Action(Of T), Optional als As Func(Of Boolean) = Nothing) As KeyValuePair(Of Func(Of Boolean), Action)
        Return New KeyValuePair(Of Func(Of Boolean), Action)(Function() Open(Of T)() IsNot Nothing AndAlso (als Is Nothing OrElse als()), Sub() actie(Open(Of T)()))
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Starts Sub Main as the main menu does (keuzeMenu saved in instel.kop) and does the steps in
    ''' turn. Message boxes, input and file dialogs get the next answer (a button text, or text to
    ''' type and confirm) or are closed; Gezien keeps their title and text. The program is ended
    ''' when all steps are done.
    ''' </summary>
    Public Sub Draai(keuze As String, stappen As KeyValuePair(Of Func(Of Boolean), Action)(), ParamArray antwoorden() As String)
        Dim rij As New Queue(Of String)(antwoorden)
        Dim volgende As Integer, bezig As Integer, einde As Date = Now.AddSeconds(60), fout As Exception = Nothing
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal AndAlso v.GetType.Assembly IsNot GetType(frm_Reorg).Assembly).ToList
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim invoer = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                    Dim knop = Alle(venster).OfType(Of Button).FirstOrDefault(Function(b) rij.Count > 0 AndAlso b.Text.Replace("&", "") = rij.Peek)
                    If knop IsNot Nothing Then
                        rij.Dequeue() : knop.PerformClick()
                    ElseIf invoer IsNot Nothing AndAlso rij.Count > 0 Then
                        invoer.Text = rij.Dequeue()
                        If venster.AcceptButton IsNot Nothing Then venster.AcceptButton.PerformClick() Else Alle(venster).OfType(Of Button).First(Function(b) b.Text.Replace("&", "").ToUpper = "OK").PerformClick()
                    Else
                        venster.Close()
                    End If
                    Return
                Next
                Dim eigenDialogen = Application.OpenForms.Cast(Of Form).Count(Function(v) v.Modal)
                If volgende < stappen.Length AndAlso bezig <= eigenDialogen AndAlso stappen(volgende).Key.Invoke() Then
                    ' the step runs from the message queue, so the timer keeps answering its dialogs
                    Dim actie = stappen(volgende).Value
                    volgende += 1 : bezig += 1
                    Dim stap As Action = Sub()
                                             Try
                                                 actie()
                                             Catch ex As Exception
                                                 fout = ex
                                             End Try
                                             bezig -= 1
                                         End Sub
                    Application.OpenForms.Cast(Of Form).Last(Function(v) v.Visible).BeginInvoke(stap)
                ElseIf (volgende = stappen.Length AndAlso bezig = 0) OrElse Now > einde Then
                    klok.Stop() : Sluit() : Application.Exit()
                End If
            End Sub
        instellingen.keuzeMenu = keuze
        instellingen.WriteFile(gebruiker)
        StarterAlGedaan = False : quitingApplication = False : emailGemaakt = False
        klok.Start()
        Application.DoEvents()   ' takes off a quit that an earlier error report left on the queue
        Try
            InstellingenAlgemeen.Main()
        Finally
            klok.Dispose() : Sluit()
        End Try
        If fout IsNot Nothing Then Throw fout
        Assert.True(volgende = stappen.Length AndAlso Now <= einde, "stap " & volgende & " niet bereikt: " & String.Join(" | ", Gezien))
    End Sub

    ''' <summary>Closes every window without its closing events, as the program ending does.</summary>
    Private Sub Sluit()
        For Each venster In Application.OpenForms.Cast(Of Form).Reverse.ToList : venster.Dispose() : Next
    End Sub

    Public Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function

    ''' <summary>The cell texts of the report table whose first header cell is kop, up to two empty rows.</summary>
    Public Function Tabel(document As C1.C1Preview.C1PrintDocument, kop As String) As String()()
        Dim t = document.Body.Children.OfType(Of C1.C1Preview.RenderTable).First(Function(r) r.Cells(0, 0).Text = kop)
        Dim rijen As New List(Of String())
        Do
            Dim rij = Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(rijen.Count, c).Text, "")).ToArray
            If rij.All(Function(s) s = "") AndAlso Enumerable.Range(0, t.Cols.Count).All(Function(c) If(t.Cells(rijen.Count + 1, c).Text, "") = "") Then Return rijen.ToArray
            rijen.Add(rij)
        Loop
    End Function

    ''' <summary>A stand-in for an outside program that notes how it was started.</summary>
    Public Sub Programma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$0 $@"" >> " & Pad & "gestart.txt" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub
End Module
