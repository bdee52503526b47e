Imports LS_LoonStaat

''' <summary>
''' A data folder with one employer (001) with two employees; employee 0001 has a January and a
''' February payslip that each hold a salary line (101), an employee and an employer pension line
''' (201, 701, deduction block 1) and a holiday reservation (951). Helpers use the forms as a user does.
''' </summary>
Public Module LoonStaatTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever() As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")   ' dates are dd/MM/yyyy
        StarterAlGedaan = False : Gezien.Clear() : listLoonCodesSelected.Clear() : LoonStaatGeneral.quitingApplication = False
        alleenMutaties = False : alleenBoekingenPerLoonCode = False : alleenDiverseGegevens = False : alleenReserveringen = False
        Zet("instel.kop", 13, """/KNO255/""")                                                 ' button colour
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Werkgever Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim w As String = Wg & Sep & Wg
        Schrijf(w & "wg.dat", 950, {1, "Werkgever Test"}, {10, "wg@test.example"}, {27, "12"}, {28, "31/12"}, {36, map},
                {40, New String("0"c, 40)}, {50, "Pensioen"}, {51, "J"})
        File.WriteAllText(map & w & "emdex.dat", "0001 Jansen" & vbCrLf & "0002 Pietersen" & vbCrLf)
        Schrijf(w & "EM0001.dat", 211, {1, "Jansen"}, {37, "1"}, {41, "0;0;0;0;0;0;0;0;0"}, {43, "17;100;;;;;;0;0;0;0"})
        Schrijf(w & "EM0002.dat", 211, {1, "Pietersen"}, {37, "1"}, {41, "0;0;0;0;0;0;0;0;0"}, {43, "17;100;;;;;;0;0;0;0"})
        ' Flags of a wage code: 4 and 9 pay in money, 10 ordinary wage.
        File.WriteAllLines(map & w & "LK.dat", Enumerable.Range(100, 100).Select(
            Function(c) c & ";" & If(c = 101, "Salaris", If(c = 102, "Overwerk", "")) & ";1;0000100001J00000000000000000000;0;;0;2"))
        Schrijf(w & "RESER.DAT", 270, {2, "Vakantiegeld"}, {9, "1"})
        Dim slips As New List(Of String)
        For Each dag In {"31/01/2024", "29/02/2024"}
            Dim bon = Enumerable.Repeat(New String(";"c, 14), 24).ToArray
            bon(0) = "STARTSLIP;" & CInt(Mid(dag, 4, 2)) & ";" & dag & ";;Afd A;;;;;;;;;;"
            bon(1) = "1110000;;;;;;;;;;;;;;"                               ' SL(2,1) tax table: white, with discount
            bon(2) = ";;21;;2500;;;;;;;;;;"                                ' SL(3,3) days, SL(3,5) net
            bon(4) = ";1;;160;;;;;;;;;;;"                                  ' SL(5,2) NumIV, SL(5,4) hours
            bon(5) = ";;;;3000;;;;;;;;;;"                                  ' SL(6,5) wage
            bon(16) = ";;;0000;;;;;;;;;;;"                                 ' SL(17,4) discounts
            bon(18) = ";1111;;;;;;;;;;;;;"                                 ' SL(19,2) wage flags
            bon(19) = "101;;3000;160;1000000000;;;;;;;;;;"                 ' salary, in base 1
            bon(20) = "201;;-50;;0000000000;;;;;;;;;;"                     ' employee pension
            bon(21) = "701;;80;;0000000000;;;;;;;;;;"                      ' employer pension
            bon(22) = "951;;120;;0000000000;;;;;;;;;;"                     ' holiday pay build-up
            bon(23) = "EINDESLIP;;;;;;;;;;;;;;"
            slips.AddRange(bon)
        Next
        File.WriteAllLines(map & w & "SL0001.dat", slips)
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
    ''' Runs actie and answers each modal window as it opens: the wage-code dialog is confirmed with
    ''' the codes it proposes, an input or file dialog gets the next answer typed and confirmed, a
    ''' message box is closed. Gezien keeps the title and text of each.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As String)
        Dim rij As New Queue(Of String)(antwoorden)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    If TypeOf venster Is frm_03LoonCodes Then CType(venster, frm_03LoonCodes).cmd_Ok.PerformClick() : Continue For
                    Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                    Dim invoer = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                    If invoer IsNot Nothing AndAlso rij.Count > 0 Then
                        invoer.Text = rij.Dequeue()
                        If venster.AcceptButton IsNot Nothing Then venster.AcceptButton.PerformClick() Else venster.Close()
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

    ''' <summary>Starts the program's main form.</summary>
    Public Function Hoofdscherm() As frm_03KiesWerkNemer
        Dim hoofd = LS_LoonStaat.My.MyProject.Forms.frm_03KiesWerkNemer
        hoofd.Show() : Wacht(Function() hoofd.Visible)
        Return hoofd
    End Function

    ''' <summary>
    ''' Starts the main form and goes on to the period screen for one or all employees. The test
    ''' runner's command line holds no list number, so a list (73-76) is chosen as SetParameters
    ''' does for it.
    ''' </summary>
    Public Function KiesPeriode(alleWerkNemers As Boolean, Optional lijst As String = "") As frm_03KeuzePeriode
        Dim hoofd = Hoofdscherm()
        If lijst <> "" Then
            blokLoonStaatWettelijk = False : OnthoudArgument = lijst
            Select Case lijst
                Case "73" : alleenMutaties = True : blokMutaties = True
                Case "74" : alleenBoekingenPerLoonCode = True : blokLoonCodes = True
                Case "75" : alleenDiverseGegevens = True : blokDiversen = True
                Case "76" : alleenReserveringen = True : blokReserveringen = True
            End Select
        End If
        If alleWerkNemers Then hoofd.cmd_MeerWerkNemers.PerformClick() Else hoofd.cmd_EenWerkNemer.PerformClick()
        Wacht(Function() Open(Of frm_03KeuzePeriode)() IsNot Nothing)
        Return Open(Of frm_03KeuzePeriode)()
    End Function

    ''' <summary>Clicks Printen and returns the preview's document.</summary>
    Public Function Print(kp As frm_03KeuzePeriode) As C1.C1Preview.C1PrintDocument
        kp.cmd_Printen.PerformClick()
        Return CType(Open(Of frm_03PrintLoonStaat)()?.cpp_PrintPreview.Document, C1.C1Preview.C1PrintDocument)
    End Function

    ''' <summary>The cell texts of a table of the document, row by row up to two empty rows.</summary>
    Public Function Tabel(doc As C1.C1Preview.C1PrintDocument, naam As String) As String()()
        Dim t = doc.Body.Children.OfType(Of C1.C1Preview.RenderTable).First(Function(r) r.Name = naam)
        Dim rij = Function(r As Integer) Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(r, c).Text, "")).ToArray
        Dim rijen As New List(Of String())
        Do Until rij(rijen.Count).All(Function(s) s = "") AndAlso rij(rijen.Count + 1).All(Function(s) s = "")
            rijen.Add(rij(rijen.Count))
        Loop
        Return rijen.ToArray
    End Function
End Module
