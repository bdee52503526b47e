''' <summary>
''' A data folder with employers 001 (the dismissed Pietersen, then Jansen) and 002 (Bakker), and
''' the chooser opened as a user does: the retired-module message closed, the code typed.
''' </summary>
Public Module ExportTestHulp
    ''' <summary>The answer typed at the code prompt.</summary>
    Public Code As String

    Public Sub MaakWerkgevers()
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        instellingen.ReadFile()
        StarterAlGedaan = False : quitingApplication = False : Gezien.Clear()
        SelLaatste = 0 : ReDim Selx(1000) : NmDemo = False : Code = "42587"
        File.WriteAllText(map & "DEXWG.KOP", """001 Proef BV""" & vbCrLf & """002 Tweede BV""" & vbCrLf)
        Werkgever("001", "Proef BV")
        Werkgever("002", "Tweede BV")
        Werknemer("001", "0003", "Pietersen", "1", "2V0001")
        Werknemer("001", "0001", "Jansen", "0", "1M0001")
        Werknemer("002", "0002", "Bakker", "0", "1M0001")
    End Sub

    Private Sub Werkgever(nr As String, naam As String)
        Directory.CreateDirectory(Pad & nr)
        Dim regels = File.ReadAllLines(Pad & "ALGEMEEN.BRA")
        regels(0) = """" & naam & """" : regels(2) = """12-A""" : regels(24) = """1234 - Proef-cao"""
        File.WriteAllLines(Pad & nr & "/" & nr & "wg.dat", regels)
        File.Copy(Pad & "MASLK.FIX", Pad & nr & "/" & nr & "LK.dat")
        File.Copy(Pad & "MASRESER.FIX", Pad & nr & "/" & nr & "RESER.DAT")
        File.WriteAllText(Pad & nr & "/" & nr & "emdex.dat", "")
    End Sub

    Private Sub Werknemer(wg As String, nr As String, naam As String, ontslag As String, stand As String)
        Dim regels = File.ReadAllLines(Pad & "masEmp.fix")
        For Each v In {(1, naam), (2, "J.        van"), (4, "7 B"), (7, "NL - Nederland"), (11, stand), (18, ontslag), (93, "32"), (92, "4"), (111, "NNN  0000000000000001250")}
            regels(v.Item1 - 1) = """" & v.Item2 & """"
        Next
        File.WriteAllLines(Pad & wg & "/" & wg & "EM" & nr & ".dat", regels)
        File.AppendAllText(Pad & wg & "/" & wg & "emdex.dat", """" & nr & " " & naam & """" & vbCrLf)
    End Sub

    ''' <summary>The chooser after its start, with Code as the answer to the code prompt.</summary>
    Public Function Kiezer() As frm_KiesWerkGever
        ' The program's own instance: its main form, and the one that frm_Export shows again.
        Dim kies = Global.LS_ExportNmbrs.My.MyProject.Forms.frm_KiesWerkGever
        ' The retired module quits after its message; the test keeps the chooser open past that quit,
        ' so the code prompt and the screens after it can be reached.
        Dim blijf As FormClosingEventHandler = Sub(s, e) e.Cancel = True
        AddHandler kies.FormClosing, blijf
        MetInvoer(Code, Sub() kies.Show())
        RemoveHandler kies.FormClosing, blijf
        Return kies
    End Function

    ''' <summary>The export screen for the given employers, opened from the chooser.</summary>
    Public Function ExportScherm(ParamArray wgs As String()) As frm_Export
        Dim kies = Kiezer()
        For Each w In wgs
            kies.lstWgs.SelectedItem = w
            kies.cmdVoegToe.PerformClick()
        Next
        kies.cmd_OK.PerformClick()
        Return Application.OpenForms.OfType(Of frm_Export)().Last()
    End Function

    ''' <summary>Runs actie; a dialog with a text field and an OK button gets tekst, any other is closed.</summary>
    Public Sub MetInvoer(tekst As String, actie As Action)
        Dim klok As New Timer With {.Interval = 50}
        AddHandler klok.Tick,
            Sub()
                For Each venster In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Modal).ToList
                    Gezien.Add(venster.Text & ": " & If(venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(venster), ""))
                    Dim naam = If(Alle(venster).OfType(Of TextBox).FirstOrDefault, Alle(venster).LastOrDefault(Function(c) c.GetType Is GetType(ComboBox)))
                    If naam IsNot Nothing AndAlso venster.AcceptButton IsNot Nothing Then
                        naam.Text = tekst : venster.AcceptButton.PerformClick()
                    Else
                        venster.Close()
                    End If
                Next
            End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
            Application.DoEvents()
        Finally
            klok.Dispose()
        End Try
    End Sub

    Private Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function
End Module
