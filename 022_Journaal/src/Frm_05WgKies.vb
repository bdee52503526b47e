''' <summary>
''' Lets the user pick an employer from a list and then hands control to the next form for the
''' chosen action. On load it runs the one-time start routines and reads the command-line arguments.
''' In cycle mode (first argument "VBLDOEN") it loads that employer's data, opens Frm_05PrJourn
''' directly and closes itself. Otherwise it fills the list from the employer file, sorted by number
''' or by name, and reselects the last-opened employer. Each selection stores the first three
''' characters of the item text as WgNr and in the saved settings; the buttons reset shared flags
''' through ParametersFalse, set Serie or Analyse, and show the next form.
''' </summary>
Public Class Frm_05WgKies

    ''' <summary>
    ''' Cache of all employers, read from file on the first fill only. The search box always filters
    ''' this list, so it must hold the full set, never a filtered one.
    ''' </summary>
    Private listWerkGevers As List(Of SelnoDor.objListWerkGever) = New List(Of SelnoDor.objListWerkGever)

    Private getyptenr As String
    ''' <summary>
    ''' Digits typed while the list has focus. KeyPress collects them, KeyUp uses them once there
    ''' are three, and both focus handlers clear them.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set on every KeyDown. It is False after a navigation key, so moving with arrows or paging
    ''' never triggers the digit jump in KeyUp.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' True until Load finishes. Load sets the sort radio button, and this flag stops the
    ''' CheckedChanged handler from refiltering during that step.
    ''' </summary>
    Private fromLoad As Boolean = True

    ''' <summary>
    ''' Runs SluitJournaal only when CmdExit has set quitingApplication. Hiding the form with
    ''' Visible = False for the next screen does not raise this event.
    ''' </summary>
    Private Sub frmWgKies_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If SelnoDor.GeneralFunctions.quitingApplication Then
                SluitJournaal()
            End If
        Catch ex As Exception
            ' Every handler sets ErModule to its own name before calling ErPres, so the shared
            ' error report names the routine that failed.
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - FrmClosed"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frmWgKies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'bij de eerste keer in deze module een aantal standaardroutines uitvoeren
            If SelnoDor.GeneralFunctions.StarterAlGedaan = False Then
                SelnoDor.GeneralFunctions.StartAltijd()
                StartDezeModule()
                SelnoDor.GeneralFunctions.StarterAlGedaan = True
            End If
            ' Fase steps upward through the load, so the shared state shows how far Load got when
            ' an exception reaches ErPres.
            SelnoDor.GeneralFunctions.Fase = 70
            'Stop parameters in array
            Dim j As Integer = 0
            ' Arguments are stored from index 1, because j is incremented before each assignment.
            ' For the arguments "VBLDOEN 3 012", ArgProg(1) = "VBLDOEN", ArgProg(2) = "3",
            ' ArgProg(3) = "012" and j = 3.
            Dim ArgProg(5) As String
            For Each argument As String In My.Application.CommandLineArgs
                j += 1
                ArgProg(j) = argument
            Next
            SelnoDor.GeneralFunctions.Fase = 72
            ' With no arguments, VBLdoen keeps whatever value it already had. The first argument
            ' is compared in upper case, so "vbldoen" also starts the cycle.
            If j > 0 Then
                'leegraken of gevulde parameter
                If ArgProg(1).ToUpper = "VBLDOEN" Then 'cyklus doen
                    VBLdoen = True
                    VBLperiode = ArgProg(2)
                    VBLwg = ArgProg(3)
                Else
                    VBLdoen = False
                End If
            End If
            SelnoDor.GeneralFunctions.Fase = 80
            'Als 3e parm WGN is dan zijn we in cyklus bezig en gaan we de 
            'hele cyklus door
            If VBLdoen Then 'dit is dus na een werkgever gedaan is (cyklus)
                'en wordt door onderstaande routines van de volgende gedaan
                SelnoDor.GeneralFunctions.WgNr = VBLwg
                ' Start and end period both get the same argument, so the cycle run covers exactly
                ' one period.
                Pvan = SelnoDor.GeneralFunctions.ConvertToInt32(VBLperiode)
                Ptm = SelnoDor.GeneralFunctions.ConvertToInt32(VBLperiode)
                SelnoDor.GeneralFunctions.LeesWgStam()
                ' Makes WG(36) end in a backslash, so text appended to it later begins a new path
                ' segment.
                If Strings.Right(SelnoDor.GeneralFunctions.WG(36), 1) <> "\" Then SelnoDor.GeneralFunctions.WG(36) += "\"
                LeesGrootboek(SelnoDor.GeneralFunctions.WgNr)
                SelnoDor.GeneralFunctions.LeesLoonKode(SelnoDor.GeneralFunctions.WgNr)
                ' The print form takes over the run. Exit Sub skips the rest of the load,
                ' including list filling and resetting fromLoad.
                Dim wrk As New Frm_05PrJourn
                wrk.Show()
                Me.Close()
                Exit Sub
            End If
            SelnoDor.GeneralFunctions.Fase = 90
            ' The title uses ditJaar before it is re-read from the settings a few lines below.
            Me.Text = "Journaal " & SelnoDor.GeneralFunctions.ditJaar.ToString
            'Als we in afde beheerder zitten dan wordt het selectie scherm getoond waarin we afdelingen willen invoeren
            'maar omdat we vanuit hier komen zijn de gegevens wel correct ingevuld, daarom mogen we nu zonder fouten doorgaan
            'normaliter wordt bij elke afdeling geprobeerd naar de werkgever te gaan en deze is vaak niet bekend
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                SelnoDor.GeneralFunctions.instellingen.KnoppenHoofdmenu = SelnoDor.GeneralFunctions.gebruiker.knoppenHoofdmenu
                SelnoDor.GeneralFunctions.instellingen.StartSchermInstelling = SelnoDor.GeneralFunctions.gebruiker.startschermInstelling
            End If
            SelnoDor.GeneralFunctions.Fase = 92
            ' Int32.Parse throws on a non-numeric boekJaar. The Catch below then reports it, and
            ' the list is not filled.
            SelnoDor.GeneralFunctions.ditJaar = Int32.Parse(SelnoDor.GeneralFunctions.instellingen.boekJaar)
            SelnoDor.GeneralFunctions.emailGemaakt = False
            SelnoDor.GeneralFunctions.Fase = 94
            ' Val returns 0 for text that does not start with a number.
            Vutheffing = Val(SelnoDor.GeneralFunctions.AP(15))
            myHelpProvider.SetShowHelp(Me, True)
            SelnoDor.GeneralFunctions.Fase = 96
            ' A stored "0" (or any text Val reads as 0) gives number order; any other value gives
            ' name order. This matches the "0"/"1" that the radio handler writes.
            If Val(SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde) = 0 Then
                Rdb_werkgevernummer.Checked = True
            Else
                Rdb_werkgevernaam.Checked = True
            End If
            SelnoDor.GeneralFunctions.Fase = 98

            ' Fills the list before SetFormHeightAndControls, because the form height is sized
            ' from the item count.
            FillListWerkgevers()
            SelnoDor.GeneralFunctions.Fase = 100
            SetFormHeightAndControls()

            fromLoad = False
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - FrmLoad"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses its source in this order: the search result if one is passed, otherwise the cache,
    ''' otherwise a fresh file read when the cache is empty. The chosen list is sorted by number or
    ''' name and shown as "nummer naam" lines. The last-opened employer is selected; if it is not
    ''' present, activeIndex stays 0 and the first item is selected. For example, if the last-opened
    ''' number is the third entry, i is 3 there and activeIndex becomes 2.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)
        Dim werkgever As SelnoDor.objListWerkGever = New SelnoDor.objListWerkGever
        Dim myListWerkGevers As List(Of SelnoDor.objListWerkGever)
        Dim i As Integer
        Dim activeIndex As Integer
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Cleared first, so refilling after a search or a new sort never leaves old entries
            ' behind.
            lst_WerkGevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, an empty list is used instead. The cache then
                    ' stays empty, so the next unfiltered fill tries the file again.
                    listWerkGevers = If(werkgever.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
                    myListWerkGevers = listWerkGevers
                Else
                    myListWerkGevers = listWerkGevers
                End If
            Else
                myListWerkGevers = listWerkGeversFromSearch
            End If
            werkgever.Sorteer(myListWerkGevers, Rdb_werkgevernummer.Checked)
            For Each listWerkgever As SelnoDor.objListWerkGever In myListWerkGevers
                i += 1
                lst_WerkGevers.Items.Add(listWerkgever.nummer + " " + listWerkgever.naam)
                If listWerkgever.nummer = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend Then
                    activeIndex = i - 1
                End If
            Next
            ' Setting SelectedIndex on an empty list would throw. When it is set,
            ' SelectedIndexChanged fires and saves that employer as last opened.
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = activeIndex
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal-frm_WerkgeverKies-FillListWerkgevers"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an item does the same as the Open button.
    ''' </summary>
    Private Sub lst_WerkGevers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            CmdOpen_Click(sender, e)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_DoubleClick"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FrmKies_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Enter moves focus to the next control like Tab; SuppressKeyPress keeps the key from
            ' reaching the focused control as well.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Localhelp)
            End If
            ' Navigation keys switch the three-digit jump off; any other key switches it back on.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
                Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - Frm_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Re-sorts the shared employer order. After load it also reruns the current search filter so
    ''' the list is rebuilt in the new order, then saves "0" for number order or "1" for name order.
    ''' Errors here are shown directly in a message box rather than through ErPres.
    ''' </summary>
    Private Sub Rdb_werkgevernummer_CheckedChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rdb_werkgevernummer.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.WerkGeverSorteer(Rdb_werkgevernummer.Checked)
            If Not fromLoad Then txt_Zoek_TextChanged(sender, e)
            If Rdb_werkgevernummer.Checked = True Then
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "0"
            Else
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "1"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Try
            ' Set before Close, so FormClosed sees it and calls SluitJournaal.
            SelnoDor.GeneralFunctions.quitingApplication = True
            Me.Close()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies = CmdExit_click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Try
            ' Without a selection nothing happens, because every later step reads the employer
            ' number from the selected item text.
            If lst_WerkGevers.SelectedIndex < 0 Then Exit Sub
            Dim willDoOpen As Boolean = True
            Serie = False
            'Openen Journaal
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                SelnoDor.GeneralFunctions.Fase = 2
                willDoOpen = True
                If lst_WerkGevers.Text.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked1 Then
                    willDoOpen = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked2 Then
                    willDoOpen = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked3 Then
                    willDoOpen = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked4 Then
                    willDoOpen = False
                End If
                If willDoOpen = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
                If willDoOpen = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Exit Sub
                End If
            End If
            Analyse = False
            ' WgNr is the first three characters of the item, so the code relies on employer
            ' numbers being exactly three characters at the start of each line.
            SelnoDor.GeneralFunctions.WgNr = Strings.Left(lst_WerkGevers.Text, 3)

            ' The employer data is loaded before the flags are reset. The form is hidden rather
            ' than closed, so FormClosed does not run and the form stays available to return to.
            HaalWgStamAfd()
            ParametersFalse()
            Me.Visible = False
            Dim FrmKeuze As New Frm_05KeuzePer
            FrmKeuze.Show()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - CmdOpenClick"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the shared mode flags so nothing from an earlier run carries into the next form.
    ''' Serie is not touched here, so callers set Serie themselves, and any flag a caller needs True
    ''' (such as Analyse) must be set after this call.
    ''' </summary>
    Private Sub ParametersFalse()
        Try
            KomtVan = ""
            SamVoeg = False
            Aanv = False
            Spec = False
            Boeken = False
            Bestand = False
            VanOude = False
            PaginaPerPeriode = False
            JPPop = False
            KomtVanOude = False
            PrintOpmAfdrV = False
            PerNrAanvTijdvak = False
            PrintIsGeboekt = False
            KomtVanHist = False
            Analyse = False
            AnaPop = False
            PrintFormIsAlGestart = False
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - ParametersFalse"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same route as Open, but without the access check. Analyse is set True only after
    ''' ParametersFalse, because that call clears it. WgNaam holds the whole item text, number
    ''' included.
    ''' </summary>
    Private Sub CmdAnalyse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnalyse.Click
        Try
            SelnoDor.GeneralFunctions.WgNr = Strings.Left(lst_WerkGevers.Text, 3)
            WgNaam = lst_WerkGevers.Text
            Serie = False
            HaalWgStamAfd()
            ParametersFalse()
            Analyse = True
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            ' The last-opened employer is saved before the form is hidden.
            SelnoDor.GeneralFunctions.lcSchrijfGebruikerEnInstellingen()
            Me.Visible = False
            Dim frmkeuze As New Frm_05KeuzePer
            frmkeuze.Show()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - CmdAnalyse-Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts Grootboek.exe from the program folder Pad with the user's login name as its argument,
    ''' after saving the selected employer as last opened. If the program cannot be started, the
    ''' exception goes to ErPres.
    ''' </summary>
    Private Sub CmdGrootboek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGrootboek.Click
        Try
            Serie = False


            SelnoDor.GeneralFunctions.WgNr = Strings.Left(lst_WerkGevers.Text, 3)
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            SelnoDor.GeneralFunctions.lcSchrijfGebruikerEnInstellingen()
            SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad + "Grootboek.exe"
            Process.Start(SelnoDor.GeneralFunctions.ErBnaam, SelnoDor.GeneralFunctions.gebruiker.loginNaam)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - CmdGrootboek-Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Collects the names of the selected employer's journal files before showing the history form.
    ''' It saves the employer as last opened and refuses with a message when no file ends in "JRN".
    ''' </summary>
    Private Sub cmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHist.Click
        Try
            SelnoDor.GeneralFunctions.WgNr = Strings.Left(lst_WerkGevers.Text, 3)
            Serie = False
            ParametersFalse()
            HaalWgStamAfd()
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            SelnoDor.GeneralFunctions.lcSchrijfGebruikerEnInstellingen()
            SelnoDor.GeneralFunctions.Fase = 7
            Dim j As Integer = 0
            JRNlaatste = 0
            ' Dir with a pattern returns the first matching name; each later Dir() call without
            ' arguments returns the next one, and "" ends the loop.
            Dim S As String = Dir(SelnoDor.GeneralFunctions.Pad + SelnoDor.GeneralFunctions.WgNr + "\", FileAttribute.Normal)  ' Vraag eerste bestand.
            Do While S <> ""   ' Start de lus.
                If S <> "." And S <> ".." Then
                    ' The extension test is case-insensitive, and the names are stored from
                    ' index(1) up, so j is also the file count.
                    If UCase(Strings.Right(S, 3)) = "JRN" Then
                        j += 1
                        index(j) = S
                    End If
                End If
                S = Dir()
            Loop
            If j = 0 Then
                MessageBox.Show("Er zijn nog geen geboekte journalen.", "Geboekte journalen")
                Exit Sub
            Else
                Me.Visible = False
                Dim FrmHist As New frm_05Hist
                FrmHist.Show()
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - ChkHeleJaar"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A new focus on the list starts the digit search from scratch, so digits typed earlier never
    ''' combine with new ones.
    ''' </summary>
    Private Sub lst_WerkGevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same navigation-key rule as the form's KeyDown, applied when the list itself has focus.
    ''' </summary>
    Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
                Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Digits are collected and marked Handled, which stops the ListBox's own type-to-find from
    ''' acting on them. Other characters pass through unchanged.
    ''' </summary>
    Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_KeyPress"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Acts only after three digits have been collected and the last key was not a navigation key.
    ''' For example, after "0", "1", "2" searchFor is "012", SelectItem jumps to the entry starting
    ''' with it, and searchFor is reset. If the jump leaves more than one item selected, the
    ''' previously selected item is cleared so only the match stays selected.
    ''' </summary>
    Private Sub lst_WerkGevers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If searchFor.Length >= 3 And useSearch Then
                Dim oldIndex As Integer = lst_WerkGevers.SelectedIndex
                SelnoDor.GeneralFunctions.SelectItem(Me.lst_WerkGevers, searchFor, 3)
                If oldIndex >= 0 AndAlso lst_WerkGevers.SelectedIndices.Count > 1 Then
                    lst_WerkGevers.SetSelected(oldIndex, False)
                End If
                searchFor = ""
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_KeyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Every change of selection saves the settings at once, including the selection made while
    ''' filling the list, so browsing with the arrows writes the settings on each move.
    ''' </summary>
    Private Sub lst_WerkGevers_SelectedIndexChanged() Handles lst_WerkGevers.SelectedIndexChanged
        Try
            If lst_WerkGevers.SelectedIndex < 0 Then Exit Sub
            SelnoDor.GeneralFunctions.WgNr = lst_WerkGevers.Text.Substring(0, 3)
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            SelnoDor.GeneralFunctions.lcSchrijfGebruikerEnInstellingen()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_SelectedIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub


    Private Sub frmWgKies_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Try
            ' Focus on the form resets both typed-digit buffers.
            searchFor = ""
            getyptenr = ""
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - frmWgKies_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Attaches hover help texts to the four action buttons through a new ToolTip.
    ''' </summary>
    Private Sub SetToolTips()
        Dim TT As New ToolTip
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            TT.SetToolTip(CmdOpen, "Journaal printen op scherm (verdicht).")
            TT.SetToolTip(CmdAnalyse, "Onverdicht journaal printen (Analyse). Let op de codes/uitleg bovenin de print.")
            TT.SetToolTip(cmdHist, "Reeds geboekte journalen zien/printen/verwijderen.")
            TT.SetToolTip(CmdGrootboek, "Grootboekrekeningschema wijzigen.")
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - SetToolTips"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Fewer than 11 items gives a fixed height of 147. From 30 items on, the height is capped at
    ''' 400 and the form is centred vertically. Between these, the height is 147 + 12 * (cached
    ''' count - 9); with 20 cached entries that is 147 + 12 * 11 = 279.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        Dim heightPerRow As Integer = 12
        Dim tooLong As Boolean = False
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If lst_WerkGevers.Items.Count < 11 Then

                lst_WerkGevers.Height = 147
                tooLong = False
            ElseIf lst_WerkGevers.Items.Count >= 30 Then
                lst_WerkGevers.Height = 400
                tooLong = True
            Else
                Dim max As Integer = listWerkGevers.Count - 9
                lst_WerkGevers.Height = 147 + (heightPerRow * max)
                tooLong = False
            End If
            ' The sort-order frame sits 20 pixels below the list, and the form ends 125 pixels
            ' below the frame's top, so both follow the list height.
            FraWgVolg.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = FraWgVolg.Top + 125

            If tooLong Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If tooLong Then
                    ' Centres the form on its screen's working area. With a working area starting
                    ' at 0 with height 1040 and a form 600 high, the top becomes 520 - 300 = 220.
                    Me.Location = New Point(Me.Location.X, CInt(currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - Me.Height / 2))
                End If
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - SetControlSize"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Serie is set before ParametersFalse and survives it, because that routine does not reset
    ''' Serie. Unlike Open and Analyse, this path does not load the employer data first.
    ''' </summary>
    Private Sub btnSerie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSerie.Click
        Try
            Serie = True
            Analyse = False
            SelnoDor.GeneralFunctions.WgNr = Strings.Left(lst_WerkGevers.Text, 3)
            ParametersFalse()
            Me.Visible = False
            Dim FrmSerie As New frm_05Serie
            FrmSerie.Show()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - btnSerie_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' An empty search box shows the full cache again. Otherwise only the matching entries are
    ''' shown; if there are none, the list is left empty with no selection.
    ''' </summary>
    Private Sub txt_Zoek_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Zoek.TextChanged
        Try
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim newListWerkGevers As List(Of SelnoDor.objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(newListWerkGevers)
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - txt_Zoek_TextChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Matches when the search text occurs anywhere in the number or the name, ignoring case; for
    ''' example "01" matches number "012". Entries whose name is Nothing never match, even when the
    ''' number would.
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As SelnoDor.objListWerkGever) As Boolean
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If werkGever.naam = Nothing Then
                Return False
            End If
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - FindWerkGevers"
            SelnoDor.GeneralFunctions.ErPres()
            ' If the test throws, the entry counts as not matching after the error is reported.
            FindWerkGevers = False
        End Try
    End Function

End Class
