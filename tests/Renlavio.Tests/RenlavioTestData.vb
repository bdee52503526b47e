''' <summary>
''' A data folder with one RENLAVIO employer (001, Bouw) and one employee (0001) with a January
''' booking that holds a RENLAVIO-PPA-B pension line, and helpers that drive the forms as a user.
''' </summary>
Public Module RenlavioTestData
    Public Const Wg As String = "001"

    Public Function MaakWerkgever() As String
        Dim map As String = MaakDataMap()
        Dim instel() As String = File.ReadAllLines(map & "instel.kop")
        instel(9) = """70""" : instel(12) = """/KNO255/"""          ' keuzeMenu Bouw as the menu sets it
        File.WriteAllLines(map & "instel.kop", instel)
        Dim lic() As String = File.ReadAllLines(map & "licgeg.kop")
        lic(17) = map : lic(23) = "1234567"                         ' LicGeg(18) and LicGeg(24)
        File.WriteAllLines(map & "licgeg.kop", lic)
        File.WriteAllText(map & "DEXWG.KOP", Wg & " Bouwbedrijf Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim w As String = map & Wg & Path.DirectorySeparatorChar & Wg
        Schrijf(w & "wg.dat", 950, {1, "Bouwbedrijf Test"}, {12, "123456789L01"}, {13, "003-000001234567"}, {14, "003"},
                {36, map & "xml"}, {44, "SendSlipMethod=EmailWithPdf"}, {51, "J"}, {52, "RENLAVIO-PPA-B"}, {73, "2"})
        File.WriteAllText(w & "emdex.dat", "0001 Jansen" & vbCrLf)
        Schrijf(w & "EM0001.dat", 211, {1, "Jansen"}, {2, "J."}, {3, "Dorpsstraat"}, {4, "12"}, {5, "1234 AB"}, {6, "Utrecht"},
                {7, "NEDERLAND"}, {9, "111222333"}, {10, "15/03/1980"}, {11, "1M"}, {14, "01/01/2020"}, {37, "1"}, {40, "1"},
                {41, "0;0;0;0;0;0;0;0;0"}, {42, "0"}, {43, "17;100;;;;;;0;0;0;0"}, {70, "15"}, {94, "0"}, {95, "0"})
        Dim lk(99) As String
        For i = 0 To 99 : lk(i) = "Loon;1;" & (100 + i) & ";0;0;Loon;0;2" : Next
        File.WriteAllLines(w & "LK.dat", lk)
        File.WriteAllLines(w & "RESER.DAT", Enumerable.Repeat("", 270))
        Dim slip(20) As String
        For i = 1 To 19 : slip(i) = New String(";"c, 14) : Next
        slip(0) = "STARTSLIP;1;31/01/2024;;;;;;1;;;;;;"
        slip(1) = ";;Maand;;;;;;;;;;;;"
        slip(5) = ";;;;3000;;;;;;;;;;"                               ' SL(6,5): wage
        slip(17) = ";15/03/1980;;;;;;;;;;;;;"                        ' SL(18,2): birth date
        slip(18) = ";1111;;;;;;;;;;;;;"                              ' SL(19,2): wage flags
        slip(19) = "210;3000;-50.00;;;01/01/2024;;23;160;2500;;;;;RENLAVIO-PPA-B"
        File.WriteAllLines(w & "SL0001.dat", slip.Concat({"EINDESLIP;;;;;;;;;;;;;;"}))
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    ''' <summary>Writes a file of n lines with the given (line number, value) pairs, the rest empty.</summary>
    Private Sub Schrijf(bestand As String, n As Integer, ParamArray velden()() As Object)
        Dim regels(n - 1) As String
        For Each v In velden : regels(CInt(v(0)) - 1) = CStr(v(1)) : Next
        File.WriteAllLines(bestand, regels.Select(Function(r) If(r, "")))
    End Sub

    ''' <summary>
    ''' Processes window messages until the condition holds or 60 seconds have passed. The newest
    ''' window is activated, as a window manager does (Xvfb has none).
    ''' </summary>
    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(60)
        Do Until klaar() OrElse Now > tot
            Dim nieuwste = Application.OpenForms.Cast(Of Form).LastOrDefault
            If nieuwste IsNot Nothing AndAlso nieuwste.Visible AndAlso Form.ActiveForm IsNot nieuwste Then nieuwste.Activate()
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop
        Return klaar()
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    Public Sub Klik(form As Form, knop As String)
        CType(form.Controls.Find(knop, True)(0), Button).PerformClick()
    End Sub
End Module
