''' <summary>
''' The rules the jobs rest on: the licence count, the in-use mark, the BSN, IBAN and date checks of
''' the employee form (its SelnoDor boxes) and the save that they block.
''' </summary>
Public Class RegelTests
    Inherits WerkNemerTest

    ''' <summary>
    ''' At 49 existing employees the new one gets number 50 and its record 001EM0050.dat is made. At
    ''' 50 the licence refuses, and 001EM0051.dat must stay absent.
    ''' </summary>
    <Theory>
    <InlineData(49, "U maakt nu werknemer 50", True)>
    <InlineData(50, "U kunt met deze licentie maximaal 50 werknemers aanmaken.", False)>
    Public Sub Nieuw_DeLicentieTeltDeWerknemers(aantal As Integer, melding As String, gemaakt As Boolean)
        ' This overwrites the index that the base class filled with Jansen, so it holds exactly
        ' aantal lines and the next number is aantal + 1.
        File.WriteAllLines(Pad & "001/001emdex.dat", Enumerable.Range(1, aantal).Select(Function(i) """" & i.ToString("0000") & " Werknemer"""))
        Antwoord("OK", "Aanmaken")
        KiesScherm().cmd_Nieuw.PerformClick()
        Assert.StartsWith(melding, Getoond(0))
        Assert.Equal(gemaakt, File.Exists(Pad & "001/001EM" & (aantal + 1).ToString("0000") & ".dat"))
    End Sub

    <Fact>
    Public Sub Openen_EenWerknemerDieAlOpenStaatVraagtEerst()
        ' Putting the record's path in OPENBEST.FIX marks employee 0001 as in use before the
        ' chooser opens it. The "No" answer declines, so no employee form may be open afterwards.
        File.WriteAllText(Pad & "OPENBEST.FIX", Pad & "001\001EM0001.dat" & vbCrLf)
        Antwoord("No")
        KiesScherm().cmd_Openen.PerformClick()
        Assert.Contains("is al geopend", Getoond.Single())
        Assert.Empty(Application.OpenForms.OfType(Of frm_WerkNemer)())
    End Sub

    <Fact>
    Public Sub Bsn_EenOngeldigNummerWordtGeweigerd()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Antwoord("No")
        Verlaat(wn, wn.lgs_BsnNummer, "123456789")
        Assert.StartsWith("Geen geldig BSN", Getoond.Single())
        Assert.True(wn.lgs_BsnNummer.IsEmpty)
    End Sub

    <Fact>
    Public Sub Iban_GeeftDeBicOfBlokkeertHetBewaren()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Verlaat(wn, wn.lgs_Netto1RekNr, "NL91ABNA0417164300")
        Assert.Equal("ABNANL2A", wn.txt_Netto1Bic.Text)
        ' Changing one check digit of the same IBAN makes it invalid, which both shows the message
        ' and clears the BIC.
        Verlaat(wn, wn.lgs_Netto1RekNr, "NL92ABNA0417164300")
        Assert.Equal({"Geen geldige IBAN"}, Getoond)
        Assert.Equal("", wn.txt_Netto1Bic.Text)
        Verlaat(wn, wn.lgs_Netto1RekNr, "NL91ABNA0417164300")
        wn.txt_Netto1Bic.Text = ""
        Antwoord()
        wn.cmd_Terug.PerformClick()
        Assert.Equal("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", Getoond.Single())
        Assert.Equal("", File.ReadAllLines(Pad & "001/001EM0001.dat")(15).Trim(""""c).Trim)
    End Sub

    <Theory>
    <InlineData("lgs_DatumInDienst", "01-01-2026", "Datum in dienst jaartal klopt niet.")>
    <InlineData("lgs_DatumInDienst", "01-01-1899", "Datum in dienst kan niet eerder dan 1900 zijn")>
    <InlineData("lgs_DatumUitDienst", "31-12-2023", "Datum uit dienst moet zijn op of na datum in dienst. Vul anders 00/00/0000 in.")>
    Public Sub Datum_BuitenDeGrenzenGeeftEenMelding(veld As String, datum As String, melding As String)
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        ' Controls.Find searches the nested tab pages by name. The exit date 31-12-2023 lies one
        ' day before the start date 01/01/2024 that MaakWerknemer writes.
        Verlaat(wn, wn.Controls.Find(veld, True).Single(), datum)
        Assert.Equal(melding, Getoond.Single())
    End Sub

    <Fact>
    Public Sub Bewaren_ZonderDatumInDienstWordtGeweigerd()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Verlaat(wn, wn.lgs_DatumInDienst, "")
        wn.txt_AchterNaam.Text = "Anders"
        wn.cmd_Terug.PerformClick()
        Assert.Equal("Veld 'Datum in dienst' is verplicht.", Getoond.Single())
        Assert.Equal("Jansen", File.ReadAllLines(Pad & "001/001EM0001.dat")(0).Trim(""""c))
    End Sub

    <Fact>
    Public Sub Sluiten_ZonderDatumInDienstBewaartNiets()
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Verlaat(wn, wn.lgs_DatumInDienst, "")
        wn.txt_AchterNaam.Text = "Anders"
        ' Closing the form runs the same check as Terug and leaves the record untouched.
        wn.Close()
        Assert.Equal("Veld 'Datum in dienst' is verplicht.", Getoond.Single())
        Assert.Equal("Jansen", File.ReadAllLines(Pad & "001/001EM0001.dat")(0).Trim(""""c))
    End Sub

    <Fact>
    Public Sub DertigProcent_NeeNaSlipsZetHetVinkjeTerug()
        ' An empty slip file for employee 0001 makes a 30% change bring its warning. The answers
        ' are OK and then No, and the No must undo the tick.
        File.WriteAllText(Pad & "001/001SL0001.dat", "")
        Dim wn As frm_WerkNemer = OpenWerknemer("0001")
        Antwoord("OK", "No")
        wn.chk_Nedeco.Checked = True
        ' Passing the box's own text leaves it unchanged. The call only moves focus through the
        ' box so that its leave handling runs.
        Verlaat(wn, wn.chk_Nedeco, wn.chk_Nedeco.Text)
        Assert.StartsWith("U wijzigt 30%-regeling", Getoond.Last())
        Assert.False(wn.chk_Nedeco.Checked)
    End Sub

    ''' <summary>Types the value into the box and leaves it, as the user does.</summary>
    Private Shared Sub Verlaat(wn As frm_WerkNemer, vak As Control, waarde As String)
        ' Selects every tab page between the box and the form so the box can take focus. The loop
        ' climbs until it reaches wn, so the box must sit inside wn.
        Dim ouder As Control = vak.Parent
        Do Until ouder Is wn
            If TypeOf ouder Is TabPage Then DirectCast(ouder.Parent, TabControl).SelectedTab = DirectCast(ouder, TabPage)
            ouder = ouder.Parent
        Loop
        wn.ActiveControl = vak
        vak.Text = waarde
        ' Moving focus away from the box is what makes it run its leave checks.
        wn.ActiveControl = wn.txt_AchterNaam
    End Sub
End Class
