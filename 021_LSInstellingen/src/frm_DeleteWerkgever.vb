' Deletes either a whole employer folder or the four data files of one employee, after the user
' retypes the number to confirm. Load reads the employer list once and sorts it by number or by
' name according to the saved setting, then selects the employer opened last. That selection sets
' WgNr and loads the matching employees. A double-click on either list confirms the number,
' deletes the data, runs frm_Reorg as a dialog and closes the form. FormClosing stores the sort
' orders and last-opened numbers into gebruiker and writes the settings file, unless the opening
' warning was cancelled.
Imports System.IO
Imports SelnoDor

Public Class frm_DeleteWerkgever

    ''' <summary>
    ''' Employers are read from file only while this list is empty, so re-sorting reuses the same
    ''' entries instead of reading the file again.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Holds the employees of the selected employer and is replaced each time the employer
    ''' selection changes.
    ''' </summary>
    Private listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' True only while Load runs, so the first employer selection keeps the saved last employee
    ''' instead of resetting it to "0".
    ''' </summary>
    Private fromStart As Boolean = False
    ''' <summary>
    ''' Digits typed into the focused list, cleared on GotFocus so each visit to a list starts a new
    ''' search.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set to False by navigation keys so that KeyUp does not re-run the number search while the
    ''' user moves with the arrows.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Number of the employer deleted in this session, compared in FormClosing with the last-opened
    ''' employer.
    ''' </summary>
    Private werkGeverVerwijderd As String = Nothing
    ''' <summary>
    ''' Set when the opening warning is cancelled, which makes FormClosing return before any
    ''' settings are changed or written.
    ''' </summary>
    Private cancelNaBoodschap As Boolean = False

    Private Sub frm_DeleteWerkgever_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            Fase = 0 : ErBnaam = ""

            ' QuitApplication was already called from Shown, and the settings file is left
            ' untouched.
            If cancelNaBoodschap Then
                Exit Sub
            End If

            instellingen.keuzeMenu = ""
            Fase = 1
            ' Last-opened and sort-order values are copied into gebruiker only when multiUser
            ' equals this exact string.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If

            Fase = 2
            '
            '   Is de werkgever die is laatst geopend> Kies dan nu een andere
            '
            If werkGeverVerwijderd = instellingen.werkGeverLaatstGeopend Then
                For i As Integer = 0 To lst_WerkGevers.Items.Count
                    If lst_WerkGevers.Items(i).ToString.Substring(0, 3) <> werkGeverVerwijderd Then
                        instellingen.werkGeverLaatstGeopend = lst_WerkGevers.Items(i).ToString.Substring(0, 3)
                        gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                        Exit For
                    End If
                Next
            End If

            ' The settings are written only after every change above, so the file holds the final
            ' last-opened values.
            Fase = 3
            'Schrijf eigenschappenfile weg
            instellingen.WriteFile(gebruiker)

            QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - frm_DeleteWerkgever_FormClosing"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Enter is turned into Tab so that it moves focus to the next control. F1 or F2 opens the help
    ''' page for this screen.
    ''' </summary>
    Private Sub frm_DeleteWerkgever_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        '
        '   Standaard TAB met ENTER
        Try
            Fase = 0 : ErBnaam = ""

            ' ********************************* Test op ENTER of F1/F2 ******************************************
            If e.KeyCode = Keys.Enter Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/verwijderen-werknemers-logisal")
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - frm_DeleteWerkgever_KeyDown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Setting a radio button raises CheckedChanged, and setting SelectedIndex in
    ''' FillListWerkgevers raises SelectedIndexChanged. Both happen while fromStart is True, so the
    ''' saved last employee survives the start-up.
    ''' </summary>
    Private Sub frm_DeleteWerkgever_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 0 : ErBnaam = ""

            fromStart = True

            Application.EnableVisualStyles()

            ' Val gives 0 for "0" and for non-numeric text, so only a stored non-zero number
            ' selects sorting by name.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                rdb_WerkGeverNummer.Checked = True
            Else
                rdb_WerkgeverNaam.Checked = True
            End If

            FillListWerkgevers()

            fromStart = False

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - frm_DeleteWerkgever_Load"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Each entry is built as number, space, name. Other handlers depend on the first three
    ''' characters being the employer number. The last-opened employer is located by its position.
    ''' Example: "005" is third in the sorted list, so teller is 3 and the index is 2. If no entry
    ''' matches, werkGeverLaatst stays 0 and the first employer is selected.
    ''' </summary>
    Private Sub FillListWerkgevers()

        Dim oWerkGever As New objListWerkGever
        Dim teller As Integer, werkGeverLaatst As Integer

        Try
            Fase = 0 : ErBnaam = ""

            lst_WerkGevers.Items.Clear()
            ' The file is read only on the first fill. Later fills, such as after a change of sort
            ' order, reuse the list already held.
            If listWerkGevers.Count = 0 Then
                listWerkGevers = oWerkGever.ReadFile(instellingen, gebruiker, "")
            End If

            ' The sort order follows the number radio button, so the list is rebuilt in the newly
            ' chosen order.
            oWerkGever.Sorteer(listWerkGevers, rdb_WerkGeverNummer.Checked)

            For Each item As objListWerkGever In listWerkGevers
                teller += 1
                lst_WerkGevers.Items.Add(item.nummer & " " & item.naam)
                If item.nummer = instellingen.werkGeverLaatstGeopend Then
                    werkGeverLaatst = teller - 1
                End If
            Next
            ' Setting SelectedIndex raises SelectedIndexChanged, which loads and shows the
            ' employees of this employer.
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = werkGeverLaatst
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - FillListWerkgevers"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Checking the name button unchecks this one, so this single handler runs on both changes. It
    ''' stores "0" for number order or "1" for name order, which is the value Load tests with Val.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged

        Try
            Fase = 0 : ErBnaam = ""

            WerkGeverSorteer(rdb_WerkGeverNummer.Checked)
            FillListWerkgevers()
            If rdb_WerkGeverNummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Handles both employee sort changes through the number button. The stored "0" or "1" is read
    ''' back in lst_WerkGevers_SelectedIndexChanged to restore the button.
    ''' </summary>
    Private Sub rdb_WerknemerNummer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_WerknemerNummer.CheckedChanged

        Try
            Fase = 0 : ErBnaam = ""

            WerkNemerSorteer(rdb_WerknemerNummer.Checked)
            FillListWerknemers()
            If rdb_WerknemerNummer.Checked Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - rdb_WerknemerNummer_CheckedChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Refuses to delete the only remaining employer. Otherwise it shows the input box again until
    ''' the text returned in test equals WgNr exactly. Cancel leaves without deleting anything.
    ''' Example: with WgNr "007", typing "7" does not match, so the box reappears.
    ''' </summary>
    Private Sub lst_WerkGevers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.DoubleClick

        Dim test As String = "", InputBox As New InputBox

        Try
            Fase = 0 : ErBnaam = ""
            Fase = 10

            If lst_WerkGevers.Items.Count = 1 Then
                MessageBox.Show("U kunt de laatste werkgever niet verwijderen.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 15
            Fase = 20
            Do While test <> WgNr
                If InputBox.ShowDialog(applicationTitle, "Toets het 3-cijferige werkgevernummer in ter verificatie", "", test, False, Me.Left + 20, Me.Top + 70) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            Loop

            Fase = 30
            ' Deletes the employer folder first. keuzeMenu is set to "VanJaarX" only while
            ' frm_Reorg runs, and is cleared before the settings are written.
            VerwijderGegevens(True)

            ' Keeps the deleted number so FormClosing can move last-opened to another employer.
            werkGeverVerwijderd = test
            instellingen.keuzeMenu = "VanJaarX"
            Dim reorg As New frm_Reorg
            reorg.ShowDialog() 'reorg doet shell.reorg programma
            instellingen.keuzeMenu = ""
            instellingen.WriteFile(gebruiker)

            werkGeverVerwijderd = test
            ' Close raises FormClosing, which replaces the last-opened employer if needed, writes
            ' the settings again and quits.
            Me.Close()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.GotFocus

        Try
            Fase = 0 : ErBnaam = ""

            searchFor = ""

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_GotFocus"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown

        Try
            Fase = 0 : ErBnaam = ""

            ' Navigation keys turn off the number search. Any other key turns it back on.
            If (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or
                    e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or
                    e.KeyCode = Keys.Home Or e.KeyCode = Keys.End) Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress

        Try
            ' Digits are collected and marked as handled, so the ListBox's own first-character
            ' search does not move the selection. Other characters keep their default handling.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_KeyPress"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp

        Try
            Fase = 0 : ErBnaam = ""

            ' Searching starts only once at least three digits have been typed, the width of an
            ' employer number.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_KeyUp"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' With True, the whole folder Pad &amp; WgNr is deleted recursively. Any error is caught here
    ''' and shown as a warning, so the caller still continues to the reorganisation. With False,
    ''' four employee files are deleted. Example: WgNr "001" and EmpNr "0012" give Pad followed by
    ''' "001\001EM0012.dat", and likewise for LK, TE and SL.
    ''' </summary>
    Private Sub VerwijderGegevens(ByVal werkGever As Boolean)

        Try
            Fase = 0 : ErBnaam = ""

            If werkGever Then
                Fase = 10
                Try
                    ErBnaam = Pad & WgNr
                    Directory.Delete(ErBnaam, True)

                Catch ex As Exception
                    MessageBox.Show("Verwijderen niet geheel gelukt. Sluit LogiSal en verwijder de resterende bestanden in de map " & WgNr & " handmatig. Doe daarna Beheer > Reorganiseren.",
                                    "LogiSal Verwijderen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

            Else
                Fase = 20
                ErBnaam = Pad & WgNr & "\" & WgNr
                ' File.Delete does not fail when a file is absent. An error on one file does stop
                ' the remaining deletions and goes to the outer Catch.
                File.Delete(ErBnaam & "EM" & EmpNr & ".dat")
                File.Delete(ErBnaam & "LK" & EmpNr & ".dat")
                File.Delete(ErBnaam & "TE" & EmpNr & ".dat")
                File.Delete(ErBnaam & "SL" & EmpNr & ".dat")
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - VerwijderGegevens"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' A selected employee is required. EmpNr is taken from the first four characters of the entry,
    ''' and the input box repeats until the typed text matches it. Unlike the employer branch,
    ''' keuzeMenu is left at "VanJaarX" here. FormClosing then clears it and writes the settings.
    ''' </summary>
    Private Sub lst_WerkNemers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkNemers.DoubleClick

        Dim test As String = "", InputBox As New InputBox

        Try
            Fase = 0 : ErBnaam = ""
            Fase = 10
            If lst_WerkNemers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werknemer te kiezen.", "LogiSal invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 20
            EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
            Do While test <> EmpNr
                If InputBox.ShowDialog("LogiSal werkgever " & WgNr, "Toets het 4-cijferige werknemernummer in ter verificatie", "", test, False, Me.Left + 20, Me.Top + 70) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            Loop

            Fase = 30
            VerwijderGegevens(False)

            instellingen.keuzeMenu = "VanJaarX"
            Dim reorg As New frm_Reorg
            reorg.ShowDialog() 'reorg doet shell.reorg programma
            Me.Close()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_DoubleClick"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Calls QuitApplication directly. FormClosing is where the settings are stored.
    ''' </summary>
    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click

        Try
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkNemers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkNemers.GotFocus

        Try
            Fase = 0 : ErBnaam = ""

            searchFor = ""

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_GotFocus"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkNemers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkNemers.KeyDown

        Try
            Fase = 0 : ErBnaam = ""

            If (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
                    e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End) Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkNemers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkNemers.KeyPress

        Try
            Fase = 0 : ErBnaam = ""

            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_KeyPress"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkNemers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkNemers.KeyUp

        Try
            Fase = 0 : ErBnaam = ""

            ' Employee numbers are four digits wide, so searching starts at four typed digits.
            If searchFor.Length >= 4 And useSearch Then
                SelectItem(lst_WerkNemers, searchFor, 4)
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_KeyUp"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Outside Load, a new employer resets the last employee to "0". The employee list is then read
    ''' for this employer and filled using the current radio state. Setting the radio afterwards
    ''' re-sorts only when its state actually changes, because that is when CheckedChanged fires.
    ''' </summary>
    Private Sub lst_WerkGevers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.SelectedIndexChanged

        Dim oWerkNemer As New objListWerkNemer

        Try
            Fase = 0 : ErBnaam = ""

            WgNr = lst_WerkGevers.Items.Item(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            If fromStart = False Then
                instellingen.werkNemerLaatstGeopend = "0"
            End If
            listWerkNemers = oWerkNemer.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()
            If instellingen.werkNemerVolgorde = "0" Then
                rdb_WerknemerNummer.Checked = True
            Else
                rdb_WerknemerNaam.Checked = True
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' The employee list is rebuilt in the chosen order. The form size is recalculated afterwards
    ''' because the height depends on how many entries both lists hold.
    ''' </summary>
    Private Sub FillListWerknemers()

        Dim oWerkNemer As New objListWerkNemer
        Dim teller As Integer

        Try
            Fase = 0 : ErBnaam = ""

            lst_WerkNemers.Items.Clear()
            oWerkNemer.Sorteer(listWerkNemers, rdb_WerknemerNummer.Checked)

            For Each item As objListWerkNemer In listWerkNemers
                teller += 1
                lst_WerkNemers.Items.Add(item.nummer & " " & item.naam)
            Next

            SetFormHeightAndControls()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - FillListWerknemers"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' The height follows the longer of the two lists. Below 11 entries in both, fixed heights are
    ''' used. At 30 or more in either, the heights are capped and the form is centred. Between
    ''' these, 12 pixels are added per entry beyond nine. Example: 15 employers and 12 employees
    ''' give addLines 6, so the heights become 147+72=219 and 121+72=193.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        '
        ' Aanroepen vanuit FillListWerknemers() omdat daarbij de waarden ingevuld worden in
        ' listWerkNemers
        '
        Dim addLines As Integer
        Dim tr As Integer = 12 'textrows
        Dim center As Boolean = False

        Try
            Fase = 0 : ErBnaam = ""

            'Form moet minimaal voor 10 werkgevers/werknemers berekend zijn.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = 147
                lst_WerkNemers.Height = 121
                center = False
            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then     '30 is het max. aantal regels
                lst_WerkGevers.Height = 400
                lst_WerkNemers.Height = 374
                center = True
            Else
                If listWerkGevers.Count > listWerkNemers.Count Then
                    addLines = listWerkGevers.Count - 9
                Else
                    addLines = listWerkNemers.Count - 9
                End If
                lst_WerkGevers.Height = 147 + (tr * addLines)
                lst_WerkNemers.Height = 121 + (tr * addLines)
            End If

            ' Both group boxes sit 20 pixels below the employer list, and the form ends 125 pixels
            ' below them.
            grp_Werkgevers.Top = (lst_WerkGevers.Top + lst_WerkGevers.Height + 20)
            grp_Werknemers.Top = (lst_WerkGevers.Top + lst_WerkGevers.Height + 20)
            Me.Height = grp_Werkgevers.Top + 125
            ' Only the capped, tallest layout is re-centred in the primary screen's working area,
            ' horizontally and vertically.
            If center Then
                Me.Location = New Point(CInt(Screen.PrimaryScreen.WorkingArea.Width / 2 - Me.Width / 2),
                               CInt(Screen.PrimaryScreen.WorkingArea.Top + Screen.PrimaryScreen.WorkingArea.Height / 2 - Me.Height / 2))
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - SetFormHeightAndControls"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkNemers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkNemers.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The warning is shown after the form is visible. Cancel marks the session so FormClosing
    ''' skips saving, and then QuitApplication is called.
    ''' </summary>
    Private Sub frm_DeleteWerkgever_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            If MessageBox.Show("Met dit onderdeel verwijdert u werkgevers en/of werknemers. Alle bijbehorende gegevens zoals slips worden ook verwijderd." & Environment.NewLine &
                       "Maak vantevoren een kopie want de gegevens zijn anders definitief verloren.", "LogiSal Verwijderen", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                cancelNaBoodschap = True
                quitingApplication = True
                QuitApplication()
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - Shown"
            ErPres()
        End Try

    End Sub

End Class
