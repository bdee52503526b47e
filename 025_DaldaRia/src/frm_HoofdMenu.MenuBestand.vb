' Handles the main menu form's menu commands, and saves and restores the window's size and
' position. GetSchermInstellingen parses the same "SM=…/SH=…/SB=…/ST=…/SL=…/" text that
' SetSchermInstellingen builds from the form, which is kept in instellingen.StartSchermInstelling.
' Most commands either open a modal dialog placed just below and to the right of the menu, press
' an existing menu button, or start a program under Pad with the login name as its argument.
' Handlers set the shared Fase and ErBnaam fields before risky steps, and on failure set ErModule
' and call ErPres. Settings are reloaded through instellingen or gebruiker before they are changed
' and written back.
Imports System.IO
Imports Newtonsoft
Imports Newtonsoft.Json
Imports SelnoDor.GeneralFunctions
Imports System.Diagnostics

Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the stored screen setting to the form. If the character at index 3 (just after
    ''' "SM=") is "1", the form is maximized. Otherwise height and width are read, and a value below
    ''' 100 also maximizes. Only a usable size is followed by reading top and left. Any parse
    ''' failure, such as a missing marker, is caught and sent to ErPres.
    ''' </summary>
    Private Sub GetSchermInstellingen()
        Dim str As String
        Dim i1 As Integer
        Dim i2 As Integer
        Dim s1 As String
        Dim i3 As Integer

        str = instellingen.StartSchermInstelling
        Try

            ' Starts from Normal so the branches below only choose between maximizing and an
            ' explicit size.
            Me.WindowState = FormWindowState.Normal

            If str.Substring(3, 1) = "1" Then
                Fase = 5
                Me.WindowState = FormWindowState.Maximized
            Else
                Fase = 10
                ' InStr is 1-based, so adding 3 gives the 0-based index of the value's first
                ' character. For "SM=0/SH=600/SB=800/ST=10/SL=20/": "/SH=" is found at 5, so i1 =
                ' 8.
                i1 = InStr(str, "/SH=") + 3
                ' Searches from 1-based position i1+1, which is 0-based index i1, for the closing
                ' slash. In the example it is found at 12, so the length is 12-8-1 = 3 and s1 =
                ' "600".
                i2 = InStr(i1 + 1, str, "/")
                s1 = str.Substring(i1, i2 - i1 - 1)
                ' A minus sign makes the height 0, which forces the maximized branch below.
                If InStr(s1, "-") > 0 Then
                    SchermHoogte = 0
                Else
                    SchermHoogte = ConvertToInt32(s1.Trim)
                End If
                Fase = 20
                i1 = InStr(str, "/SB=") + 3
                i2 = InStr(i1 + 1, str, "/")
                ' Here the minus sign is removed before the check, so "-800" is read as 800 rather
                ' than as 0.
                s1 = str.Substring(i1, i2 - i1 - 1).Replace("-", "")
                If InStr(s1, "-") > 0 Then
                    SchermBreedte = 0
                Else
                    SchermBreedte = ConvertToInt32(s1.Trim)
                End If
                ' A size under 100 pixels in either direction is treated as unusable and the form
                ' is maximized instead.
                If SchermHoogte < 100 Or SchermBreedte < 100 Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If Me.WindowState = FormWindowState.Minimized Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.Height = SchermHoogte
                        Me.Width = SchermBreedte
                    End If
                    Fase = 30
                    i1 = InStr(str, "/ST=") + 3
                    i2 = InStr(i1 + 1, str, "/")
                    ' Top and left get no minus-sign handling; the text is passed straight to
                    ' ConvertToInt32.
                    i3 = ConvertToInt32(str.Substring(i1, i2 - i1 - 1))
                    Me.Top = i3
                    Fase = 40
                    i1 = InStr(str, "/SL=") + 3
                    i2 = InStr(i1 + 1, str, "/")
                    i3 = ConvertToInt32(str.Substring(i1, i2 - i1 - 1))
                    Me.Left = i3
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GetSchermInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current window state back to the settings in the format GetSchermInstellingen
    ''' reads. Example: a maximized 1024x768 form at 0,0 gives "SM=1/SH=768/SB=1024/ST=0/SL=0/".
    ''' Errors here are recorded in ErModule and cleared without calling ErPres, so a failed save
    ''' goes unreported.
    ''' </summary>
    Private Sub SetSchermInstellingen()
        Dim str As String
        Try
            Fase = 0
            ' A minimized form is not saved, so the next start is not restored into a minimized
            ' size.
            If Me.WindowState = FormWindowState.Minimized Then
                Exit Sub
            End If
            str = "SM="
            Fase = 5
            If Me.WindowState = FormWindowState.Maximized Then
                str = str & "1"
            Else
                str = str & "0"
            End If

            Fase = 7
            str &= "/SH=" & Me.Height.ToString
            str &= "/SB=" & Me.Width.ToString
            str &= "/ST=" & Me.Top.ToString
            str &= "/SL=" & Me.Left.ToString
            str &= "/"
            ' Skips the reload and write when nothing changed since the value was last read.
            If instellingen.StartSchermInstelling = str Then
                Exit Sub
            End If
            Fase = 9
            ErBnaam = ""
            ' In multi-user mode ("199959") the settings are reloaded through the user object;
            ' otherwise they come from instellingen itself. This happens before the new string is
            ' assigned, so the write starts from freshly read values.
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            instellingen.StartSchermInstelling = str
            Pause(1)
            ' In multi-user mode the string is also stored on the user, so WriteFile(gebruiker)
            ' can save it per user.
            If instellingen.multiUser = "199959" Then
                gebruiker.startschermInstelling = str
            End If

            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SetSchermInstellingen"
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the user list modally, 40 pixels below and 20 to the right of the menu's top-left
    ''' corner. Example: menu Top 700, dialog height 400, screen height 1080 gives 1140 &gt; 1080,
    ''' so toploc becomes 0 and the dialog keeps its default start position.
    ''' </summary>
    Private Sub GebruikersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GebruikersToolStripMenuItem.Click
        Dim toploc As Integer

        Dim leftloc As Integer
        Try
            Fase = 863
            ErBnaam = ""

            Dim frmLG As New frm_LijstGebruikers

            toploc = Me.Top + 40
            If toploc + frmLG.Height > My.Computer.Screen.Bounds.Height Then toploc = 0
            leftloc = Me.Left + 20
            ' A zero toploc means the offset would not fit, so manual placement is skipped. Left
            ' is applied only together with top.
            If toploc <> 0 Then
                frmLG.StartPosition = FormStartPosition.Manual
                frmLG.Top = toploc
                frmLG.Left = leftloc
            End If
            frmLG.ShowDialog()
            ' ShowDialog does not dispose the form on close, so it is disposed here explicitly.
            frmLG.Dispose()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GebruikersToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number on the 33rd line (index 32) of algperc.fix, or 0. A file with fewer lines
    ''' throws, which reaches ErPres and returns 0.
    ''' </summary>
    Private Function GetBoekJaar() As Integer
        Dim str As String

        Try
            Fase = 865
            ErBnaam = ""
            ErBnaam = Pad + "algperc.fix"

            str = File.ReadAllLines(ErBnaam)(32)
            Dim number As Integer = 1
            ' TryParse only validates the text; the value returned is converted again on the next
            ' line.
            Dim result = Integer.TryParse(str, number)
            If result = True Then
                ' Convert.ToInt16 throws for text that is a valid Integer but beyond Int16, such
                ' as "40000". The Catch then returns 0 after ErPres.
                Return Convert.ToInt16(str)
            Else
                Return 0
            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GetBoekJaar"
            ErPres()
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Runs the update check at most once per calendar day unless IsDeveloper is true. The check
    ''' date is saved first, then RepositoryDownloadSilentUpdate is refreshed. If a newer version
    ''' exists, GetUpdates(True) takes over and ends the application; otherwise demo installations
    ''' get a daily tip.
    ''' </summary>
    Private Sub CheckForUpdates()
        Dim temp As String

        Try
            Fase = 866
            ErBnaam = ""

            ' An unreadable stored date is replaced by 19 December of last year, so the date
            ' comparison below always finds a difference and the check runs.
            If Not IsDatum(instellingen.laatsteUpdateCheck) Then
                instellingen.laatsteUpdateCheck = "19-12-" & (DateTime.Today.Year - 1).ToString
            End If

            ' Builds today's date as day-month-year, with day and month passed through
            ' AddCharToString with "0" and width 2, matching the form of the stored check date.
            temp = AddCharToString(DateTime.Today.Day.ToString, "0", 2, SelnoDor.GeneralFunctions.StartPosition.Links, 0) & "-" & AddCharToString(DateTime.Today.Month.ToString, "0", 2, SelnoDor.GeneralFunctions.StartPosition.Links, 0) & "-" & DateTime.Today.Year

            If IsDeveloper() Or Not DateDifference(instellingen.laatsteUpdateCheck, temp, returnType.soortDatum) = 0 Then

                ' The date is written before updating, so a failing update still does not repeat
                ' the check the same day.
                instellingen.laatsteUpdateCheck = temp
                instellingen.WriteFile(gebruiker)

                Dim silentupdate As New RepositoryDownloadSilentUpdate()

                silentupdate.UpdateSilentUpdate()

                If IsNewVersionAvailable() Then
                    GetUpdates(True)
                Else
                    If DemoVersie Then
                        temp = "LogiSal Tip"
                        ' Picks a tip index from the current second (0 to 59) by subtracting 10
                        ' while above 13. The result is always between 0 and 13. Example: second
                        ' 47 becomes 37, 27, 17, 7, so tip 7; second 13 stays 13.
                        Dim tip As Integer = Second(Now)
                        Do While tip > 13
                            tip -= 10
                        Loop
                        ' Both arrays have 14 slots (indices 0 to 13), covering every index the
                        ' loop can produce.
                        Dim tiptekst(13) As String
                        Dim tiplink(13) As String
                        tiptekst(0) = "Enter en Tab en het gebruik van nummeriek toetsenbord"
                        tiplink(0) = "https://support.example/kennisbank/bediening-en-sneltoetsen-logisal"
                        tiptekst(1) = "De layout van de salarisspecificatie."
                        tiplink(1) = "https://support.example/kennisbank/salarisspecificatie-in-eigen-huisstijl-inclusief-logo"
                        tiptekst(2) = "Gemakklijk een werknemer kopieren. Ook naar een ander bedrijf."
                        tiplink(2) = "https://support.example/kennisbank/werknemer-kopieren-logisal"
                        tiptekst(3) = "Opstartcursus LogiSal."
                        tiplink(3) = "https://www.example/support/gratis-cursus-salarisadministratie/"
                        tiptekst(4) = "Instellen kleuren en grootte van de knoppen van het hoofdmenu"
                        tiplink(4) = "https://support.example/kennisbank/knoppen-hoofdmenu"
                        tiptekst(5) = "Alles over auto van de zaak"
                        tiplink(5) = "https://support.example/kennisbank/auto-van-de-zaak-logisal"
                        tiptekst(6) = "De omschrijving van de looncode eenmalig aanpassen."
                        tiplink(6) = "https://support.example/kennisbank/looncodes"
                        tiptekst(7) = "Opstartcursus LogiSal."
                        tiplink(7) = "https://www.example/support/cursus-mogelijkheden/"
                        tiptekst(8) = "Kosten tegen aantallen verlonen."
                        tiplink(8) = "https://support.example/kennisbank/kosten-en-aantallen-logisal"
                        tiptekst(9) = "Netto overuren."
                        tiplink(9) = "https://support.example/kennisbank/overuren-logisal"
                        tiptekst(10) = "Werken met looncodes."
                        tiplink(10) = "https://support.example/kennisbank/looncodes-toegepast-logisal"
                        tiptekst(11) = "Informatie over branches/sectoren."
                        tiplink(11) = "https://support.example/kennisbank/branches-logisal"
                        tiptekst(12) = "Af en toe een zip maken van de administratie."
                        tiplink(12) = "https://support.example/kennisbank/kopieren-logisal"
                        tiptekst(13) = "Correcties maken in LogiSal"
                        tiplink(13) = "https://support.example/kennisbank/corrigeren-algemeen-logisal"

                        If tip > 13 Then
                            tip = 7
                        End If

                        MessageBox.Show("Tip:" & Environment.NewLine & tiptekst(tip) & Environment.NewLine &
                            Environment.NewLine & "In de demonstratieversie geven wij u dagelijks een tip.", temp, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Opening the link has its own Try, so a failing link shows the URL kept
                        ' in ErBnaam instead of aborting through the outer handler.
                        Try
                            ErBnaam = tiplink(tip)
                            Process.Start(tiplink(tip))
                        Catch ex As Exception
                            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " & ErBnaam)
                            Err.Clear()
                        End Try
                    End If
                End If
            End If

            ' Marks that the whole check finished without an exception.
            Fase = 899

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - CheckForUpdates"
            ErPres()
        End Try

    End Sub

    Private Sub WerkgeverToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WerkgeverToolStripMenuItem.Click
        Try
            Fase = 867
            ErBnaam = ""
            ' Reuses the employer button's handler, so the menu item and the button follow one
            ' code path.
            btnWg.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - WerkgeverToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Starts silentupdate.exe from Pad, with argument "silent" when called from the automatic
    ''' check and "totaal" otherwise, then shuts the application down. SchrijfOpenModuleFix runs
    ''' first, and the updater is started before QuitApplication and End. If starting the updater
    ''' throws, the Catch reports it and the application keeps running.
    ''' </summary>
    Private Sub GetUpdates(Optional silent As Boolean = False)
        Try
            Fase = 701
            ErBnaam = "Openmodu hoofdmenu"

            SchrijfOpenModuleFix(False, "Hoofdmenu")

            Fase = 705
            Dim mainupdate As String = Pad & "silentupdate.exe"
            ErBnaam = mainupdate
            Fase = 707
            Dim parameters As String = "totaal"
            If silent Then
                parameters = "silent"
            Else
                parameters = "totaal"
            End If

            Process.Start(mainupdate, parameters)
            Fase = 709
            quitingApplication = True
            QuitApplication()
            End
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GetUpdates"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Opens the about dialog modally, using the same offset placement and off-screen fallback as
    ''' the user list.
    ''' </summary>
    Private Sub VersieEnInformatieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersieEnInformatieToolStripMenuItem.Click
        Dim toploc As Integer
        Dim leftloc As Integer

        Try
            Fase = 702
            ErBnaam = ""

            Dim frmabout As New frm_About

            toploc = Me.Top + 40
            If toploc + frmabout.Height > My.Computer.Screen.Bounds.Height Then toploc = 0
            leftloc = Me.Left + 20
            If toploc <> 0 Then
                frmabout.StartPosition = FormStartPosition.Manual
                frmabout.Top = toploc
                frmabout.Left = leftloc
            End If
            frmabout.ShowDialog()
            frmabout.Dispose()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - VersieEnInformatieToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the terms PDF with the shell's file association. Failure shows a fixed message instead
    ''' of going through ErPres.
    ''' </summary>
    Private Sub LeveringsvoorwaardenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeveringsvoorwaardenToolStripMenuItem.Click
        Try
            Fase = 703
            ErBnaam = ""

            Process.Start(Pad & "leveringsvoorwaarden.pdf")

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LeveringsvoorwaardenToolStripMenuItem_Click"
            MessageBox.Show("Het lukt niet om de leveringsvoorwaarden in pdf te starten.")
        End Try
    End Sub

    ''' <summary>
    ''' Reads at most the first two lines of openmodu.fix into bestanden(1) and bestanden(2); index
    ''' 0 is never written. The caller's array needs an upper bound of at least 2. Entries stay
    ''' unchanged when the file has fewer lines, and a missing file goes to ErPres.
    ''' </summary>
    Private Sub LeesOpenModule(ByRef bestanden() As String)
        Dim i As Integer = 1

        Try
            Fase = 802
            ErBnaam = Pad & "openmodu.fix"

            Using sr As StreamReader = New StreamReader(ErBnaam)
                Do While Not sr.EndOfStream
                    bestanden(i) = sr.ReadLine
                    i += 1
                    If i > 2 Then Exit Do
                Loop
            End Using

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LeesOpenModule"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the settings in the same single-user or multi-user way as SetSchermInstellingen,
    ''' sets keuzeMenu to "5", saves, and then starts LogiZip.exe with the login name. The save
    ''' happens before the start, so the program reads the updated choice.
    ''' </summary>
    Private Sub CopiërenenTerugToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiërenenTerugToolStripMenuItem.Click
        Try
            Fase = 708
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            instellingen.keuzeMenu = "5"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "LogiZip.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - CopiërenenTerugToolStripMenuItem_Click"
            ' Error number 5 gets its own message about the framework requirement; any other error
            ' goes to ErPres.
            If Err.Number = 5 Then
                MessageBox.Show("Module Kopieren vereist Framework 4.5", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ErPres()
            End If

        End Try

    End Sub

    Private Sub WerknemerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WerknemerToolStripMenuItem.Click
        Try
            Fase = 710
            ErBnaam = ""
            ' Forwards to the employee button so menu and button behave identically.
            btnEmp.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - WerknemerToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub WerknemerToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles WerknemerToolStripMenuItem1.Click
        Try
            Fase = 711
            ErBnaam = ""
            ' A second employee menu item; it uses the same button path with its own Fase value.
            btnEmp.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - WerknemerToolStripMenuItem1_Click"
            ErPres()
        End Try
    End Sub

    Private Sub WerkgeverToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles WerkgeverToolStripMenuItem1.Click
        Try
            Fase = 712
            ErBnaam = ""
            ' A second employer menu item; it uses the same button path with its own Fase value.
            btnWg.PerformClick()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - WerkgeverToolStripMenuItem1_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Starts the external wage-code program with the current login name as its only argument.
    ''' </summary>
    Private Sub LooncodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LooncodesToolStripMenuItem.Click
        Try
            Fase = 713
            ErBnaam = Pad & "looncode.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LooncodesToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts the external general-ledger program with the current login name as its only argument.
    ''' </summary>
    Private Sub GrootboekToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrootboekToolStripMenuItem.Click
        Try
            Fase = 714
            ErBnaam = Pad & "grootboek.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GrootboekToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the licence holder dialog modally, with the same placement rule as the other dialogs;
    ''' Fase is reset to 0 here.
    ''' </summary>
    Private Sub GegevensLicentiehouderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GegevensLicentiehouderToolStripMenuItem.Click
        Dim toploc As Integer
        Dim leftloc As Integer

        Try
            Fase = 0
            ErBnaam = ""

            Dim frmla As New frm_LicentieGegevens

            toploc = Me.Top + 40
            If toploc + frmla.Height > My.Computer.Screen.Bounds.Height Then toploc = 0
            leftloc = Me.Left + 20
            If toploc <> 0 Then
                frmla.StartPosition = FormStartPosition.Manual
                frmla.Top = toploc
                frmla.Left = leftloc
            End If
            frmla.ShowDialog()
            frmla.Dispose()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GegevensLicentiehouderToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts jalleTo.exe only after ControleerSleutel returns true; a false result leaves
    ''' silently.
    ''' </summary>
    Private Sub BerekenenWijzigenBoekenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BerekenenWijzigenBoekenToolStripMenuItem.Click
        Try
            Fase = 716
            ErBnaam = ""
            If Not ControleerSleutel() Then Exit Sub
            ErBnaam = Pad & "jalleTo.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - BerekenenWijzigenBoekenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts the same jalleTo.exe as the calculation menu item, but without the ControleerSleutel
    ''' gate.
    ''' </summary>
    Private Sub SerieverwerkingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SerieverwerkingToolStripMenuItem.Click
        Try
            Fase = 717
            ErBnaam = ""
            ErBnaam = Pad & "jalleTo.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SerieverwerkingToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the shared settings and then opens the employee chooser non-modally, so the main
    ''' menu stays usable. The order matters: LeesWgDex runs, then the settings are reread, then
    ''' ControleerSleutel is checked, and the user record is loaded only after the check passes.
    ''' </summary>
    Private Sub PrintenSlipsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintenSlipsToolStripMenuItem.Click
        Try
            Fase = 718
            ErBnaam = ""
            LeesWgDex()

            instellingen.ReadFile()
            If Not ControleerSleutel() Then Exit Sub
            gebruiker.ReadFile(instellingen, gebruiker.loginNaam)

            ' In multi-user mode the user's last-opened employer and employee and their ordering
            ' are copied into instellingen, followed by GebruikerNaarInstelling, before the
            ' chooser opens.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                GebruikerNaarInstelling()
            End If
            ' Adds "PrintenSlips" to listOpenModules before the form is shown.
            instellingen.listOpenModules.Add("PrintenSlips")
            Dim salarisInvullen As New frm_01EmployeeKies()
            salarisInvullen.Show()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - PrintenSlipsToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

End Class
