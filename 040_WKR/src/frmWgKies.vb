' Lets the user pick an employer from a list and open its administration in FrmWkrHfd. The
' employer list is read once through objListWerkGever.ReadFile and cached in listWerkGevers.
' FillListWerkgevers fills the list box from that cache, or from the subset that the search box
' filters out of it, in number or name order. Typing digits in the list box builds searchFor
' across three events in a fixed order: KeyDown decides whether the key may search, KeyPress adds
' digits, and KeyUp searches once there are three. Selecting or opening an employer stores its
' first three characters as the last-opened employer, and the settings are written back through
' instellingen.WriteFile.
Imports Microsoft.VisualBasic.FileIO
Imports SelnoDor

Public Class frmWgKies
    'Deze form haalt de werkgeverlijst op en sorteert op nummer (default = 0) of naam. Werkgever kan worden gezocht op naam en nummer.

    Dim listWerkGevers As New List(Of objListWerkGever) 'Lijst met werkgevers
    ''' <summary>
    ''' Starts as Nothing and is only reset to an empty string in lst_WerkGevers_GotFocus.
    ''' </summary>
    Dim searchFor As String 'Zoekopdracht
    ''' <summary>
    ''' Set on every KeyDown and read in the KeyUp that follows, so a navigation key never triggers
    ''' a search.
    ''' </summary>
    Dim useSearch As Boolean = False 'Zoekopdracht gebruiken (Pijltje toets disabled)
    ''' <summary>
    ''' Stays True until the end of frmWgKies_Load, so a radio button change made while loading does
    ''' not rebuild the list early.
    ''' </summary>
    Dim formLoad As Boolean = True 'Form status (Loading / geladen )

    Private Sub frmWgKies_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '-------------------------------------------------------------------------------------------------
        'Doel:      Sluiten
        '-------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""

            ' Only when multiUser equals this fixed value are the three user-specific settings
            ' copied into gebruiker before it is written.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If

            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Wkr - frmWgkies - frmWgKies_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub frmWgKies_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        '-------------------------------------------------------------------------------------------------
        'Doel:      Instellingen laden 
        '-------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""

            ' StarterAlGedaan is shared state, so the start routines run once even if this form is
            ' loaded again.
            If Not StarterAlGedaan Then
                StartAltijd()
                StartDezeModule()
                StarterAlGedaan = True
            End If

            Me.Text = "Werkkostenregeling " & ditJaar.ToString

            myHelpProvider.SetShowHelp(Me, True)

            ' Val turns "0", an empty string or any non-numeric text into 0, so all of these mean
            ' number order. Any other number means name order.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                Rdb_werkgevernummer.Checked = True
            Else
                Rdb_werkgevernaam.Checked = True
            End If


            ' The list must be filled before SetFormHeightControls, because the heights there
            ' depend on listWerkGevers.Count.
            FillListWerkgevers() ' vul de lijst

            SetFormHeightControls()  'zet de goede hoogten

            formLoad = False   ' Form is geladen

        Catch ex As Exception
            ErModule = "Wkr - frmWgkies - frmWgKies_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Without an argument it shows the whole cached list, otherwise the search result it is given.
    ''' In both cases the last-opened employer is reselected.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        '-------------------------------------------------------------------------------------------------
        'Doel:      Werkgevers lijst vullen 
        '
        'Notities:  - Als werkgever is gevonden  dan wordt het geselecteerd en de lijst opnieuw opgebuwd
        '-------------------------------------------------------------------------------------------------
        Dim cls As New objListWerkGever                     'class voor de object 

        Try
            Fase = 0
            ErBnaam = ""
            lst_WerkGevers.Items.Clear()


            Dim ListToSort As List(Of objListWerkGever)

            If listWerkGeversFromSearch Is Nothing Then
                ' The file is read only while the cache is empty. If ReadFile returns Nothing, an
                ' empty list is used, so an empty result leads to a new read on the next call.
                If listWerkGevers.Count = 0 Then listWerkGevers = If(cls.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                ListToSort = listWerkGevers
            Else
                ListToSort = listWerkGeversFromSearch
            End If
            ' The loop below adds the items in whatever order ListToSort has after Sorteer.
            cls.Sorteer(ListToSort, Rdb_werkgevernummer.Checked)

            Dim cnt As Integer = 0
            ' Found stays 0 when the last-opened number is not in the list, so the first item is
            ' then selected.
            Dim Found As Integer
            For Each item In ListToSort
                cnt += 1
                ' Each entry is shown as "number name". Later code reads the employer number as
                ' the first three characters of this text.
                lst_WerkGevers.Items.Add(item.nummer & " " & item.naam)
                ' cnt is 1-based and the list index is 0-based. For numbers 003, 010 and 125 with
                ' 010 last opened, cnt is 2 and Found is 1. With duplicate numbers the last match
                ' wins.
                If item.nummer = instellingen.werkGeverLaatstGeopend Then Found = cnt - 1
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, which stores the selected number
            ' as last opened again.
            If lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = Found
        Catch ex As Exception
            ErModule = "Wkr - frmWgkies - FillListWerkgevers"
            ErPres()
        End Try
    End Sub


    Private Sub lst_WerkGevers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.DoubleClick
        '-------------------------------------------------------------------------------------------------
        'Doel:      Dubbelklik doet alsof CmdOpen is geklikt
        '-------------------------------------------------------------------------------------------------
        Try
            ' A double-click goes through the same access check and opening steps as the Open
            ' button.
            CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "WKR - frmWgKies - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.GotFocus
        '-------------------------------------------------------------------------------------------------
        'Doel:      bij focus leegmakem van de zoekstring searchfor
        '-------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""
            ' A search always starts fresh when focus returns to the list.
            searchFor = "" ' als dit object focus krijgt wordt de zoekstring leeggemaakt
        Catch ex As Exception
            ErModule = "WKR - frmWgKies - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        '-------------------------------------------------------------------------------------------------
        'Doel:      afhandelen pijl en andere navigatietoetsen
        '-------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""
            ' After an arrow, paging, Home or End key, the KeyUp that follows must not jump back
            ' to the searched item.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False ' pijltjestoetsen en andere hulptoestsen voor navigatie nerderwerken instellen op niet doorsturen
            Else
                useSearch = True ' konteenzijn doorsturen aan
            End If
        Catch ex As Exception
            ErModule = "WKR - frmWgKies - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        '-------------------------------------------------------------------------------------------------
        'Doel:      Toevoegen karakter aan searchFor
        '-------------------------------------------------------------------------------------------------
        Try
            ' Only digits are added. Marking them handled stops the list box from doing its own
            ' first-character jump. Other keys still leave useSearch True.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                ' alleen cijfers aan de zoekstring toevoegen
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "WKR - frmWgKies - lst_WerkGevers_keyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        '-------------------------------------------------------------------------------------------------
        'Doel:      Selecteren object zoekstring
        '-------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""
            ' KeyUp comes after KeyPress, so the digit just typed is already in searchFor. Typing
            ' 1, 2 and 5 calls SelectItem with "125" on the third key release.
            If searchFor.Length >= 3 And useSearch = True Then
                'Pas als er minimaal 3 karakters zijn toegevoegd opzoeken
                SelectItem(lst_WerkGevers, searchFor, 3) 'ruimte voor de naam
            End If
        Catch ex As Exception
            ErModule = "WKR - frmWgKies - lst_WerkGevers_keyUp"
            ErPres()
        End Try
    End Sub


    Private Sub lst_WerkGevers_SelectedIndexChanged() Handles lst_WerkGevers.SelectedIndexChanged
        '-------------------------------------------------------------------------------------------------
        'Doel:      Selecteren werkgever
        '-------------------------------------------------------------------------------------------------
        Try
            ' The number is the first three characters of the entry text built in
            ' FillListWerkgevers, so "042 Name" gives "042".
            WgNr = lst_WerkGevers.Text.Substring(0, 3) 'WerkgeverNummer=selectie lstwerkgevers
            instellingen.werkGeverLaatstGeopend = WgNr 'opslaan als laatst geopend werkgever

        Catch ex As Exception
            ErModule = "WKR - frmWgKies - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    Private Sub FrmKies_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '-------------------------------------------------------------------------------------------------
        'Doel:      lijstcombos zonder dropdown laten zien - Doorsturen RETURN / F1 - F2
        '-------------------------------------------------------------------------------------------------
        Fase = 0
        ErBnaam = ""

        Try

            ' Enter is turned into Tab, which moves focus to the next control. Suppressing the key
            ' stops Enter from reaching the focused control.
            If e.KeyCode = Keys.Enter Then

                SendKeys.Send("{TAB}")

                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/werkkostenregeling")
                e.SuppressKeyPress = True

            End If
        Catch ex As Exception
            ErModule = "WKR - frmWgkies - FrmKies_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' In a radio group, checking the name button unchecks this one, so this handler also runs when
    ''' the order changes to name.
    ''' </summary>
    Private Sub Rdb_werkgevernummer_CheckedChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rdb_werkgevernummer.CheckedChanged
        '-------------------------------------------------------------------------------------------------
        'Doel:      Sorteervolgorde werkgevers wijzigen
        '-------------------------------------------------------------------------------------------------
        Try

            WerkGeverSorteer(Rdb_werkgevernummer.Checked) ' opteken sorteer oplopendheid op basis van nummer
            ' The list is rebuilt through the search handler so that any search text stays
            ' applied.
            If Not formLoad Then txt_Zoek_TextChanged(sender, e) ' opnieuw opbouwen lijst
            If Rdb_werkgevernummer.Checked Then
                ' These values match the Val test in frmWgKies_Load: "0" means number order and
                ' "1" means name order.
                instellingen.werkGeverVolgorde = "0" ' opslaan sortering voor pesrmanent gebruik 
            Else
                instellingen.werkGeverVolgorde = "1" ' opslaan sortering voor pesrmanent gebruik 
            End If

        Catch ex As Exception
            ErModule = "Wkr - frmWgKies - Rdb_werkgevernummer_CheckedChanged_1"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        '-------------------------------------------------------------------------------------------------
        'Doel:      Afsluiten
        '-------------------------------------------------------------------------------------------------
        Try
            ' Settings are written without the multiUser copy into gebruiker that
            ' frmWgKies_FormClosed does first.
            instellingen.WriteFile(gebruiker)
            QuitApplication()
        Catch ex As Exception
            ErModule = "WKR - FrmWgKies - CmdExit_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        '-------------------------------------------------------------------------------------------------
        'Doel:      Openen administratie.
        '-------------------------------------------------------------------------------------------------
        Try
            ' With nothing selected the button does nothing.
            If lst_WerkGevers.SelectedIndex < 0 Then Exit Sub
            Fase = 3
            If instellingen.multiUser = "199959" Then

                Dim appClear As Boolean = True

                ' The first three characters of the selected entry are compared with each of the
                ' four blocked administrations. Any match refuses access.
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then appClear = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then appClear = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then appClear = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then appClear = False

                If Not appClear Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If

            Fase = 4
            ' The change data is reset before the new employer number is set.
            Nulstellen()    'Mutatie gegevens nulstellen
            Fase = 5
            ' Left gives the same three characters as Substring(0, 3), but returns the whole text
            ' when it is shorter.
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)   'Werkgever bepalen
            ErIsGewijzigd = False   'Wijzigingen niet aanwezig
            Fase = 9
            instellingen.werkGeverLaatstGeopend = WgNr   'laatst geopende werkgever (instellingen)
            Fase = 11
            ' This form is hidden, not closed, so frmWgKies_FormClosed does not run at this point.
            FrmWkrHfd.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "WKR - frmWgkies - CmdOpen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the list by the full cached count, not by a filtered result, then places the frame and
    ''' sizes the form below it.
    ''' </summary>
    Private Sub SetFormHeightControls()
        '-------------------------------------------------------------------------------------------------
        'Doel:      Form grootte bepalen, controls zetten en form in het midden zetten 
        '-------------------------------------------------------------------------------------------------
        Try
            Dim lstBoxItem As Integer
            Dim addFormHeight As Integer = 12
            Dim restOfWorkingArea As Boolean = False
            Fase = 0
            ErBnaam = ""

            'lijsthoogte Werkgevers instellen
            If listWerkGevers.Count < 11 Then
                ' Fewer than 11 employers get the minimum height of 147.
                lst_WerkGevers.Height = 147
                restOfWorkingArea = False
            ElseIf listWerkGevers.Count >= 30 Then '30 of meer werkgevers
                ' From 30 employers the height is fixed at 400 and the form is recentred
                ' vertically.
                lst_WerkGevers.Height = 400
                restOfWorkingArea = True
            Else
                ' Between 11 and 29 the list grows by 12 per employer above 9. With 20 employers
                ' the height is 147 + 12 * 11 = 279, and with 29 it is 387, just under 400.
                lstBoxItem = (listWerkGevers.Count - 9)
                lst_WerkGevers.Height = 147 + (addFormHeight * lstBoxItem)
                restOfWorkingArea = False
            End If

            'frame positioneren
            FraWgVolg.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            ' The frame goes 20 below the list, and the form height is the frame top plus 125.
            FraWgVolg.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            'Hoogte Form instellen
            Me.Height = FraWgVolg.Top + 125

            If restOfWorkingArea Then

                Dim scr As Screen = Screen.FromControl(Me)
                'centreren op scherm
                If restOfWorkingArea Then Me.Location = New Point(Me.Location.X, CInt(scr.WorkingArea.Top + scr.WorkingArea.Height / 2 - Me.Height / 2))

            End If

        Catch ex As Exception
            ErModule = "WKR - frmWgkies - SetFormHeightControls"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Zoek.TextChanged
        '-------------------------------------------------------------------------------------------------
        'Doel:      Werkgever zoeken
        '-------------------------------------------------------------------------------------------------
        Try
            ' An empty search box restores the full cached list. Any other text filters the cache
            ' in memory without reading the file again.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                ' FindAll returns a new list, so sorting and showing the search result leaves the
                ' cache's contents unchanged.
                Dim listWerkGeversFromSearch As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(listWerkGeversFromSearch)
            End If

        Catch ex As Exception
            ErModule = "WKR - frmWgkies - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Matches case-insensitively on any part of the number or the name. For example, "ak" matches
    ''' a name containing "Bak" after ToUpper.
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        '-------------------------------------------------------------------------------------------------
        'Doel:      Werkgever zoeken
        '-------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""

            ' An employer without a name is left out even when its number would match.
            If werkGever.naam = Nothing Then Return (False)
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return (True)
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return (True)

            Return (False)

        Catch ex As Exception
            ErModule = "WKR - frmWgkies - FindWerkgevers"
            ErPres()
            ' A failing comparison counts as no match, so one bad entry does not stop FindAll.
            Return (False)
        End Try
    End Function

End Class
