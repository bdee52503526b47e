' Lets the user pick an employer and then an employee whose bookings are to be deleted, and starts
' the delete actions for that choice. On load, the employer list is filled once from file;
' selecting an employer reads that employer's employees and refills the employee list. The whole
' form shares this state: the number/name sort radios, two filter boxes and a digit-typing search
' all rebuild the lists. Shared globals (WgNr, EmpNr, Bnaam, instellingen, gebruiker) carry the
' choice to the follow-up forms and the delete routines. Settings are written back before the form
' leaves, hands over to another form or closes.
Imports SelnoDor.GeneralFunctions

Public Class FrmEmpKies

    ''' <summary>
    ''' Cached employer list, read from file only the first time FillListWerkgevers runs with it
    ''' empty and no search result is given; filters work on this cache and never replace it.
    ''' </summary>
    Private listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Employees of the currently selected employer; replaced as a whole each time
    ''' lst_WerkGevers_SelectedIndexChanged reads a new employer.
    ''' </summary>
    Private listWerkNemers As New List(Of SelnoDor.objListWerkNemer)

    ''' <summary>
    ''' Digits typed into either list box since it last got focus, collected by the KeyPress
    ''' handlers and used by the KeyUp handlers to jump to a matching item.
    ''' </summary>
    Private searchFor As String

    ''' <summary>
    ''' Set by each KeyDown: False for navigation keys so the arrow/page keys move the selection
    ''' normally, True for any other key so the typed-digit search may run on KeyUp.
    ''' </summary>
    Private useSearch As Boolean = False
    Private fromLoad As Boolean = False

    ''' <summary>
    ''' Values stored in the werkGeverVolgorde and werkNemerVolgorde settings; "0" selects sorting
    ''' by number and "1" by name.
    ''' </summary>
    Const sorteerOpNummer As String = "0"
    Const sorteerOpNaam As String = "1"

    ''' <summary>
    ''' Clears the error context, writes the open-files state with both flags False and ends the
    ''' whole application, not just this form.
    ''' </summary>
    Private Sub cmd_Exit_Click(sender As Object, e As EventArgs) Handles cmd_Exit.Click
        Try
            ErBnaam = ""
            Fase = 0

            SchrijfOpenBestandenFix(False, False)
            QuitApplication()
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-cmd_Exit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first, so a user whose rights forbid this action is
    ''' stopped whenever the form gets focus again.
    ''' </summary>
    Private Sub FrmEmpKies_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' The rights string is checked at position 40 (1-based); a "0" there means no
            ' permission, and the application quits after the message.
            If Mid(gebruiker.rechten, 40, 1) = "0" Then
                MessKop = "Rechten"
                MessBody = "U bent niet gerechtigd tot deze actie"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                QuitApplication()
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FrmAcitvated"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form, including the Me.Close after opening an employee, always writes the
    ''' settings with the current last-opened employer and employee.
    ''' </summary>
    Private Sub FrmEmpKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter is turned into Tab so pressing Enter walks through the controls like Tab does; F1 and
    ''' F2 both open the online help page.
    ''' </summary>
    Private Sub FrmEmpKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.example/kennisbank/verwijderen-boekingen-logisal")
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-Keydown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The shared start-up work (StartAltijd and Starter) is guarded by the global StarterAlGedaan
    ''' flag, so it runs only for the first load in this process even if the form is loaded again.
    ''' </summary>
    Private Sub frm_KiesWerknemer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0

            If Not StarterAlGedaan Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If

            Text = "Verwijderen boekingen " + ditJaar.ToString
            ' FormLoadActions fills the employer list, and selecting an employer there also loads
            ' its employees, so both lists are ready after this call.
            FormLoadActions(sender, e)

            fromLoad = False
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows either the cached employer list or, when a filtered list is passed, that list; each
    ''' item is shown as "number name", and the last-opened employer is selected again.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)

        Dim lijstWerkGever As SelnoDor.objListWerkGever = New SelnoDor.objListWerkGever
        Dim currentListWerkGevers As List(Of SelnoDor.objListWerkGever)
        Dim teller As Integer, selectIndex As Integer

        Try
            ErBnaam = ""
            Fase = 0

            lst_WerkGevers.Items.Clear()

            ' With no search list, an empty cache means a first fill: the file is read once and an
            ' empty list is used when ReadFile returns Nothing, so the loop below always has a
            ' list.
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    instellingen.keuzeMenu = "16"
                    listWerkGevers = If(lijstWerkGever.ReadFile(instellingen, gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
                    currentListWerkGevers = listWerkGevers
                Else
                    currentListWerkGevers = listWerkGevers
                End If
            Else
                currentListWerkGevers = listWerkGeversFromSearch
            End If

            ' Ordering follows the number radio's current state, not the stored setting; the list
            ' is read back afterwards from the same object, so the order has to be applied to that
            ' list itself.
            lijstWerkGever.Sorteer(currentListWerkGevers, rdb_WerkGeverNummer.Checked)

            For Each element2 As SelnoDor.objListWerkGever In currentListWerkGevers
                teller = teller + 1
                lst_WerkGevers.Items.Add(element2.nummer + " " + element2.naam)
                ' teller counts from 1 while the list box index counts from 0, so a match on the
                ' third item gives selectIndex 2; with no match selectIndex stays 0 and the first
                ' item is chosen.
                If element2.nummer = instellingen.werkGeverLaatstGeopend Then
                    selectIndex = teller - 1
                End If
            Next
            If lst_WerkGevers.SelectedItems.Count = 0 AndAlso lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
            ' Setting SelectedIndex raises lst_WerkGevers_SelectedIndexChanged, which reads that
            ' employer's employees; a refill from a filter therefore also reloads the employee
            ' list.
            If lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = selectIndex
            ' WGnaam receives the full display text, number and name, of the selected employer.
            If lst_WerkGevers.SelectedItems.Count >= 1 Then WGnaam = lst_WerkGevers.SelectedItem.ToString()
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current employer's employees, or a filtered subset when one is passed, as "number
    ''' name" lines, and reselects the last-opened employee; it never reads files itself.
    ''' </summary>
    Private Sub FillListWerknemers(Optional listWerkNemersFromSearch As List(Of SelnoDor.objListWerkNemer) = Nothing)

        Dim lijstWerkNemer As SelnoDor.objListWerkNemer = New SelnoDor.objListWerkNemer
        Dim currentListWerkNemers As List(Of SelnoDor.objListWerkNemer)
        Dim teller As Integer, selectIndex As Integer

        Try
            ErBnaam = ""
            Fase = 0

            lst_WerkNemers.Items.Clear()

            If listWerkNemersFromSearch Is Nothing Then
                currentListWerkNemers = listWerkNemers
            Else
                currentListWerkNemers = listWerkNemersFromSearch
            End If

            ' As for employers, the ordering follows the employee number radio and is applied to
            ' the list that is shown next.
            lijstWerkNemer.Sorteer(currentListWerkNemers, rdb_WerknemerNummer.Checked)

            For Each element2 As SelnoDor.objListWerkNemer In currentListWerkNemers
                teller = teller + 1
                lst_WerkNemers.Items.Add(element2.nummer + " " + element2.naam)
                If element2.nummer = instellingen.werkNemerLaatstGeopend Then selectIndex = teller - 1
            Next
            ' If the last-opened employee is not in the list, selectIndex stays 0 and the first
            ' employee is selected.
            If lst_WerkNemers.Items.Count > 0 Then lst_WerkNemers.SelectedIndex = selectIndex

            ' The form is resized after every refill, including each filter keystroke, because the
            ' heights depend on the list counts.
            SetFormHeightAndControls()
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmployeeKies-FillListWerknemers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each time the employer list gets focus, the typed-digit buffer starts empty so earlier
    ''' digits do not carry over.
    ''' </summary>
    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversGotfocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Only the eight navigation keys switch the digit search off; any other key, including
            ' a digit, switches it on for the next KeyUp.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Only digits are collected; marking them handled stops the list box from doing its
            ' own first-letter jump for these keys.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversKeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            ' The jump starts from three typed digits, the width of an employer number; the full
            ' buffer is passed together with the width 3.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversKeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the employer selection changes, by user or code: it checks access, makes the
    ''' chosen employer current, reads its employees and the employer data, and refreshes the
    ''' employee list.
    ''' </summary>
    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim objEmp As SelnoDor.objListWerkNemer = New SelnoDor.objListWerkNemer
        Try
            ErBnaam = ""
            Fase = 0

            ' In multi-user mode the first three characters of the selected item (the employer
            ' number, e.g. "012" from "012 Example") are compared with the four blocked
            ' administrations of the user; a match leaves without changing WgNr or the employee
            ' list.
            If instellingen.multiUser = "199959" Then
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Or
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Or
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Or
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            ' Employer numbers are taken as exactly the first three characters of the display text
            ' built in FillListWerkgevers.
            WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr

            ' AW is set to 1000 in Starter, so entries 1 to 1000 of EmpDex are emptied before the
            ' new employer's index is read.
            For EHTeller As Integer = 1 To AW
                EmpDex(EHTeller) = ""
            Next

            lst_WerkNemers.Items.Clear()
            instellingen.keuzeMenu = "16"
            ' The employee list is replaced with a fresh read for the employer just stored as last
            ' opened, then shown with FillListWerknemers.
            listWerkNemers = objEmp.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()

            LeesWgStam()
            LeesEmpDex()

            ' The employee sort radio is set from the stored order; any value other than "0"
            ' selects sorting by name.
            If instellingen.werkNemerVolgorde = sorteerOpNummer Then
                rdb_WerknemerNummer.Checked = True
            Else
                rdb_WerknemerNaam.Checked = True
            End If

            LeesEmpDex()
            WerkNemerSorteer(rdb_WerknemerNummer.Checked)
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 1
            ' FindAll keeps employees whose number or name contains the search text; an empty text
            ' is found at position 0 in every string, so clearing the box shows the full list
            ' again.
            Dim filteredWerkNemers As List(Of SelnoDor.objListWerkNemer) = listWerkNemers.FindAll(AddressOf FindWerkNemers)

            Fase = 2
            FillListWerknemers(filteredWerkNemers)
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected employee: the employee's data file name is built, the file is checked and
    ''' marked as open, the choice is stored in the settings, its bookings are read, and when there
    ''' are any the choice form takes over and this form closes.
    ''' </summary>
    Private Sub cmd_Openen_Click(sender As Object, e As EventArgs) Handles cmd_Openen.Click
        Try
            ErBnaam = ""
            Fase = 0

            ' Only an empty list is caught here; the double-click handler also checks that an item
            ' is selected.
            If lst_WerkNemers.Items.Count = 0 Then
                MsgBox("Selecteer een werknemer")
                Exit Sub
            End If
            ArbeidsVerhouding2 = False
            AV2Emp = ""
            AV2Wg = ""

            TabNr = 0

            ' Employee numbers are the first four characters of the list text, e.g. "0034" from
            ' "0034 Example".
            EmpNr = lst_WerkNemers.SelectedItem.ToString().Substring(0, 4)

            ' For WgNr "012" and EmpNr "0034" this gives Pad + "012\012EM0034.dat", the employee
            ' file inside the employer's folder.
            Bnaam = Pad + WgNr + "\" + WgNr + "EM" + EmpNr + ".dat"
            EmpNaam = lst_WerkNemers.Text
            ' When CheckBestandOpen returns True, opening stops here before the file is marked
            ' with SchrijfOpenBestandenFix(True, False).
            If CheckBestandOpen() Then Exit Sub
            SchrijfOpenBestandenFix(True, False)

            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.werkNemerLaatstGeopend = EmpNr

            ' In multi-user mode the last-opened choices and orders are copied into the user
            ' profile, so they are saved with it; Starter copies them the other way at start-up.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If

            instellingen.werkNemerLaatstGeopend = EmpNr

            VolgEmp = instellingen.werkNemerLaatstGeopend

            ' LeesSlipFile fills lsf for this employer and employee; "LEEG" in the first cell
            ' means no bookings were found, and the form stays open so another employee can be
            ' chosen.
            LeesSlipFile(WgNr, EmpNr)
            If lsf(1, 1) = "LEEG" Then
                MessKop = "Geen boekingen"
                MessBody = "Deze werknemer heeft geen boekingen"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Closing this form raises FormClosed, which writes the settings just updated.
            FrmKeuze.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-cmd_Open_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on an empty spot leaves SelectedIndex at -1; otherwise it acts exactly like
    ''' the open button.
    ''' </summary>
    Private Sub lst_WerkNemers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkNemers.DoubleClick
        Try
            ErBnaam = ""
            Fase = 0
            If lst_WerkNemers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werknemer te maken of te kiezen.", "invoercontrole", MessageBoxButtons.OK)
            Else
                cmd_Openen_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-lst_WerkNemers_DoubleClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per process from the first Load: it sets shared limits, copies the user profile
    ''' into the settings in multi-user mode, points the help provider at the help file, and reads
    ''' the nationality table, CAO data and licence data.
    ''' </summary>
    Private Sub Starter()
        Try
            Fase = 2
            ' AW is the upper bound used when clearing EmpDex in
            ' lst_WerkGevers_SelectedIndexChanged.
            AW = 1000
            NweEmp = False

            If instellingen.multiUser = "199959" Then                                                           '20230117
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            Fase = 848
            myHelpProvider.HelpNamespace = Pad + "lshelp13.chm"
            Fase = 14
            ZFgrens = AP(10)
            Fase = 16

            Fase = 18
            LeesNatioosFix()
            Fase = 19
            ' Exchange sort of Natn(1..NatnLaatste) into ascending order, comparing each entry
            ' with every entry after it and swapping when the later one is smaller.
            For Se1 As Integer = 1 To NatnLaatste - 1
                For Se2 As Integer = Se1 To NatnLaatste
                    If Natn(Se2) < Natn(Se1) Then
                        Oude = Natn(Se1)
                        Natn(Se1) = Natn(Se2)
                        Natn(Se2) = Oude
                    End If
                Next
            Next Se1
            Fase = 20
            For Se1 As Integer = 1 To NatnLaatste
                ' Moves the last four characters to the front and drops the character before them,
                ' e.g. "ABCDEF 1234" (length 11) becomes "1234" + " " + "ABCDEF"; the sort above
                ' therefore ran on the text before the code was moved.
                Natn(Se1) = Natn(Se1).Substring(Natn(Se1).Length - 4) + " " + Natn(Se1).Substring(0, Natn(Se1).Length - 5)
            Next Se1
            Fase = 21
            LeesCaoFix()

            LeesLicentieGegevens()
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-Starter"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Sets the sort radios from the stored orders, fills the employer list (which loads the
    ''' employees too) and sets the window title; then, when VolgEmp holds an employee other than
    ''' the last opened one, it reopens that choice.
    ''' </summary>
    Sub FormLoadActions(sender As Object, e As EventArgs)
        Try
            myHelpProvider.SetShowHelp(Me, True)

            ' Each radio is checked only when its stored order equals its constant exactly; if an
            ' order is neither "0" nor "1", both radios of that pair stay unchecked.
            rdb_WerkGeverNummer.Checked = If(instellingen.werkGeverVolgorde <> sorteerOpNummer, 0, 1) = 1
            rdb_WerkgeverNaam.Checked = If(instellingen.werkGeverVolgorde <> sorteerOpNaam, 0, 1) = 1
            rdb_WerknemerNummer.Checked = If(instellingen.werkNemerVolgorde <> sorteerOpNummer, 0, 1) = 1
            rdb_WerknemerNaam.Checked = If(instellingen.werkNemerVolgorde <> sorteerOpNaam, 0, 1) = 1
            FillListWerkgevers()

            Me.Text = "Verwijderen boekingen " & AP(33)

            ' VolgEmp is declared in SlipKillBas
            If VolgEmp <> instellingen.werkNemerLaatstGeopend And VolgEmp <> "" Then
                ' The file name is built from the current WgNr and EmpNr globals; if the file is
                ' reported open the rest is skipped, otherwise it is marked open, the employee
                ' list is reloaded, and then the last-opened employee is set to VolgEmp.
                Bnaam = Pad + WgNr + "\" + WgNr + "EM" + EmpNr + ".dat"

                If CheckBestandOpen() Then Exit Sub
                SchrijfOpenBestandenFix(True, False)
                lst_WerkGevers_SelectedIndexChanged(sender, e)
                instellingen.werkNemerLaatstGeopend = VolgEmp
            End If
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - FormLoadActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current employer and settings (into the profile in multi-user mode), starts the
    ''' separate settings program from Pad with the login name as argument, and then ends this
    ''' application.
    ''' </summary>
    Private Sub cmd_WgEmp_Click(sender As Object, e As EventArgs) Handles cmd_WgEmp.Click
        Try
            Fase = 3

            instellingen.werkGeverLaatstGeopend = WgNr
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.keuzeMenu = "16"
            instellingen.WriteFile(gebruiker)
            Fase = 7

            ' ErBnaam holds the program path, so an error from Process.Start is reported with that
            ' name.
            ErBnaam = Pad & "instell.exe"

            Process.Start(ErBnaam, gebruiker.loginNaam)
            SchrijfOpenBestandenFix(False, False)
            QuitApplication()
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-Cmd_WgEmp-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current employer and settings, then hands over to the period/department choice
    ''' form; this form is only hidden, not closed, so FormClosed does not run here.
    ''' </summary>
    Private Sub cmd_PerKill_Click(sender As Object, e As EventArgs) Handles cmd_PerKill.Click
        Try
            Fase = 0
            ErBnaam = ""

            instellingen.werkGeverLaatstGeopend = WgNr
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.keuzeMenu = "16"

            instellingen.WriteFile(gebruiker)

            Dim killForm As New frmKeuzePeriodeAfdeling
            killForm.Show()

            Me.Visible = False
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - Sub KillBoekingenPeriode"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Used around the bulk delete to block every button and both radio groups so no second action
    ''' can start while files are being processed; any error while switching is ignored.
    ''' </summary>
    Sub KnoppenDis()
        Try
            cmd_Openen.Enabled = False
            cmd_AllesKill.Enabled = False
            cmd_PerKill.Enabled = False
            cmd_Exit.Enabled = False
            grp_Werkgevers.Enabled = False
            grp_Werknemers.Enabled = False
        Catch

        End Try

    End Sub
    Sub knoppenEnabl()
        Try
            cmd_Openen.Enabled = True
            cmd_AllesKill.Enabled = True
            cmd_PerKill.Enabled = True
            cmd_Exit.Enabled = True
            grp_Werkgevers.Enabled = True
            grp_Werknemers.Enabled = True
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' After a Yes/No warning, deletes the bookings of every employee of the current employer by
    ''' finding the employer's booking files and calling VerwijderBoekingenEmp for each, with a
    ''' progress bar and the buttons locked.
    ''' </summary>
    Private Sub cmd_AllesKill_Click(sender As Object, e As EventArgs) Handles cmd_AllesKill.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Fbt holds the found file names from index 1, so at most 10000 booking files can be
            ' collected per employer.
            Dim Fbt(10000) As String, I As Integer, Fi As String, TotBest As Integer

            instellingen.werkGeverLaatstGeopend = WgNr
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.keuzeMenu = "16"
            ' The settings are written before the question, so they are saved whether or not the
            ' user goes ahead.
            instellingen.WriteFile(gebruiker)

            Fase = 10
            Oude = "Maak ALTIJD eerst een kopie voor u besluit boekingen te verwijderen."
            Oude = Oude & vbCr
            Oude = Oude & "U wilt van werkgever " + WgNr + " ALLE boekingen van ALLE perioden van ALLE werknemers verwijderen."
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "Weet u het zeker en heeft u een kopie gemaakt? "
            MessKop = "Alle boekingen verwijderen"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If Antw = DialogResult.Yes Then
                Cursor = Cursors.WaitCursor
                KnoppenDis()
                PB1.Value = 0
                PB1.Visible = True
                Fase = 100
                ' Dir with a path returns the first matching file name and Dir() without arguments
                ' returns the next one, until an empty string ends the loop.
                Fi = Dir(Pad + WgNr + "\", FileAttribute.Normal)
                TotBest = 0
                Do While Fi <> ""   ' Start the loop.
                    If Fi <> "." And Fi <> ".." Then
                        Fi = UCase(Fi)
                        ' Names are uppercased first so the test is case-insensitive; positions 4
                        ' and 5 must read "SL", e.g. "012SL0034.DAT".
                        If Mid(Fi, 4, 2) = "SL" Then
                            TotBest = TotBest + 1
                            Fbt(TotBest) = Fi
                        End If
                    End If
                    Fi = Dir()  ' Get next entry.
                Loop
                Fase = 110
                ' With no booking files the progress bar is hidden, the user is told, and the
                ' buttons and cursor are restored before leaving.
                Select Case TotBest
                    Case 0
                        PB1.Visible = False
                        MsgBox("Er zijn geen boekingsbestanden voor deze werkgever")
                        Cursor = Cursors.Default
                        knoppenEnabl()
                        Exit Sub
                    Case Else
                        PB1.Maximum = TotBest
                        PB1.Step = 1
                        Fase = 120
                        For I = 1 To TotBest
                            Fase = 130
                            PB1.PerformStep()
                            ' The length check makes sure Substring(5, 4) fits: for
                            ' "012SL0034.DAT" it returns "0034", which becomes the shared EmpNr
                            ' that VerwijderBoekingenEmp works on.
                            If Fbt(I).Length >= 9 Then
                                ErBnaam = Fbt(I)
                                EmpNr = Fbt(I).Substring(5, 4)
                                Oude = EmpNr
                                Oude = WgNr
                                VerwijderBoekingenEmp(True)
                            End If

                            ' A short pause after every file, deleted or skipped, while the
                            ' progress bar advances one step per file.
                            Pause(1)
                        Next I
                        PB1.Visible = False
                        PB1.Value = 0
                        MsgBox("Klaar. Alle boekingen van deze werkgever zijn verwijderd.", , "Boekingen verwijderen")
                        knoppenEnabl()
                        Cursor = Cursors.Default
                End Select
            End If
        Catch ex As Exception
            ' On any error the buttons, progress bar and cursor are restored before the error is
            ' shown, so the form does not stay locked.
            ErModule = "SlipKillDN - FrmEmpKies - Cmd_AllesKill-klik"
            knoppenEnabl()
            PB1.Visible = False
            Cursor = Cursors.Default
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Starts the digit buffer empty each time the employee list gets focus.
    ''' </summary>
    Private Sub lst_WerkNemers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkNemers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as for the employer list: navigation keys switch the digit search off, any other
    ''' key switches it on.
    ''' </summary>
    Private Sub lst_WerkNemers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Collects digits into the shared buffer and suppresses the list box's own first-character
    ''' jump for them.
    ''' </summary>
    Private Sub lst_WerkNemers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkNemers.KeyPress
        Try
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The jump starts from four typed digits, the width of an employee number; the full buffer is
    ''' passed together with the width 4.
    ''' </summary>
    Private Sub lst_WerkNemers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyUp
        Try
            If searchFor.Length >= 4 And useSearch Then
                SelectItem(lst_WerkNemers, searchFor, 4)
            End If
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Filter for txt_Zoek: True when the search text occurs anywhere in the employee number or
    ''' name, ignoring case; on an error the employee is left out.
    ''' </summary>
    Private Function FindWerkNemers(werkNemer As SelnoDor.objListWerkNemer) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            If werkNemer.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            ElseIf werkNemer.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - FindWerkNemers"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sizes both lists to the larger of the two list counts and places the radio groups, progress
    ''' bar and form bottom below them; for long lists the form is also centred vertically on its
    ''' screen.
    ''' </summary>
    Private Sub SetFormHeightAndControls()

        Dim extra As Integer
        Dim TextHeight As Integer = 12

        Dim maxheight As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""

            ' Up to 10 items in both lists keeps the base heights; 30 or more in either list gives
            ' the fixed maximum.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = 147
                lst_WerkNemers.Height = 121
                maxheight = False

            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                lst_WerkNemers.Height = 374
                maxheight = True
            Else
                ' Between those limits each item above 9 in the longer list adds 12 pixels, e.g.
                ' 20 employees and 5 employers give extra 11, so heights 147 + 132 = 279 and 121 +
                ' 132 = 253.
                If listWerkGevers.Count > listWerkNemers.Count Then
                    extra = listWerkGevers.Count - 9
                Else
                    extra = listWerkNemers.Count - 9
                End If

                lst_WerkGevers.Height = 147 + TextHeight * extra
                lst_WerkNemers.Height = 121 + TextHeight * extra
            End If

            ' Both radio groups sit 20 pixels below the employer list, so they stay level even
            ' though the employee list is 26 pixels shorter.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20

            PB1.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 100

            ' The form height follows the group position, so it grows and shrinks with the list
            ' heights.
            Me.Height = grp_Werkgevers.Top + 130

            ' Only at the maximum height is the form moved: its top becomes the middle of the
            ' working area minus half the form height.
            If maxheight Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If maxheight Then
                    Me.Location = New Point(Me.Location.X, CInt((currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2) - (Me.Height / 2)))
                End If
            End If
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The list is refilled through the employer filter handler, which keeps any filter text and
    ''' sorts by the radio state; the stored order is updated afterwards.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' -- Sorteren gebeurt in FillListWerkGevers
            txt_ZoekWg_TextChanged(sender, e)

            ' The same setting is written by both employer radios, so it always matches the radio
            ' that is checked.
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_ZoekWg_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerkgeverNaam_Click"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerknemerNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkNemerVolgorde = If(rdb_WerknemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerknemerNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkNemerVolgorde = If(rdb_WerknemerNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerknemerNaam_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' An empty employer filter shows the full cached list; otherwise only the matches are shown,
    ''' and the cache itself stays unchanged.
    ''' </summary>
    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim filteredWerkGevers As List(Of SelnoDor.objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(filteredWerkGevers)
            End If
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Filter for txt_ZoekWg: employers with an empty or missing name are always left out; others
    ''' match when the text occurs in their number or name, ignoring case.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As SelnoDor.objListWerkGever) As Boolean

        Try
            Fase = 0
            ErBnaam = ""

            If werkGever.naam = vbNullString Then
                Return False
            ElseIf werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            ElseIf werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Runs once when the form first appears: when the employer has the relevant option set and the
    ''' connection check gives False, the user is warned that deletions cannot be passed on and may
    ''' stop the application.
    ''' </summary>
    Private Sub FrmEmpKies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Fase = 3
            Dim Conn As Boolean = False  ' Geen ESS
            ' The eighth character of the options string decides: "2" gives no connection, "3"
            ' gives none unless the office name equals one fixed name, and any other value counts
            ' as connected.
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then
                Conn = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then
                Conn = False
            Else
                Conn = True
            End If
            Fase = 6
            ' Position 35 (index 34) of WG(40) must be "1" and sociaalInformatie.Less must be 1;
            ' the length test keeps Substring inside the string.
            If Len(WG(40)) >= 35 AndAlso (WG(40).Substring(34, 1) = "1" And sociaalInformatie.Less = 1) Then
                If Conn = False Then
                    Fase = 9
                    MessBody = "LogiSal-ESS is momenteel niet beschikbaar. Dat betekent dat uw acties niet doorgezet kunnen worden. Ook niet achteraf."
                    MessBody &= Environment.NewLine
                    MessBody &= "Wilt u stoppen met verwijderen?"
                    MessKop = "Verwijderen en ESS"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.Yes Then
                        Fase = 12
                        SchrijfOpenBestandenFix(False, False)
                        QuitApplication()
                    End If
                End If
            End If
            Fase = 99
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - Shown"
            ErPres()
        End Try
    End Sub

End Class
