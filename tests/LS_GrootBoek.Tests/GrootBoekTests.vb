''' <summary>The jobs of grootboek.exe, run from its start window on what a user enters, and the rules they rest on.</summary>
Public Class GrootBoekTests

    <Fact>
    Public Sub Openen_ZoektEnOpentHetGrootboekVanDeWerkgever()
        MaakWerkgever()
        Dim kies As New frm_KiesWerkGever : kies.Show()
        ' Typing filters the list at once. "gar" matches only 002, which shows the match ignores
        ' case because "Garage" holds only "Gar". Clearing the text brings both employers back.
        kies.txt_Zoek.Text = "gar"
        Assert.Equal({"002 Garage Test"}, kies.lst_WerkGevers.Items.Cast(Of String))
        kies.txt_Zoek.Text = ""
        kies.lst_WerkGevers.SelectedIndex = 0
        ' Opening disposes the chooser and shows the ledger. Its list has "number = account"
        ' lines, taken from the grt.dat that MaakWerkgever copied from the master.
        kies.cmd_Openen.PerformClick()
        Dim gb = Scherm(Of frm_GrootBoek)()
        Assert.Equal("Muteren grootboek 001", gb.Text)
        Assert.Equal("1 = 4000 Lonen en salarissen", gb.lst_Rekeningen.Items(0))
        Assert.True(kies.IsDisposed)
    End Sub

    <Fact>
    Public Sub Openen_GeblokkeerdeAdministratieGeeftGeenToegang()
        MaakWerkgever()
        Dim kies As New frm_KiesWerkGever : kies.Show()
        ' These settings are shared and are set only after the chooser is shown. Finally resets
        ' them so a failed assertion cannot carry them into later tests.
        instellingen.multiUser = "199959" : gebruiker.administratieBlocked2 = "001"
        Try
            Antwoord(Sub() kies.cmd_Openen.PerformClick())
        Finally
            instellingen.multiUser = "" : gebruiker.administratieBlocked2 = ""
        End Try
        ' No answers are given, so Antwoord closes the single message box and records it, and no
        ' ledger form opens.
        Assert.Contains("U heeft geen toegang tot deze administratie", Gezien.Single)
        Assert.Null(Scherm(Of frm_GrootBoek)())
    End Sub

    <Fact>
    Public Sub Rekening_HernoemenSchrijftGrtDatBijTerug()
        MaakWerkgever()
        Dim gb = OpenWerkgever()
        ' Index 1 is account 2. The rename changes the list at once, but grt.dat is written only
        ' when Terug is answered with Yes.
        gb.lst_Rekeningen.SelectedIndex = 1
        gb.txt_GrootBoek.Text = "4010 Vakantiegeld"
        gb.cmd_Ok.PerformClick()
        Assert.Equal("2 = 4010 Vakantiegeld", gb.lst_Rekeningen.Items(1))
        Antwoord(Sub() gb.cmd_Terug.PerformClick(), "Yes")
        Dim grt = File.ReadAllLines(Pad & Wg & Sep & Wg & "grt.dat")
        ' grt.dat keeps 100 lines, each name in quotes. CObj lets the length and the line sit in
        ' one array so they are compared together.
        Assert.Equal({100, """4010 Vakantiegeld"""}, {CObj(grt.Length), grt(1)})
        Assert.NotNull(Scherm(Of frm_KiesWerkGever)())
    End Sub

    <Fact>
    Public Sub Master_MuterenSchrijftMasgrtFix()
        MaakWerkgever()
        Dim kies As New frm_KiesWerkGever : kies.Show()
        ' Master first asks a question, and Yes opens the ledger on the master file.
        Antwoord(Sub() kies.cmd_Master.PerformClick(), "Yes")
        Dim gb = Scherm(Of frm_GrootBoek)()
        Assert.Equal("Muteren Master grootboek", gb.Text)
        gb.lst_Rekeningen.SelectedIndex = 2
        gb.txt_GrootBoek.Text = "4500 Auto"
        gb.cmd_Ok.PerformClick()
        Antwoord(Sub() gb.cmd_Terug.PerformClick(), "Yes")
        Assert.Equal("""4500 Auto""", File.ReadAllLines(Pad & "masgrt.fix")(2))
        Assert.Equal("""""", File.ReadAllLines(Pad & Wg & Sep & Wg & "grt.dat")(2))
    End Sub

    <Fact>
    Public Sub VasteKoppelingen_KoppelenEnHerstellen()
        MaakWerkgever()
        Dim gb = OpenWerkgever()
        ' Antwoord runs this action once the fixed-links form is modal. A failed assert inside it
        ' is stored, the form is closed, and the exception is thrown again after the click
        ' returns.
        Dim eindheffing As Action(Of Form) = Sub(f)
                                                 Dim vk = DirectCast(f, frm_VasteKoppelingen)
                                                 ' Topic 5 starts on debit account 10. Index 19 is
                                                 ' chosen, and its click is raised through OnClick.
                                                 vk.lst_Onderwerpen.SelectedIndex = 5
                                                 Assert.Equal("10 = 4100 Sociale lasten", vk.lst_Debet.SelectedItem)
                                                 vk.lst_Debet.SelectedIndex = 19
                                                 Klik(vk.lst_Debet)
                                                 vk.cmd_Terug.PerformClick()
                                             End Sub
        Antwoord(Sub() gb.cmd_VasteKoppelingen.PerformClick(), eindheffing, "Yes")
        Dim grt2 = File.ReadAllLines(Pad & Wg & Sep & Wg & "grt2.dat")
        Assert.Equal({"20", """20""", """60"""}, {grt2.Length.ToString, grt2(10), grt2(11)})
        Dim herstel As Action(Of Form) = Sub(f) DirectCast(f, frm_VasteKoppelingen).cmd_Herstellen.PerformClick()
        Dim terug As Action(Of Form) = Sub(f) DirectCast(f, frm_VasteKoppelingen).cmd_Terug.PerformClick()
        ' Herstellen asks for confirmation, Yes restores the links, and the queued terug action
        ' then closes the form. The file must equal the master again.
        Antwoord(Sub() gb.cmd_VasteKoppelingen.PerformClick(), herstel, "Yes", terug)
        Assert.Equal(File.ReadAllLines(Pad & "MASGRT2.FIX"), File.ReadAllLines(Pad & Wg & Sep & Wg & "grt2.dat"))
    End Sub

    <Fact>
    Public Sub VasteKoppelingen_KeuzeMetDePijltjestoetsWordtBewaard()
        MaakWerkgever()
        Dim gb = OpenWerkgever()
        Dim metToets As Action(Of Form) = Sub(f)
                                              Dim vk = DirectCast(f, frm_VasteKoppelingen)
                                              vk.lst_Onderwerpen.SelectedIndex = 5
                                              vk.lst_Credit.SelectedIndex = 29            ' as the Down key moves it
                                              GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(vk.lst_Credit, {New KeyEventArgs(Keys.Down)})
                                              vk.cmd_Terug.PerformClick()
                                          End Sub
        Antwoord(Sub() gb.cmd_VasteKoppelingen.PerformClick(), metToets, "Yes")
        Assert.Equal("""30""", File.ReadAllLines(Pad & Wg & Sep & Wg & "grt2.dat")(11))
    End Sub

    <Fact>
    Public Sub Printen_ToontSchemaEnGaatTerugNaarHetGrootboek()
        MaakWerkgever()
        ' The button setting is set before the ledger opens. The print button's colour is then
        ' checked against it.
        instellingen.KnoppenHoofdmenu = "/KNO123456/JOU65280/"
        Dim gb = OpenWerkgever()
        gb.cmd_Printen.PerformClick()
        Dim pr = Scherm(Of frm_GrootboekPrinten)()
        ' Printing hides the ledger, and the first debit and credit rows come from the print
        ' document's tables.
        Assert.False(gb.Visible)
        Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb, pr.cmd_Print.BackColor.ToArgb)
        Assert.Equal({"1", "4000 Lonen en salarissen"}, EersteRij(pr, "GrootboekDebet"))
        Assert.Equal({"50", "1600 Te betalen netto lonen"}, EersteRij(pr, "GrootboekCredit"))
        pr.cmd_Terug.PerformClick()
        ' Terug shows the same ledger instance again, and exactly one ledger form is open.
        Assert.Same(gb, Scherm(Of frm_GrootBoek)())
        Assert.Single(Application.OpenForms.OfType(Of frm_GrootBoek))
    End Sub

    <Fact>
    Public Sub PdfEnEmail_MakenPdfEnStartenSyteRex()
        MaakWerkgever()
        LokaleServer.MaakOpnameProgramma(Pad, "SyteRex.exe")
        Dim gb = OpenWerkgever()
        gb.cmd_Printen.PerformClick()
        Dim pr = Scherm(Of frm_GrootboekPrinten)()
        ' Antwoord types this path into the save dialog and confirms it.
        Antwoord(Sub() pr.cmd_PDF.PerformClick(), Pad & "schema.pdf")
        Assert.StartsWith("%PDF", File.ReadAllText(Pad & "schema.pdf"))
        ' The mail file is named Emeel plus the login name. It lists address, subject, body and
        ' the PDF path, one per line, and the started program gets the login name as its last
        ' argument.
        gebruiker.loginNaam = "sup"
        pr.cmd_Email.PerformClick()
        Dim pdf = Pad & Wg & "\" & Wg & "grootboek.pdf"
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        Assert.Equal({"wg@test.example", "Grootboekrekeningschema", "Bijgaand uw grootboekrekeningschema", pdf}, File.ReadAllLines(Pad & "Emeelsup.txt"))
        Assert.EndsWith(" sup" & vbLf, LokaleServer.Gestart(Pad))
    End Sub

    <Fact>
    Public Sub Master_AlsGeleverdLeesbaarVoorGrootboekEnLooncodes()
        MaakWerkgever()
        ' True reads the master files without opening a form. Account 1 is the first entry,
        ' grootBoek2Laatste is 20, and every link after the first points to an account with a
        ' name.
        LeesGrootBoek(True)
        Assert.Equal("4000 Lonen en salarissen", grootBoek(1))
        Assert.Equal(20, grootBoek2Laatste)
        Assert.All(grootBoek2.Skip(1), Sub(r) Assert.NotEqual("", grootBoek(CInt(r))))
        ' The values at (5,0) and (6,99) after reading "MAS" resolve to accounts 1 and 50.
        LeesLoonKode("MAS")
        Assert.Equal({"1 = 4000 Lonen en salarissen", "50 = 1600 Te betalen netto lonen"},
                     {LK(5, 0) & " = " & grootBoek(CInt(LK(5, 0))), LK(6, 99) & " = " & grootBoek(CInt(LK(6, 99)))})
    End Sub

    ''' <summary>
    ''' A ListBox has no PerformClick, so the protected OnClick is invoked through reflection.
    ''' </summary>
    Private Shared Sub Klik(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub
End Class
