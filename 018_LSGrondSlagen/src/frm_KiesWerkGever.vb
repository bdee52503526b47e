' Lets the user pick an employer from a list box and then opens the period choice form for that
' employer. FillListWerkgevers reads the employers into the listWerkGevers cache when it is empty,
' sorts them by number or by name according to the radio buttons, and preselects the entry
' matching instellingen.werkGeverLaatstGeopend. Text in txt_Zoek filters the cached list by number
' or name. Typing three digits in the list box jumps to an item through SelectItem. Selecting an
' item sets WgNr from its first three characters, and opening reads that employer's data and
' sector flags before hiding this form.
Imports SelnoDor

Public Class frm_KiesWerkGever
    ''' <summary>
    ''' Cache of all employers. Searches filter this list instead of reading again, and
    ''' SetFormHeightControls sizes the form from its full count, not from the filtered count.
    ''' </summary>
    Dim listWerkGevers As List(Of objListWerkGever) = New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed in the list box since it last got focus, collected in KeyPress and matched in
    ''' KeyUp.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' Set on every KeyDown and read by KeyUp, so navigation keys never repeat the digit search.
    ''' </summary>
    Dim useSearch As Boolean = False
    ''' <summary>
    ''' Stored in instellingen.werkGeverVolgorde. On load, only this value selects number order; any
    ''' other value selects name order.
    ''' </summary>
    Const sorteerOpNummer As String = "0"
    Const sorteerOpNaam As String = "1"

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "GrondSlagen - frm_KiesWerkGever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            SluitModuleGrondslagen()

        Catch Ex As Exception
            ErModule = "GrondSlagen - frm_KiesWerkGever - frm_KiesWerkGever_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves focus onward the way Tab does. F1 and F2 show help.
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Windows.Forms.Keys.F1 Or e.KeyCode = Windows.Forms.Keys.F2 Then
                'Toon Help
                Help.ShowHelp(Me, "https://support.example/kennisbank/grondslagen-logisal")
            End If
        Catch ex As Exception
            ErModule = "GrondSlagen - frm_KiesWerkGever - frm_KiesWerkGever_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = "Printen premies en grondslagen."
            ' StarterAlGedaan makes the start routines run only once, even if this form is loaded
            ' again.
            If Not StarterAlGedaan Then
                StartAltijd()                                           'GEMEENSCHAPPELIJKE STARTFORMULES
                Oude = gebruiker.knoppenHoofdmenu
                Oude = gebruiker.werkGeverLaatstGeopend
                Starter()                                               'STARTER VOOR DEZE PROGRAMMATUUR
                StarterAlGedaan = True
            End If
            ' Only for this multiUser value are the per-user choices from gebruiker copied into
            ' instellingen, which the rest of this form then reads.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            ' The radio buttons must be set before FillListWerkgevers, because the sort reads
            ' rdb_WerkGeverNummer.Checked. The sizing comes last because it needs the filled
            ' cache.
            If instellingen.werkGeverVolgorde = sorteerOpNummer Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If
            FillListWerkgevers()
            SetFormHeightControls()
        Catch ex As Exception
            ErModule = "GrondSlagen - frm_KiesWerkGever - frm_KiesWerkGever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim werkgevers As New objListWerkGever
        Dim listOfWerkGevers As List(Of objListWerkGever)
        Dim intNr As Integer
        Dim StartPos As Integer            'gebruikt voor bepalen startpos bij oproepen Logisal5

        Try
            ErBnaam = ""
            Fase = 0
            lst_WerkGevers.Items.Clear()
            ' The list to show is the search result if one is passed, and otherwise the cache,
            ' which is read first if it is still empty.
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If replaces a Nothing result with an empty list so Count and the loop still
                    ' work. An empty result leaves the cache empty, so the next call reads again.
                    listWerkGevers = If(werkgevers.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    listOfWerkGevers = listWerkGevers
                Else
                    listOfWerkGevers = listWerkGevers
                End If
            Else
                listOfWerkGevers = listWerkGeversFromSearch
            End If


            'Vullen te tonen list-box
            'Eerst sorteren op gevraagde veld.
            werkgevers.Sorteer(listOfWerkGevers, rdb_WerkGeverNummer.Checked)
            For Each werkgeverfromList In listOfWerkGevers
                intNr = intNr + 1
                lst_WerkGevers.Items.Add(werkgeverfromList.nummer + " " + werkgeverfromList.naam)
                ' StartPos is zero-based. If the third item matches, intNr is 3 and StartPos is 2.
                ' With no match it stays 0, so the first item is selected.
                If werkgeverfromList.nummer = instellingen.werkGeverLaatstGeopend Then
                    StartPos = intNr - 1
                End If
            Next
            ' Setting SelectedIndex on an empty list would throw. Setting it raises
            ' SelectedIndexChanged, which updates WgNr.
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = StartPos
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - FillListWerkgevers"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Open_Click(sender As Object, e As EventArgs) Handles cmd_Open.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Uses the WgNr of the current selection. The two index counters are reset so no
            ' position carries over from a previously opened employer.
            LeesWgStam()
            LeesLoonKode(WgNr)
            LeesEmpDex()
            zvwvIndex = 0
            SpawwIndex = 0
            '================================================================================================
            'Uitzonderingen Zorgsector en Bouwsector. Vanwege de objecten: aj_zvwv en aj_spaww
            '================================================================================================
            If SectorID = "035" Then ' ZORGSECTOR
                SectorZorg = True
            Else
                SectorZorg = False
            End If
            ' Both sector flags are recomputed on every open, so a flag from the previous employer
            ' never lingers.
            If SectorID = "003" Or SectorID = "057" Then ' BOUWSECTOR
                SectorBouw = True
            Else
                SectorBouw = False
            End If
            ' The period form is shown without waiting and this form is only hidden, so its
            ' FormClosing handler does not run here.
            Dim frmKeuzePeriode As New frm_KeuzePeriode
            frmKeuzePeriode.Show()
            Visible = False
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - cmd_Open_Click"
            ErPres()
        End Try
    End Sub


    Private Sub lst_WerkGevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            Fase = 0
            ErBnaam = ""
            ' A double-click with nothing selected is ignored instead of opening with a stale
            ' WgNr.
            If lst_WerkGevers.SelectedItems.Count = 0 Then Exit Sub
            cmd_Open_Click(Me, e)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Each time the list box gains focus, digit collection starts fresh.
            searchFor = ""
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Navigation keys move the selection themselves. Every other key allows the digit
            ' search on the following KeyUp.
            If e.KeyCode = Windows.Forms.Keys.Up Or e.KeyCode = Windows.Forms.Keys.Down Or
                e.KeyCode = Windows.Forms.Keys.Left Or e.KeyCode = Windows.Forms.Keys.Right Or
                e.KeyCode = Windows.Forms.Keys.PageDown Or e.KeyCode = Windows.Forms.Keys.PageUp Or
                e.KeyCode = Windows.Forms.Keys.Home Or e.KeyCode = Windows.Forms.Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Digits are collected and marked handled, so the list box's own type-ahead does not
            ' also move the selection. Other characters pass through.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Searches once at least three digits are collected. Typing 0, 4, 2 searches "042" on
            ' the third KeyUp. searchFor is not cleared after a match; only GotFocus empties it.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""
            If lst_WerkGevers.SelectedIndex = -1 Then Exit Sub
            ' Takes the first three characters of the "nummer naam" text. "042 Bakkerij" gives
            ' "042". Storing it in instellingen makes a refill preselect the same employer.
            WgNr = lst_WerkGevers.Items.Item(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub SetFormHeightControls()
        Dim CalculatedHeight As Integer
        Dim RowHeight As Integer = 12
        Dim changetopCenter As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            'Set Height of listbox.
            If listWerkGevers.Count < 11 Then
                lst_WerkGevers.Height = 147
                changetopCenter = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                changetopCenter = True
            Else
                CalculatedHeight = listWerkGevers.Count - 9
                lst_WerkGevers.Height = 147 + RowHeight * CalculatedHeight
                changetopCenter = False
            End If
            'Set location Frame with radio-boxes
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            'Set Height of the Form.
            Me.Height = grp_Werkgevers.Top + 125

            'Set Location of the Form (Position Center Screen only
            'Get the working area for the screen on which the form currenty resides.
            If changetopCenter Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If changetopCenter Then
                    ' Centres the form vertically in the working area of its current screen and
                    ' keeps its X position unchanged.
                    Me.Location = New Point(Me.Location.X, CInt(currentScreen.WorkingArea.Top + (currentScreen.WorkingArea.Height / 2) - (Me.Height / 2)))
                End If
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - SetFormHeightControls"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Records the chosen order, then refills through txt_Zoek_TextChanged so any active
            ' search filter stays applied while the list is re-sorted.
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)
            txt_Zoek_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
            txt_Zoek_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - rdb_WerkgeverNaam_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ' An empty search box shows the whole cache. Otherwise FindAll keeps the entries
            ' accepted by FindWerkGevers.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim searchResults As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(searchResults)
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' Entries without a name are left out, even when their number would match.
            If werkGever.naam = Nothing Then Return False
            ' search for nummer
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            ' search for naam
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KiesWerkGever - FindWerkGevers"
            ErPres()
            ' An entry that raises an exception during the test is left out of the results.
            Return False
        End Try
    End Function
End Class
