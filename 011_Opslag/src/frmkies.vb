' Lets the user choose an employer and then one employee or all employees, and opens FrmLK with
' that choice left in shared state in SelnoDor.GeneralFunctions and OpslagBas. Load copies the
' user's saved sort orders and last-opened numbers into instellingen and fills the employer list.
' Selecting an employer reads that employer's employees from file. Employers are read into a cache
' only while the cache is empty, and the search box and radio buttons refilter and re-sort that
' cache. The fromLoad flag stops change handlers from resetting state until Load has finished.
Imports SelnoDor

Public Class FrmKies
    ''' <summary>
    ''' Employer cache. FillListWerkgevers reads it from file only while it is empty, and later
    ''' searches filter it in memory.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Employees of the currently selected employer. It is replaced each time an employer is
    ''' selected or CmdSortEmp runs.
    ''' </summary>
    Dim listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' Digits typed into either list box, collected by the KeyPress handlers and matched against
    ''' item prefixes by the KeyUp handlers.
    ''' </summary>
    Dim getyptenr As String
    ''' <summary>
    ''' Stays True until the end of FrmKies_Load, so handlers fired by setting controls during load
    ''' neither refilter the lists nor reset the last-opened employee.
    ''' </summary>
    Dim fromLoad As Boolean = True   ' Initialiseer bij load van form
    ''' <summary>
    ''' These match the values stored in instellingen.werkGeverVolgorde and werkNemerVolgorde, which
    ''' select number order or name order.
    ''' </summary>
    Const sorteerOpNummer As String = "0"
    Const sorteerOpNaam As String = "1"

    Private Sub FrmKies_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clears the shared error context so a later error report does not carry this form's
            ' stale phase. Most handlers below start the same way.
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' Only a close started through Cmdeind sets this flag. Closing the form any other way
            ' leaves the storage open.
            If SelnoDor.GeneralFunctions.quitingApplication Then
                OpslagBas.SluitOpslag()
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - FrmKies_FormClosed"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FrmKies_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' Enter becomes a Tab so the user moves through the fields. SuppressKeyPress keeps the
            ' Enter from also reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/loonverhoging")

            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - FrmKies_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FrmKies_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' StartAltijd runs once per application run. The shared flag stops it from running
            ' again when this form is loaded another time.
            If Not SelnoDor.GeneralFunctions.StarterAlGedaan Then
                SelnoDor.GeneralFunctions.StartAltijd()
                SelnoDor.GeneralFunctions.StarterAlGedaan = True
            End If

            ' The user's saved sort orders and last-opened numbers are copied into instellingen,
            ' which the rest of the form reads and updates.
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.gebruiker.werkGeverLaatstGeopend
            SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde
            SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend = SelnoDor.GeneralFunctions.gebruiker.werkNemerLaatstGeopend
            SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde = SelnoDor.GeneralFunctions.gebruiker.werkNemerVolgorde

            ' The main-menu buttons and start-screen setting are copied from the user profile only
            ' for this one multiUser value.
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                SelnoDor.GeneralFunctions.instellingen.KnoppenHoofdmenu = SelnoDor.GeneralFunctions.gebruiker.knoppenHoofdmenu
                SelnoDor.GeneralFunctions.instellingen.StartSchermInstelling = SelnoDor.GeneralFunctions.gebruiker.startschermInstelling
            End If

            ' Not x <> y is the same as x = y. Each radio button is checked only when the stored
            ' order equals its constant, so an unrecognised value leaves both unchecked.
            Me.OptNr0.Checked = Not SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde <> sorteerOpNummer
            Me.OptNr1.Checked = Not SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde <> sorteerOpNaam

            Me.rdb_WerknemerNummer.Checked = Not SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde <> sorteerOpNummer
            Me.rdb_WerknemerNaam.Checked = Not SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde <> sorteerOpNaam

            ' fromLoad is still True here, so the employer selection made inside keeps the saved
            ' werkNemerLaatstGeopend and the last-used employee is preselected.
            Me.FillListWerkgevers()

            GeneralFunctions.Fase = 21
            KiesActief()
            fromLoad = False    'Einde Initialiseren
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - FrmKies-load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared error context and repaints the form after loading.
    ''' </summary>
    Private Sub KiesActief()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""
            Me.Refresh()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - Sub KiesActief"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only OptNr0 is wired. Because the two radio buttons are exclusive, choosing either one
    ''' changes OptNr0 and fires this handler.
    ''' </summary>
    Private Sub OptNr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr0.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""
            ' Reuses the search handler so the list is re-sorted without losing the current search
            ' filter.
            If Not fromLoad Then txt_ZoekWg_TextChanged(sender, e)


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - OptNr_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the given search result, or the whole cache when no result is passed, sorted by number
    ''' or name. It then selects the last-opened employer, which loads that employer's employees.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim getindex As Integer
        Dim getScrollbartop As Integer
        Dim helpWerkGever As objListWerkGever = New objListWerkGever

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            lst_Werkgevers.Items.Clear()

            Dim listWerkGeversSortedAndFound As List(Of objListWerkGever)

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, the cache becomes an empty list. That empty
                    ' cache makes the next call read the file again.
                    listWerkGevers = If(helpWerkGever.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.gebruiker, ""), New List(Of objListWerkGever))
                    ' With no search result, the cache itself is sorted in place below, so the
                    ' cached order follows the current sort choice.
                    listWerkGeversSortedAndFound = listWerkGevers
                Else
                    listWerkGeversSortedAndFound = listWerkGevers
                End If
            Else
                listWerkGeversSortedAndFound = listWerkGeversFromSearch
            End If

            helpWerkGever.Sorteer(listWerkGeversSortedAndFound, Me.OptNr0.Checked)

            For Each werkGever In listWerkGeversSortedAndFound
                getScrollbartop += 1
                Me.lst_Werkgevers.Items.Add(werkGever.nummer & " " & werkGever.naam)
                ' getindex starts at 0, so when no number matches the last-opened employer, the
                ' first item is selected. If several items match, the last one wins.
                If werkGever.nummer = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend Then getindex = getScrollbartop - 1
            Next

            ' Items were cleared above, so setting the index always changes the selection and
            ' raises lst_Werkgevers_SelectedIndexChanged.
            If Me.lst_Werkgevers.Items.Count > 0 Then Me.lst_Werkgevers.SelectedIndex = getindex

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Opslag - frmKies - FillListWerkgevers"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the employees of the current employer, optionally narrowed by a search result and by
    ''' the department in txtAfd. It sorts them, preselects the last-opened employee and resizes the
    ''' form.
    ''' </summary>
    Private Sub FillListWerknemers(Optional ByVal listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
        Dim helpListWerkNemers As New List(Of objListWerkNemer)
        Dim helpWerkNemer As objListWerkNemer = New objListWerkNemer
        Dim getScrollbartop As Integer
        Dim getindex As Integer
        Dim aantal As Integer

        Try
            GeneralFunctions.Erbnaam = ""
            GeneralFunctions.Fase = 0

            lst_Werknemers.Items.Clear()

            If listWerkNemersFromSearch Is Nothing Then
                ' When no search result is passed, this is a copy of the cached listWerkNemers, so
                ' the department filter below leaves the cache complete for later searches and
                ' SetFormHeightAndControls.
                helpListWerkNemers = New List(Of objListWerkNemer)(listWerkNemers)
            Else
                ' A search result comes from FindAll as a separate list, so the department
                ' removals below do not touch the cache here either.
                helpListWerkNemers = listWerkNemersFromSearch
            End If

            If Me.txtAfd.Text <> "" Then
                ' The loop runs backwards so that RemoveAt does not shift entries that have not
                ' been checked yet.
                For aantal = helpListWerkNemers.Count - 1 To 0 Step -1
                    ' LeesEmpStam reads the record for the shared EmpNr, so EmpNr is set to each
                    ' candidate in turn. The record's field 17 is compared, trimmed, with the
                    ' exact department text.
                    SelnoDor.GeneralFunctions.EmpNr = helpListWerkNemers(aantal).nummer
                    SelnoDor.GeneralFunctions.LeesEmpStam()
                    If SelnoDor.GeneralFunctions.Emp(17).Trim() <> Me.txtAfd.Text Then
                        helpListWerkNemers.RemoveAt(aantal)
                    End If
                Next
            End If

            helpWerkNemer.Sorteer(helpListWerkNemers, Me.rdb_WerknemerNummer.Checked)

            For Each werkNemer In helpListWerkNemers
                getScrollbartop += 1
                Me.lst_Werknemers.Items.Add(werkNemer.nummer & " " & werkNemer.naam)
                If werkNemer.nummer = SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend Then getindex = getScrollbartop - 1
            Next

            ' When the list is not empty, this raises LstEmp_SelectedIndexChanged, which sets
            ' EmpNr from the chosen item. That replaces the value the department loop left behind.
            If Me.lst_Werknemers.Items.Count > 0 Then Me.lst_Werknemers.SelectedIndex = getindex

            ' Runs after every employee refill because the list heights depend on both cached
            ' counts.
            Me.SetFormHeightAndControls()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - VulListWerknemer"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub List1_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            getyptenr = ""

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - List1_GotFocus"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub List1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_Werkgevers.KeyPress
        Try
            ' Digits are kept for the prefix lookup. Setting Handled stops the list box from doing
            ' its own first-letter search on them.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                getyptenr = getyptenr & e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - List1-Keypress"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub List1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            Dim index As Integer = -1
            ' Employer items start with a three-character number, so the lookup waits for three
            ' digits. For example, typing 0, 4, 2 selects the first item whose text begins with
            ' "042".
            If getyptenr.Length = 3 Then
                For i As Integer = 0 To (Me.lst_Werkgevers.Items.Count - 1) Step 1
                    If Me.lst_Werkgevers.Items(i).ToString().Substring(0, 3) = getyptenr Then
                        index = i
                        Exit For
                    End If
                Next
                If index = -1 Then
                    ' The buffer is cleared whether or not a match is found, so the next three
                    ' digits start a new lookup.
                    getyptenr = ""
                    Exit Sub
                Else
                    GeneralFunctions.Fase = 444
                    Me.lst_Werkgevers.SelectedIndex = index
                    getyptenr = ""
                End If
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - List1-KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werkgevers.SelectedIndexChanged
        Try

            ' Items are built as number, space and name, so the first three characters give the
            ' employer number and the whole text is kept as the employer name.
            SelnoDor.GeneralFunctions.WgNr = Me.lst_Werkgevers.Items(Me.lst_Werkgevers.SelectedIndex).ToString().Substring(0, 3)
            OpslagBas.WgNaam = Me.lst_Werkgevers.SelectedItem.ToString()
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr

            ' After load, a newly chosen employer has no previously opened employee. The value "0"
            ' makes the employee preselection fall back to the first item unless an entry's number
            ' equals "0".
            If Not fromLoad Then SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend = "0"
            Dim werkNemer As New objListWerkNemer
            ' The employee file is read for the number just stored in werkGeverLaatstGeopend,
            ' which is the number of the selected item.
            Me.listWerkNemers = werkNemer.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend)

            Me.FillListWerknemers()
            '-----
            SelnoDor.GeneralFunctions.LeesWgStam()           'WG(1) naam, WG(10) e-mail, WG(36) map voor het verslag
            SelnoDor.GeneralFunctions.LeesEmpDex()           'bepaal aantal werknemers
            SelnoDor.GeneralFunctions.LeesWgAfd()           'bepaal aantal afdelingen
            SelnoDor.GeneralFunctions.LeesLoonKode(SelnoDor.GeneralFunctions.WgNr)     'vul combos met lonen en rest

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - lst_Werkgevers_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub CmdSortEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSortEmp.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' The chosen order is written to instellingen, which the rest of the program reads
            ' from there.
            If Me.rdb_WerknemerNummer.Checked Then
                SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde = sorteerOpNummer
            Else
                SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde = sorteerOpNaam
            End If

            GeneralFunctions.Fase = 88
            ' Clearing the department text and rereading the file lists every employee of the
            ' employer. Text left in the employee search box is not applied.
            Me.txtAfd.Text = ""
            Dim werkNemer As New objListWerkNemer
            Me.listWerkNemers = werkNemer.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend)

            If Not fromLoad Then Me.FillListWerknemers()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - CmdSortEmp_click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub LstEmp_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Werknemers.GotFocus
        Try
            getyptenr = ""

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - LstEmp_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub LstEmp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werknemers.KeyUp
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            Dim index As Integer = -1
            ' Employee items start with a four-character number, so this lookup needs four typed
            ' digits, unlike the three used for employers.
            If getyptenr.Length = 4 Then
                For i As Integer = 0 To (Me.lst_Werknemers.Items.Count - 1) Step 1
                    If Me.lst_Werknemers.Items(i).ToString().Substring(0, 4) = getyptenr Then
                        index = i
                        Exit For
                    End If
                Next
                If index = -1 Then
                    getyptenr = ""
                    Exit Sub
                Else
                    Me.lst_Werknemers.SelectedIndex = index
                    getyptenr = ""
                End If
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - LstEmp_keyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub LstEmp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Werknemers.SelectedIndexChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""
            ' Four zeros are appended before taking four characters, so a short or empty text
            ' still gives four characters. For example, an empty selection gives "0000".
            SelnoDor.GeneralFunctions.EmpNr = Microsoft.VisualBasic.Left((Me.lst_Werknemers.Text + "0000"), 4)
            SelnoDor.GeneralFunctions.Oude = ""

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - LstEmp_SelectedIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub LstEmp_DoubleClick() Handles lst_Werknemers.DoubleClick
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""
            Call DoeEen()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - LstEmp_DoubleClick"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub LstEmp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_Werknemers.KeyPress
        Try
            ' Enter in the employee list opens the selected employee, just as a double-click does.
            If e.KeyChar = ControlChars.Cr Then
                Call LstEmp_DoubleClick()
            End If

            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                getyptenr = getyptenr & e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - LstEmp_Keypress"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub txtAfd_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAfd.GotFocus
        Try
            Me.txtAfd.SelectAll()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - txtAfd_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub txtAfd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAfd.KeyPress
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""
            ' VB evaluates And before Or. So the key passes if it is a digit, a control key, or a
            ' comma while the text has no comma yet.
            If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "," And Me.txtAfd.Text.IndexOf(",") = -1 Then
                If Not Char.IsControl(e.KeyChar) Then
                    ' Non-control keys are blocked once two characters are present, so typing
                    ' stops at two characters while Backspace still works.
                    If Me.txtAfd.Text.Length >= 2 Then     '2 

                        e.Handled = True
                    End If
                End If
            Else
                e.Handled = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - txtAfd_KeyPress"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub Cmdeind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmdeind.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' The flag is set first. When Me.Close raises FrmKies_FormClosed, that handler sees
            ' the flag and calls OpslagBas.SluitOpslag as well.
            SelnoDor.GeneralFunctions.quitingApplication = True
            OpslagBas.SluitOpslag()
            SelnoDor.GeneralFunctions.CloseForm("frmKies")
            Me.Close()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - Cmdeind_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Try
            Call DoeEen()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - CmdOpenClick"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub DoeEen()
        Try
            ' The list's Text is empty only when no employee is selected, so nothing is stored or
            ' opened then.
            If Me.lst_Werknemers.Text = "" Then
                SelnoDor.GeneralFunctions.Resp = MsgBox("U dient eerst een werknemer te kiezen.", MsgBoxStyle.OkOnly, "Invoercontrole")


                Exit Sub
            End If

            SelnoDor.GeneralFunctions.EmpNaam = Me.lst_Werknemers.Text
            ' The first four characters of the item are the employee number. The full item text is
            ' kept as EmpNaam.
            SelnoDor.GeneralFunctions.EmpNr = Microsoft.VisualBasic.Left(Me.lst_Werknemers.Text, 4)
            OpslagBas.WgNaam = Me.lst_Werkgevers.Text

            SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend = SelnoDor.GeneralFunctions.EmpNr

            OpslagBas.Keuze = 1     'dit is geen verplichte parameter

            ' The form is hidden, not closed, so its caches and selections remain and
            ' FrmKies_FormClosed does not run.
            Me.Hide()
            Dim LK As New FrmLK
            LK.Show()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - DoeEen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Opens FrmLK for the employer as a whole. Unlike DoeEen, it does not check for a selected
    ''' employee, and it sets Keuze to 0 instead of 1.
    ''' </summary>
    Private Sub CmdAllen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAllen.Click
        Try
            OpslagBas.WgNaam = Me.lst_Werkgevers.Text
            OpslagBas.Keuze = 0         'dit is geen verplichte parameter

            Dim LK As New FrmLK
            LK.Show()
            Me.Hide()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - CmdAllen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                ' FindAll returns a new list, so filtering does not change the cache. The
                ' predicate reads the search box text for every entry.
                Dim results As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(results)
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - txt_ZoekWg_TextChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Matches an employer when the search text appears, ignoring case, anywhere in its number or
    ''' its name. For example, "12" matches both number "012" and number "120".
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' Comparing a String to Nothing with = is True for both Nothing and "", so employers
            ' without a name never match, even when their number does.
            If werkGever.naam = Nothing Then
                Return False
            End If

            If werkGever.nummer.ToUpper().IndexOf(Me.txt_ZoekWg.Text.ToUpper()) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper().IndexOf(Me.txt_ZoekWg.Text.ToUpper()) <> -1 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - FindWerkGevers"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub txt_ZoekWn_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWn.TextChanged
        ' With an empty search box, IndexOf("") returns 0, so every employee with a number and a
        ' name is returned.
        Dim resultsWN As List(Of objListWerkNemer) = listWerkNemers.FindAll(AddressOf FindWerkNemers)
        Try
            GeneralFunctions.Erbnaam = ""
            GeneralFunctions.Fase = 0

            Me.FillListWerknemers(resultsWN)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "EmplMut - frmKiesWerknemer - txt_Zoek_TextChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Function FindWerkNemers(ByVal werkNemer As objListWerkNemer) As Boolean
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' Is Nothing excludes only missing values. An empty name can still match through its
            ' number, unlike in FindWerkGevers.
            If werkNemer.nummer Is Nothing Then
                Return False
            End If

            If werkNemer.naam Is Nothing Then
                Return False
            End If

            If werkNemer.nummer.ToUpper().IndexOf(Me.txt_ZoekWn.Text.ToUpper()) <> -1 Then
                Return True
            End If

            If werkNemer.naam.ToUpper().IndexOf(Me.txt_ZoekWn.Text.ToUpper()) <> -1 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - FindWerkNemers"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sizes both lists from the cached counts, moves the group boxes below them and resizes the
    ''' form. For the tallest size, it also centres the form vertically on its screen.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        Dim aantal As Integer
        Dim addaantal = 12
        Dim center As Boolean = False
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""

            ' Worked example: 20 employers and 5 employees fall into the last branch. That gives
            ' aantal = 20 - 9 = 11 and a list height of 121 + 12 * 11 = 253.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                Me.lst_Werkgevers.Height = 121
                Me.lst_Werknemers.Height = 121
                center = False
            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then
                Me.lst_Werkgevers.Height = 374
                Me.lst_Werknemers.Height = 374
                center = True
            Else
                If listWerkGevers.Count > listWerkNemers.Count Then
                    aantal = listWerkGevers.Count - 9
                Else
                    aantal = listWerkNemers.Count - 9
                End If
                Me.lst_Werkgevers.Height = 121 + addaantal * aantal
                Me.lst_Werknemers.Height = 121 + addaantal * aantal
            End If

            ' Both group boxes are placed 20 pixels below the employer list. This works because
            ' both lists were just given the same height.
            Me.grp_Werkgevers.Top = Me.lst_Werkgevers.Top + Me.lst_Werkgevers.Height + 20
            Me.grp_Werknemers.Top = Me.lst_Werkgevers.Top + Me.lst_Werkgevers.Height + 20
            Me.Height = Me.grp_Werkgevers.Top + 125

            If center Then
                Dim scherm As Windows.Forms.Screen
                scherm = Windows.Forms.Screen.FromControl(Me)
                If center Then
                    ' Only the vertical position changes: the form is centred in the working area
                    ' of the screen it is on, and its horizontal position is kept.
                    Me.Location = New System.Drawing.Point(Me.Location.X, CInt(scherm.WorkingArea.Top + scherm.WorkingArea.Height / 2 - Me.Height / 2))
                End If
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "OpslagDN - FrmKies - SetFormHeightAndControls"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
