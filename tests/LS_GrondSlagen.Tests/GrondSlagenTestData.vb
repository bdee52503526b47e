Imports LS_GrondSlagen

''' <summary>
''' A data folder with one employer (001, deduction block 1 "Pensioen") and two employees; 0001 has a
''' January and a February payslip, each with an employee (201) and an employer (701) pension line on
''' a base of 3000 and 21 days. Helpers drive the forms as a user does.
''' </summary>
Public Module GrondSlagenTestData
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever() As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        StarterAlGedaan = False : Gezien.Clear() : GrondSlagenGeneral.quitingApplication = False
        File.WriteAllText(map & "DEXWG.KOP", "001 Werkgever Test" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        Dim w As String = map & "001" & Sep & "001"
        Dim wg = Enumerable.Repeat("", 950).ToArray
        wg(0) = "Werkgever Test" : wg(9) = "wg@test.example" : wg(26) = "12" : wg(27) = "31/12" : wg(35) = map
        wg(39) = New String("0"c, 40) : wg(49) = "Pensioen" : wg(50) = "J"
        File.WriteAllLines(w & "wg.dat", wg)
        File.WriteAllText(w & "emdex.dat", "0001 Jansen" & vbCrLf & "0002 Pietersen" & vbCrLf)
        File.WriteAllLines(w & "LK.dat", Enumerable.Range(100, 100).Select(Function(c) c & ";;1;0000100001N00000000000000000000;0;;0;2"))
        Dim slips As New List(Of String)
        For Each dag In {"31/01/2024", "29/02/2024"}
            Dim bon = Enumerable.Repeat(New String(";"c, 14), 22).ToArray
            bon(0) = "STARTSLIP;" & CInt(Mid(dag, 4, 2)) & ";" & dag & ";;;;;;;;;;;;"
            bon(1) = ";;;" & New String("0"c, 61) & ";;;;;;;;;;;"                 ' SL(2,4) pension buy-in flags: none
            bon(17) = ";;;;;;;21;;;;;;;"                                   ' SL(18,8) days
            bon(19) = "201;3000;-50;;;;;;;;;;;;"                           ' employee pension
            bon(20) = "701;3000;80;;;;;;;;;;;;"                            ' employer pension
            bon(21) = "EINDESLIP;;;;;;;;;;;;;;"
            slips.AddRange(bon)
        Next
        File.WriteAllLines(w & "SL0001.dat", slips)
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    Public Function Wacht(klaar As Func(Of Boolean)) As Boolean
        Dim tot As Date = Now.AddSeconds(30)
        Do Until klaar() OrElse Now > tot
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop
        Return klaar()
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>Starts the main form, chooses the employer with Open and returns the range screen.</summary>
    Public Function KiesPeriode() As frm_KeuzePeriode
        Dim hoofd = LS_GrondSlagen.My.MyProject.Forms.frm_KiesWerkGever
        hoofd.Show() : Wacht(Function() hoofd.Visible)
        hoofd.cmd_Open.PerformClick()
        Wacht(Function() Open(Of frm_KeuzePeriode)() IsNot Nothing)
        Return Open(Of frm_KeuzePeriode)()
    End Function

    ''' <summary>Clicks Printen and returns the print form (Nothing when it did not open).</summary>
    Public Function Print(kp As frm_KeuzePeriode) As frm_PrintGrondSlag
        kp.cmd_Printen.PerformClick()
        Return Open(Of frm_PrintGrondSlag)()
    End Function

    ''' <summary>The cell texts of a table of the print form's document, up to the first empty row.</summary>
    Public Function Tabel(pf As frm_PrintGrondSlag, naam As String) As String()()
        Dim doc = CType(pf.cpp_PrintPreview.Document, C1.C1Preview.C1PrintDocument)
        Dim t = doc.Body.Children.OfType(Of C1.C1Preview.RenderTable).First(Function(r) r.Name = naam)
        Dim rij = Function(r As Integer) Enumerable.Range(0, t.Cols.Count).Select(Function(c) If(t.Cells(r, c).Text, "")).ToArray
        Dim rijen As New List(Of String())
        Do Until rij(rijen.Count).All(Function(s) s = "")
            rijen.Add(rij(rijen.Count))
        Loop
        Return rijen.Skip(1).ToArray                                                         ' row 0 holds the headers
    End Function
End Module
