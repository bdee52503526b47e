''' <summary>The rules and refusals the jobs rest on.</summary>
<Collection("Wgmut")>
Public Class RegelTests
    ''' <summary>
    ''' Writes DEXWG.KOP with `aantal` quoted entries and reloads it through LeesWgDex, so the
    ''' chooser sees exactly that many administrations; for example, aantal 3 gives "001 Werkgever
    ''' 1" up to "003 Werkgever 3".
    ''' </summary>
    Private Shared Sub Index(aantal As Integer)
        File.WriteAllLines(Pad & "DEXWG.KOP", Enumerable.Range(1, aantal).Select(Function(i) """" & i.ToString("000") & " Werkgever " & i & """"))
        LeesWgDex()
    End Sub

    <Fact>
    Public Sub Nieuw_LicentieTotTwintigAdministraties()
        Gestart()
        Index(19)
        Kies.Show()
        Klik(Kies.cmdNwe)
        ' Each seen message is cut at its first carriage return, so only the opening line of each
        ' warning is compared. With 19 administrations the license warns about number 20 and still
        ' opens the new-employer window.
        Assert.Equal({"Licentie LogiSal: U gaat administratie nummer 20 maken.", "Nieuwe werkgever: "}, Gezien.Select(Function(g) g.Split(ChrW(13))(0)))
        Index(20)
        Gezien.Clear()
        Klik(Kies.cmdNwe)
        ' At 20 administrations the same button gives only the refusal, and no new-employer window
        ' follows.
        Assert.Equal({"Licentie LogiSal: U kunt met deze licentie maximaal 20 administraties aanmaken."}, Gezien.Select(Function(g) g.Split(ChrW(13))(0)))
    End Sub

    <Fact>
    Public Sub Nieuw_NummerDrieLangEnUniekNaamEnBrancheVerplicht()
        Gestart()
        Kies.Show()
        ' The number dialog is passed with Verder. Then three numbers go through Maak in turn: one
        ' of two characters, 001 that Gestart already made, and 000. Each gives its own refusal,
        ' in that order.
        MetDialogen(Sub() Klik(Kies.cmdNwe), Sub(f) CType(f, FrmNweNr).cmdVerder.PerformClick())
        Gezien.Clear()
        For Each nr In {"12", "001", "000"}
            Kies.Getal1.Text = nr
            Klik(Kies.cmdMaak)
        Next
        Assert.Equal({"Invoercontrole: Vul eerst een nummer van 3 posities in.", "Nummercontrole: NUMMER IS NIET UNIEK", "Invoercontrole: Waarde nul is niet toegestaan."}, Gezien)
        ' The new-employer form is shown directly for 002. Aanmaken is clicked first without a
        ' name and then with a name but no branch.
        WgNr = "002"
        Dim nwe As New FrmNweWg
        nwe.Show()
        Klik(nwe.CmdMaak)
        nwe.TxtNaam.Text = "Zonder branche"
        Klik(nwe.CmdMaak)
        ' Skip(3) passes over the three number refusals gathered above. The missing 002 folder
        ' shows that neither refused attempt created anything on disk.
        Assert.Equal({"Nieuwe werkgever: Geef de naam van de werkgever.", "Nieuwe werkgever: Kies een branche."}, Gezien.Skip(3))
        Assert.False(Directory.Exists(Pad & "002"))
    End Sub

    <Fact>
    Public Sub Opslaan_ReserveringZonderLooncodeHoudtWerkgeverOpen()
        Gestart()
        ' Reservation 1 is switched on and given values in two of its later fields, but it has no
        ' wage code, so closing must report the fault.
        ZetRegel("001/001RESER.DAT", 1, "J")
        ZetRegel("001/001RESER.DAT", 9, "1") : ZetRegel("001/001RESER.DAT", 13, "W")
        Dim mut = OpenWerkgever("001")
        mut.txtStraat.Text = "Nieuwe straat"
        Sluit(Of frmWgMut)()
        Assert.StartsWith("Reservering : Fout in Reservering 1", Gezien.Single)
        ' The form stays open after the fault, and the changed street is not written: the second
        ' entry of 001WG.dat is still empty.
        Assert.NotNull(Open(Of frmWgMut)())
        Assert.Equal("", Regels("001/001WG.dat")(1))
    End Sub

    <Fact>
    Public Sub Opslaan_AndereWhkSectorVraagtTotNietMeerVragen()
        Gestart()
        Dim fondsen = File.ReadAllLines(Pad & "fondsen.fix").ToList
        ' A WHK fund for another sector is inserted before the last line of fondsen.fix and
        ' reloaded. The employer's fields are then set to match it, so closing the form asks about
        ' the sector.
        fondsen.Insert(fondsen.Count - 1, "4;WHK schoonmaak;;WNSWHK*;;;;;;;;;;;HK=018;;;;;;;;;")
        File.WriteAllLines(Pad & "fondsen.fix", fondsen)
        LeesFondsen2006()
        ZetRegel("001/001WG.dat", 380, "WHK") : ZetRegel("001/001WG.dat", 381, "J")
        ZetRegel("001/001WG.dat", 382, "WNSWHK*") : ZetRegel("001/001WG.dat", 403, "4")
        OpenWerkgever("001")
        MetDialogen(Sub() Open(Of frmWgMut)().Close(), Sub(f)
                                                             CType(f, frmNietMeerVragen).chkNietMeerVragen.Checked = True
                                                             Klik(CType(f, frmNietMeerVragen).cmdOk)
                                                         End Sub)
        ' Ticking "niet meer vragen" stores a 1 at character 47 (index 46) of entry 40 (index 39).
        ' That is why the second open and close below adds no new message.
        Assert.Equal("1", Regels("001/001WG.dat")(39).Substring(46, 1))
        Assert.StartsWith("Sector WHK", Gezien.Single)
        OpenWerkgever("001")
        Sluit(Of frmWgMut)()
        Assert.Single(Gezien)
    End Sub

    <Fact>
    Public Sub Herstel_WeigertDgaEnBijBoekingenMetAndereZvwPlek()
        Gestart()
        Werknemer()
        ' Copying ALGEMEEN.BRA as DGA.BRA makes a DGA template appear in the list. The employee
        ' added above and the ZVW value written at another place make both restore attempts
        ' refuse.
        File.Copy(Pad & "ALGEMEEN.BRA", Pad & "DGA.BRA")
        ZetRegel("001/001WG.dat", 412, "WNSZVW*")
        Kies.Show()
        Klik(Kies.cmdHerstel)
        Dim h As frmHerstel = Open(Of frmHerstel)()
        h.chkInh.Checked = True
        For Each sjabloon In {"DGA", "ALGEMEEN"}
            ' BraList is searched from 1 up to Bralaatste for the first entry that starts with the
            ' template name. The result minus one turns that 1-based position into the list box
            ' index.
            h.LstBra.SelectedIndex = Enumerable.Range(1, Bralaatste).First(Function(i) BraList(i, 1).StartsWith(sjabloon)) - 1
            Klik(h.CmdDoeHerstel)
        Next
        Assert.Equal({"DGA", "Herstellen niet toegestaan"}, Gezien.Select(Function(g) g.Split(":"c)(0)))
        ' ZetRegel counts from 1 and Regels from 0, so index 411 is the entry set above. It still
        ' holds the value, so neither refusal rewrote the file.
        Assert.Equal("WNSZVW*", Regels("001/001WG.dat")(411))
    End Sub
End Class
