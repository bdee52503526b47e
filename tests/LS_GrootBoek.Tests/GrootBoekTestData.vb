''' <summary>
''' A data folder with employer 001 whose ledger files are copies of the master (as WgMut makes
''' them), and helpers that use the forms as a user does (after the approach of the Journaal tests).
''' </summary>
Public Module GrootBoekTestData
    Public Const Wg As String = "001"
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Public Function MaakWerkgever() As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        StarterAlGedaan = True : masterMuteer = False : Gezien.Clear()   ' StartAltijd reads the exe's version year, the runner's here
        File.WriteAllText(map & "DEXWG.KOP", "001 Bakkerij Test" & vbCrLf & "002 Garage Test" & vbCrLf)
        Directory.CreateDirectory(map & Wg)
        Dim wgDat = Enumerable.Repeat("", 950).ToArray
        wgDat(0) = "Bakkerij Test" : wgDat(9) = "wg@test.example" : wgDat(35) = map : wgDat(43) = "SendSlipMethod=EmailWithPdf"
        File.WriteAllLines(map & Wg & Sep & Wg & "wg.dat", wgDat)
        File.Copy(map & "MASGRT.FIX", map & Wg & Sep & Wg & "grt.dat")
        File.Copy(map & "MASGRT2.FIX", map & Wg & Sep & Wg & "grt2.dat")
        GeneralFunctions.instellingen.ReadFile()
        Return map
    End Function

    ''' <summary>Shows the start window and opens employer 001.</summary>
    Public Function OpenWerkgever() As frm_GrootBoek
        Dim kies As New frm_KiesWerkGever : kies.Show()
        kies.lst_WerkGevers.SelectedIndex = 0
        Antwoord(Sub() kies.cmd_Openen.PerformClick())
        Return Scherm(Of frm_GrootBoek)()
    End Function

    Public Function Scherm(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Runs actie and answers each modal window as it opens: an Action(Of Form) is run on it, a
    ''' file dialog gets the next text typed and confirmed, a message box gets the button named by
    ''' the next text or is closed. Gezien keeps the title and text of each message.
    ''' </summary>
    Public Sub Antwoord(actie As Action, ParamArray antwoorden() As Object)
        Dim rij As New Queue(Of Object)(antwoorden)
        Dim bezig As Form = Nothing, fout As Exception = Nothing
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                Dim venster = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(v) v.Modal)
                If venster Is Nothing OrElse venster Is bezig Then Return
                Dim volgende = If(rij.Count > 0, rij.Peek, Nothing)
                Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim invoer = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                Dim knop = Alle(venster).OfType(Of Button).FirstOrDefault(Function(b) TypeOf volgende Is String AndAlso b.Text.Replace("&", "") = CStr(volgende))
                If TypeOf volgende Is Action(Of Form) Then
                    rij.Dequeue() : bezig = venster
                    venster.BeginInvoke(Sub()
                                            Try
                                                DirectCast(volgende, Action(Of Form))(venster)
                                            Catch ex As Exception
                                                fout = ex : venster.Close()
                                            End Try
                                            bezig = Nothing
                                        End Sub)
                ElseIf tekst IsNot Nothing Then
                    Gezien.Add(venster.Text & ": " & CStr(tekst.GetValue(venster)))
                    If knop IsNot Nothing Then rij.Dequeue() : knop.PerformClick() Else venster.Close()
                ElseIf invoer IsNot Nothing AndAlso TypeOf volgende Is String Then
                    invoer.Text = CStr(rij.Dequeue())
                    If venster.AcceptButton IsNot Nothing Then venster.AcceptButton.PerformClick() Else venster.Close()
                End If
            End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            klok.Dispose()
        End Try
        If fout IsNot Nothing Then Throw fout
    End Sub

    Private Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function

    ''' <summary>The cell texts of the first row under the header of a table in the print document.</summary>
    Public Function EersteRij(f As frm_GrootboekPrinten, naam As String) As String()
        Dim doc = CType(GetType(frm_GrootboekPrinten).GetField("report", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), C1.C1Preview.C1PrintDocument)
        Dim t = New ReportFunctions().FindTable(doc, naam)
        Return {t.Cells(1, 0).Text, t.Cells(1, 1).Text}
    End Function
End Module
