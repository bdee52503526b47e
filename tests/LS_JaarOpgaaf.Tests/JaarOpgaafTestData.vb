Imports System.Reflection

''' <summary>
''' A data folder with employer 001 and employees 0001 Jansen (two slips) and 0002 Bakker (one
''' slip, no e-mail address), the chooser as the program opens it, and answers to the dialogs the
''' program shows while a test clicks through it.
''' </summary>
Public Module JaarOpgaafTestData
    Public Getoond As New List(Of String)
    Private antwoorden As New Queue(Of Object)
    Private WithEvents klok As Timer
    Private behandeld As New HashSet(Of Form)

    Public Function MaakWerkgever() As String
        For Each f As Form In Application.OpenForms.OfType(Of Form)().ToList() : f.Dispose() : Next
        Dim map As String = MaakDataMap()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        instellingen.ReadFile()
        gebruiker.loginNaam = ""
        StarterAlGedaan = False : quitingApplication = False
        alleWerkNemers = False : alleenZonderEmail = False : NulOverslaan = False : listJaarOpgaveGegevens.Clear()
        File.WriteAllText(map & "DEXWG.KOP", """001 Proef BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        Regels("001/001wg.dat", 950, {1, "Proef BV"}, {2, "Kerkweg"}, {3, "1"}, {4, "1000 AA"}, {5, "Amsterdam"}, {10, "wg@example.org"},
               {12, "123456789L01"}, {17, "101"}, {36, map}, {44, "SendSlipMethod=Norratec"})
        File.Copy(map & "MASLK.FIX", map & "001/001LK.dat")
        File.WriteAllText(map & "001/001emdex.dat", """0001 Jansen""" & vbCrLf & """0002 Bakker""" & vbCrLf)
        Werknemer("0001", {1, "Jansen"}, {26, "jansen@example.org"}, {30, "Jan"})
        Werknemer("0002", {1, "Bakker"}, {26, ""}, {30, "Bob"})
        Slips("0001", "31/01/2024", "29/02/2024")
        Slips("0002", "31/01/2024")
        Return map
    End Function

    Public Sub Werknemer(nr As String, ParamArray velden()() As Object)
        File.Copy(Pad & "masEmp.fix", Pad & "001/001EM" & nr & ".dat", True)
        Regels("001/001EM" & nr & ".dat", 0, {2, "J."}, {3, "Dorpsstraat"}, {4, "12"}, {5, "1234 AB"}, {6, "Utrecht"}, {9, "111222333"},
               {10, "15/03/1980"}, {11, "1M"}, {14, "01/01/2020"}, {60, "1"}, {61, "01/01/2024"}, {68, "0"})
        Regels("001/001EM" & nr & ".dat", 0, velden)
    End Sub

    ''' <summary>Per slip: wage 3000,40 counted for tax, Zvw and social insurance; tax withheld 500,30.</summary>
    Private Sub Slips(nr As String, ParamArray datums() As String)
        Dim regels As New List(Of String)
        For Each datum In datums
            Dim slip = Enumerable.Repeat(New String(";"c, 14), 21).ToArray
            slip(0) = "STARTSLIP;" & CInt(Mid(datum, 4, 2)) & ";" & datum & New String(";"c, 12)
            slip(5) = ";;;;3000.40" & New String(";"c, 10)
            slip(18) = ";111" & New String(";"c, 13)
            slip(19) = "410;;-500.30" & New String(";"c, 12)
            slip(20) = "EINDESLIP" & New String(";"c, 14)
            regels.AddRange(slip)
        Next
        File.WriteAllLines(Pad & "001/001SL" & nr & ".dat", regels)
    End Sub

    ''' <summary>Sets lines of a file in the data folder (a new file of n lines when n > 0), quoted.</summary>
    Public Sub Regels(naam As String, n As Integer, ParamArray velden()() As Object)
        Dim r As String() = If(n > 0, Enumerable.Repeat("""""", n).ToArray, File.ReadAllLines(Pad & naam))
        For Each v In velden : r(CInt(v(0)) - 1) = """" & CStr(v(1)) & """" : Next
        File.WriteAllLines(Pad & naam, r)
    End Sub

    ''' <summary>The chooser as the program starts it, on employer 001.</summary>
    Public Function Kies() As frm_KiesWerknemer
        Dim kiesScherm As frm_KiesWerknemer = LS_JaarOpgaaf.My.MyProject.Forms.frm_KiesWerknemer
        kiesScherm.Show()
        Return kiesScherm
    End Function

    ''' <summary>Opens the print form for employee nr ("" = all), runs actie on it and closes it.</summary>
    Public Sub Print(nr As String, actie As Action(Of frm_Print), ParamArray daarna As Object())
        Dim kiesScherm As frm_KiesWerknemer = Kies()
        Antwoord(New Object() {CType(Sub(f As Form)
                            actie(DirectCast(f, frm_Print))
                            f.Close()
                        End Sub, Action(Of Form))}.Concat(daarna).ToArray)
        If nr = "" Then
            kiesScherm.cmd_PrintAll.PerformClick()
        Else
            kiesScherm.lst_WerkNemers.SelectedIndex = kiesScherm.lst_WerkNemers.Items.IndexOf(nr & " " & If(nr = "0001", "Jansen", "Bakker"))
            kiesScherm.cmd_Print.PerformClick()
        End If
    End Sub

    ''' <summary>The filled cells of a table of the preview document, by name, row by row.</summary>
    Public Function Tabel(p As frm_Print, naam As String) As String()
        Dim t As C1.C1Preview.RenderTable = New ReportFunctions().FindTable(p.cpp_PrintPreview.Document, naam)
        Dim cellen = DirectCast(t.Cells.GetType().GetField("Cells", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(t.Cells), Dictionary(Of Point, C1.C1Preview.TableCell))
        Return cellen.OrderBy(Function(c) c.Key.Y).ThenBy(Function(c) c.Key.X).Select(Function(c) c.Value.Text).Where(Function(s) s <> "").ToArray
    End Function

    ''' <summary>
    ''' Answers the next modal dialogs in order: a text clicks the button with that text (a text
    ''' box, if any, gets it typed first and OK), a Sub(dialog) acts on the dialog; a dialog beyond
    ''' them is closed.
    ''' </summary>
    Public Sub Antwoord(ParamArray keuzes As Object())
        Getoond.Clear() : behandeld.Clear()
        antwoorden = New Queue(Of Object)(keuzes)
        If klok IsNot Nothing Then klok.Dispose()
        klok = New Timer With {.Interval = 50}
        klok.Start()
        Application.DoEvents()
    End Sub

    ''' <summary>Fills the file dialog with this path and confirms it.</summary>
    Public Function Bestand(pad As String) As Action(Of Form)
        Return Sub(dialoog)
                   Alle(Of ComboBox)(dialoog).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = pad
                   Knop(dialoog, "Save").PerformClick()
               End Sub
    End Function

    Private Sub klok_Tick(sender As Object, e As EventArgs) Handles klok.Tick
        Dim dialoog As Form = Application.OpenForms.OfType(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialoog Is Nothing OrElse Not behandeld.Add(dialoog) Then Exit Sub
        Dim tekst As FieldInfo = dialoog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Getoond.Add(If(tekst Is Nothing, dialoog.Text, CStr(tekst.GetValue(dialoog))))
        Dim keuze As Object = If(antwoorden.Count > 0, antwoorden.Dequeue(), Nothing)
        dialoog.BeginInvoke(New Action(
            Sub()
                If TypeOf keuze Is Action(Of Form) Then
                    DirectCast(keuze, Action(Of Form))(dialoog)
                ElseIf keuze Is Nothing Then
                    dialoog.Close()
                Else
                    Dim invoer As TextBox = Alle(Of TextBox)(dialoog).FirstOrDefault(Function(t) t.Visible AndAlso t.Enabled)
                    Dim b As Button = Knop(dialoog, CStr(keuze))
                    If invoer IsNot Nothing AndAlso b Is Nothing Then invoer.Text = CStr(keuze) : b = Knop(dialoog, "OK")
                    b.PerformClick()
                End If
            End Sub))
    End Sub

    Private Function Knop(dialoog As Form, tekst As String) As Button
        Return Alle(Of Button)(dialoog).FirstOrDefault(Function(b) b.Text.Replace("&", "").Equals(tekst, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function Alle(Of T As Control)(c As Control) As List(Of T)
        Dim lijst As New List(Of T)
        For Each kind As Control In c.Controls
            If TypeOf kind Is T Then lijst.Add(DirectCast(kind, T))
            lijst.AddRange(Alle(Of T)(kind))
        Next
        Return lijst
    End Function
End Module
