' Lets the user pick one employee of the last-opened employer and then opens the journal form for
' that choice. On load the employees come from objListWerkNemer.ReadFile and stay in
' listWerkNemers. FillListWerknemers shows either that full list or a filtered subset as "number
' name" entries, and then resizes the form. The search box and the sort radio buttons both filter
' the full list again through FindWerkNemers. The quitingApplication flag decides what closing
' does: either the last employer and employee are saved to the settings file, or the user is sent
' back to Frm_05WgKies.
Imports SelnoDor
Public Class frm_05Empkies

    ''' <summary>
    ''' This holds the full list as read on load. Searches never shrink it; each filter builds a new
    ''' list from it with FindAll.
    ''' </summary>
    Private listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' The two constants are the values stored in instellingen.werkNemerVolgorde to remember the
    ''' chosen sort order between sessions.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"

    Private Sub frmEmpkies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            ' Only CmdExit sets quitingApplication. When it is not set, no settings are written
            ' and a fresh Frm_05WgKies is shown instead.
            If quitingApplication Then
                ' The first four characters of the selected entry are stored. This relies on
                ' FillListWerknemers building each entry as number, space, name.
                instellingen.werkNemerLaatstGeopend = Strings.Left(Lst_Werknemers.Text, 4)
                instellingen.werkGeverLaatstGeopend = WgNr
                instellingen.WriteFile(gebruiker)
            Else
                Dim openForm As New Frm_05WgKies
                openForm.Show()
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmEmpKies - frmEmpkies_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub frmEmpkies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' **************************************************
        ' * Code wordt uitgevoerd bij indrukken van toets
        ' **************************************************
        Fase = 0
        ErBnaam = ""
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into a Tab so it moves focus to the next control. Suppressing
                ' the key press stops the Enter itself from also being handled.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Localhelp)
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmEmpKies - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmEmpkies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '****************************************
        '* Filling List of werknemers to the UI *
        '****************************************

        Try

            ' If the stored order is neither "0" nor "1", neither button is checked and the list
            ' is read with Sorteer getting False. Assigning Checked can raise CheckedChanged,
            ' which refills from listWerkNemers. That list is still empty at that point, so the
            ' real list appears only after ReadFile below.
            rdb_WerknemerNummer.Checked = If(instellingen.werkNemerVolgorde = sorteerOpNummer, True, False)
            rdb_WerknemerNaam.Checked = If(instellingen.werkNemerVolgorde = sorteerOpNaam, True, False)

            Dim werkNemer As New objListWerkNemer
            listWerkNemers = (werkNemer.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend))

            FillListWerknemers()

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmEmpKies - FrmLoad"
            ErPres()
        End Try
    End Sub
    Private Sub FillListWerknemers(Optional ByVal listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
        '****************************************
        '* Filling List of werknemers to the UI *
        '* with or without a searchString       *
        '****************************************

        Try
            Fase = 0
            ErBnaam = ""
            Dim interNr, laatstGeopendeIndex As Integer

            Dim objSort As New objListWerkNemer
            Lst_Werknemers.Items.Clear()

            Dim werkNemerList As List(Of objListWerkNemer)
            If listWerkNemersFromSearch Is Nothing Then
                werkNemerList = listWerkNemers
            Else
                werkNemerList = listWerkNemersFromSearch
            End If
            ' The list passed in is read back in the order Sorteer leaves it. Whether it is
            ' ordered by number or by name depends on the number radio button, not on the saved
            ' setting.
            objSort.Sorteer(werkNemerList, rdb_WerknemerNummer.Checked)

            For Each werknemer As objListWerkNemer In werkNemerList
                ' interNr counts from 1, so interNr - 1 is the ListBox index. Example: if the
                ' last-opened employee is the third entry added, interNr is 3 and index 2 is
                ' selected. When nobody matches, the index stays 0 and the first entry is
                ' selected. When several entries match, the last one wins.
                interNr += 1
                Lst_Werknemers.Items.Add(werknemer.nummer & " " & werknemer.naam)
                If werknemer.nummer = instellingen.werkNemerLaatstGeopend Then
                    laatstGeopendeIndex = interNr - 1
                End If
            Next

            ' Setting SelectedIndex on an empty ListBox would fail, so it is skipped when the
            ' filter leaves no entries.
            If Lst_Werknemers.Items.Count > 0 Then Lst_Werknemers.SelectedIndex = laatstGeopendeIndex

            SetFormHeightAndControls()

        Catch ex As Exception
            ErModule = "Empl - frm_03KiesWerkNemer - FillListWerknemers"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' This undoes the busy state that CmdGo sets. CmdGo's error handler calls it so the buttons
    ''' become usable again.
    ''' </summary>
    Sub KnoppenTerug()
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.Default
            CmdGo.Text = "OK"
            CmdGo.Enabled = True
            cmdTerug.Enabled = True
            CmdExit.Enabled = True
            Me.Refresh()
        Catch ex As Exception
            ErModule = "Journaal(dn) - frmEmpKies - KnoppenTerug"
            ErPres()
        End Try
    End Sub
    Private Sub CmdGo_Click(sender As Object, e As EventArgs) Handles CmdGo.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' An empty Text means nothing is selected. The form stays open and no globals are
            ' changed.
            If Lst_Werknemers.Text = "" Then
                MessKop = "Invoercontrole"
                MessBody = "U dient eerst een werknemer te kiezen."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' GekozenEmp gets only the four-character number, while EmpNaam keeps the whole
            ' "number name" entry.
            GekozenEmp = Strings.Left(Lst_Werknemers.Text, 4)
            EmpNaam = Lst_Werknemers.Text
            Cursor = Cursors.WaitCursor
            ' The buttons are disabled and the caption changed so the user cannot click again
            ' while Frm_05PrJourn opens.
            CmdGo.Text = "Moment a.u.b."
            CmdGo.Enabled = False
            cmdTerug.Enabled = False
            CmdExit.Enabled = False
            Frm_05PrJourn.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal(dn) - frmEmpKies - FillListWerknemers"
            KnoppenTerug()
            ErPres()
        End Try
    End Sub

    Private Sub Lst_Werknemers_DoubleClick(sender As Object, e As EventArgs) Handles Lst_Werknemers.DoubleClick
        CmdGo_Click(sender, e)
    End Sub

    ' Select All Text in zoekFilterText
    Private Sub txtZn_Enter(sender As Object, e As EventArgs) Handles txtZn.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' BeginInvoke queues SelectAll to run after the Enter event finishes. This way the
            ' selection is made after the focus change has been processed.
            Me.BeginInvoke(New Action(Sub() txtZn.SelectAll()))
        Catch
            ' geen foutmelding. Beetje 'dirty' maar gaat af en toe fout, meestal vraagt de focus maar eenmaal terwijl txtZn.SelectAll() tot 2 keer word uitgevoerd
            ' hierdoor kan er geslecteerde data in het txtbox vallen
            Err.Clear()
        End Try
    End Sub


    Private Sub txtZn_TextChanged(sender As Object, e As EventArgs) Handles txtZn.TextChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' Each keystroke filters the full list again from scratch. FindWerkNemers reads
            ' txtZn.Text itself, so no search string is passed along.
            Dim listWerkNemersResult As List(Of objListWerkNemer) = listWerkNemers.FindAll(AddressOf FindWerkNemers)
            FillListWerknemers(listWerkNemersResult)
        Catch ex As Exception
            ErModule = "Journaal(dn) - frmEmpKies - txtZn_Changed"
            ErPres()
        End Try
    End Sub


    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal(dn) - frmEmpKies - cmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True
            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal(dn) - frmEmpKies - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub SetFormHeightAndControls()
        '****************************************************************
        '* Setting control and form height + selecting middle of screen *
        '****************************************************************

        Dim werkNemersExcess As Integer
        Dim itemSize As Integer = 12
        Dim isScrolling As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""
            ' The height is based on the full list, not the filtered one. Fewer than 11 employees
            ' gives 121. Between 11 and 29, each employee above 9 adds 12. Example: 20 employees
            ' gives 121 + 12 * 11 = 253. Thirty or more is capped at 374 and marks the form as
            ' scrolling.
            If listWerkNemers.Count < 11 Then
                Lst_Werknemers.Height = 121
                isScrolling = False
            ElseIf listWerkNemers.Count >= 30 Then
                Lst_Werknemers.Height = 374
                isScrolling = True
            Else
                werkNemersExcess = listWerkNemers.Count - 9 ' berekenen van het aantal werknemers > 10
                Lst_Werknemers.Height = 121 + (itemSize * werkNemersExcess)
            End If

            ' The group box sits 20 pixels below the list, and the form is 125 pixels taller than
            ' the group's top. Both follow the new list height.
            grp_Werknemers.Top = Lst_Werknemers.Top + Lst_Werknemers.Height + 20 ' setting location of werkNemer Group/Header based top of listbox
            Me.Height = grp_Werknemers.Top + 125 ' setting height off form

            If isScrolling = True Then ' setting location of true middle compared to the screen
                Dim scherm As Screen = Screen.FromControl(Me)
                If isScrolling Then
                    ' Only the vertical position changes. Example: a working area at top 0 with
                    ' height 1040 and a 600-high form gives Y = 0 + 520 - 300 = 220.
                    Me.Location = New Point(Me.Location.X, CInt(scherm.WorkingArea.Top + scherm.WorkingArea.Height / 2 - Me.Height / 2))
                End If
            End If

        Catch ex As Exception
            ErModule = "Journaal - frm_05EmpKies - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub

    Private Function FindWerkNemers(werkNemer As objListWerkNemer) As Boolean
        '*********************************************
        '* Returning true if one of the request      *
        '* found amoung the werknemers number or name*
        '*********************************************

        Try
            Fase = 0
            ErBnaam = ""
            ' The match is a case-insensitive substring test on either number or name. An empty
            ' search text gives IndexOf 0, so every employee matches and the full list is shown.
            If werkNemer.nummer.ToUpper.IndexOf(txtZn.Text.ToUpper) <> -1 Then Return True
            If werkNemer.naam.ToUpper.IndexOf(txtZn.Text.ToUpper) <> -1 Then Return True

            Return False
        Catch ex As Exception
            ErModule = "Journaal - frm_05EmpKies - FindWerkNemers"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub rdb_WerknemerNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' The setting is written first and the list is then refilled with the current search
            ' still applied.
            instellingen.werkNemerVolgorde = If(rdb_WerknemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)
            FillListWerknemers(listWerkNemers.FindAll(AddressOf FindWerkNemers))
        Catch ex As Exception
            ErModule = "Journaal - frm05empKies - rdb_WerkNemerNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Refilling keeps applying the search still in txtZn. The sort is read from the radio
            ' button, not from the setting saved after it.
            FillListWerknemers(listWerkNemers.FindAll(AddressOf FindWerkNemers))
            instellingen.werkNemerVolgorde = If(rdb_WerknemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "Journaal - frm_05EmpKies - rdb_WerknemerNummer_Click"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerknemerNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNaam.Click
        ' ****************************************************************
        ' * Inknijpen 'Sorteren op' werknemernaam
        ' ****************************************************************
        Try
            Fase = 0
            ErBnaam = ""
            FillListWerknemers(listWerkNemers.FindAll(AddressOf FindWerkNemers))
            ' The name button writes the opposite value of the number button's handler, so either
            ' button stores the same two values.
            instellingen.werkNemerVolgorde = If(rdb_WerknemerNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "Journaal - frm_05EmpKies - rdb_WerknemerNaam_Click"
            ErPres()
        End Try


    End Sub

    Private Sub frm_05Empkies_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' No work is done on a selection change. CmdGo and FormClosed read Lst_Werknemers.Text
    ''' directly when they run.
    ''' </summary>
    Private Sub Lst_Werknemers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lst_Werknemers.SelectedIndexChanged

    End Sub
End Class
