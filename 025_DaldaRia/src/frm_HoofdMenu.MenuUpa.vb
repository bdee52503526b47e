' Menu handlers of the main form start separate executables from the folder in Pad, open web
' pages, run updates or open the employer selection form. The RENLAVIO and UPA launchers share one
' sequence: reload the settings (through gebruiker in multiuser mode, otherwise instellingen),
' stop if UPA is already open and the user picks OK, download the newest module version, store a
' menu code in instellingen.keuzeMenu and save it, then start the executable with
' gebruiker.loginNaam as argument. The globals Fase and ErBnaam are updated as each handler
' advances, and most catch blocks set ErModule before calling ErPres, so the last Fase value and
' the handler's name are in place when an error is handled. Handlers for optional modules or web
' links show a message box instead of calling ErPres.
Imports SelnoDor

Partial Public Class frm_HoofdMenu
    ''' <summary>
    ''' Same launch sequence as the UPA handlers, but it starts RENLAVIO.exe and writes keuzeMenu
    ''' "81".
    ''' </summary>
    Private Sub RenlavioArchitecten_Click(sender As Object, e As EventArgs) Handles RenlavioArchitecten.Click
        Try
            Fase = 805
            ErBnaam = ""
            ' The settings are reloaded before keuzeMenu is changed, so the WriteFile further down
            ' saves freshly read settings in which only the menu code was replaced by this
            ' handler; multiuser mode reads the user's own file through gebruiker, otherwise
            ' instellingen is read.
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 806
            ' The download runs before the settings are written and RENLAVIO.exe is started. There is
            ' no open-instance check for RENLAVIO, so each click starts another copy.
            Call DownloadNieuwsteVersieBerichtenverkeer("RENLAVIO")

            Fase = 807
            ' The menu code is set after reading and before writing; if it were set before
            ' ReadFile, the read could replace it before it is saved.
            instellingen.keuzeMenu = "81"
            Call instellingen.WriteFile(gebruiker)
            ' Pad is joined without a separator, so it must end with one, for example
            ' "C:\LogiSal\" + "RENLAVIO.exe".
            ErBnaam = Pad + "RENLAVIO.exe"
            ' If RENLAVIO.exe cannot be started, Process.Start throws and control goes to the
            ' catch with Fase still at 807.
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ' ErModule is assigned before ErPres is called, so ErPres runs with this handler's
            ' name and the last Fase value, e.g. 806 if the download failed.
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - RenlavioArchitecten_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts spaww.exe directly, with no settings reload, download or open-instance check, so each
    ''' click starts another process.
    ''' </summary>
    Private Sub SpaWW_toolstripmenuitem_Click(sender As Object, e As EventArgs) Handles SpaWW_toolstripmenuitem.Click
        Try
            ' Fase 770 is also used by tsm_Cript_Click, so this step number alone does not tell
            ' the two handlers apart.
            Fase = 770
            ErBnaam = ""
            ErBnaam = Pad + "spaww.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SpawwToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts syvirio.exe without arguments, unlike the other launchers, which pass the login name.
    ''' </summary>
    Private Sub tsm_Cript_Click(sender As Object, e As EventArgs) Handles tsm_Cript.Click
        Try
            Fase = 770
            ErBnaam = ""
            ErBnaam = Pad + "syvirio.exe"
            Process.Start(ErBnaam)
        Catch ex As Exception
            ' Any exception, not only a missing file, produces this "not found" message, and
            ' ErPres is not called.
            MessageBox.Show("SyviRio niet gevonden. ")
        End Try
    End Sub

    ''' <summary>
    ''' Starts wkr.exe with the login name; ErBnaam is not cleared first but is overwritten before
    ''' Process.Start, so on failure it holds the wkr.exe path.
    ''' </summary>
    Private Sub Werkkostenregeling_Click(sender As Object, e As EventArgs) Handles Werkkostenregeling.Click

        Try
            Fase = 721
            ErBnaam = Pad + "wkr.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - Werkkostenregeling_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same direct launch pattern for LIV.exe, with Fase 791 marking the step.
    ''' </summary>
    Private Sub tsmSpecLIV_Click(sender As Object, e As EventArgs) Handles tsmSpecLIV.Click

        Try
            Fase = 791
            ErBnaam = ""
            ErBnaam = Pad + "LIV.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - tsmSpecLIV_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page through the shell; the URL is put in ErBnaam before the call so the
    ''' catch can show the link that failed.
    ''' </summary>
    Private Sub tsmBerichtenverkeerHelp_Click(sender As Object, e As EventArgs) Handles tsmBerichtenverkeerHelp.Click
        Try
            Fase = 618
            ErBnaam = "https://support.example/kennisbank/berichtenverkeer"
            Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " + ErBnaam)
            ' Err.Clear resets the Visual Basic Err object, which the runtime also fills when a
            ' Catch block takes an exception, so the error is not left behind for later Err
            ' checks.
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' No Fase is set here, so Fase keeps whatever value the previous handler left.
    ''' </summary>
    Private Sub tsmLogiPoort_Click(sender As Object, e As EventArgs) Handles tsmLogiPoort.Click
        Try
            ErBnaam = "https://www.portaal.example/"
            Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " + ErBnaam)
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the portal link, opening the ordering page, with the URL kept in ErBnaam for
    ''' the message.
    ''' </summary>
    Private Sub tsmLogiSalBestellen_Click(sender As Object, e As EventArgs) Handles tsmLogiSalBestellen.Click
        Try
            ErBnaam = "https://www.salarissoftware.example/mogelijkheden/bestellen/"
            Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " + ErBnaam)
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' UPA launcher writing keuzeMenu "84"; the UPA handlers differ mainly in this code, in their
    ''' Fase values and in the order of the first steps.
    ''' </summary>
    Private Sub tsmUpaVoorCentric_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorCentric.Click
        Try
            Fase = 768
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 830
            ' On OK the handler exits before downloading or writing settings; Cancel falls
            ' through, and the code goes on to start another upa.exe.
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 840
            ' Because the download follows the open check, nothing is downloaded when the user
            ' stops at OK.
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            instellingen.keuzeMenu = "84"
            Call instellingen.WriteFile(gebruiker)
            ErBnaam = Pad + "upa.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

            ' Fase 899 is set only after Process.Start returns, so a failed launch leaves 840 in
            ' Fase.
            Fase = 899
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpaVoorCentric"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the Centric handler with keuzeMenu "79" and Fase steps 728, 800, 810 and 820; no 899
    ''' is set after the launch.
    ''' </summary>
    Private Sub tsmUpaVoorAGH_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorAGH.Click
        Try
            ' Fase 728 is shared with tsmUpaVoorAZL_Click and 800 with the PGB and Zorg handlers,
            ' so Fase values are not unique per handler.
            Fase = 728
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 800

            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 810
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            Fase = 820
            instellingen.keuzeMenu = "79"
            Call instellingen.WriteFile(gebruiker)
            ErBnaam = Pad + "upa.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpaVoorAgh"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the Centric handler, writing keuzeMenu "80" and ending with Fase 899.
    ''' </summary>
    Private Sub tsmUpaVoorAZL_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorAZL.Click
        Try
            Fase = 728
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 830
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 840
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            instellingen.keuzeMenu = "80"
            Call instellingen.WriteFile(gebruiker)
            ErBnaam = Pad + "upa.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

            Fase = 899
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpaVoorAzl"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Here the open check runs before the settings reload, the reverse of most UPA handlers; on OK
    ''' no settings file is read at all.
    ''' </summary>
    Private Sub tsmUPAvoorPGB_Click(sender As Object, e As EventArgs) Handles tsmUPAvoorPGB.Click
        Try
            Fase = 800
            ErBnaam = ""
            Fase = 801
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 803
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 809
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            Fase = 811
            ' Writes keuzeMenu "78" before upa.exe starts.
            instellingen.keuzeMenu = "78"
            Call instellingen.WriteFile(gebruiker)
            Fase = 817
            ' UPA.EXE in upper case names the same file as upa.exe on the case-insensitive Windows
            ' file system.
            ErBnaam = Pad + "UPA.EXE"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UPAvoorPGB_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same order as the PGB handler: open check first, then reload, download, keuzeMenu "71" and
    ''' launch.
    ''' </summary>
    Private Sub tsmUpaVoorZorg_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorZorg.Click
        Try
            Fase = 800
            ErBnaam = ""
            Fase = 801
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If
            Fase = 803
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 809
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            Fase = 811
            instellingen.keuzeMenu = "71"

            Call instellingen.WriteFile(gebruiker)

            Fase = 817
            ErBnaam = Pad + "UPA.EXE"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UPAvoorPFZW"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' UPA launcher writing keuzeMenu "83"; Fase 731 is shared with the SAG and Cap handlers.
    ''' </summary>
    Private Sub tsmUpaVoorTkp_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorTkp.Click
        Try
            Fase = 731
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 830
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If
            Fase = 840

            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            instellingen.keuzeMenu = "83"
            Call instellingen.WriteFile(gebruiker)
            ErBnaam = Pad + "upa.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

            Fase = 899
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpavoorTkp"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Calls GetUpdates with False unconditionally; ErBnaam holds the label "updatetotaal" rather
    ''' than a path if the catch runs.
    ''' </summary>
    Private Sub tsmUpdateTotaal_Click(sender As Object, e As EventArgs) Handles tsmUpdateTotaal.Click
        Try

            Fase = 771
            ErBnaam = "updatetotaal"
            GetUpdates(False)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - tsmUpdateTotaal_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so an exception from IsNewVersionAvailable or GetUpdates is not passed to
    ''' ErPres here; GetUpdates is called with True only after a newer version is reported.
    ''' </summary>
    Private Sub tsmUpdateRecent_Click(sender As Object, e As EventArgs) Handles tsmUpdateRecent.Click
        If IsNewVersionAvailable() = False Then
            MessageBox.Show("U heeft reeds de laatste versie van Logisal.")
        Else
            GetUpdates(True)
        End If


    End Sub

    ''' <summary>
    ''' Any failure starting wabjaar.exe shows the same "not found" message and clears Err; Fase is
    ''' left unchanged.
    ''' </summary>
    Private Sub tsmHerzienWab_Click(sender As Object, e As EventArgs) Handles tsmHerzienWab.Click
        Try
            ErBnaam = Pad + "wabjaar.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            MessageBox.Show("Module 30% herziening WAB niet gevonden. ")
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' UPA launcher writing keuzeMenu "85", ending with Fase 899 after the launch.
    ''' </summary>
    Private Sub tsmUpaVoorSAG_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorSAG.Click
        Try
            Fase = 731
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 830
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 840
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            instellingen.keuzeMenu = "85"
            Call instellingen.WriteFile(gebruiker)
            ErBnaam = Pad + "upa.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            Fase = 899
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpavoorSAG"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The reload and open check run before the Try, so an exception from ReadFile or
    ''' CheckModuleAlInGebruik is not handled by this handler's catch, and Fase and ErBnaam are
    ''' never updated; it writes keuzeMenu "87".
    ''' </summary>
    Private Sub TsmUpaVoorPMT_Click(sender As Object, e As EventArgs) Handles tsmUpaVoorPMT.Click
        If instellingen.multiUser = "199959" Then ' multiuser
            Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
        Else
            Call instellingen.ReadFile() ' terug naar default gebruiker '
        End If
        If CheckModuleAlInGebruik("UPA") Then
            If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                Exit Sub
            End If
        End If

        Try

            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            instellingen.keuzeMenu = "87"
            Call instellingen.WriteFile(gebruiker)
            ' The path goes straight to Process.Start without passing through ErBnaam, so ErBnaam
            ' still holds its previous value if the launch fails.
            Process.Start(Pad + "upa.exe", gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpaVoorPMT"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' UPA launcher writing keuzeMenu "86", with the same Fase steps as the SAG handler.
    ''' </summary>
    Private Sub tsmUpaCap_Click(sender As Object, e As EventArgs) Handles tsmUpaCap.Click
        Try
            Fase = 731
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then ' multiuser
                Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                Call instellingen.ReadFile() ' terug naar default gebruiker '
            End If

            Fase = 830
            If CheckModuleAlInGebruik("UPA") Then
                If MessageBox.Show("LogiSal UPA staat al open. Klik op OK en activeer UPA in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Fase = 840
            Call DownloadNieuwsteVersieBerichtenverkeer("UPA")

            instellingen.keuzeMenu = "86"
            Call instellingen.WriteFile(gebruiker)
            ErBnaam = Pad + "upa.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            Fase = 899
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - UpavoorCAP"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the employer selection form instead of an executable, after a fuller reload than the
    ''' launchers: LeesWgDex, then instellingen, then the key check, then the user file.
    ''' </summary>
    Private Sub TsmiStp_Click(sender As Object, e As EventArgs) Handles TsmiStp.Click

        Try
            Call LeesWgDex()
            Call instellingen.ReadFile()
            ' When ControleerSleutel returns False the handler ends without a message, before the
            ' user file is read or any form opens.
            If Not ControleerSleutel() Then Exit Sub
            ' Unlike the launchers, gebruiker is read in both modes, but its lists are copied only
            ' in multiuser mode.
            Call gebruiker.ReadFile(instellingen, gebruiker.loginNaam)

            ' The four last-opened and ordering lists are copied from gebruiker into instellingen
            ' before GebruikerNaarInstelling runs, so instellingen holds the user's lists when the
            ' form is created.
            If instellingen.multiUser = "199959" Then ' in multiuser de lijsten overnemen uit gebruiker
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                Call GebruikerNaarInstelling()
            End If
            Dim StpForm As New frm_01EmployerKies
            ' Show is non-modal and returns at once, so the handler ends while the form stays
            ' open; each click creates a new instance.
            StpForm.Show()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - TsmiStp_Click"
            Call ErPres()
        End Try
    End Sub

End Class
