' Handles the main menu's entries for sectors, settings, licence, export and import, either by
' starting external executables from the folder in Pad or by opening dialogs. Many handlers share
' one sequence: refresh the shared instellingen object, set keuzeMenu to a menu code, write it
' back with WriteFile(gebruiker), and only then start instell.exe with the login name, so the code
' is stored before that process runs. Two handlers block until the program they started has ended
' and then reload state with LeesWgDex or instellingen.ReadFile. Each handler sets ErModule to its
' own name in its Catch block and calls ErPres. Most also set a step number in Fase and the path
' being run in ErBnaam first.
Imports System.Data.SqlClient
Imports LogiSal.ControlChars
Imports LogiSal.Declarations
Imports SelnoDor.GeneralFunctions
Imports LogiSal.QueryFunctions
Imports System.Security.Cryptography

Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    '####################################################################################################################
    Private Sub MutatielijstReserveringenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MutatielijstReserveringenToolStripMenuItem.Click
        Try
            ' Fase is a shared step marker. Each handler sets its own value first, so after a
            ' failure it shows which menu entry was running.
            Fase = 750
            ' ErBnaam is cleared before it is set to the executable path, so an error raised
            ' before the path is built does not carry a name left by an earlier handler.
            ErBnaam = ""

            ErBnaam = Pad & "loonstaat.exe"
            ' Starts loonstaat.exe without waiting and passes the login name and the value 76 in
            ' one argument string, separated by a space.
            Process.Start(ErBnaam, gebruiker.loginNaam & " 76")
        Catch ex As Exception
            ' ErPres takes no arguments, so the context it can report is what this handler left in
            ' ErModule, ErBnaam and Fase.
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - MutatielijstReserveringenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub LijstWerknemersDiverseSorteringenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LijstWerknemersDiverseSorteringenToolStripMenuItem.Click
        Try
            Fase = 751

            ' The werknemers-export entry further down starts the same executable, and both pass
            ' only the login name.
            ErBnaam = Pad & "PrintWerknemerGegevens.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LijstWerknemersDiverseSorteringenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub SectorlijstToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectorlijstToolStripMenuItem.Click
        Try
            Fase = 752
            ErBnaam = ""

            ' When multiUser equals "199959", the settings are loaded through gebruiker.ReadFile
            ' with instellingen and the login name. Otherwise instellingen reads its own file.
            ' Either way the in-memory settings are refreshed before they are written back, so the
            ' write starts from the stored state rather than from what this form last held.
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' The menu code is set and written out before instell.exe is started, so the file
            ' already holds this code when the process begins. Reversing the order would start the
            ' process while the file still has the previous code.
            instellingen.keuzeMenu = "27"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            ' Process.Start returns without waiting, so the menu stays usable while instell.exe
            ' runs.
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SectorlijstToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub FondsenlijstToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FondsenlijstToolStripMenuItem.Click
        Try
            Fase = 753

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Follows the same read, set, write and launch sequence as the sector list, with code
            ' 26.
            instellingen.keuzeMenu = "26"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - FondsenlijstToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub ControlelijstKoppelingenMetInhoudingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlelijstKoppelingenMetInhoudingenToolStripMenuItem.Click
        Try
            Fase = 758

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Stores code 13 in the refreshed settings before the launch, in the same order as the
            ' other instell.exe entries.
            instellingen.keuzeMenu = "13"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ControlelijstKoppelingenMetInhoudingenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub BrancheMasterFondsenlijstToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrancheMasterFondsenlijstToolStripMenuItem.Click
        Try
            Fase = 759

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Writes code 30 and then starts instell.exe. The process is not awaited.
            instellingen.keuzeMenu = "30"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - BrancheMasterFondsenlijstToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem.Click
        Try
            Fase = 760

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Uses the same sequence with code 3. The settings are written before the launch, so
            ' the file holds this code when the process starts.
            instellingen.keuzeMenu = "3"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub InformatieOverSectorenbranchesInLogiSalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformatieOverSectorenbranchesInLogiSalToolStripMenuItem.Click
        Try
            Fase = 761

            ErBnaam = ""
            ' Help.ShowHelp opens the given help location with this form as the parent control.
            Help.ShowHelp(Me, "https://support.example/kennisbank/branches-logisal")
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - InformatieOverSectorenbranchesInLogiSalToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub NieuweAdministratieInEenSectorMakenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NieuweAdministratieInEenSectorMakenToolStripMenuItem.Click
        Try
            Fase = 762

            ErBnaam = ""

            Dim myMsg As String
            Dim myReply As MsgBoxResult

            ' The message points the user to the employer screen. Only OK continues there, and
            ' Cancel just closes the box.
            myMsg = "Het maken van een nieuwe administratie vindt u bij WERKGEVER knop NIEUW." & vbNewLine & "U bepaalt eerst een uniek administratienummer en kunt dan kiezen uit de lijst met sectoren." & vbNewLine & "U wordt doorgeschakeld naar WERKGEVER."
            myReply = MessageBox.Show(myMsg, "Nieuwe administratie", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            ' MessageBox.Show returns a DialogResult, which is compared here with MsgBoxResult.Ok.
            ' Both enums give OK the value 1, so the comparison holds under implicit conversion.
            If myReply = MsgBoxResult.Ok Then
                ' PerformClick raises btnWg's Click event and runs the same handler as a real
                ' click on the employer button.
                btnWg.PerformClick()
            End If
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - NieuweAdministratieInEenSectorMakenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#######0##################################################################################
    Private Sub SleutelLicentieLogiSalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SleutelLicentieLogiSalToolStripMenuItem.Click
        Try
            Fase = 763
            ErBnaam = ""

            Dim sbFrm As New frm_Sleutel2

            Dim nieuwTop As Integer
            ' The dialog is offset 40 pixels down and 20 pixels right of this form. If it would
            ' run past the bottom of the screen, nieuwTop becomes 0 and the manual placement below
            ' is skipped, leaving the dialog's own StartPosition. Example: Top 700, dialog height
            ' 400 and screen height 1080 give 740 + 400 = 1140 > 1080, so the default position is
            ' used.
            nieuwTop = Top + 40
            If nieuwTop + sbFrm.Height > My.Computer.Screen.Bounds.Height Then nieuwTop = 0
            Dim nieuwLeft As Integer
            nieuwLeft = Left + 20
            ' A value of 0 serves as the signal to skip manual placement. A form whose Top is
            ' exactly -40 also ends up at the default position.
            If nieuwTop <> 0 Then
                sbFrm.StartPosition = FormStartPosition.Manual
                sbFrm.Top = nieuwTop
                sbFrm.Left = nieuwLeft
            End If
            ' ShowDialog blocks until the dialog closes. Only then are the caption and picture
            ' refreshed, so they show the state after the dialog.
            sbFrm.ShowDialog()
            SetFormCaptionAndPicture()

            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed explicitly here.
            sbFrm.Dispose()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SleutelLicentieLogiSalToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub GegevensLicentiehouderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GegevensLicentiehouderToolStripMenuItem1.Click
        Try
            Fase = 764

            ErBnaam = ""

            Dim sbfrm As New frm_LicentieGegevens
            ' Show is modeless and returns at once. Setting the local variable to Nothing only
            ' drops this reference, and the open form stays until the user closes it.
            sbfrm.Show()

            sbfrm = Nothing
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - GegevensLicentiehouderToolStripMenuItem1_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub WachtwoordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WachtwoordToolStripMenuItem.Click
        Try
            Fase = 766
            ErBnaam = ""

            Dim sbFrm As New frm_WijzigWachtwoord

            Dim nieuwTop As Integer
            ' Uses the same placement rule as the licence-key dialog: 40 down and 20 right of this
            ' form, or the default position if the dialog would pass the bottom of the screen.
            nieuwTop = Top + 40
            If nieuwTop + sbFrm.Height > My.Computer.Screen.Bounds.Height Then nieuwTop = 0
            Dim nieuwLeft As Integer
            nieuwLeft = Left + 20
            If nieuwTop <> 0 Then
                sbFrm.StartPosition = FormStartPosition.Manual
                sbFrm.Top = nieuwTop
                sbFrm.Left = nieuwLeft

            End If
            ' The dialog is modal. Unlike the licence-key entry, nothing on this form is refreshed
            ' after it closes.
            sbFrm.ShowDialog()

            sbFrm.Dispose()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - WachtwoordToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub EmailInstellingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailInstellingenToolStripMenuItem.Click
        Try
            Fase = 767

            ErBnaam = ""
            ' The login name and INSTELLINGEN are joined with a space. Trim only changes the
            ' result when the login name is empty or padded, turning " INSTELLINGEN" into
            ' "INSTELLINGEN".
            Dim parameter As String = gebruiker.loginNaam & " INSTELLINGEN"
            parameter = parameter.Trim()

            Me.Cursor = Cursors.Default
            ' Fase is overwritten with 40 just before the launch, so a failure in Process.Start
            ' reports that step rather than 767.
            Fase = 40
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, parameter)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - EmailInstellingenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub LayoutSalarisspecificatieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutSalarisspecificatieToolStripMenuItem.Click
        Try
            Fase = 768

            ErBnaam = ""
            ' The settings are reloaded and GebruikerNaarInstelling is called before "Layout" is
            ' added to listOpenModules, so the entry goes into the freshly read object. Unlike the
            ' instell.exe entries, this handler has no multiUser branch.
            instellingen.ReadFile()
            GebruikerNaarInstelling()
            instellingen.listOpenModules.Add("Layout")

            Dim sbFrm As New frm_LayoutOptions
            Dim nieuwTop As Integer
            ' Uses the same placement rule as the other dialogs: offset 40 down and 20 right, or
            ' the default position when the bottom would leave the screen.
            nieuwTop = Top + 40
            If nieuwTop + sbFrm.Height > My.Computer.Screen.Bounds.Height Then nieuwTop = 0
            Dim nieuwLeft As Integer
            nieuwLeft = Left + 20
            If nieuwTop <> 0 Then
                sbFrm.StartPosition = FormStartPosition.Manual
                sbFrm.Top = nieuwTop
                sbFrm.Left = nieuwLeft
            End If
            sbFrm.ShowDialog()

            sbFrm.Dispose()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LayoutSalarisspecificatieToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub MinimumlonenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimumlonenToolStripMenuItem.Click
        Try
            Fase = 769

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Stores code 9 with the usual sequence and launches instell.exe without waiting.
            instellingen.keuzeMenu = "9"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - MinimumlonenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub ReorganiserenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReorganiserenToolStripMenuItem.Click
        Try
            Fase = 770

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Code 4 is written as in the other instell.exe entries, but this handler then waits
            ' for the process to finish.
            instellingen.keuzeMenu = "4"
            instellingen.WriteFile(gebruiker)

            ' The form is disabled so no other menu entry can be used while the started process
            ' runs.
            Me.Enabled = False

            ErBnaam = Pad & "instell.exe"
            Dim proses As Process
            ' The returned Process object is kept so that its exit can be polled.
            proses = Process.Start(ErBnaam, gebruiker.loginNaam)
            Dim ww As Integer
            ww = 1

            Fase = 888
            ' ww is set to 1 and never changed, so the loop can only end through HasExited.
            ' Refresh updates the cached process state, and Pause(0.5) spaces the checks about
            ' half a second apart.
            Do
                If proses.HasExited = True Then
                    Exit Do
                End If
                proses.Refresh()
                Call Pause(0.5)
            Loop While ww = 1
            ' LeesWgDex runs only after the started process has ended.
            LeesWgDex()

            ' TopMost is switched on and then off around re-enabling the form. This brings the
            ' menu in front of other windows once and then lets it behave as a normal window
            ' again.
            Me.TopMost = True
            Me.Refresh()
            Me.Enabled = True
            Me.BringToFront()
            Me.TopMost = False
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ReorganiserenToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub HelpdeskVerbindingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpdeskVerbindingToolStripMenuItem.Click
        Try
            ' Starts the remote-support executable from Pad with the login name and does not wait
            ' for it.
            ErBnaam = Pad & "TeamViewerQS_nl.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - HelpdeskVerbindingToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub VerwijderenSlipsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerwijderenSlipsToolStripMenuItem.Click
        Try
            Fase = 773

            ' Starts slipkill.exe with the login name and returns at once. Nothing on this form is
            ' reloaded afterwards.
            ErBnaam = Pad & "slipkill.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - VerwijderenSlipsToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '#########################################################################################
    Private Sub VerwijderenWerkgeversEnofWerknemersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerwijderenWerkgeversEnofWerknemersToolStripMenuItem.Click
        Try
            Fase = 774

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Writes code 16 through the same read, set and write steps before instell.exe is
            ' started.
            instellingen.keuzeMenu = "16"
            instellingen.WriteFile(gebruiker)

            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - VerwijderenWerkgeversEnofWerknemersToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub ExporterenJournaalNaarBoekhoudingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExporterenJournaalNaarBoekhoudingToolStripMenuItem.Click
        Try
            Fase = 775

            ErBnaam = ""

            Dim myMsg As String
            Dim myReply As MsgBoxResult

            ' Only explains where the export is set up and where it is run. OK opens the employer
            ' screen through btnWg, and Cancel does nothing else.
            myMsg = "Het instellen van uw boekhoudpakket vindt u bij WERKGEVER tab EXPORT subtab BOEKHOUDPAKKET." & vbNewLine & "Het daadwerkelijk exporteren zit bij JOURNAAL." & vbNewLine & "U wordt doorgeschakeld naar WERKGEVER."
            myReply = MessageBox.Show(myMsg, "LogiSal", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If myReply = MsgBoxResult.Ok Then
                btnWg.PerformClick()
            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ExporterenJournaalNaarBoekhoudingToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub ExporterenDienstverbandAOservicesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExporterenDienstverbandAOservicesToolStripMenuItem.Click
        Try
            Fase = 777

            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If

            ' Code 67 is written before the download and the launch, so the settings file is
            ' already updated even if the download step throws and the launch is skipped.
            instellingen.keuzeMenu = "67"
            instellingen.WriteFile(gebruiker)

            ' Fase changes to 809 for the download and to 810 for the launch, so a reported
            ' failure shows which of the two steps stopped the handler.
            Fase = 809
            ' DownloadNieuwsteVersieBerichtenverkeer is called with "DIV" and completes before
            ' PloDiv.exe is started.
            DownloadNieuwsteVersieBerichtenverkeer("DIV")

            Fase = 810
            ErBnaam = Pad & "PloDiv.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ExporterenDienstverbandAOservicesToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem.Click
        Try
            Fase = 778

            ' Starts the same executable as the employee-list entry, with the same login-name
            ' argument.
            ErBnaam = Pad & "PrintWerknemerGegevens.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

    '####################################################################################################################
    Private Sub ImporterenAdministratiesWgWnVorigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImporterenAdministratiesWgWnVorigToolStripMenuItem.Click
        Try
            Fase = 781

            ' impadm.exe is started without keeping the Process object. Completion is detected by
            ' looking the process up by name instead.
            ErBnaam = Pad & "impadm.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            ' The 10-second pause gives the process time to appear in the process list. Checking
            ' at once could find no ImpAdm process and end the wait before the import had begun.
            Call Pause(10)
            Fase = 782
            While True
                Fase = 783
                ' GetProcessesByName takes the name without .exe. The loop checks every 3 seconds
                ' and ends once no process of that name is found, so any ImpAdm process, including
                ' one started elsewhere, keeps this loop waiting.
                If Process.GetProcessesByName("ImpAdm").Count <= 0 Then Exit While
                Call Pause(3)
            End While

            Fase = 785
            ' The settings are re-read only after the import program is gone, so the in-memory
            ' instellingen matches what is stored after the import.
            instellingen.ReadFile()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ImporterenAdministratiesWgWnVorigToolStripMenuItem_Click"
            ErPres()
        End Try

    End Sub

End Class
