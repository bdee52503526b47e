''' <summary>
''' A data folder with one painters' employer (001, UVI 056) and one employee (0001) with a January
''' and a February payslip, and helpers that go through the wizard's screens as a user does.
''' </summary>
Public Module PloDivTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever(Optional keuze As String = "67") As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")   ' dates are dd/MM/yyyy
        PloBas.StarterAlGedaan = False : PloBas.Inzender = 0 : DemoVersie = False : Gezien.Clear()
        Zet("instel.kop", 10, """" & keuze & """") : Zet("instel.kop", 13, """/KNO255/""")   ' keuzeMenu and button colour, as the menu sets them
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Schilder Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg) : Directory.CreateDirectory(map & "uit")
        Dim w As String = Wg & Sep & Wg
        Schrijf(w & "wg.dat", 950, {1, "Schilder Test"}, {10, "wg@test.example"}, {12, "1112.22.333.L.01"},
                {13, If(keuze = "67", "056-000000123456", "001-000012340000")}, {14, "056"}, {18, "38"},
                {21, File.ReadAllLines(map & "ALGEMEEN.BRA")(20).Replace("""", "")}, {36, map}, {44, "SendSlipMethod=EmailWithPdf"})
        Zet("licgeg.kop", 15, "987654321")                                          ' AO sender number, kept by the main program
        File.WriteAllText(map & w & "emdex.dat", "0001 Jansen" & vbCrLf)
        Schrijf(w & "EM0001.dat", 211, {1, "Jansen"}, {2, "J."}, {3, "Dorpsstraat"}, {4, "12a"}, {5, "1234 AB"}, {6, "Utrecht"}, {7, "NEDERLAND"}, {11, "1M"},
                {9, "111222333"}, {10, "15/03/1980"}, {14, "01/01/2020"}, {41, "0;0;0;0;0;0;0;0;0"}, {43, "56;100;;;;;;0;0;0;0"}, {70, "15"})
        File.WriteAllLines(map & w & "LK.dat", Enumerable.Range(100, 100).Select(Function(c) "Loon;1;" & c & ";0;0;Loon;0;2"))
        Dim slips As New List(Of String)
        For Each dag As String In {"31/01/2024", "28/02/2024"}
            Dim slip = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
            slip(0) = "STARTSLIP;" & CInt(Mid(dag, 4, 2)) & ";" & dag & ";;;;;;1;;;;;;"
            slip(2) = ";;20;;;;;;;;;;;;"                                  ' SL(3,3): days
            slip(6) = ";3000;;;;;;;;;;;;;"                                ' SL(7,2): insured wage
            slip(19) = "101;3000;3000;;;;;;;;;;;;"
            slip(20) = "EINDESLIP;;;;;;;;;;;;;;"
            slips.AddRange(slip)
        Next
        File.WriteAllLines(map & w & "SL0001.dat", slips)
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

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
    ''' Runs actie and answers each modal window as it opens: a file dialog gets the next answer
    ''' typed and confirmed, a message box gets the button named by the next answer or is closed.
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

    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(60)
        Do Until klaar() OrElse Now > tot
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop
        Return klaar()
    End Function

    ''' <summary>The visible form of type T, once it shows.</summary>
    Public Function Scherm(Of T As Form)() As T
        Wacht(Function() Application.OpenForms.OfType(Of T).Any(Function(f) f.Visible))
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>Starts the program and goes from the main form to the BSN check list.</summary>
    Public Function BsnLijst() As Frm2PrSofiCheck
        Dim hoofd As New FrmPloKies : hoofd.Show()
        hoofd.cmd_Volgende.PerformClick()
        Return Scherm(Of Frm2PrSofiCheck)()
    End Function

    ''' <summary>Own numbers, employer 001, sender as licence holder, target folder "uit": up to the overview.</summary>
    Public Function Overzicht() As Frm7Overzicht
        BsnLijst().CmdVolgende.PerformClick()
        If Application.OpenForms.OfType(Of Frm3EigenNrs).Any(Function(f) f.Visible) Then
            Dim nrs = Scherm(Of Frm3EigenNrs)()
            nrs.MebEigenLBnr.Text = "1112.22.333.L.01" : nrs.TxtGuoInzNr.Text = "987654321"
            nrs.cmd_Volgende.PerformClick()
        End If
        Scherm(Of Frm4SelectWg)().cmd_Volgende.PerformClick()
        Scherm(Of Frm50Inzender)().cmd_Volgende.PerformClick()
        Dim adres = Scherm(Of Frm51Adres)()
        adres.txtAdres.Text = "Kerkstraat 1" : adres.txtWpl.Text = "1234 AB Utrecht"
        adres.cmd_Volgende.PerformClick()
        Dim bestem = Scherm(Of Frm6Bestem)()
        bestem.txtBestem.Text = Pad & "uit\"
        bestem.cmd_Volgende.PerformClick()
        Return Scherm(Of Frm7Overzicht)()
    End Function

    ''' <summary>Goes through the wizard with period number perNr and builds the file.</summary>
    Public Function Maak(Optional perNr As String = "2") As Frm9Maak
        Overzicht().cmd_Volgende.PerformClick()
        Dim tijdvak = Scherm(Of Frm8Tijdvak)()
        tijdvak.txtPerNr.Text = perNr
        tijdvak.cmd_Volgende.PerformClick()
        Dim maken = Scherm(Of Frm9Maak)()
        maken.cmdStart.PerformClick()
        Return maken
    End Function

    ''' <summary>The lines of the file that was made.</summary>
    Public Function Regels() As String()
        Return File.ReadAllLines(PloBas.DoelPadNaam)
    End Function

    ''' <summary>The rows of every table of a print document, as their cell texts.</summary>
    Public Function Cellen(cp As C1.C1Preview.C1PrintDocument) As List(Of String())
        Dim rijen As New List(Of String())
        For Each t In cp.Body.Children.OfType(Of C1.C1Preview.RenderTable)
            For r As Integer = 0 To 500
                Dim rij = Enumerable.Range(0, t.Cols.Count).Select(Function(c) Trim(If(t.Cells(r, c).Text, ""))).ToArray
                If rij.All(Function(x) x = "") Then Exit For
                rijen.Add(rij)
            Next
        Next
        Return rijen
    End Function

    ''' <summary>A stand-in for an outside program that notes how it was started.</summary>
    Public Sub Programma(naam As String)
        File.WriteAllText(Pad & naam, "#!/bin/sh" & vbLf & "echo ""$0 $@"" >> " & Pad & "gestart.txt" & vbLf)
        Process.Start("chmod", "+x " & Pad & naam).WaitForExit()
    End Sub
End Module
