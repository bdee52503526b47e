Imports Microsoft.Win32

''' <summary>The checks, renumbering and settings the jobs rest on.</summary>
Public Class RegelTests
    ''' <summary>
    ''' OpgestartIn points at administration folder 001 instead of the data folder, so the start
    ''' form asks about it. Yes takes the parent folder, stored with a trailing backslash whatever
    ''' separator Bron uses.
    ''' </summary>
    <Fact>
    Public Sub Start_AdministratiemapGekozenNeemtNaVraagDeMapErboven()
        Gestart()
        Registry.CurrentUser.CreateSubKey("LogiSal2023\Settings").SetValue("OpgestartIn", Bron & "001" & Sep)
        Dim start As New frm_01Start
        start.Show()
        MetAntwoorden(Sub() Klik(start.cmd_Volgende), DialogResult.Yes)
        Assert.StartsWith("Importeren: U lijkt een administratiemap gekozen te hebben.", Gezien.Single)
        Assert.Equal(Bron.TrimEnd(Sep(0)) & "\", ImpAdmGeneral.importSettings.bron)
        Assert.NotNull(Stap(Of frm_02WerkGevers)())
    End Sub

    <Fact>
    Public Sub MeerdereWerkgevers_BestaandNummerGeweigerdEnAlleenDeAnderenGeimporteerd()
        Gestart()
        ' Copying 001wg.dat into this year's 001 makes number 001 taken. The multi-employer check
        ' therefore refuses 001 and accepts only 002.
        Directory.CreateDirectory(Pad & "001")
        File.Copy(Bron & "001/001wg.dat", Pad & "001/001wg.dat")
        Werkgevers()
        Kies("001", "002")
        Dim controle = Stap(Of frm_04ControleWerkGevers)()
        Assert.Equal({"001 Bouw BV"}, controle.lst_AdministratiesGeweigerd.Items.Cast(Of String))
        Assert.Equal({"002 Schilder BV"}, controle.lst_AdministratiesGeaccepteerd.Items.Cast(Of String))
        Klik(controle.cmd_Volgende)
        Importeer()
        Assert.True(File.Exists(Pad & "002/002EM0001.dat"))
        ' Folder 001 still holds just the copied wg file, so nothing of the refused employer was
        ' imported.
        Assert.Equal({Pad & "001/001wg.dat"}, Directory.GetFiles(Pad & "001"))
    End Sub

    <Fact>
    Public Sub EenWerkgever_BestaandNummerWordtOmgenummerdNaarEenVrijNummer()
        Gestart()
        ' Folders 001 and 005 exist this year. Typing 5 must be refused with one message; typing 7
        ' is accepted.
        Directory.CreateDirectory(Pad & "001")
        Directory.CreateDirectory(Pad & "005")
        Werkgevers()
        Kies("001")
        Dim controle = Stap(Of frm_04ControleEenWerkGever)()
        For Each nr In {"5", "7"}
            controle.lgs_AdministratieNummer.Text = nr
            ' Leave is raised by reflection, as when the user tabs out of the box, because setting
            ' Text does not raise it.
            GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(controle.lgs_AdministratieNummer, {EventArgs.Empty})
            MetAntwoorden(Sub() Klik(controle.cmd_Volgende))
        Next
        Assert.Equal({"LogiSal: Dit nummer bestaat al. Kies een ander nummer."}, Gezien)
        Dim werknemers = Stap(Of frm_041EenWerkGever)()
        ' After renumbering no employee is preselected, so the test selects all of them with the
        ' toggle.
        Assert.Empty(werknemers.lst_Werknemers.SelectedItems)
        Klik(werknemers.cmd_Toggle)                                         ' all employees, as the screen asks
        Klik(werknemers.cmd_Volgende)
        Importeer()
        ' Everything is written under the new number 007, with 007-prefixed file names, and the
        ' 001 folder this year stays empty.
        Assert.Equal("Bouw BV", Regels("007/007wg.dat")(0))
        Assert.True(File.Exists(Pad & "007/007EM0001.dat"))
        Assert.Empty(Directory.GetFiles(Pad & "001"))
    End Sub

    <Fact>
    Public Sub EenWerknemerBij_BestaandNummerKrijgtHetVolgendeVrijeNummer()
        Gestart()
        Directory.CreateDirectory(Pad & "001")
        ' Copying every 001 file makes employees 0001 and 0002 taken this year, so the first
        ' employee selected is offered 0003, the next free number.
        For Each f In Directory.GetFiles(Bron & "001") : File.Copy(f, Pad & "001" & Sep & Path.GetFileName(f)) : Next
        Werkgevers()
        Kies("001")
        Klik(Stap(Of frm_04ControleEenWerkGever).cmd_Volgende)
        Dim werknemers = Stap(Of frm_041EenWerkGever)()
        werknemers.lst_Werknemers.SelectedIndex = 0
        Klik(werknemers.cmd_Volgende)
        Dim nummer = Stap(Of frm_042ControleWerkNemers)()
        Assert.Equal("0003", nummer.lgs_WerkNemerNummer.Text)
        Klik(nummer.cmd_Volgende)
        Importeer()
        Assert.Equal("Jansen", Regels("001/001EM0003.dat")(0))
        ' The folder ends with one file more than the source: the new 001EM0003.dat beside the
        ' copies.
        Assert.Equal(Directory.GetFiles(Bron & "001").Length + 1, Directory.GetFiles(Pad & "001").Length)
    End Sub

    <Fact>
    Public Sub ConversieID_LettersSlaanOnderdelenOverEnWordenAangevuld()
        Gestart()
        ' With only the letters M and L, the fixed-KOP and layout boxes start unchecked, yet the
        ' KOP files are still copied over last year's script. On Voltooien the ID becomes
        ' 2024MLGW: the missing G and W are added after the existing letters.
        instellingen.conversieID = "2024ML"
        NepProgramma("instell.exe")
        File.WriteAllText(Bron & "SCRIPT1.KOP", "script vorig jaar")
        Werkgevers()
        Kies("001")
        Klik(Stap(Of frm_041EenWerkGever).cmd_Volgende)
        Assert.False(Stap(Of frm_05ImportOptions).chk_ImportFixKop.Checked Or Stap(Of frm_05ImportOptions).chk_ImportLayout.Checked)
        Dim import = Importeer()
        Assert.Contains("LICGEG.KOP gekopieerd", import.lst_Log.Items.Cast(Of String))
        Assert.NotEqual("script vorig jaar", File.ReadAllText(Pad & "SCRIPT1.KOP"))
        Klik(import.cmd_Volgende)
        Assert.Equal("2024MLGW", Regels("instel.kop")(21))
    End Sub

    <Fact>
    Public Sub MeerdereWerkgevers_InEenLeegJaarAlleGenomenEnVorigeHoudtDeKeuze()
        Gestart()
        Werkgevers()
        Kies("001", "002")
        ' Going Next and then Back from the options raises no message when both employers are new
        ' to this year.
        MetAntwoorden(Sub()
                          Klik(Stap(Of frm_04ControleWerkGevers).cmd_Volgende)
                          Klik(Stap(Of frm_05ImportOptions).cmd_Vorige)
                      End Sub)
        Assert.Empty(Gezien)
        ' The choice has to be made again after Back before the import runs.
        Kies("001", "002")
        Klik(Stap(Of frm_04ControleWerkGevers).cmd_Volgende)
        Importeer()
        Assert.True(File.Exists(Pad & "001/001EM0001.dat") And File.Exists(Pad & "002/002EM0001.dat"))
    End Sub
End Class
