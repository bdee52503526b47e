' Lets the user pick an employer, then one of that employer's employees, and then either open that
' employee or create a new one in frm_WerkNemer. Loading runs the one-time startup reads, sets the
' sort radio buttons from instellingen and fills the employer list. Selecting an employer reads
' its employees, refills the employee list and reads department and wage-code data. Both lists can
' be filtered through a search box and support typing digits to jump to a number. State is shared
' through globals such as WgNr, EmpNr, Bnaam and instellingen.*LaatstGeopend, so an employer must
' be selected (which sets WgNr) before opening or creating an employee.
Option Explicit On

Imports SelnoDor

Public Class frm_KiesWerknemer
    ''' <summary>
    ''' Cached employer list, read from file once and reused by FillListWerkgevers whenever no
    ''' search result is passed in.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Employees of the currently selected employer; replaced every time
    ''' lst_WerkGevers_SelectedIndexChanged runs.
    ''' </summary>
    Dim listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' Digits typed into a list since it last got focus, collected by the KeyPress handlers for
    ''' jump-to-number.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' Set by the KeyDown handlers: False for navigation keys, so the KeyUp handlers do not jump to
    ''' the collected number after plain arrow or page moves.
    ''' </summary>
    Dim useSearch As Boolean = False
    ''' <summary>
    ''' True until Load has finished; while True, selecting an employer keeps the remembered
    ''' employee instead of resetting werkNemerLaatstGeopend to "0".
    ''' </summary>
    Dim fromLoad As Boolean = True 'Used to decide if record must be opened again
    ''' <summary>
    ''' The two values stored in werkGeverVolgorde and werkNemerVolgorde: FormLoadActions reads them
    ''' to check the radio buttons and the radio Click handlers write them back.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"

    Private Sub cmd_Exit_Click(sender As Object, e As EventArgs) Handles cmd_Exit.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' Passes False, False to SchrijfOpenBestandenFix before QuitApplication, so that call
            ' still runs while the application is alive.
            SchrijfOpenBestandenFix(False, False)
            QuitApplication()
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - cmd_Exit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerknemer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Also runs when Me.Close is called after frm_WerkNemer has been shown from Open or
            ' New, so SluitWerkNemer runs on every way out of this form.
            SluitWerkNemer()
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - frm_KiesWerknemer_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerknemer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Return Then 'Verspring Field to Field by pressing Enter
                ' The search box and the employee list are excluded because Enter there opens the
                ' employee (txt_Zoek_KeyDown and lst_WerkNemers_KeyDown); everywhere else Enter is
                ' turned into a Tab.
                If Me.ActiveControl.Name <> "txt_Zoek" And Me.ActiveControl.Name <> "lst_WerkNemers" Then
                    SendKeys.Send("{TAB}")
                    e.SuppressKeyPress = True
                End If
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/werknemer-algemeen-logisal")
                ' Suppressing the key stops F1/F2 from reaching the focused control after the help
                ' page is opened.
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - frm_KiesWerknemer_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerknemer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            ' StarterAlGedaan makes StartAltijd and Starter run only on the first load; later
            ' loads go straight to FormLoadActions.
            If StarterAlGedaan = False Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If
            FormLoadActions(sender, e)
            ' Cleared only after FormLoadActions, so any employer selection raised while loading
            ' keeps the remembered employee.
            fromLoad = False
        Catch ex As Exception
            ErModule = "Empl-frm_KiesWerknemer-FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills lst_WerkGevers from a search result, or from the cached list when none is given, then
    ''' reselects the last opened employer.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim werkGever As New objListWerkGever
        Dim searchList As List(Of objListWerkGever)
        Dim aantal As Integer
        Dim nrLaatstOpen As Integer
        Try
            ErBnaam = ""
            Fase = 0
            lst_WerkGevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If() turns a Nothing result from ReadFile into an empty list, so the Count
                    ' check above never hits a null; an empty result is read from file again on
                    ' the next call.
                    listWerkGevers = If(werkGever.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    searchList = listWerkGevers
                Else
                    searchList = listWerkGevers
                End If
            Else
                searchList = listWerkGeversFromSearch
            End If
            werkGever.Sorteer(searchList, rdb_WerkGeverNummer.Checked)
            For Each o As objListWerkGever In searchList
                aantal = aantal + 1
                ' Each item is "nummer naam"; other handlers take Substring(0, 3) of this text as
                ' the employer number, so nummer must be three characters wide.
                lst_WerkGevers.Items.Add(o.nummer & " " & o.naam)
                ' nrLaatstOpen becomes the 0-based position of the remembered employer, e.g.
                ' sorted numbers 001, 005, 010 with 005 remembered gives aantal 2 and index 1;
                ' with no match it stays 0 and the first item is selected.
                If o.nummer = instellingen.werkGeverLaatstGeopend Then
                    nrLaatstOpen = aantal - 1
                End If
            Next
            ' Items.Clear left no selection, so assigning SelectedIndex here raises
            ' lst_WerkGevers_SelectedIndexChanged, which loads that employer's employees.
            If lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = nrLaatstOpen

            If lst_WerkGevers.SelectedItems.Count >= 1 Then
                WGnaam = lst_WerkGevers.SelectedItem.ToString
            End If
        Catch ex As Exception
            ErModule = "Empl-frm_KiesWerknemer-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills lst_WerkNemers from a search result or from listWerkNemers, which only an employer
    ''' selection fills; nothing is read from file here.
    ''' </summary>
    Private Sub FillListWerknemers(Optional listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
        Dim searchList As List(Of objListWerkNemer)
        Dim werkNemer As New objListWerkNemer
        Dim aantal As Integer
        Dim nrLaatstOpen As Integer
        Try
            ErBnaam = ""
            Fase = 0
            lst_WerkNemers.Items.Clear()
            If listWerkNemersFromSearch Is Nothing Then
                searchList = listWerkNemers
            Else
                searchList = listWerkNemersFromSearch
            End If
            werkNemer.Sorteer(searchList, rdb_WerknemerNummer.Checked)
            For Each o As objListWerkNemer In searchList
                aantal = aantal + 1
                ' Each item is "nummer naam"; Open, copy and SelectedIndexChanged take
                ' Substring(0, 4) as the employee number, so nummer must be four characters wide.
                lst_WerkNemers.Items.Add(o.nummer & " " & o.naam)
                If o.nummer = instellingen.werkNemerLaatstGeopend Then
                    nrLaatstOpen = aantal - 1
                End If
            Next
            ' Reselects the remembered employee; after an employer change werkNemerLaatstGeopend
            ' is "0", which matches nothing, so index 0 is selected.
            If lst_WerkNemers.Items.Count > 0 Then lst_WerkNemers.SelectedIndex = nrLaatstOpen
            ' Runs after filling, but it sizes from the full cached lists, so filtering does not
            ' shrink the form.
            SetFormHeightAndControls()

        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - FillListWerknemers"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Starts a fresh jump-to-number each time the list is entered.
            searchFor = ""
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Navigation keys turn the jump off; any other key turns it on for the KeyUp that
            ' follows.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                ' Marking digits handled keeps the ListBox's own type-to-search from moving the
                ' selection while the number is being collected.
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Jumps once at least three digits are collected, matching the three-character
            ' employer numbers.
            If searchFor.Length >= 3 And useSearch = True Then SelectItem(lst_WerkGevers, searchFor, 3)
        Catch ex As Exception
            ErModule = "Empl - frm_KiesWerknemer - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim werkNemer As New objListWerkNemer
        Try
            ErBnaam = ""
            Fase = 0
            ' Only when multiUser holds this value are the user's four blocked administrations
            ' checked against the first three characters of the chosen item.
            If instellingen.multiUser = "199959" Then
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Or
                    lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Or
                    lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Or
                    lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Leaving here keeps WgNr and the employee list of the previously selected
                    ' employer.
                    Exit Sub
                End If
            End If
            WgNr = lst_WerkGevers.Items.Item(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            WGnaam = lst_WerkGevers.SelectedItem.ToString 'Onderschrift is gelijk aan werkgever naam bij uitdraaien, veel gebruikt ook hieronder bij formload.
            ' Remembered so FillListWerkgevers can reselect this employer when the list is
            ' refilled or filtered.
            instellingen.werkGeverLaatstGeopend = WgNr

            ' Outside loading a new employer starts at its first employee, e.g. "0" matches no
            ' employee number so FillListWerknemers selects index 0.
            If fromLoad = False Then instellingen.werkNemerLaatstGeopend = "0"
            ' The employee list is read for the remembered employer, which was just set to WgNr,
            ' so the list and WgNr always refer to the same employer.
            listWerkNemers = werkNemer.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()
            ' Runs after WgNr has been set for the new employer.
            LeesWgAfd()
            LeesLoonKode(WgNr)
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Zoek.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter in the search box behaves exactly as clicking Open.
                cmd_Openen.PerformClick()
            End If
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - txt_Zoek_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        ' Refilters the full employee list on each change; an empty search text matches every
        ' employee whose number and name are not Nothing, because IndexOf("") returns 0.
        Dim foundList As List(Of objListWerkNemer) = listWerkNemers.FindAll(AddressOf FindWerkNemers)
        Try
            ErBnaam = ""
            Fase = 0
            FillListWerknemers(foundList)
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Openen_Click(sender As Object, e As EventArgs) Handles cmd_Openen.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' With no employees listed, Open falls through to New.
            If lst_WerkNemers.Items.Count = 0 Then
                'Nieuwe werknemer klikken.
                cmd_Nieuw.PerformClick()
                Exit Sub
            End If
            ' Clears the copy flags so a normal open is not treated as a pending copy from
            ' btnKopieerEmp.
            ArbeidsVerhouding2 = False
            AV2Emp = ""
            AV2Wg = ""
            TabNr = 0
            EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
            ' Builds the data file path, e.g. Pad ending in "\", WgNr "012" and EmpNr "0007" give
            ' Pad & "012\012EM0007.dat".
            Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            ' When CheckBestandOpen reports True nothing is recorded and the employee form is not
            ' shown.
            If CheckBestandOpen() = True Then
                Exit Sub
            End If
            SchrijfOpenBestandenFix(True, False)
            instellingen.werkNemerLaatstGeopend = EmpNr
            ' VolgEmp copies the opened employee; FormLoadActions compares it with
            ' werkNemerLaatstGeopend the next time this form loads.
            VolgEmp = instellingen.werkNemerLaatstGeopend
            LeesEmpDex()
            WerkNemerSorteer(rdb_WerknemerNummer.Checked)
            Dim empl As New frm_WerkNemer
            empl.Show()
            ' Closing raises FormClosing, so SluitWerkNemer runs after frm_WerkNemer has been
            ' shown.
            Me.Close()
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer-cmd_Open_Click"
            ErPres()
        End Try

    End Sub


    Private Sub lst_WerkNemers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkNemers.DoubleClick
        Try
            ErBnaam = ""
            Fase = 0
            ' SelectedIndex -1 means nothing is selected, so the open path, which needs
            ' SelectedItem, is not entered.
            If lst_WerkNemers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werknemer te maken of te kiezen.",
                                "invoercontrole", MessageBoxButtons.OK)
            Else
                cmd_Openen_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-lst_WerkNemers_DoubleClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the licence limits, works out a proposed employee number and then asks for the number
    ''' in frm_NweNr before opening frm_WerkNemer.
    ''' </summary>
    Private Sub cmd_Nieuw_Click(sender As Object, e As EventArgs) Handles cmd_Nieuw.Click
        Try
            ' Read first so EmpLaatste and EmpDex are current for the limit checks and for
            ' numbering.
            LeesEmpDex()
            Dim LicType As Integer
            ' Key characters A, B and C give type 33; any other character at index 15 is converted
            ' as a number, and a "9" at index 5 then overrides the type to 9.
            If instellingen.sleutel.Substring(15, 1) = "A" Or instellingen.sleutel.Substring(15, 1) = "B" Or instellingen.sleutel.Substring(15, 1) = "C" Then
                LicType = 33
            Else
                LicType = ConvertToInt32(instellingen.sleutel.Substring(15, 1))
            End If
            If instellingen.sleutel.Substring(5, 1) = "9" Then LicType = 9
            ' Types 1 and 2 only limit the employer equal to kleineLicentie: there a second
            ' employee is refused once EmpLaatste is 1 or more.
            If (LicType = 2 Or LicType = 1) And EmpLaatste >= 1 And WgNr = instellingen.kleineLicentie Then
                MessageBox.Show("U kunt met deze licentie maximaal 1 werknemer aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.",
                    "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If instellingen.sleutel.Substring(15, 1) = "A" And EmpLaatste >= 1 Then
                MessageBox.Show("U kunt met deze licentie maximaal 1 werknemer aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.",
                    "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If instellingen.sleutel.Substring(15, 1) = "B" And EmpLaatste >= 5 Then
                MessageBox.Show("U kunt met deze licentie maximaal 5 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.",
               "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If instellingen.sleutel.Substring(15, 1) = "C" And EmpLaatste >= 50 Then
                MessageBox.Show("U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.",
               "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Types 3 and 4 also only limit kleineLicentie, e.g. type 3 with EmpLaatste 5 is
            ' refused, while another employer is not checked here.
            If LicType = 3 And EmpLaatste >= 5 And WgNr = instellingen.kleineLicentie Then
                MessageBox.Show("U kunt met deze licentie maximaal 5 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.",
                   "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If LicType = 4 And EmpLaatste >= 50 And WgNr = instellingen.kleineLicentie Then
                MessageBox.Show("U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.",
                   "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' For types 5 to 8 the count one below the limit only shows a notice and creation goes
            ' on; at the limit or above it stops, e.g. type 7 with 99 shows the notice and 100
            ' exits.
            If LicType = 5 And EmpLaatste = 49 Then
                MessageBox.Show("U maakt nu werknemer 50" & Environment.NewLine & "U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf LicType = 5 And EmpLaatste >= 50 Then
                MessageBox.Show("U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If LicType = 6 And EmpLaatste = 49 Then
                MessageBox.Show("U maakt nu werknemer 50" & Environment.NewLine & "U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf LicType = 6 And EmpLaatste >= 50 Then
                MessageBox.Show("U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If LicType = 7 And EmpLaatste = 99 Then
                MessageBox.Show("U maakt nu werknemer 100" & Environment.NewLine & "U kunt met deze licentie maximaal 100 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf LicType = 7 And EmpLaatste >= 100 Then
                MessageBox.Show("U kunt met deze licentie maximaal 100 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If LicType = 8 And EmpLaatste = 249 Then
                MessageBox.Show("U maakt nu werknemer 250" & Environment.NewLine & "U kunt met deze licentie maximaal 250 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf LicType = 8 And EmpLaatste >= 250 Then
                MessageBox.Show("U kunt met deze licentie maximaal 250 werknemers aanmaken." & Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If LicType = 9 And EmpLaatste >= 99999999999 Then
            ElseIf instellingen.multiUser <> "199959" Then
                If EmpLaatste = 250 Then
                    Dim bericht As String = _
                    "U kunt in LogiSal Single User maximaal 250 werknemers per werkgever aanmaken." & Environment.NewLine & _
                    "Overleg met Renvofen naar de mogelijkheden."
                    MessageBox.Show(bericht, "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            'Setting werknemer-Nr for the new werknemer.
            Fase = 2
            ' Reads the employer data so WG(29) is current for the number proposal.
            LeesWgStam()
            Fase = 6

            ' The proposal is the highest first-four-character number in EmpDex plus one, raised
            ' to WG(29) if that is larger, e.g. 0003 and 0010 give 11 and WG(29) of 20 gives 20;
            ' with no employees it is 1.
            WnHoogsteNieuwe = 0
            If EmpLaatste = 0 Then
                WnHoogsteNieuwe = 1
            Else
                For v As Integer = 1 To EmpLaatste
                    If Val(EmpDex(v).Substring(0, 4)) > WnHoogsteNieuwe Then
                        WnHoogsteNieuwe = ConvertToInt32(Val(EmpDex(v).Substring(0, 4)))
                    End If
                Next
                WnHoogsteNieuwe = WnHoogsteNieuwe + 1
                If ConvertToInt32(WG(29)) > WnHoogsteNieuwe Then
                    WnHoogsteNieuwe = ConvertToInt32(WG(29))
                End If
            End If

            Fase = 7
            ' Cancel in the number dialog leaves this form open with nothing created.
            If frm_NweNr.ShowDialog(Me) = DialogResult.Cancel Then
                Exit Sub
            End If
            Fase = 51
            Dim empl As New frm_WerkNemer
            empl.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-cmd_Nieuw_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Annuleer_Click(sender As Object, e As EventArgs) Handles cmd_Annuleer.Click
        'NIET GEBRUIKT HEBBEN WE DENK IK
    End Sub

    Private Sub cmd_Aanmaken_Click(sender As Object, e As EventArgs) Handles cmd_Aanmaken.Click
        'NIET GEBRUIKT, ZIE CMD_NWENR
    End Sub

    ''' <summary>
    ''' Exports all employees of the selected employer after checking that the employer has the
    ''' export switched on and the user confirms twice.
    ''' </summary>
    Private Sub cmd_Vpm_Click(sender As Object, e As EventArgs) Handles cmd_Vpm.Click
        Dim JaNee As DialogResult
        Dim DirectNaarBackup As Boolean = False
        Try
            LeesWgStam()
            ' WG(44) of 0 means the export has not been activated on the employer, so nothing is
            ' exported.
            If Val(WG(44)) = 0 Then
                MessageBox.Show("U dient EERST het exporteren naar VPmeld/Plato te activeren bij WERKGEVER tab EXPORT subtab VPMELD/PLATO",
                                "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If MessageBox.Show("Met deze opdracht maakt u een importbestand voor VPmeld en/of Plato van ALLE werknemers van de geselecteerde werkgever." & Environment.NewLine &
                   "Als u 1 werknemer wilt klaarzetten dan opent u eerst deze werknemer en kiest dan voor EXPORT VPm." & Environment.NewLine &
                   "Wilt u doorgaan?", "Export", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                JaNee = MessageBox.Show("LogiSal zet ook gelijk de MSV (Melding Sociale Verzekering) over naar VPmeld/Plato." & Environment.NewLine & "Wilt u deze meldingen in VPmeld/Plato gelijk klaarzetten voor verzenden?" & Environment.NewLine & "Als u hiervoor kiest dan wordt de AARD van de melding overal gezet op 1=indiensttreding.",
                        "Export", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                ' Cancel on the second question aborts; Yes also sets DirectNaarBackup, and No
                ' exports without it.
                If JaNee = DialogResult.Cancel Then
                    Exit Sub
                End If
                If JaNee = DialogResult.Yes Then DirectNaarBackup = True
                ' Set before VPmeldExportAlles is called.
                AllesNaarVPmeld = True
                MessageBox.Show("Alle werknemers zijn klaargezet voor VPmeld/Plato", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                VPmeldExportAlles(True, DirectNaarBackup)
            End If
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - cmd_Vpm_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' One-time startup reads and settings, run from Load only while StarterAlGedaan is False.
    ''' </summary>
    Private Sub Starter()
        Try
            Fase = 2

            AW = 1000
            NweEmp = False

            Fase = 14
            ' Fase gets a different value before each stage while the tables are read.
            ZFgrens = AP(10)
            Fase = 18
            LeesNatioosFix()

            Fase = 19
            ' Exchange sort of Natn(1..NatnLaatste) into ascending text order; it runs before the
            ' reformatting below, so the order comes from the text as read.
            For A As Integer = 1 To NatnLaatste - 1
                For L As Integer = A To NatnLaatste
                    If Natn(L) < Natn(A) Then
                        Oude = Natn(A)
                        Natn(A) = Natn(L)
                        Natn(L) = Oude
                    End If
                Next

            Next A

            Fase = 20
            For L As Integer = 1 To NatnLaatste
                ' Moves the last four characters to the front and drops the character before them,
                ' e.g. "Name 0123" (length 9) becomes "0123 Name".
                Natn(L) = Natn(L).Substring(Natn(L).Length - 4) & " " & Natn(L).Substring(0, Natn(L).Length - 5)
            Next

            Fase = 21
            LeesCaoFix()

            Fase = 22
            LeesLandenFix()
            Fase = 23
            LeesLicentieGegevens()
            'If single user then don't override Instellingen file from gebruikers file for Write access. (Used for Multi User only)
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-Starter"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Sets the sort buttons, fills the employer list (which selects an employer and loads its
    ''' employees) and may reopen the last employee's selection.
    ''' </summary>
    Sub FormLoadActions(sender As Object, e As EventArgs)
        Try
            ' IIf gives 0 or 1, which becomes False or True; a saved order that is neither "0" nor
            ' "1" leaves both buttons of that pair unchecked.
            rdb_WerkGeverNummer.Checked = IIf(instellingen.werkGeverVolgorde <> sorteerOpNummer, 0, 1)
            rdb_WerkgeverNaam.Checked = IIf(instellingen.werkGeverVolgorde <> sorteerOpNaam, 0, 1)
            rdb_WerknemerNummer.Checked = IIf(instellingen.werkNemerVolgorde <> sorteerOpNummer, 0, 1)
            rdb_WerknemerNaam.Checked = IIf(instellingen.werkNemerVolgorde <> sorteerOpNaam, 0, 1)

            FillListWerkgevers()

            Me.Text = "Werknemer " & ditJaar.ToString
            ' Runs when an employee was opened earlier (VolgEmp) and the remembered employee now
            ' differs from it.
            If VolgEmp <> instellingen.werkNemerLaatstGeopend And VolgEmp <> "" Then
                Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
                If CheckBestandOpen() = True Then
                    Exit Sub
                End If
                SchrijfOpenBestandenFix(True, False)
                ' fromLoad is still True here, so rerunning the employer selection keeps
                ' werkNemerLaatstGeopend when the employee list is rebuilt.
                lst_WerkGevers_SelectedIndexChanged(sender, e)
            End If
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - FormLoadActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Hides the new-number entry controls and shows and enables the normal selection controls.
    ''' </summary>
    Private Sub ControlsToDefault()
        Try
            lgs_WgNummer.Text = ""
            lgs_WgNummer.Visible = False
            cmd_Aanmaken.Visible = False
            cmd_Annuleer.Visible = False
            lbl_Tip.Visible = False
            lbl_Aanmaken.Visible = False
            lbl_KiesWerkgever.Visible = True
            lst_WerkGevers.Visible = True
            grp_Werkgevers.Visible = True
            grp_Werknemers.Visible = True
            cmd_Openen.Enabled = True
            cmd_Nieuw.Enabled = True
            cmd_Exit.Enabled = True
            cmd_Vpm.Enabled = True
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - ControlsToDefault"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' FindAll predicate for the employee search: case-insensitive substring match on number or
    ''' name, e.g. "jan" matches "Jansen" and "07" matches "0007".
    ''' </summary>
    Private Function FindWerkNemers(werkNemer As objListWerkNemer) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' Entries with a missing number or name never match, even for an empty search text.
            If werkNemer.nummer Is Nothing Then Return False
            If werkNemer.naam Is Nothing Then Return False
            If werkNemer.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkNemer.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - FindWerkNemers"
            ErPres()
            Return False
        End Try

    End Function

    Private Sub lst_WerkNemers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkNemers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Starts a fresh jump-to-number each time the list is entered.
            searchFor = ""
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - lst_WerkNemers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkNemers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            ElseIf e.KeyCode = Keys.Enter Then
                useSearch = False
                cmd_Openen.PerformClick()
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - lst_WerkNemers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkNemers.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                ' Marking digits handled keeps the ListBox's own type-to-search from moving the
                ' selection.
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - lst_WerkNemers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkNemers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Jumps once at least four digits are collected, matching the four-character employee
            ' numbers.
            If searchFor.Length >= 4 And useSearch = True Then SelectItem(lst_WerkNemers, searchFor, 4)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - lst_WerkNemers_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sizes both lists to the same height from the larger of the full cached lists, then places
    ''' the group boxes and the form height below them.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        Dim listCount As Integer
        Dim itemHeight As Integer = 12
        Dim CentreWindow As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            ' Below 11 entries in both lists the lists keep the base height of 121.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = 121
                lst_WerkNemers.Height = 121
                CentreWindow = False
            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then
                lst_WerkGevers.Height = 374
                lst_WerkNemers.Height = 374
                CentreWindow = True
            Else
                If listWerkGevers.Count > listWerkNemers.Count Then
                    ' Between these, each entry beyond 9 adds 12, e.g. 20 employers and 15
                    ' employees give 121 + 11 × 12 = 253.
                    listCount = listWerkGevers.Count - 9
                Else
                    listCount = listWerkNemers.Count - 9
                End If
                lst_WerkGevers.Height = 121 + (itemHeight * (listCount))
                lst_WerkNemers.Height = 121 + (itemHeight * (listCount))
            End If
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + 125
            If CentreWindow = True Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If CentreWindow = True Then
                    ' Keeps the horizontal position and puts the middle of the form at the middle
                    ' of the screen's working area.
                    Me.Location = New Point(Me.Location.X, CInt(currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - (Me.Height) / 2))
                End If
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Export_Click(sender As Object, e As EventArgs) Handles cmd_Export.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Writes the user and settings before starting the external program, so it starts
            ' after the current values have been written.
            lcSchrijfGebruikerEnInstellingen()
            ' The exe path is kept in ErBnaam, so it is still there if Process.Start throws into
            ' the catch.
            ErBnaam = Pad & "PrintWerkNemerGegevens.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam & " FromWerknemer")
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - cmd_Export_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Refiltering with the current search text refills and resorts the list; the radio's
            ' Checked state has already changed when Click runs, so the new order is used.
            txt_ZoekWg_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = IIf(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_ZoekWg_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = IIf(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - rdb_WerkgeverNaam_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Refiltering with the current search text resorts the employee list in the newly
            ' checked order before the order is stored.
            txt_Zoek_TextChanged(sender, e) 'You will only see click when there is something to choose from.
            instellingen.werkNemerVolgorde = IIf(rdb_WerknemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - rdb_WerknemerNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e) 'You will only see click when there is something to choose from.
            instellingen.werkNemerVolgorde = IIf(rdb_WerknemerNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - rdb_WerknemerNaam_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkNemers.SelectedIndexChanged
        Try
            ' Remembering the selection here lets FillListWerknemers reselect the same employee
            ' after filtering or resorting.
            instellingen.werkNemerLaatstGeopend = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - lst_WerkNemers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Dim foundList As List(Of objListWerkGever)
        Try
            ' An empty search text goes back to the full cached list instead of filtering.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                foundList = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(foundList)
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - txt_ZoekWg_TextChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' FindAll predicate for the employer search: case-insensitive substring match on number or
    ''' name.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' In Visual Basic, comparing a String with Nothing using = is also True for "", so
            ' employers with an empty name never match.
            If werkGever.naam = Nothing Then Return False
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - FindWerkGevers"
            ErPres()
            Return False
        End Try

    End Function


    Private Sub btnKopieerEmp_Click(sender As Object, e As EventArgs) Handles btnKopieerEmp.Click
        Try
            ErBnaam = ""
            Fase = 0


            Dim result As DialogResult = MessageBox.Show("Met deze functie start u de procedure om een werknemer te kopieren." & Environment.NewLine &
                                                         "Dit kan handig zijn als u een nieuwe arbeidsverhouding met dezelfde werknemer aan gaat." & Environment.NewLine &
                                                         "Of als u deze werknemer wilt kopieren naar een andere werkgever." & Environment.NewLine &
                                                         "Kies JA voor een kopie binnen dezelfde werkgever en NEE voor een kopie bij een andere werkgever of ANNULEER", "LogiSal", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
            ' Yes copies within this employer at once: the source employee and employer are stored
            ' and New runs immediately.
            If result = DialogResult.Yes Then
                ArbeidsVerhouding2 = True
                AV2Emp = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
                AV2Wg = WgNr
                cmd_Nieuw_Click(sender, e)
            ElseIf result = DialogResult.No Then
                ' With OK the copy flags stay set, so a later New after choosing another employer
                ' carries the source; Open clears them again, which drops the pending copy.
                If MessageBox.Show("Selecteer een andere werkgever en klik op NIEUW.", "LogiSal nieuwe werknemer", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    ArbeidsVerhouding2 = True
                    AV2Emp = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
                    AV2Wg = WgNr
                Else
                    ArbeidsVerhouding2 = False
                    Exit Sub
                End If
            Else
                ArbeidsVerhouding2 = False
            End If

        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - btnKopieerEmp_Click"
            ErPres()
        End Try
    End Sub
End Class
