' Lets the user pick an employer and then one employee, or all of them, before a payroll report
' run, and opens the period-choice form with that choice. Load runs startup once, reads the report
' mode from the command line, restores the saved sort order and fills the employer list. Selecting
' an employer sets WgNr, reads that employer's employees and fills the second list, whose size
' drives the form height. The two buttons read the employer's data into shared module state, hide
' this form and show frm_03KeuzePeriode. Each selection is written back to instellingen at once,
' so it is restored on the next start.
Imports C1.C1Report
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class frm_03KiesWerkNemer

    ''' <summary>
    ''' Cache of all employers, read from file once in FillListWerkgevers and reused for every later
    ''' refill and search filter.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Employees of the current employer, replaced each time the employer selection changes; the
    ''' search box filters this list without changing it.
    ''' </summary>
    Private listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' Digits typed into either list box for type-ahead; cleared only when a list gets focus, so
    ''' digits keep building up until then.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set in each list's KeyDown and read in its KeyUp; navigation keys turn it off so arrowing
    ''' through a list does not rerun the type-ahead.
    ''' </summary>
    Private useSearch As Boolean = False
    Private fromLoad As Boolean = True
    ''' <summary>
    ''' Compared as strings with instellingen.werkGeverVolgorde and werkNemerVolgorde; any value
    ''' other than "0" counts as sort by name.
    ''' </summary>
    Private Const sorteerOpNummer = "0"
    Private Const sorteerOpNaam = "1"


    Private Sub frm_03KiesWerkNemer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		Try
			Fase = 0
			ErBnaam = ""

			quitingApplication = True

			' Runs the shutdown routine, so the screens that go on to the next step hide this form
			' instead of closing it.
			LoonStaatSluit()
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-frm_03KiesWerkNemer_FormClosing"
			ErPres()
		End Try
	End Sub

	Private Sub frm_03KiesWerkNemer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		Try
			Fase = 0
			ErBnaam = ""

			' KeyPreview is on, so this sees keys before the focused control; Enter moves focus
			' like Tab, except in the employee search box, whose own handler takes it.
			If e.KeyCode = Keys.Enter AndAlso Not txt_Zoek.Focused Then
				SendKeys.Send("{TAB}")
				e.Handled = True
			ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
				Help.ShowHelp(Me, "https://support.example/kennisbank/loonstaat")
			End If
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - frm_Keydown"
			ErPres()
		End Try
	End Sub

	Private Sub frm_03KiesWerkNemer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Try
			Fase = 0
			ErBnaam = ""

			' StarterAlGedaan is shared, so the startup routines run only on the first load, even
			' if this form is built again.
			If Not StarterAlGedaan Then
				StartAltijd()
				LoonStaatStart()
				StarterAlGedaan = True
			End If

			' SetParameters must run before the caption is set, because it sets formCaption from
			' the command-line option.
			SetToolTips()
			SetParameters()

            Me.Text = formCaption

            ' The radio buttons must be set before FillListWerkgevers, which sorts by
            ' rdb_WerkGeverNummer.Checked.
            If instellingen.werkGeverVolgorde = sorteerOpNummer Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If

            If instellingen.werkNemerVolgorde = sorteerOpNummer Then
                rdb_WerkNemerNummer.Checked = True
                rdb_WerkNemerNaam.Checked = False
            Else
                rdb_WerkNemerNummer.Checked = False
                rdb_WerkNemerNaam.Checked = True
            End If

            ' Filling the list selects an item, and that raises SelectedIndexChanged, which loads
            ' and shows the employees of that employer.
            FillListWerkgevers()
            fromLoad = False
        Catch Ex As Exception
            ErModule = "LoonStaat-frm_03KiesWerkNemer-frm_03KiesWerkNemer_Load"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
		Try
			Fase = 0
			ErBnaam = ""

			Me.Close()
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-cmd_Einde_Click"
			ErPres()
		End Try
	End Sub
	Private Sub cmd_EenWerkNemer_Click(sender As Object, e As EventArgs) Handles cmd_EenWerkNemer.Click
		Try
			Fase = 0
			ErBnaam = ""

			' With no employee selected, EmpNr would not be set, so the report is refused up
			' front.
			If lst_WerkNemers.SelectedItems.Count = 0 Then
				MessageBox.Show("U dient eerst een werknemer te kiezen.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			' Refuses when the highlighted employer differs from WgNr, which is what remains after
			' SelectedIndexChanged turned down a blocked employer.
			If Not WerkGeverIsGekozen() Then
				MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			' These reads fill shared state for WgNr, which the period form and the reports after
			' it depend on.
			LeesWgStam()
			LeesLoonKode(WgNr)
			LeesReserveringen(WgNr)
			LeesGrondslagen()

			alleWerkNemers = False

			EmpNaam = Me.lst_WerkNemers.SelectedItem.ToString
			' Each item is written as number, space, name by FillListWerknemers, so the first four
			' characters are taken as the employee number.
			EmpNr = EmpNaam.Substring(0, 4)

			instellingen.werkNemerLaatstGeopend = EmpNr

			lcSchrijfGebruikerEnInstellingen()

			' Hidden rather than closed, because closing runs FormClosing, which ends the
			' application.
			Me.Visible = False
			Dim frm As New frm_03KeuzePeriode
			frm.Show()
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-cmd_EenWerkNemer_Click"
			ErPres()
		End Try
	End Sub

	Private Sub SetParameters()
		Dim strOptie As String = ""

		Try
			Fase = 0
			ErBnaam = ""

			' These defaults are set first and each option below changes only its own flags; the
			' default option leaves just the statutory block on.
			blokLoonStaatWettelijk = True
			blokLoonStaatSelnoDor = False

			blokInhoudingenWn = False
			blokInhoudingenWg = False
			blokDiversen = False
			blokLoonCodes = False
			blokReserveringen = False
			blokGrondSlagen = False
			blokMutaties = False

			alleenTotalenWerkgever = False

			Dim args As String() = System.Environment.GetCommandLineArgs()
			' GetCommandLineArgs puts the program path at index 0, so the option is the last of
			' two or three entries; e.g. "prog.exe 74" gives "74". Any other count leaves it empty
			' and falls to Case Else.
			If args.Length = 3 Then strOptie = args(2) Else If args.Length = 2 Then strOptie = args(1)
			' Kept in OnthoudArgument so later code can see the option.
			OnthoudArgument = strOptie

			Select Case strOptie
				Case "73"
					formCaption = "Loonstaat mutatielijst " & instellingen.boekJaar
					labelTekst = "De mutatielijst vergelijkt boekingen uit verschilende periodes" & Environment.NewLine & "Hiermee kunt u gemakkelijk afwijkingen constateren en onderzoeken" & Environment.NewLine & "Standaard neemt LogiSal alle periodes mee maar u kunt de selectie" & Environment.NewLine & "ook beperken."
					alleenMutaties = True
					blokMutaties = True
					blokLoonStaatWettelijk = False
				Case "74"
					formCaption = "Loonstaat boekingen per looncode " & instellingen.boekJaar
					labelTekst = "Hiermee maakt u een lijst van alle gedane boekingen per looncode." & Environment.NewLine & "Standaard neemt LogiSal alle periodes mee maar u kunt de selectie" & Environment.NewLine & "ook beperken."
					alleenBoekingenPerLoonCode = True
					blokLoonCodes = True
					blokLoonStaatWettelijk = False
				Case "75"
					formCaption = "Loonstaat diverse gegevens " & instellingen.boekJaar
					labelTekst = "Specificaties van diverse gegevens per boeking." & Environment.NewLine & "Standaard neemt LogiSal alle periodes mee maar u kunt de selectie" & Environment.NewLine & "ook beperken."
					alleenDiverseGegevens = True
					blokDiversen = True
					blokLoonStaatWettelijk = False
				Case "76"
					formCaption = "Loonstaat reserveringen " & instellingen.boekJaar
					labelTekst = "Mutatielijst van reserveringen." & Environment.NewLine & "Standaard neemt LogiSal alle periodes mee maar u kunt de selectie" & Environment.NewLine & "ook beperken."
					alleenReserveringen = True
					blokReserveringen = True
					blokLoonStaatWettelijk = False
				' Unlike the other options this one does not clear blokLoonStaatWettelijk, so it
				' stays True from the defaults.
				Case "77"
					formCaption = "Looncodes " & instellingen.boekJaar
					labelTekst = "Hiermee maakt u een lijst van alle looncodes en bijbehorende" & Environment.NewLine & "bedragen voor de door u geselecteerde periode"
					alleenTotalenAlleLooncodes = True
				Case Else
					formCaption = "Loonstaat " & instellingen.boekJaar
					labelTekst = "De loonstaat bestaat uit verschillende onderdelen." & Environment.NewLine & "Kies onderin dit scherm uit de verschillende blokken en " & Environment.NewLine & "probeer ze minstens elk één keer." & Environment.NewLine & "Standaard neemt LogiSal alle periodes mee maar u kunt de selectie" & Environment.NewLine & "ook beperken."
					blokLoonStaatWettelijk = True
			End Select
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-SetParameters"
			ErPres()
		End Try
	End Sub

    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)

        Dim objWg As New objListWerkGever
        Dim objWgs As List(Of objListWerkGever)
        Dim intCounter As Integer
        Dim intSelect As Integer

        Try
            ErBnaam = ""
            Fase = 0

            lst_WerkGevers.Items.Clear()

            ' A search result is shown as given; with no argument the cached list is used, and the
            ' file is read only while the cache is empty.
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, an empty list is kept instead, so the loop and
                    ' the filters below do not fail.
                    listWerkGevers = If(objWg.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    objWgs = listWerkGevers
                Else
                    objWgs = listWerkGevers
                End If
            Else
                objWgs = listWerkGeversFromSearch
            End If

            objWg.Sorteer(objWgs, rdb_WerkGeverNummer.Checked)

            For Each wg As objListWerkGever In objWgs
                intCounter += 1
                lst_WerkGevers.Items.Add(wg.nummer & " " & wg.naam)

                ' intSelect starts at 0, so if the last-opened employer is missing the first item
                ' is selected; if the number occurs more than once, the last match wins.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then intSelect = intCounter - 1
            Next

            If lst_WerkGevers.Items.Count > 0 Then
                ' Clear left the list with no selection, so this assignment always changes the
                ' index and raises SelectedIndexChanged, which loads the employees.
                lst_WerkGevers.SelectedIndex = intSelect
            End If

        Catch Ex As Exception
            ErModule = "LoonStaat-frm_03KiesWerkNemer-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

	Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
		Try
			Fase = 0
			ErBnaam = ""

			searchFor = ""
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkGevers_GotFocus"
			ErPres()
		End Try
	End Sub

	Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
		Try
			Fase = 0
			ErBnaam = ""

			' Navigation keys switch type-ahead off; any other key switches it back on for the
			' KeyUp that follows.
			If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
				' reset zoeken indien enige cursortoetsen worden gebruikt
				useSearch = False
			Else
				useSearch = True
			End If
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkGevers_KeyDown"
			ErPres()
		End Try
	End Sub

	Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
		Try
			' voeg toe in searchFor indien een getal wordt gebruikt
			If e.KeyChar >= "0" And e.KeyChar <= "9" Then
				searchFor += e.KeyChar
				e.Handled = True
			End If
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkGevers_KeyPress"
			ErPres()
		End Try
	End Sub

	Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
		Try
			Fase = 0
			ErBnaam = ""

			' vanaf 3 posities wordt zoeken geactiveerd
			If searchFor.Length >= 3 And useSearch Then SelectItem(lst_WerkGevers, searchFor, 3)
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkGevers_KeyUp"
			ErPres()
		End Try
	End Sub
	Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
		Dim objWn As New objListWerkNemer
        Try
            Fase = 0
            ErBnaam = ""

            ' The blocked-administration checks run only when instellingen.multiUser holds the one
            ' value tested here.
            If instellingen.multiUser = "199959" Then
                ' Comparing the first three characters of the item with each of the user's four
                ' blocked administrations; on a match WgNr is left unchanged and no employees are
                ' loaded.
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' Same fixed width as the blocked checks: the employer number is the first three
            ' characters of the item.
            WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            ' Saves the choice at once, so the next start selects this employer again in
            ' FillListWerkgevers.
            lcSchrijfGebruikerEnInstellingen()

            ' Reads the employees of the employer just stored, replacing listWerkNemers for later
            ' search filtering.
            listWerkNemers = objWn.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()

        Catch Ex As Exception
            ErModule = "LoonStaat-frm_03KiesWerkNemer-lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    Private Sub FillListWerknemers(Optional listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
        Dim objWn As New objListWerkNemer
        Dim intCounter As Integer
        Dim arrListWerkNemers As List(Of objListWerkNemer)
        Try
			ErBnaam = ""
            Fase = 0

            If listWerkNemersFromSearch Is Nothing Then
                arrListWerkNemers = listWerkNemers
            Else
                arrListWerkNemers = listWerkNemersFromSearch
            End If

            lst_WerkNemers.Items.Clear()

            ' Sorteer is given the list and whether to sort by number, as set by the radio
            ' buttons.
            objWn.Sorteer(arrListWerkNemers, rdb_WerkNemerNummer.Checked)

            For Each wn In arrListWerkNemers
                intCounter += 1
                lst_WerkNemers.Items.Add(wn.nummer & " " & wn.naam)

                ' Setting SelectedIndex here raises lst_WerkNemers_SelectedIndexChanged, which
                ' saves the employee again and sets EmpNr.
                If wn.nummer = instellingen.werkNemerLaatstGeopend Then
                    lst_WerkNemers.SelectedIndex = intCounter - 1
                End If
            Next

            ' Falls back to the first employee when the last-opened one is missing from this
            ' employer or this search result.
            If lst_WerkNemers.SelectedItems.Count = 0 And lst_WerkNemers.Items.Count > 0 Then lst_WerkNemers.SelectedIndex = 0
            ' Resizes from the full employer and employee lists, not from the filtered result.
            SetFormHeightAndControls()

        Catch Ex As Exception
            ErModule = "LoonStaat-frm_03KiesWerkNemer-FillListWerknemers"
            ErPres()
        End Try
    End Sub
	Private Sub txt_Zoek_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Zoek.KeyDown
		Try
			Fase = 0
			ErBnaam = ""

			' The form's KeyDown does not turn Enter into Tab while this box has focus, so Enter
			' here starts the single-employee report.
			If e.KeyCode = Keys.Return Then cmd_EenWerkNemer.PerformClick()
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - txt_Zoek_KeyDown"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
		Dim listFromSearch As List(Of objListWerkNemer)
		Try
			ErBnaam = ""
			Fase = 0

			' Each time the text changes, the whole employee list is filtered again; an empty box
			' matches everyone, because IndexOf of an empty string returns 0.
			listFromSearch = listWerkNemers.FindAll(AddressOf FindWerkNemers)
			FillListWerknemers(listFromSearch)
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-txt_Zoek_TextChanged"
			ErPres()
		End Try
	End Sub

	Private Sub lst_WerkNemers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkNemers.GotFocus
		Try
			Fase = 0
			ErBnaam = ""

			searchFor = ""
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-lst_WerkNemers_GotFocus"
			ErPres()
		End Try
	End Sub

	Private Sub lst_WerkNemers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyDown
		Try
			Fase = 0
			ErBnaam = ""

			' Same type-ahead switch as for the employer list.
			If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
				' reset zoeken indien enige cursortoetsen worden gebruikt
				useSearch = False
			Else
				useSearch = True
			End If
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-lst_WerkNemers_KeyDown"
			ErPres()
		End Try
	End Sub

	Private Sub lst_WerkNemers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkNemers.KeyPress
		Try
			Fase = 0
			ErBnaam = ""
			' voeg toe in searchFor indien een getal wordt gebruikt
			If e.KeyChar >= "0" And e.KeyChar <= "9" Then
				searchFor += e.KeyChar
				e.Handled = True
			End If
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkNemers_KeyPress"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Needs no employee selection; alleWerkNemers tells the next forms to cover every employee of
	''' WgNr.
	''' </summary>
	Private Sub cmd_MeerWerkNemers_Click(sender As Object, e As EventArgs) Handles cmd_MeerWerkNemers.Click
		Try
			Fase = 0
			ErBnaam = ""

			If Not WerkGeverIsGekozen() Then
				MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			LeesWgStam()
			LeesLoonKode(WgNr)
			LeesReserveringen(WgNr)
			LeesGrondslagen()
			alleWerkNemers = True

			Me.Visible = False

			Dim frm As New frm_03KeuzePeriode
			frm.Show()
		Catch Ex As Exception
			ErModule = "LoonStaat-frm_03KiesWerkNemer-cmd_MeerWerkNemers_Click"
			ErPres()
		End Try
	End Sub

    Private Function FindWerkNemers(ByVal werkNemer As objListWerkNemer) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            ' Case-insensitive substring match on number or name; e.g. "JAN" matches "0012 Jansen"
            ' by its name.
            If werkNemer.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            If werkNemer.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False
        Catch Ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - FindWerkNemers"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub lst_WerkNemers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' vanaf 4 posities wordt zoeken geactiveerd
            If searchFor.Length >= 4 And useSearch Then SelectItem(lst_WerkNemers, searchFor, 4)
        Catch Ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkNemers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkNemers.SelectedIndexChanged
		Try
			Fase = 0
			ErBnaam = ""

            ' The first four characters of the item, the same width cmd_EenWerkNemer_Click takes.
            instellingen.werkNemerLaatstGeopend = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
            EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)

            lcSchrijfGebruikerEnInstellingen()
		Catch Ex As Exception
			ErModule = "LoonStaat - frm_03KiesWerkNemer - lst_WerkNemers_SelectedIndexChanged"
			ErPres()
		End Try
	End Sub
    Private Sub SetFormHeightAndControls()
        ' Each record beyond nine adds 12 pixels of list height.
        Dim formHeightIncrease As Integer = 12
        Dim numberOfRecords As Integer
        Dim fullHeight As Boolean = False
        Dim scherm As Screen

        '
        ' Willen we een extra regel toevoegen aan de form, dan
        ' zijn dat 12 normaliter
        ' Dit om de form veel beter te kunnen verplaatsen
        '
        Try
            Fase = 0
            ErBnaam = ""

            ' Small case: both lists under 11 get the base heights. Large case: either list at 30
            ' or more gets the fixed maximum and centres the form.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = 147
                lst_WerkNemers.Height = 121
                fullHeight = False
            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then
                ' alles doen wat het scherm aan kan (heeft)
                lst_WerkGevers.Height = 400
                lst_WerkNemers.Height = 374
                fullHeight = True
            Else
                ' The longer list decides; e.g. 15 employers and 8 employees give 6 extra rows, so
                ' 147+72=219 and 121+72=193 pixels, the employee list staying 26 pixels shorter.
                If listWerkGevers.Count > listWerkNemers.Count Then
                    numberOfRecords = listWerkGevers.Count - 9
                Else
                    numberOfRecords = listWerkNemers.Count - 9
                End If
                lst_WerkGevers.Height = 147 + formHeightIncrease * numberOfRecords
                lst_WerkNemers.Height = 121 + formHeightIncrease * numberOfRecords
                fullHeight = False
            End If

            ' Both groups sit 20 pixels below the employer list, and the form is 125 pixels taller
            ' than that point.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20

            Me.Height = grp_Werkgevers.Top + 125

            If fullHeight Then
                scherm = Screen.FromControl(Me)
                ' Only at full height is the form moved, centred vertically in the working area of
                ' the screen it is on; its X position stays.
                If fullHeight Then Me.Location = New Point(Me.Location.X, CInt(scherm.WorkingArea.Top + scherm.WorkingArea.Height / 2 - Me.Height / 2))
            End If

        Catch Ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub
    Private Sub SetToolTips()
        Dim t As New ToolTip

        Try
            t.SetToolTip(cmd_EenWerkNemer, "Print de loonstaat van de geselecteerde werknemer.")
            t.SetToolTip(cmd_MeerWerkNemers, "Voor een totaaloverzicht van alle werknemers en voor als u van alle werknemers een loonstaat wenst.")
            t.SetToolTip(txt_Zoek, "Type een naam of nummer")

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - SetToolTips"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Stores the order and refills through the employer search handler, so any filter in
            ' txt_ZoekWg is kept while resorting.
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)

            txt_ZoekWg_TextChanged(sender, e)

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""

            instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)

            txt_ZoekWg_TextChanged(sender, e)

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - rdb_WerkgeverNaam_Click"
            ErPres()
        End Try

    End Sub
    Private Sub rdb_WerkNemerNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkNemerNummer.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Refills through the employee search handler, so the current filter in txt_Zoek is
            ' applied again in the new order.
            instellingen.werkNemerVolgorde = If(rdb_WerkNemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)

            txt_Zoek_TextChanged(sender, e)

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - rdb_WerkNemerNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkNemerNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkNemerNaam.Click
        Try
            Fase = 0
            ErBnaam = ""

            instellingen.werkNemerVolgorde = If(rdb_WerkNemerNaam.Checked, sorteerOpNaam, sorteerOpNummer)
            txt_Zoek_TextChanged(sender, e)

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - rdb_WerkNemerNaam_Click"
            ErPres()
        End Try
    End Sub
    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Dim listFromSearch As List(Of objListWerkGever)
        Try
            ' An empty box shows the cached full list; otherwise only matching employers are
            ' shown, and the last-opened one is selected if it is among them.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                listFromSearch = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(listFromSearch)
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            ' Employers without a name never match a search, even when the number would.
            If werkGever.naam = Nothing Then Return False

            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False
        Catch Ex As Exception
            ErModule = "LoonStaat - frm_03KiesWerkNemer - FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' False when the highlighted employer is not the one WgNr holds, as after a blocked choice.
    ''' </summary>
    Private Function WerkGeverIsGekozen() As Boolean
        ' No selection counts as chosen; otherwise the first three characters of the item must
        ' equal WgNr.
        Return lst_WerkGevers.SelectedItem Is Nothing OrElse lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = WgNr
    End Function
    Private Sub frm_03KiesWerkNemer_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
    End Sub
End Class
