Imports System.Reflection

''' <summary>
''' Test help: a data folder with employer 001 and its employees, and answers to the dialogs the
''' program shows while a test clicks through it.
''' </summary>
Public Module WerkNemerTestHulp
    ''' <summary>The texts of the dialogs that were shown, in order.</summary>
    Public Getoond As New List(Of String)
    Private antwoorden As New Queue(Of Object)
    Private WithEvents klok As Timer
    Private ReadOnly behandeld As New HashSet(Of Form)

    Public Sub MaakWerkgever()
        Dim map As String = SelnoDorTestData.MaakDataMap()
        instellingen.ReadFile()
        ' The colours of the buttons as the main program writes them for its first user.
        instellingen.KnoppenHoofdmenu = "H100/B100/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO123456/"
        ' As a new process: the chooser runs StartAltijd and Starter again, no copy is under way.
        StarterAlGedaan = False
        ArbeidsVerhouding2 = False
        File.WriteAllText(map & "DEXWG.KOP", """001 Proef BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        Regels("001wg.dat", 950, Function(i) If(i = 1, "Proef BV", If(i = 21, "0", "")))
        Regels("001LK.DAT", 100, Function(i) String.Format("{0}"";""Looncode {1}"";""1"";""{2}"";""0"";""Looncode {1}"";""0"";""2", i - 1, 99 + i, New String("0"c, 30)))
        Regels("001RESER.DAT", 270, Function(i) "")
        Regels("001Afd.dat", 150, Function(i) "")
        File.WriteAllText(map & "001/001emdex.dat", "")
    End Sub

    ''' <summary>
    ''' A complete employee as the form saves one: the master record with a surname, BSN, start
    ''' date, tax credit, contract, hours and last year's wage.
    ''' </summary>
    Public Sub MaakWerknemer(nr As String, naam As String)
        File.Copy(Pad & "masEmp.fix", Pad & "001/001EM" & nr & ".dat")
        For Each v In {(1, naam), (9, "111222333"), (14, "01/01/2024"), (41, "0;1;0;0;0;0;0;0;0;0;1;0"), (60, "1"), (61, "01/01"), (93, "40.00"), (108, "30000.00")}
            Veld("001EM" & nr & ".dat", v.Item1, v.Item2)
        Next
        File.Copy(Pad & "masRTB.fix", Pad & "001/001TE" & nr & ".dat")
        File.WriteAllText(Pad & "001/001LK" & nr & ".dat", "")
        File.AppendAllText(Pad & "001/001emdex.dat", """" & nr & " " & naam & """" & vbCrLf)
    End Sub

    ''' <summary>Sets field nr of a record of employer 001 (001wg.dat, 001EM0001.dat ...).</summary>
    Public Sub Veld(bestand As String, nr As Integer, waarde As String)
        Dim regels As String() = File.ReadAllLines(Pad & "001/" & bestand)
        regels(nr - 1) = """" & waarde & """"
        File.WriteAllLines(Pad & "001/" & bestand, regels)
    End Sub

    Private Sub Regels(naam As String, aantal As Integer, regel As Func(Of Integer, String))
        File.WriteAllLines(Pad & "001/" & naam, Enumerable.Range(1, aantal).Select(Function(i) """" & regel(i) & """"))
    End Sub

    ''' <summary>The chooser as the program starts it, on employer 001.</summary>
    Public Function KiesScherm() As frm_KiesWerknemer
        Dim kies As frm_KiesWerknemer = LS_WerkNemer.My.MyProject.Forms.frm_KiesWerknemer
        kies.Show()
        Return kies
    End Function

    ''' <summary>The employee form on employee nr, opened from the chooser.</summary>
    Public Function OpenWerknemer(nr As String) As frm_WerkNemer
        Dim kies As frm_KiesWerknemer = KiesScherm()
        kies.txt_Zoek.Text = nr
        kies.cmd_Openen.PerformClick()
        Return Open(Of frm_WerkNemer)()
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ''' <summary>
    ''' Answers the next modal dialogs in order: a text clicks the button with that text, a
    ''' Sub(dialog) acts on the dialog itself; a dialog beyond them gets its first button.
    ''' </summary>
    Public Sub Antwoord(ParamArray keuzes As Object())
        Getoond.Clear()
        behandeld.Clear()
        antwoorden = New Queue(Of Object)(keuzes)
        If klok IsNot Nothing Then klok.Dispose()
        klok = New Timer With {.Interval = 50}
        klok.Start()
    End Sub

    ''' <summary>Fills the file dialog with this path and confirms it.</summary>
    Public Function Bestand(pad As String) As Action(Of Form)
        Return Sub(dialoog)
                   Alle(Of ComboBox)(dialoog).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = pad
                   Klik(dialoog, "Open", "Save")
               End Sub
    End Function

    Private Sub klok_Tick(sender As Object, e As EventArgs) Handles klok.Tick
        Dim dialoog As Form = Application.OpenForms.OfType(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialoog Is Nothing OrElse Not behandeld.Add(dialoog) Then Exit Sub
        Dim tekst As FieldInfo = dialoog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Getoond.Add(If(tekst Is Nothing, dialoog.Text, CStr(tekst.GetValue(dialoog))))
        Dim keuze As Object = If(antwoorden.Count > 0, antwoorden.Dequeue(), "")
        Dim actie As [Delegate] = If(TryCast(keuze, [Delegate]), New Action(Of Form)(Sub(d) Klik(d, CStr(keuze))))
        ' Run after this tick ends: a timer does not tick again while its handler runs.
        dialoog.BeginInvoke(New Action(Sub()
                                           Try
                                               actie.DynamicInvoke(dialoog)
                                           Catch ex As Exception
                                               Getoond.Add("(fout: " & ex.InnerException.Message & ")")
                                               dialoog.Close()
                                           End Try
                                       End Sub))
    End Sub

    Private Sub Klik(dialoog As Form, ParamArray teksten As String())
        Dim knoppen As List(Of Button) = Alle(Of Button)(dialoog).Where(Function(b) b.Visible).ToList()
        Dim knop As Button = If(knoppen.FirstOrDefault(Function(b) teksten.Contains(b.Text.Replace("&", ""))), knoppen.First())
        dialoog.ActiveControl = knop
        knop.PerformClick()
    End Sub

    Private Function Alle(Of T As Control)(c As Control) As List(Of T)
        Dim lijst As New List(Of T)
        For Each kind As Control In c.Controls
            If TypeOf kind Is T Then lijst.Add(DirectCast(kind, T))
            lijst.AddRange(Alle(Of T)(kind))
        Next
        Return lijst
    End Function
End Module

''' <summary>
''' A test on a fresh data folder with employer 001 and employee 0001 (Jansen); the forms it leaves
''' open are closed after it, without their closing checks.
''' </summary>
Public MustInherit Class WerkNemerTest
    Implements IDisposable

    Protected Sub New()
        MaakWerkgever()
        MaakWerknemer("0001", "Jansen")
        Antwoord()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.OfType(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub
End Class
