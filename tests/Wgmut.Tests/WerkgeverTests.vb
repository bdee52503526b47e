''' <summary>The jobs of the employer module, each driven from the chooser as a user does.</summary>
<Collection("Wgmut")>
Public Class WerkgeverTests
    <Fact>
    Public Sub Openen_ToontWerkgeverEnMeldtBestandOpenOfInGebruik()
        Gestart()
        Dim mut As frmWgMut = OpenWerkgever("001")
        Assert.Equal("Demo BV", mut.txtNaam.Text)
        Assert.False(Kies.Visible)
        ' While the form is open, the data file's path is the only entry in openbest.fix, and the
        ' chooser is hidden. Closing the form empties the list again.
        Assert.EndsWith("001WG.dat", Regels("openbest.fix").Single)
        Sluit(Of frmWgMut)()
        Assert.Empty(Regels("openbest.fix"))
        ' In use elsewhere: the user is asked first, and No keeps it closed.
        File.WriteAllText(Pad & "OPENBEST.FIX", Pad & "001\001WG.dat" & vbCrLf)
        ' The file is listed as open already, so the user is asked first. Answering No leaves the
        ' employer closed, and the question is the only message.
        MetDialogen(Sub() OpenWerkgever("001"), Antwoord(DialogResult.No))
        Assert.Null(Open(Of frmWgMut)())
        Assert.Contains("al geopend", Gezien.Single)
    End Sub

    <Fact>
    Public Sub Nieuw_NummerVragenEnAanmaken()
        Gestart(metWerkgever:=False)
        Kies.Show()
        MetDialogen(Sub() Klik(Kies.cmdNwe), Sub(f) CType(f, FrmNweNr).cmdVerder.PerformClick())
        ' Open stays disabled while a new number is being asked for.
        Assert.False(Kies.CmdOpen.Enabled)
        Kies.Getal1.Text = "001"
        Klik(Kies.cmdMaak)
        Dim nwe As FrmNweWg = Open(Of FrmNweWg)()
        nwe.TxtNaam.Text = "Nieuw BV"
        nwe.LstBra.SelectedIndex = 0
        Klik(nwe.CmdMaak)
        Assert.Equal({"001 Nieuw BV"}, Regels("DEXWG.KOP"))
        Assert.Equal("001", Open(Of frmWgMut)().lblNr.Text)
        ' Every listed file must exist for 001 after Aanmaken. The department file is always
        ' created with 150 entries.
        For Each bestand In {"WG.dat", "afd.dat", "LK.DAT", "RESER.DAT", "GRT.DAT", "GRT2.DAT", "emdex.dat"}
            Assert.True(File.Exists(Pad & "001/001" & bestand), bestand)
        Next
        Assert.Equal(150, Regels("001/001afd.dat").Length)
        ' The only window seen is the new-employer dialog itself, whose message text is empty.
        Assert.Equal({"Nieuwe werkgever: "}, Gezien)
    End Sub
    <Fact>
    Public Sub Herstel_ZetInhoudingenEnLooncodesTerugNaarBranche()
        Gestart()
        ' One deduction entry and the first wage code are changed away from the template.
        ' Restoring both parts from the first template, answered with Yes, must undo both changes.
        ZetRegel("001/001WG.dat", 352, "WNSWHK*")
        ZetRegel("001/001LK.DAT", 1, "999;Eigen;1;0;0;Eigen;0;2")
        Kies.Show()
        Kies.lst_WerkGevers.SelectedIndex = 0
        Klik(Kies.cmdHerstel)
        Dim h As frmHerstel = Open(Of frmHerstel)()
        h.chkInh.Checked = True : h.ChkLK.Checked = True
        h.LstBra.SelectedIndex = 0
        MetDialogen(Sub() Klik(h.CmdDoeHerstel), Antwoord(DialogResult.Yes))
        ' The indexed Where keeps entries 0 and 351 only. The name survives the restore, and the
        ' changed deduction is back to the template's value.
        Assert.Equal({"Demo BV", "WNSWAOBASIS*"}, Regels("001/001WG.dat").Where(Function(r, i) i = 0 OrElse i = 351))
        ' The wage codes are replaced as a whole by MASLK.FIX, not merged with the edited code
        ' 999.
        Assert.Equal(Regels("MASLK.FIX"), Regels("001/001LK.DAT"))
        Assert.Contains(Gezien, Function(g) g.StartsWith("Werkgever hersteld"))
        Assert.True(Kies.Visible)
    End Sub

    <Fact>
    Public Sub Wijzigen_BewaartBijVolgendeEnVorige()
        Gestart()
        NieuweWerkgever("002", "Tweede BV")
        Dim mut As frmWgMut = OpenWerkgever("001")
        mut.txtStraat.Text = "Dorpsstraat"
        ' OnLeave is raised because the IBAN is only taken over when the field is left. The stored
        ' entry then ends with ABNANL2A.
        mut.lgs_Iban.AddValue("NL91ABNA0417164300") : Doe(mut.lgs_Iban, "OnLeave")
        ' Moving to the next employer (002) saves 001 first, without a question. Going back
        ' reloads the saved street, and no window appears at all.
        Klik(mut.CmdVolgnr)
        Assert.Equal("Dorpsstraat", Regels("001/001WG.dat")(1))
        Assert.EndsWith("ABNANL2A", Regels("001/001WG.dat")(10).Trim)
        Assert.Equal("Tweede BV", mut.txtNaam.Text)
        Klik(mut.CmdVorige)
        Assert.Equal("Dorpsstraat", mut.txtStraat.Text)
        Assert.Empty(Gezien)
    End Sub
    <Fact>
    Public Sub Aof_VraagtTariefEnZetInhoudingUitBijWerknemers()
        Gestart()
        Werknemer()
        ' With the AOF rate not set, closing asks about it. The queued answers are used in the
        ' order the windows open: Yes to the question, then in frmAdvanced the low rate and all
        ' employees off, then OK.
        ZetRegel("001/001WG.dat", 355, "Niet ingesteld")
        OpenWerkgever("001")
        MetDialogen(Sub() Open(Of frmWgMut)().Close(),
                    Antwoord(DialogResult.Yes),
                    Sub(f)
                        Dim adv = CType(f, frmAdvanced)
                        adv.rbWaoLaag.Checked = True
                        Klik(adv.CmdAlleEmpsUit)
                        adv.Close()
                    End Sub,
                    Antwoord(DialogResult.OK))
        ' After that sequence the form is still open. Only the second close stores "Laag".
        Assert.NotNull(Open(Of frmWgMut)())
        Sluit(Of frmWgMut)()
        Assert.Equal("Laag", Regels("001/001WG.dat")(354))
        Dim em = Regels("001/001EM0001.dat")
        ' Turning the rate off for all employees changes the 11th switch from 1 to 0 in the first
        ' of the two fields set by Werknemer, and gives the second field the same value.
        Assert.Equal("1111111111011111", em(93).Substring(0, 16))
        Assert.Equal(em(93), em(94))
    End Sub
    <Fact>
    Public Sub Loonaangifte_MaandNeemtDertienTijdvakkenUitDagenFix()
        Gestart()
        Dim mut = OpenWerkgever("001")
        ' Selecting another period and then the first one again makes the form take over the
        ' period data on close.
        mut.lstLaTv.SelectedIndex = 1
        mut.lstLaTv.SelectedIndex = 0
        Sluit(Of frmWgMut)()
        ' The stored value is "0" followed by 26 entries of DAGEN.FIX, joined together:
        ' Skip(39).Take(26) takes entries 40 to 65.
        Assert.Equal("0" & String.Concat(Regels("DAGEN.FIX").Skip(39).Take(26)), Regels("001/001WG.dat")(20))
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Afdeling_Grondslag_Tekst_Export_SchrijvenHunBestand()
        Gestart()
        Dim mut = OpenWerkgever("001")
        MetDialogen(Sub() Klik(mut.CmdAfd), Sub(f)
                                                  Dim a = CType(f, frmAfds)
                                                  ' OnClick on the first department selects the entry
                                                  ' that the typed name replaces. Each sub-form writes
                                                  ' its own file when closed.
                                                  a.LstAfd.SelectedIndex = 0 : Doe(a.LstAfd, "OnClick")
                                                  a.TxtAfd.Text = "Verkoop" : Klik(a.CmdAfdOk) : Klik(a.cmdExit)
                                              End Sub)
        MetDialogen(Sub() Klik(mut.cmdGrondies), Sub(f)
                                                       Dim g = CType(f, frmGrondies)
                                                       g.TxtNmGr1.Text = "Loon zonder toeslag" : Klik(g.CmdExit)
                                                   End Sub)
        MetDialogen(Sub() Klik(mut.cmdRTB), Sub(f)
                                                  CType(f, frmRTB).RTB.Text = "Afspraak met de klant"
                                                  f.Close()
                                              End Sub)
        ' FindStringExact finds the export package, and OnClick applies it as a mouse click would.
        ' The export form's format choice is stored with it.
        mut.LstBP.SelectedIndex = mut.LstBP.FindStringExact("EXACT") : Doe(mut.LstBP, "OnClick")
        MetDialogen(Sub() Klik(mut.CmdExport), Sub(f)
                                                     CType(f, frmExport).OptFormaat2.Checked = True
                                                     f.Close()
                                                 End Sub)
        Sluit(Of frmWgMut)()
        Dim afd = Regels("001/001afd.dat")
        Assert.Equal("Verkoop", afd(0))
        ' Entries 101 to 104 of the department file hold the package, an empty field, 4, and the
        ' chosen format 2.
        Assert.Equal({"EXACT", "", "4", "2"}, afd.Skip(100).Take(4))
        Assert.Equal("Loon zonder toeslag", Regels("001/001GRSL.DAT")(1))
        Assert.Contains("Afspraak met de klant", File.ReadAllText(Pad & "001/001TE.DAT"))
    End Sub

    <Fact>
    Public Sub Grondslag_OpnieuwOpslaanNaMisluktSchrijvenSchrijftHetBestand()
        Gestart()
        ZetRegel("001/001RESER.DAT", 1, "J")                             ' a reservation fault keeps the employer open,
        ZetRegel("001/001RESER.DAT", 9, "1") : ZetRegel("001/001RESER.DAT", 13, "W")   ' so the error's quit stops
        Dim mut = OpenWerkgever("001")
        MetDialogen(Sub() Klik(mut.cmdGrondies), Sub(f)
                                                       Dim g = CType(f, frmGrondies)
                                                       g.TxtNmGr1.Text = "Loon zonder toeslag"
                                                       ' The stream is opened with FileShare.None, so it
                                                       ' locks the file and the first Exit cannot write.
                                                       ' Once Using ends, the second Exit writes the file.
                                                       Using New FileStream(Pad & "001/001GRSL.DAT", FileMode.OpenOrCreate, FileAccess.Read, FileShare.None) : Klik(g.CmdExit) : End Using
                                                       Klik(g.CmdExit)
                                                   End Sub)
        Assert.Equal("Loon zonder toeslag", Regels("001/001GRSL.DAT")(1))
        Assert.StartsWith("LogiSal Foutmelding", Gezien(1))          ' the write refused; Gezien(0) is the dialog itself
    End Sub

    <Fact>
    Public Sub Logo_UitDeMapKomtOpDeSlip()
        Gestart()
        ' A 120 by 40 JPEG in the employer folder is enough to make it show as the only entry in
        ' the logo list.
        Using bmp As New Bitmap(120, 40) : bmp.Save(Pad & "001/LOGO.JPG", Drawing.Imaging.ImageFormat.Jpeg) : End Using
        Dim mut = OpenWerkgever("001")
        MetDialogen(Sub() Klik(mut.cmdGoLogo), Sub(f)
                                                     Dim l = CType(f, frmLogo)
                                                     l.chk_LogoAfdrukken.Checked = True
                                                     l.List1.SelectedIndex = 0
                                                     For Each v In {l.lgs_LogoLeft, l.lgs_LogoTop, l.lgs_LogoBreedte}
                                                         v.Text = "25" : Doe(v, "OnLeave")
                                                     Next
                                                     Klik(l.CmdExit)
                                                 End Sub)
        Sluit(Of frmWgMut)()
        ' Printing is on, the first file is chosen, and left, top and width are each 25. Together
        ' these are stored as one semicolon-separated entry. The logo dialog is the only message.
        Assert.Equal("101;1;25;25;25;LOGO.JPG", Regels("001/001WG.dat")(16))
        Assert.Single(Gezien)
    End Sub
    <Fact>
    Public Sub Logo_OudeStijlNeemtDeBreedteVanHetBeeld()
        Gestart()
        Using bmp As New Bitmap(120, 40) : bmp.Save(Pad & "001/LOGO.JPG", Drawing.Imaging.ImageFormat.Jpeg) : End Using
        ' The old fixed-width LogoInfo has no width. Opening the form must fill in 32 from the 120
        ' by 40 image.
        LogoInfo = "1   10   10LOGO.JPG"
        Using l As New frmLogo
            l.Show()
            Assert.Equal("32", l.lgs_LogoBreedte.Text.Trim)
        End Using
    End Sub

    <Fact>
    Public Sub Logo_ToevoegenKopieertGekozenBestandNaarDeMap()
        Gestart()
        Directory.CreateDirectory(Pad & "beeld")
        Using bmp As New Bitmap(120, 40) : bmp.Save(Pad & "beeld/Logo.jpg", Drawing.Imaging.ImageFormat.Jpeg) : End Using
        Dim mut = OpenWerkgever("001")
        Dim lijst() As String = Nothing
        MetDialogen(Sub() Klik(mut.cmdGoLogo), Sub(f)
                                                     Dim l = CType(f, frmLogo)
                                                     Klik(l.CmdImpLogo)
                                                     lijst = l.List1.Items.Cast(Of String).ToArray
                                                     l.Close()
                                                 End Sub, Antwoord(DialogResult.Yes), KiesBestand(Pad & "beeld/Logo.jpg"))
        Assert.True(File.Exists(Pad & "001/Logo.jpg"))
        Assert.Equal({"LOGO.JPG"}, lijst)
        Assert.Equal(3, Gezien.Count)
    End Sub

    <Fact>
    Public Sub UwBestand_OpentVolgendeKeerInDeGekozenMap()
        Gestart()
        NepProgramma("eigen.sh")
        Dim mut = OpenWerkgever("001")
        ' The chosen program is started with no arguments, and its full path is stored when the
        ' form closes.
        MetDialogen(Sub() Klik(mut.cmd_UwBestand), KiesBestand(Pad & "eigen.sh"))
        Assert.Equal("", Argumenten("eigen.sh"))
        Sluit(Of frmWgMut)()
        Assert.Equal(Pad & "eigen.sh", Regels("001/001WG.dat")(37))
        mut = OpenWerkgever("001")
        Dim gekozen() As String = Nothing
        MetDialogen(Sub() Klik(mut.cmd_UwBestand), Sub(f)
                                                          gekozen = {mut.ofd_Import.InitialDirectory, mut.ofd_Import.FileName}
                                                          f.Close()
                                                      End Sub)
        ' On the next open, the file dialog starts in that program's folder with its name filled
        ' in. Pad ends in a slash, which the stored folder lacks.
        Assert.Equal({Pad.TrimEnd("/"c), "eigen.sh"}, gekozen)
    End Sub

    <Fact>
    Public Sub Grootboek_BewaartEnStartGrootboek()
        Gestart()
        NepProgramma("grootboek.exe")
        gebruiker.loginNaam = "sup"
        Dim mut = OpenWerkgever("001")
        mut.txtStraat.Text = "Kerkstraat"
        ' Answering Yes saves the pending street, starts the program with the login name and
        ' closes the employer form.
        MetDialogen(Sub() Klik(mut.cmdGrootboek), Antwoord(DialogResult.Yes))
        Assert.Equal("sup", Argumenten("grootboek.exe"))
        Assert.Equal("Kerkstraat", Regels("001/001WG.dat")(1))
        Assert.Null(Open(Of frmWgMut)())
    End Sub

    <Fact>
    Public Sub Layout_StartHoofdprogrammaMetWerkgeverWerknemerEnSlip()
        Gestart()
        Werknemer()
        ' The program's name includes ditJaar. Its arguments name employer 001 and employee 0001.
        NepProgramma("selnodor" & ditJaar & ".exe")
        Klik(OpenWerkgever("001").cmd_LayOut)
        Assert.Equal("Layout 001 0001 1 1", Argumenten("selnodor" & ditJaar & ".exe"))
    End Sub

    <Fact>
    Public Sub Stamkaart_MaaktPdfEnMailtViaSyteRex()
        Gestart()
        NepProgramma("SyteRex.exe")
        gebruiker.loginNaam = "sup"
        ' The print form's mail button writes the PDF into the employer folder and starts the mail
        ' program with the login name, without any message.
        instellingen.KnoppenHoofdmenu = "/KNO255/"
        Klik(OpenWerkgever("001").cmdPrint)
        Klik(Open(Of FrmWgPrint)().cmdEmail)
        Assert.Equal("sup", Argumenten("SyteRex.exe"))
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "001/LMail001Stamkaart.PDF"))
        Assert.Empty(Gezien)
    End Sub

    <Fact>
    Public Sub Stamkaart_ReserveringToontBijzonderLoonUitZijnEigenVeld()
        Gestart()
        ' Reservation 1 is switched on with the values the print must show. Its table is found by
        ' the label in row 11, and column 1 holds each value.
        ZetRegel("001/001RESER.DAT", 1, "J") : ZetRegel("001/001RESER.DAT", 6, "N") : ZetRegel("001/001RESER.DAT", 22, "J")
        ZetRegel("001/001RESER.DAT", 13, "N")                            ' costs for nobody
        Klik(OpenWerkgever("001").cmdPrint)
        Dim t = Open(Of FrmWgPrint)().CP.Body.Children.OfType(Of C1.C1Preview.RenderTable).Single(Function(r) r.Cells(11, 0).Text = "Ook over bijzonder loon")
        Assert.Equal({"Niemand (geen kp)", "N", "J"}, {t.Cells(2, 1).Text, t.Cells(9, 1).Text, t.Cells(11, 1).Text})
    End Sub

    <Fact>
    Public Sub Kopie_StartLogiZipVanuitWerkgever()
        Gestart()
        NepProgramma("LogiZip.exe")
        gebruiker.loginNaam = "sup"
        Klik(OpenWerkgever("001").btnZipHD)
        ' The copy program gets the login name and VanWg, and entry 10 of instel.kop is set to 5.
        Assert.Equal("sup VanWg", Argumenten("LogiZip.exe"))
        Assert.Equal("5", Regels("instel.kop")(9))
    End Sub

    <Fact>
    Public Sub Sector_JaOpentHerstel()
        Gestart()
        Dim mut = OpenWerkgever("001")
        ' Yes closes the employer form and opens the restore form for the same number.
        MetDialogen(Sub() Klik(mut.btnSector), Antwoord(DialogResult.Yes))
        Assert.Null(Open(Of frmWgMut)())
        Assert.Equal("001", Open(Of frmHerstel)().LblNr.Text)
    End Sub

    <Fact>
    Public Sub Sector_NeeKiestDeSectorEnKoppeltDeWhkPremie()
        Gestart()
        Dim mut = OpenWerkgever("001")
        ' No leaves the form open with the sector list. Clicking sector 003 stores it and also
        ' links that sector's WHK fund, which is reported.
        MetDialogen(Sub() Klik(mut.btnSector), Antwoord(DialogResult.No))
        mut.lsbSect.SelectedIndex = mut.lsbSect.FindString("003")
        Doe(mut.lsbSect, "OnClick")
        Assert.Equal("003 Bouwbedrijf", WG(14))
        Assert.Equal("5", WG(403))                                   ' the Whk fund of sector 003 in fondsen.fix
        Assert.StartsWith("WHK premie: WHK ook gekoppeld", Gezien.Last)
    End Sub

    <Fact>
    Public Sub Nieuw_UitHetSjabloon_ZonderExportpakketInEenGeldigeSector()
        Gestart()                                                        ' employer 001 made from ALGEMEEN.BRA
        ' The first template gives no export package and a sector starting with 055.
        Assert.Equal({"Geen", "", "4", "0"}, Regels("001/001afd.dat").Skip(100).Take(4))
        Assert.StartsWith("055 ", Regels("001/001WG.dat")(13))
    End Sub
    <Fact>
    Public Sub Paww_DetailsOpenenEnSluitenHoudtHetPercentageVanHetSjabloon()
        Gestart()                                                        ' employer 001 made from ALGEMEEN.BRA
        Dim mut = OpenWerkgever("001")
        mut.SStab1.SelectedTab = mut.TabInhoudingen : mut.SStab2.SelectedTab = mut.SubTabInhSocF
        Application.DoEvents()
        ' The social-fund tab must be in front before the grid's double-click opens frmAdvanced.
        ' Leaving it by Exit must not change the template's percentage.
        MetDialogen(Sub() Doe(mut.FGsf, "OnDoubleClick"), Sub(f) CType(f, frmAdvanced).cmdExit.PerformClick())
        Assert.Equal(0.1, Val(WG(656)))                                  ' PAWW employee part
    End Sub
    <Fact>
    Public Sub Paww_DetailsSluitenHoudtDeCpmPercentagesVanDeDatumregel()
        Gestart()                                                        ' employer 001 made from ALGEMEEN.BRA
        ' A dated rule with four percentages is written; opening and leaving the details must keep
        ' it character for character.
        ZetRegel("001/001WG.dat", 676, "01/07=WG01.0000=EM02.0000=cpmWG03.0000=cpmEM04.0000")
        Dim mut = OpenWerkgever("001")
        mut.SStab1.SelectedTab = mut.TabInhoudingen : mut.SStab2.SelectedTab = mut.SubTabInhSocF
        Application.DoEvents()
        MetDialogen(Sub() Doe(mut.FGsf, "OnDoubleClick"), Sub(f) CType(f, frmAdvanced).cmdExit.PerformClick())
        Assert.Equal("01/07=WG01.0000=EM02.0000=cpmWG03.0000=cpmEM04.0000", WG(676))
    End Sub

    <Fact>
    Public Sub Reservering_UitEnAanBijAlleWerknemersOokMetLeegVeld()
        Gestart()
        Werknemer()                                                      ' its reservation fields are empty
        ZetRegel("001/001RESER.DAT", 1, "J")                             ' reservation 1 active
        Dim mut = OpenWerkgever("001")
        mut.ComRes.SelectedIndex = 0
        ' Reservation 1 is chosen and switched off, then on, for all employees; each step is
        ' confirmed with Yes. This works even though the employee's field starts out empty.
        MetDialogen(Sub() Klik(mut.btn_ZetUitBijEmps), Antwoord(DialogResult.Yes))
        Assert.Equal("N", Regels("001/001EM0001.dat")(110))
        MetDialogen(Sub() Klik(mut.btn_ZetAanBijEmps), Antwoord(DialogResult.Yes))
        Assert.Equal("J", Regels("001/001EM0001.dat")(110))
        ' There are four windows: one question and one confirmation for each of the two steps.
        Assert.Equal(4, Gezien.Count)
        Assert.StartsWith("Reservering: Deze reservering is bij alle werknemers aan gezet", Gezien.Last)
    End Sub
End Class
