Imports System.Windows.Forms
Imports SelnoDor
Imports System.Collections.Generic
Public Class Frm0WgKies
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed into the list box build up here through KeyPress. Gaining focus resets it, and
    ''' KeyUp searches with it once it holds at least three digits.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' KeyDown sets this flag for each keystroke. Navigation keys set it to False so that moving
    ''' through the list never starts the digit search in KeyUp.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' These codes are stored in instellingen.werkGeverVolgorde. Load reads them back with Val, so
    ''' "0", an empty value or any non-numeric value selects number order, and any other number
    ''' selects name order.
    ''' </summary>
    Const sorteerOpNummer = "0"
    Const sorteerOpNaam = "1"

    ''' <summary>
    ''' Without an argument this shows the full cached list, reading it from file only while the
    ''' cache is still empty. With an argument it shows only the given search results. In both cases
    ''' it sorts, refills the list box and preselects the last opened employer.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim classListWerkgever As New objListWerkGever
        Dim listWerkGeversFromFile As List(Of objListWerkGever)
        Dim count As Integer
        Dim selectIndex As Integer
        Try
            Fase = 0
            ErBnaam = ""
            lst_Werkgevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If ReadFile gives Nothing, an empty list is used so that Count and For Each
                    ' keep working. The cache then stays empty, so the next call without an
                    ' argument tries the file again.
                    listWerkGevers = If(classListWerkgever.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    listWerkGeversFromFile = listWerkGevers
                Else
                    listWerkGeversFromFile = listWerkGevers
                End If
            Else
                listWerkGeversFromFile = listWerkGeversFromSearch
            End If

            ' When no search results are passed, listWerkGeversFromFile refers to the same List
            ' object as the cache. Sorteer is therefore given the cache itself, not a separate
            ' list.
            classListWerkgever.Sorteer(listWerkGeversFromFile, rdb_WerkGeverNummer.Checked)
            For Each wg As objListWerkGever In listWerkGeversFromFile
                count = count + 1
                ' Other handlers read the employer number back as the first three characters of
                ' this item text. Each number must fill exactly those three positions.
                lst_Werkgevers.Items.Add(wg.nummer & " " & wg.naam)
                ' The position is zero-based: a match on the third item gives count 3 and
                ' selectIndex 2. If no item matches, selectIndex stays 0 and the first item is
                ' selected.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then selectIndex = count - 1
            Next
            ' Setting SelectedIndex raises SelectedIndexChanged, which loads that employer. The
            ' guard is needed because index 0 on an empty list would throw.
            If lst_Werkgevers.Items.Count > 0 Then lst_Werkgevers.SelectedIndex = selectIndex
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - FillListWerkgevers"
            ErPres()
        End Try
    End Sub
    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            cmdStart_Click(sender, e)
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - lst_Werkgevers_DoubleClick"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' A fresh focus starts a new digit search, so digits typed during an earlier visit to the list
    ''' are not combined with new ones.
    ''' </summary>
    Private Sub List1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_Gotfocus"
            ErPres()
        End Try
    End Sub
    Private Sub List1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Arrow, page, Home and End keys count as navigation. Any other key, digits included,
            ' allows the search on the following KeyUp.
            If e.KeyCode.Equals(Keys.Up) Or e.KeyCode.Equals(Keys.Down) Or
                    e.KeyCode.Equals(Keys.Left) Or e.KeyCode.Equals(Keys.Right) Or
                    e.KeyCode.Equals(Keys.PageDown) Or e.KeyCode.Equals(Keys.PageUp) Or
                    e.KeyCode.Equals(Keys.Home) Or e.KeyCode.Equals(Keys.End) Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub List1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_Werkgevers.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            ' Setting Handled keeps the ListBox's own character matching from also moving the
            ' selection for that digit. Non-digits are neither added to the buffer nor marked
            ' handled.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then ' allow only numbers 0...9 in search
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyUp"
            ErPres()
        End Try
    End Sub
    Private Sub List1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' The buffer keeps growing after three digits and is never trimmed here. For example,
            ' typing 1, 2 and 3 gives "123", and SelectItem first runs on the third KeyUp.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_Werkgevers, searchFor, 3)
            End If

        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyUp"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' A clear of the selection raises this event again with index -1, and the first check ends
    ''' that second call at once.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged() Handles lst_Werkgevers.SelectedIndexChanged
        Try
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            ' For this multiUser value, the first three characters of the selection are compared
            ' with each of the user's four blocked codes. A match on any one of them rejects the
            ' selection.
            If instellingen.multiUser = "199959" Then
                Dim allowChange As Boolean = True
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then allowChange = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then allowChange = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then allowChange = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then allowChange = False
                If allowChange = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    lst_Werkgevers.SelectedIndex = -1
                    Me.Refresh()
                    Exit Sub
                End If
            End If
            ' The number is saved as the last opened employer before anything is loaded.
            ' LeesWgStam and LeesWgDex run only when it differs from VorigeWG, so selecting the
            ' same employer again skips the reload.
            WgNr = lst_Werkgevers.Items(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            Fase = 7
            WgNr = lst_Werkgevers.Text.Substring(0, 3)
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesWgDex()
                VorigeWG = WgNr
            End If
            Fase = 6
            Oude = "VanList1Click"
        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - selectedindex_Changed"
            ErPres()
        End Try
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - cmdExit_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' cmdStart_Click also ends with Me.Close, so SluitLoonAangifte runs after a successful start
    ''' as well as when the user closes the window.
    ''' </summary>
    Private Sub Frm0WgKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            SluitLoonAangifte()

        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - Frm0WgKies_FormClosed"
            ErPres()
        End Try
    End Sub
    Private Sub FrmWgKies_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' Enter moves focus to the next control as Tab would. SuppressKeyPress keeps the Enter
            ' key from reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/specificatie-lkv-liv-en-jeugd-liv-logisal")
            End If
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - FrmWgKies_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub FrmWgKies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 3
            ErBnaam = ""
            ' The flag limits the shared startup routines to the first load, so opening this form
            ' again does not repeat them.
            If StartAltijdAlGedaan = False Then
                StartAltijd()
                StartDezeModule()
                StartAltijdAlGedaan = True
            End If
            Fase = 29
            ' In this multi-user mode the user's own sort order, last opened employer and
            ' employee, and menu and start-screen preferences replace the general settings. This
            ' must happen before the sort order and preselection below read those settings.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            Fase = 31
            LaSerie = False
            Me.Visible = True
            Me.Refresh()
            Me.Text = "LIV " & Jaar

            Fase = 200
            emailGemaakt = False
            ' For each listed key, the program shows a message and then stops with End. End
            ' terminates the process at once, so FormClosed handlers and the rest of this method
            ' do not run.
            If instellingen.sleutel = "0000-0000-0000-0000-0001" _
            Or instellingen.sleutel = "0000-0000-0000-0000-0002" _
            Or instellingen.sleutel = "0000-0000-0000-0000-0003" _
            Or instellingen.sleutel = "0000-0000-0000-0000-0004" _
            Or instellingen.sleutel = "0000-0000-0000-0000-0005" Then
                MessageBox.Show("Deze licentiesleutel is geblokkeerd. Bel met Renvofen b.v.", "Licentie LogiSal")
                End
            End If
            Fase = 7
            ' The Checked state must be set before FillListWerkgevers, because Sorteer takes
            ' rdb_WerkGeverNummer.Checked as its order flag. Setting Checked in code does not
            ' raise Click, so the Click handlers below do not run here.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                rdb_WerkGeverNummer.Checked = True
            Else
                rdb_WerkGeverNaam.Checked = True
            End If
            FillListWerkgevers()
            Fase = 71
            ' The height is based on the number of cached employers, so it has to follow the fill
            ' that loads the cache.
            SetFormHeightControls()
            Fase = 9
            Me.Refresh()
            Fase = 10
            Fout = 0
            ' The check runs only when the online version is longer than six characters and starts
            ' with Jaar. The 6th characters are compared as strings, then the 7th characters only
            ' if the 6th are equal. Example: 6th characters both "3", online 7th "5" against local
            ' "2", so Fout becomes 1.
            If Len(instellingen.versieNummerInternet) > 6 _
              And Strings.Left(instellingen.versieNummerInternet, 4) = Jaar Then
                If Mid(instellingen.versieNummerInternet, 6, 1) > Mid(instellingen.versieNummer, 6, 1) Then
                    Fout = 1
                Else
                    If Mid(instellingen.versieNummerInternet, 6, 1) = Mid(instellingen.versieNummer, 6, 1) Then
                        If Mid(instellingen.versieNummerInternet, 7, 1) > Mid(instellingen.versieNummer, 7, 1) Then
                            Fout = 1
                        End If
                    End If
                End If
                If Fout = 1 Then
                    Oude = "U wordt dringend geadviseerd eerst de update uit te voeren alvorens een loonaangifte te maken."
                    Oude &= Chr(13)
                    Oude &= "Daarmee bespaart u zich wellicht een hoop werk."
                    MessKop = "LogiSal Versiecontrole"
                    MessBody = Oude

                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            Fase = 30
            Oude = ""

            ' The stored menu choice is copied into LaPaKeuze and cleared in the settings file. A
            ' choice is therefore acted on only once.
            LaPaKeuze = instellingen.keuzeMenu
            instellingen.keuzeMenu = ""
            instellingen.WriteFile(gebruiker)

            Fase = 99

        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - FrmWgKies_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Menu choice "28" is written to the settings before Instell.exe starts with the login name.
    ''' This process then closes its form and ends.
    ''' </summary>
    Private Sub cmdChecklist_Click(sender As Object, e As EventArgs)
        Try
            instellingen.keuzeMenu = "28"
            instellingen.WriteFile(gebruiker)
            ErBnaam = "Instell.exe"
            Shell("Instell.exe " & gebruiker.loginNaam, AppWinStyle.NormalFocus)
            Close()
            End
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - cmdChecklist-Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmdMailLijst_Click(sender As Object, e As EventArgs)
        Try
            Fase = 0
            ErBnaam = ""
            ErBnaam = Pad & "SyteRex.exe"
            ' SyteRex.exe is started from Pad with the login name and "SerieLa" as its argument
            ' string, and then this form closes.
            Process.Start(ErBnaam, (gebruiker.loginNaam & " SerieLa").Trim())
            Close()
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - cmdMailLijst-Click"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' The height depends on the full cache count, not on the filtered list. Fewer than 11
    ''' employers gives 147, and 30 or more gives 400 with the form centred vertically. Between
    ''' those, the height adds 12 for each employer beyond 9; for 20 that is 147 + 12 × 11 = 279.
    ''' </summary>
    Private Sub SetFormHeightControls()
        Dim addAmount As Integer
        Dim itemHeight As Integer = 12
        Dim executeCenterScreen As Boolean = False
        Dim screenBounds As Rectangle
        Try
            Fase = 0
            ErBnaam = ""
            If listWerkGevers.Count < 11 Then
                lst_Werkgevers.Height = 147
                executeCenterScreen = False
            ElseIf listWerkGevers.Count >= 30 Then 'totdat we een vertikaal scroll hebben maximeren.
                lst_Werkgevers.Height = 400
                executeCenterScreen = True
            Else
                addAmount = listWerkGevers.Count - 9
                lst_Werkgevers.Height = 147 + (itemHeight * addAmount)
                executeCenterScreen = False
            End If
            ' The order frame sits 20 below the list, and the form is 125 taller than the frame's
            ' top. Both move with the list height.
            FraWgVolg.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20
            Me.Height = FraWgVolg.Top + 125
            If executeCenterScreen = True Then
                screenBounds = Screen.FromControl(Me).WorkingArea
                If executeCenterScreen = True Then
                    ' Only the vertical position changes: half the working-area height minus half
                    ' the form height. The horizontal position stays where it was.
                    Me.Location = New Point(Me.Location.X, CInt(screenBounds.Height / 2 - Me.Height / 2))
                End If
            End If
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - SetFormHeightControls"
            ErPres()
        End Try
    End Sub
    Private Sub SetToolTips()
        Dim toolTip1 As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            toolTip1.SetToolTip(cmdStart, "Begin met samenstellen specificatie LIV.")
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - SetToolTips"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Both order buttons rerun the search handler, so any text in the search box stays applied
    ''' under the new order. The chosen order code is then stored for the next load.
    ''' </summary>
    Private Sub rdb_WerkGeverNaam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_WerkGeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - rdb_WerkGeverNaam_Click"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_WerkGeverNummer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' An empty search box brings back the full cache. Any other text filters the cache with
    ''' FindWerkGevers and shows only the matches.
    ''' </summary>
    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            Dim listWerkGeversFromSearch As List(Of objListWerkGever)
            If txt_Zoek.Text.Length = 0 Then 'De text is net leeg gemaakt
                FillListWerkgevers()
            Else
                listWerkGeversFromSearch = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(listWerkGeversFromSearch)
            End If

        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The search text is matched as a case-insensitive substring of the number or the name. For
    ''' example, "12" matches number "112". Employers without a name are left out even when their
    ''' number matches, and an exception also leaves the record out.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If werkGever.naam = Nothing Then
                Return False
            End If
            If werkGever.nummer.ToUpper().IndexOf(txt_Zoek.Text.ToUpper()) <> -1 Then
                Return True
            End If
            If werkGever.naam.ToUpper().IndexOf(txt_Zoek.Text.ToUpper()) <> -1 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This method needs a selection, and the button stays disabled while it works. It ends by
    ''' opening Frm3Log2 and closing this form.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Try
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            AllTheWay = True
            cmdStart.Enabled = False
            Me.Refresh()
            AlleVarLeeg()
            Fase = 2
            WgNr = Microsoft.VisualBasic.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr
            LeesWgStam()
            Fase = 3
            LeesEmpDex()
            ' The first loop keeps each full index entry in Naamdex and shortens EmpDex to its
            ' first four characters. The second loop relies on those shortened entries.
            For werknemerIndex As Integer = 1 To EmpLaatste
                Naamdex(werknemerIndex) = EmpDex(werknemerIndex)
                EmpDex(werknemerIndex) = Microsoft.VisualBasic.Left(EmpDex(werknemerIndex), 4)
            Next
            ' Ages are taken at the end of the previous year. With ditJaar = 2024, the reference
            ' date is "31-12-2023".
            Dim Eind_vorig_jaar As String = "31-12-" & (ditJaar - 1).ToString
            For werknemerIndex As Integer = 1 To EmpLaatste
                EmpT = werknemerIndex
                EmpNr = Microsoft.VisualBasic.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)
                Fase = 300
                Fase = 302
                LeesEmpStam()
                Fase = 3021
                Fase = 304
                ' SofiDex and Jlft are indexed by the employee number EN, not by list position. EN
                ' must therefore fall within the bounds of both arrays.
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                Fase = 305
                Jlft(EN) = BepaalLeeftijd(Emp(10), Eind_vorig_jaar)
                Fase = 306
            Next
            Fase = 4
            VulTijdvakken()
            Fase = 5
            CumulatiefLA = True
            Fase = 8

            Indexeer()
            ' A first character of "1" in WG(21) gives 13 periods; anything else gives 12.
            If WG(21).Substring(0, 1) = "1" Then
                AangifteTijdvak = 13
            Else
                AangifteTijdvak = 12
            End If
            Fase = 12
            cmdStart.Enabled = True
            Frm3Log2.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "Liv - FrmWGKies - cmdStart-Click"
            ErPres()
        End Try
    End Sub
End Class
