''' <summary>
''' A started module on a fresh data folder with an empty employer 001 made as WgMut makes it, a
''' folder of payroll-tax-return messages, and the wizard steps clicked through as a user does.
''' </summary>
Public Module ImpDerdenTestData
    Public ReadOnly Sep As String = Path.DirectorySeparatorChar

    Friend Function F() As Global.ImpDerden.My.MyProject.MyForms
        Return Global.ImpDerden.My.MyProject.Forms
    End Function

    ''' <summary>Employer 001 (with one employee when gevuld) and the messages in Pad\xml; returns that folder.</summary>
    Public Function Gestart(gevuld As Boolean, ParamArray berichten() As String) As String
        For Each venster In Application.OpenForms.Cast(Of Form).ToList : venster.Dispose() : Next
        Gezien.Clear()
        Dim map As String = MaakDataMap()
        File.WriteAllText(map & "DEXWG.KOP", """001 Nieuw BV""" & vbCrLf)
        Directory.CreateDirectory(map & "001")
        Dim wg = File.ReadAllLines(map & "ALGEMEEN.BRA") : wg(0) = """Nieuw BV""" : wg(17) = """38"""
        File.WriteAllLines(map & "001" & Sep & "001wg.dat", wg)
        File.WriteAllText(map & "001" & Sep & "001emdex.dat", If(gevuld, """0001 Jansen""" & vbCrLf, ""))
        File.Copy(map & "masEmp.fix", map & "MASEMP.FIX", True)        ' the casing Frm7WgEmps reads
        Directory.CreateDirectory(map & "xml")
        For i = 0 To berichten.Length - 1
            File.WriteAllText(map & "xml" & Sep & "LA0" & (i + 1) & ".XML", berichten(i))
        Next
        instellingen.ReadFile()
        StartAltijd() : StartDezeModule() : StarterAlGedaan = True
        Return map & "xml"
    End Function

    ''' <summary>A message of employer lhNr with one income relation per employee (PersNr, SofiNr, SignNm, LnInGld).</summary>
    Public Function Bericht(lhNr As String, ParamArray werknemers()() As String) As String
        Dim t As New Text.StringBuilder
        t.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>").AppendLine("<Loonaangifte version=""1.0"">")
        t.AppendLine(" <Administratieve_eenheid>").AppendLine("  <LhNr>" & lhNr & "</LhNr>").AppendLine("  <NmIP>Derden BV</NmIP>")
        t.AppendLine("  <DatTdAanm>2024-02-05T10:00:00</DatTdAanm>").AppendLine("  <TijdvakAangifte>")
        t.AppendLine("   <DatAanvTv>2024-01-01</DatAanvTv>").AppendLine("   <DatEindTv>2024-01-31</DatEindTv>")
        For Each w In werknemers
            t.AppendLine("   <InkomstenverhoudingInitieel>").AppendLine("    <NumIV>1</NumIV>").AppendLine("    <PersNr>" & w(0) & "</PersNr>")
            t.AppendLine("    <DatAanv>2015-03-01</DatAanv>").AppendLine("    <CdAard>1</CdAard>").AppendLine("    <LbTab>010</LbTab>")
            t.AppendLine("    <SofiNr>" & w(1) & "</SofiNr>").AppendLine("    <Voorl>JP</Voorl>").AppendLine("    <SignNm>" & w(2) & "</SignNm>")
            t.AppendLine("    <Gebdat>1980-03-15</Gebdat>").AppendLine("    <Gesl>2</Gesl>").AppendLine("    <LnInGld>" & w(3) & "</LnInGld>")
            t.AppendLine("   </InkomstenverhoudingInitieel>")
        Next
        t.AppendLine("  </TijdvakAangifte>").AppendLine(" </Administratieve_eenheid>").AppendLine("</Loonaangifte>")
        Return t.ToString
    End Function

    Public Sub Klik(knop As Button)
        MetMeldingenDicht(Sub() knop.PerformClick())
        Application.DoEvents()
    End Sub

    ''' <summary>Start screen, then employer 001 chosen.</summary>
    Public Sub KiesWerkgever()
        F.Frm0Start.Show()
        Klik(F.Frm0Start.cmd_Volgende)
        Gezien.Clear()
        F.Frm1Wgkies.List1.SelectedIndex = F.Frm1Wgkies.List1.FindString("001")
        Klik(F.Frm1Wgkies.cmd_Volgende)
    End Sub

    ''' <summary>Month period, the message folder, every message selected; Frm5LAcontr then checks them.</summary>
    Public Sub KiesBerichten(map As String)
        F.Frm2Tijdvak.lstLaTv.SelectedIndex = 1
        Klik(F.Frm2Tijdvak.cmd_Volgende)
        F.Frm3MapLA.txtBron.Text = map
        Klik(F.Frm3MapLA.cmd_Volgende)
        Klik(F.Frm4Las.CmdSelectOm)
        Klik(F.Frm4Las.cmd_Volgende)
    End Sub

    ''' <summary>Options (cash wage code, numbers taken over), then Frm7WgEmps makes the employees.</summary>
    Public Sub Importeer(Optional looncode As String = "150", Optional nummersMee As Boolean = False)
        Klik(F.Frm5LAcontr.cmd_Volgende)
        F.Frm6Opties.ChkLK.Checked = True : F.Frm6Opties.TxtLk.Text = looncode
        F.Frm6Opties.ChkEmpNumMee.Checked = nummersMee
        Klik(F.Frm6Opties.cmd_Volgende)
    End Sub

    Public Function Regels(bestand As String) As String()
        Return File.ReadAllLines(Pad & "001" & Sep & bestand).Select(Function(r) r.Trim(""""c)).ToArray
    End Function
End Module
