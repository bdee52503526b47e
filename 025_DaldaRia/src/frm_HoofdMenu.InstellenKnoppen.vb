' Sizes, colours and images for the main-menu buttons are read from one settings string, and the
' other handlers here close the form, show a notice, open a help page or launch external tools.
' The button method reads instellingen.KnoppenHoofdmenu and pulls a height, a width and one colour
' per button out of tagged segments that each end in a slash. It then sizes the form from the
' button size. The tool launchers share one sequence: reload settings, download the newest
' messaging version, store a menu option in keuzeMenu, write settings, then start an executable
' from Pad with the login name. Each non-empty handler updates Fase as it goes and, on any
' exception, sets ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions
Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects a string shaped like "x80/B90/BER255/PRI65280/...": the first character and each tag
    ''' are skipped, and every value runs up to the next slash. A value that does not convert, or a
    ''' segment with no closing slash, throws and ends in the catch, so only the settings applied
    ''' before that point take effect.
    ''' </summary>
    Public Sub InstellenKnoppenHoofdmenu()
        Try
            ' Fase is raised before each parsing step, so its value after a failure reflects the
            ' last step entered.
            Fase = 3
            Dim knopVorm As String = instellingen.KnoppenHoofdmenu
            Dim index1, index2 As Integer
            Dim iconWidth As Integer = 100
            Dim iconHeight As Integer = 100
            ' keuzeBreedte is 1, and a nonzero Integer converts to True, so the sizing, font and
            ' image block below always runs.
            Dim keuzeBreedte As Integer = 1
            'Grootte
            Fase = 10
            ' The height value starts right after the first character, whatever that character is.
            index1 = 1
            index2 = InStr(index1 + 1, knopVorm, "/")
            ' InStr is 1-based and Substring 0-based, so start 1 skips the first character and
            ' length index2 - 2 stops before the slash: for "x80/B90/...", index2 is 4 and
            ' Substring(1, 2) gives "80".
            iconHeight = ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1))
            'Breedte
            Fase = 20
            ' InStr returns the first "/B", which would also match "/BER", so the width segment
            ' must come before any colour segment. For "x80/B90/...", "/B" is at 4, index1 is 5,
            ' the next slash is at 8, and Substring(5, 2) gives "90".
            index1 = InStr(knopVorm, "/B") + 1
            index2 = InStr(index1 + 1, knopVorm, "/")
            iconWidth = ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1))
            ' breedte van de knoppen
            If keuzeBreedte Then
                ' Every button gets the same size, so the grid of buttons stays uniform.
                btnBereken.Size = New Size(iconWidth, iconHeight)
                BtnPrintenSlips.Size = New Size(iconWidth, iconHeight)
                btnBetalen.Size = New Size(iconWidth, iconHeight)
                btnJournaal.Size = New Size(iconWidth, iconHeight)
                btnLA.Size = New Size(iconWidth, iconHeight)
                btnLooncode.Size = New Size(iconWidth, iconHeight)
                btnExit.Size = New Size(iconWidth, iconHeight)
                btnHelp.Size = New Size(iconWidth, iconHeight)
                btnVerwijder.Size = New Size(iconWidth, iconHeight)
                btnWg.Size = New Size(iconWidth, iconHeight)
                btnEmp.Size = New Size(iconWidth, iconHeight)
                btnWkr.Size = New Size(iconWidth, iconHeight)
                btnVerwijder.Size = New Size(iconWidth, iconHeight)
                'Font kiezen bij grootte icoontjes
                Dim MyFontSmall = New Font("Tahoma", 6.5F)
                Dim MyFontMedium = New Font("Tahoma", 8, FontStyle.Bold)
                Dim MyFontLarge = New Font("Tahoma", 9.5F, FontStyle.Bold)
                ' Font size depends on width only: below 80 gives small, 80 to 99 gives medium,
                ' and 100 or more gives large.
                If iconWidth < 80 Then
                    btnBereken.Font = MyFontSmall
                    BtnPrintenSlips.Font = MyFontSmall
                    btnBetalen.Font = MyFontSmall
                    btnJournaal.Font = MyFontSmall
                    btnLA.Font = MyFontSmall
                    btnLooncode.Font = MyFontSmall
                    btnExit.Font = MyFontSmall
                    btnHelp.Font = MyFontSmall
                    btnVerwijder.Font = MyFontSmall
                    btnWg.Font = MyFontSmall
                    btnEmp.Font = MyFontSmall
                    btnWkr.Font = MyFontSmall
                    btnVerwijder.Font = MyFontSmall
                ElseIf iconWidth < 100 Then
                    btnBereken.Font = MyFontMedium
                    BtnPrintenSlips.Font = MyFontMedium
                    btnBetalen.Font = MyFontMedium
                    btnJournaal.Font = MyFontMedium
                    btnLA.Font = MyFontMedium
                    btnLooncode.Font = MyFontMedium
                    btnExit.Font = MyFontMedium
                    btnHelp.Font = MyFontMedium
                    btnVerwijder.Font = MyFontMedium
                    btnWg.Font = MyFontMedium
                    btnEmp.Font = MyFontMedium
                    btnWkr.Font = MyFontMedium
                    btnVerwijder.Font = MyFontMedium
                Else
                    btnBereken.Font = MyFontLarge
                    BtnPrintenSlips.Font = MyFontLarge
                    btnBetalen.Font = MyFontLarge
                    btnJournaal.Font = MyFontLarge
                    btnLA.Font = MyFontLarge
                    btnLooncode.Font = MyFontLarge
                    btnExit.Font = MyFontLarge
                    btnHelp.Font = MyFontLarge
                    btnVerwijder.Font = MyFontLarge
                    btnWg.Font = MyFontLarge
                    btnEmp.Font = MyFontLarge
                    btnWkr.Font = MyFontLarge
                    btnVerwijder.Font = MyFontLarge
                End If
                ' The image set follows the smaller of width and height: below 65 uses the 37
                ' images, 65 to 84 the 50 images, otherwise the 76 images. For example, width 90
                ' and height 60 gives the medium font but the 37 images.
                Dim smallestHeightWidth As Integer = iconHeight
                If iconWidth < iconHeight Then smallestHeightWidth = iconWidth
                If smallestHeightWidth < 65 Then
                    btnBereken.Image = My.Resources.Plussen37
                    BtnPrintenSlips.Image = My.Resources.Printer37
                    btnBetalen.Image = My.Resources.Euro37
                    btnLA.Image = My.Resources.La37
                    btnJournaal.Image = My.Resources.Journaal37
                    btnWkr.Image = My.Resources.Paww37
                    btnWg.Image = My.Resources.Wg37
                    btnEmp.Image = My.Resources.Employee37
                    btnLooncode.Image = My.Resources.looncode37
                    btnVerwijder.Image = My.Resources.Verwijder37
                    btnHelp.Image = My.Resources.Help37
                    btnExit.Image = My.Resources.Einde37
                ElseIf smallestHeightWidth < 85 Then
                    btnBereken.Image = My.Resources.Plussen50
                    BtnPrintenSlips.Image = My.Resources.Printer50
                    btnBetalen.Image = My.Resources.Euro50
                    btnLA.Image = My.Resources.La50
                    btnJournaal.Image = My.Resources.Journaal50
                    btnWkr.Image = My.Resources.Paww50
                    btnWg.Image = My.Resources.Wg50
                    btnEmp.Image = My.Resources.Employee50
                    btnLooncode.Image = My.Resources.Looncode50
                    btnVerwijder.Image = My.Resources.Verwijder50
                    btnHelp.Image = My.Resources.Help50
                    btnExit.Image = My.Resources.Einde50
                Else
                    btnBereken.Image = My.Resources.Plussen76
                    BtnPrintenSlips.Image = My.Resources.Printer76
                    btnBetalen.Image = My.Resources.Euro76
                    btnLA.Image = My.Resources.La76
                    btnJournaal.Image = My.Resources.Journaal76
                    btnWkr.Image = My.Resources.Paww76
                    btnWg.Image = My.Resources.Wg76
                    btnEmp.Image = My.Resources.Employee76
                    btnLooncode.Image = My.Resources.Looncode76
                    btnVerwijder.Image = My.Resources.Verwijder76
                    btnHelp.Image = My.Resources.Help76
                    btnExit.Image = My.Resources.Einde76
                End If
            End If
            ' The form size is derived from a single button's size and is set outside the block
            ' above. For example, 100 by 100 buttons give a 120 by 200 form.
            Me.Size = New Size(iconWidth + 20, iconHeight + 100)
            ' BER = kleur bereken
            Fase = 30
            ' The +3 turns the 1-based position of the slash into the 0-based index of the first
            ' digit after the three-letter tag. If "/BER" starts at 8, index1 is 11, and the
            ' search for the closing slash starts at that digit.
            index1 = InStr(knopVorm, "/BER") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            ' FromOle reads the integer as an OLE colour, with red in the low byte, then green,
            ' then blue. So 255 gives red and 16711680 gives blue.
            btnBereken.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            ' PRI =- kleur printen
            Fase = 40
            ' Each colour tag is searched for independently, so the colour segments may appear in
            ' any order after the width segment.
            index1 = InStr(knopVorm, "/PRI") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            BtnPrintenSlips.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            ' EUR = kleur betalen
            Fase = 50
            index1 = InStr(knopVorm, "/EUR") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnBetalen.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            ' WKR =- kleur werknemer
            Fase = 60
            index1 = InStr(knopVorm, "/WKR") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnWkr.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'LOA =- kleur loonaangifte
            Fase = 60
            index1 = InStr(knopVorm, "/LOA") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnLA.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'JOU =- kleur Journaal
            Fase = 60
            index1 = InStr(knopVorm, "/JOU") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnJournaal.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'WGE =- kleur werkgever
            Fase = 60
            index1 = InStr(knopVorm, "/WGE") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnWg.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))

            'EMP =- kleur employ
            Fase = 60
            index1 = InStr(knopVorm, "/EMP") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnEmp.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'LCO =- kleur looncode
            Fase = 60
            index1 = InStr(knopVorm, "/LCO") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnLooncode.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'DEL =- kleur verwijder item
            Fase = 60
            index1 = InStr(knopVorm, "/DEL") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnVerwijder.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'HLP =- kleur help
            Fase = 60
            index1 = InStr(knopVorm, "/HLP") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnHelp.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))
            'END =- kleur einde
            Fase = 60
            index1 = InStr(knopVorm, "/END") + 3
            index2 = InStr(index1 + 1, knopVorm, "/")
            btnExit.BackColor = ColorTranslator.FromOle(ConvertToInt32(knopVorm.Substring(index1, index2 - index1 - 1)))

        Catch ex As Exception
            ' Properties set before the exception stay applied; nothing is rolled back.
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - Sub InstellenKnoppenHoofdmenu"
            ErPres()
        End Try

    End Sub

    Private Sub EindeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 706
            ErBnaam = ""
            ' The flag is set before Close because Close raises the closing events synchronously,
            ' and any code reading the flag there must already see True.
            quitingApplication = True
            Me.Close()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - EindeToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' This starts RENLAVIO.exe with menu option "70". The settings are reloaded first, the newest
    ''' messaging version is downloaded, and the option is written before the tool starts.
    ''' </summary>
    Private Sub LPGAPGToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LPGAPGToolStripMenuItem.Click
        Try
            ' Fase 805, 806 and 807 mark reload, download and launch; LpgRenlavioSchoonmaak uses
            ' the same three values.
            Fase = 805
            ErBnaam = ""
            ' Settings are reloaded per user through gebruiker when multiUser has this value,
            ' otherwise from the shared settings. This picks up changes made since the form
            ' opened, before the option is written back.
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            Fase = 806
            ' The download runs before the settings are written and the process starts, so the
            ' tool launched below is the one just fetched.
            Call DownloadNieuwsteVersieBerichtenverkeer("RENLAVIO")
            Fase = 807
            instellingen.keuzeMenu = "70"
            instellingen.WriteFile(gebruiker)
            ' ErBnaam is reset to an empty string at the start and holds the executable path only
            ' from here on. In the catch it therefore names the file only when Process.Start
            ' failed.
            ErBnaam = Pad & "RENLAVIO.exe"
            ' The login name is passed as the whole command-line argument string.
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LPGAPGToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    Private Sub PLOCordaresBouwToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 799
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            Fase = 806
            Call DownloadNieuwsteVersieBerichtenverkeer("RENLAVIO")
            Fase = 807
            ' Same reload, download and write sequence as the RENLAVIO handler, but it writes
            ' option "57" and starts cordaresolp.exe instead.
            instellingen.keuzeMenu = "57"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "cordaresolp.exe"
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - PLOCordaresBouwToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    Private Sub PLOSchoonmaakToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub PLOHorecaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PLOHorecaToolStripMenuItem.Click
        Try
            Fase = 801
            ErBnaam = ""
            ' This handler only shows a notice; it writes no settings and starts no process.
            MessageBox.Show("Horeca krijgt de loonaangifte van de belastingdienst. U hoeft niets te doen.", "Horeca", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - PLOHorecaToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    Private Sub ImporterenWerknemerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImporterenWerknemerToolStripMenuItem.Click
        Try
            Fase = 761
            ErBnaam = ""
            ' Opens the web page through Help.ShowHelp with this form as the parent.
            Help.ShowHelp(Me, "https://support.example/kennisbank/web-invoer-werknemer")

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ImporterenWerknemerToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' This matches the RENLAVIO item above but writes menu option "64".
    ''' </summary>
    Private Sub LpgRenlavioSchoonmaak_Click(sender As System.Object, e As System.EventArgs) Handles LpgRenlavioSchoonmaak.Click
        Try
            Fase = 805
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            Fase = 806
            Call DownloadNieuwsteVersieBerichtenverkeer("RENLAVIO")
            Fase = 807
            ' Only the option value differs from the handler that writes "70"; the reload,
            ' download, write and launch steps are identical.
            instellingen.keuzeMenu = "64"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "RENLAVIO.exe"
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LPGAPGToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

End Class
