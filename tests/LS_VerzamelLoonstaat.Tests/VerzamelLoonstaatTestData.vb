Imports LS_VerzamelLoonstaat

''' <summary>
''' A data folder with one employer (001), without WG(43) flags (days in the year from algperc.fix),
''' and two employees: 0001 with a January and a February payslip (21 days, 160 hours, 3000 wage
''' and 123,45 pension each, department 1), 0002 starting 01/07 without payslips. Helpers use the
''' forms as a user does.
''' </summary>
Public Module VerzamelLoonstaatTestData
    Public Const Wg As String = "001"
    Public ReadOnly WgDat As String = Wg & Path.DirectorySeparatorChar & Wg & "wg.dat"

    Public Sub MaakWerkgever()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        VLperiodeKeuze = False : keuzePeriode = False : keuzeTijdvak = False : periodeVan = 0 : tijdvakVan = Nothing
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Werkgever Test" & vbCrLf)
        Dim w As String = Wg & Path.DirectorySeparatorChar & Wg
        Directory.CreateDirectory(map & Wg)
        Schrijf(WgDat, 950, {1, "Werkgever Test"}, {10, "wg@test.example"}, {12, "123456789L01"}, {14, "001 Sector"}, {18, "40"},
                {27, "12"}, {28, "31/12"}, {36, map}, {40, New String("0"c, 40)}, {44, "SendSlipMethod=EmailWithPdf"})
        Schrijf(w & "Afd.dat", 150, {1, "Afd A"})
        File.WriteAllLines(map & w & "LK.dat", Enumerable.Range(100, 100).Select(
            Function(c) c & ";" & If(c = 101, "Salaris", "") & ";1;0000100001J00000000000000000000;0;;0;2"))
        File.WriteAllText(map & w & "emdex.dat", "0001 Jansen" & vbCrLf & "0002 Pietersen" & vbCrLf)
        Schrijf(w & "EM0001.dat", 211, {1, "Jansen"}, {2, "J."}, {9, "123456782"}, {10, "01/01/1980"}, {11, "1M"}, {14, "01/01/2020"},
                {19, "00/00/0000"}, {41, "0;0;0;0;0;0;0;0;0"}, {43, "17;100;;;;;;0;0;0;0"})
        Schrijf(w & "EM0002.dat", 211, {1, "Pietersen"}, {2, "P."}, {11, "1V"}, {14, "01/07/2024"}, {19, "00/00/0000"},
                {41, "0;0;0;0;0;0;0;0;0"}, {43, "17;100;;;;;;0;0;0;0"})
        Dim slips As New List(Of String)
        For Each dag In {"31/01/2024", "29/02/2024"}
            Dim bon = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
            bon(0) = "STARTSLIP;" & CInt(Mid(dag, 4, 2)) & ";" & dag & ";;1;;;;" & CInt(Mid(dag, 4, 2)) & ";;;;;;"   ' SL(1,5) department
            bon(1) = ";;;10;;;;;;;;;;;"                              ' SL(2,4) pension PI0 counts
            bon(2) = ";;21;;;;;;;;;;;;"                              ' SL(3,3) days
            bon(4) = ";;;160;;;;;;;;;;;"                             ' SL(5,4) hours
            bon(5) = ";;;;3000;;;;;;;;;;"                            ' SL(6,5) wage
            bon(14) = ";;1;;0;;;;;;;;;;"                             ' SL(15,3) part-time, SL(15,5)
            bon(15) = ";;PI0=0000012345;;;;;;;;;;;;"                 ' SL(16,3) pension 123,45
            bon(18) = ";1001;;;;;;;;;;;;;"                           ' SL(19,2) taxable and SVW wage
            bon(19) = "101;;3000;160;;;;;;;;;;;"                     ' salary, paid in money
            bon(20) = "EINDESLIP;;;;;;;;;;;;;;"
            slips.AddRange(bon)
        Next
        File.WriteAllLines(map & w & "SL0001.dat", slips)
        GeneralFunctions.instellingen.ReadFile()
    End Sub

    ''' <summary>Writes a file of n lines holding the given (line number, value) pairs.</summary>
    Private Sub Schrijf(bestand As String, n As Integer, ParamArray velden()() As Object)
        File.WriteAllLines(Pad & bestand, Enumerable.Repeat("", n))
        For Each v In velden : Zet(bestand, CInt(v(0)), CStr(v(1))) : Next
    End Sub

    Public Sub Zet(bestand As String, n As Integer, waarde As String)
        Dim regels = File.ReadAllLines(Pad & bestand)
        regels(n - 1) = waarde
        File.WriteAllLines(Pad & bestand, regels)
    End Sub

    ''' <summary>
    ''' Runs actie and answers each modal window as it opens: a password form or file dialog gets
    ''' the next answer (an Action(Of Form), or a text typed and confirmed), a message box is closed.
    ''' Gezien keeps the title and text of each. A common dialog is answered after half a second:
    ''' Mono's file dialog reads its folder on a worker thread, which fails on a dialog closed before.
    ''' </summary>
    Public Sub MetAntwoorden(actie As Action, ParamArray antwoorden() As Object)
        Dim rij As New Queue(Of Object)(antwoorden)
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
                    If invoer Is Nothing OrElse rij.Count = 0 Then venster.Close() : Continue For
                    Dim antwoord = rij.Dequeue()
                    If TypeOf antwoord Is Action(Of Form) Then CType(antwoord, Action(Of Form))(venster) : Continue For
                    invoer.Text = CStr(antwoord)
                    If venster.AcceptButton IsNot Nothing Then venster.AcceptButton.PerformClick() Else venster.Close()
                Next
            End Sub
        Application.DoEvents()                                                    ' a quit message left by ErPres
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

    ''' <summary>Starts the main form, picks the employer and goes on to the period screen.</summary>
    Public Function KiesPeriode() As frm_04KeuzePeriode
        Dim hoofd As New frm_04KiesWerkgever
        hoofd.Show()
        hoofd.cmd_Ok.PerformClick()
        Return Open(Of frm_04KeuzePeriode)()
    End Function

    ''' <summary>Makes the choices on the period screen, clicks Printen and returns the preview.</summary>
    Public Function Verzamelloonstaat(keuze As Action(Of frm_04KeuzePeriode), ParamArray antwoorden() As Object) As frm_04Print
        MetAntwoorden(Sub()
                          Dim kp = KiesPeriode()
                          keuze?.Invoke(kp)
                          kp.cmd_Printen.PerformClick()
                      End Sub, antwoorden)
        Return Open(Of frm_04Print)()
    End Function

    ''' <summary>Row r of the statement's table.</summary>
    Public Function Rij(pr As frm_04Print, r As Integer) As String()
        Dim t = CType(pr.cpp_PrintPreview.Document, C1.C1Preview.C1PrintDocument).Body.Children.OfType(Of C1.C1Preview.RenderTable).Single
        Return Enumerable.Range(0, 14).Select(Function(c) If(t.Cells(r, c).Text, "")).ToArray
    End Function
End Module
