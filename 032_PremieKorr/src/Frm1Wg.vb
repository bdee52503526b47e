' Lets the user pick an employer from a list box, then opens Frm2Inhoud for it and hides itself.
' The list is read once through objListWerkGever.ReadFile into the cached listWerkGevers and shown
' sorted by number or by name, depending on the radio buttons. The entry matching
' instellingen.werkGeverLaatstGeopend is preselected. Typing in txt_Zoek filters the cache into a
' new list that is displayed, while the cache stays whole. On close, the remembered choices are
' copied into gebruiker when multiUser has the checked value, and instellingen.WriteFile is then
' called in every case.
Imports SelnoDor, SelnoDor.GeneralFunctions

Public Class Frm1Wg
    ''' <summary>
    ''' Cache filled by the first FillListWerkgevers call that finds it empty. Searches filter it
    ''' into new lists and never shrink it.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)

    ''' <summary>
    ''' Digits typed into the list box since it last got focus. KeyUp uses them to look up an item
    ''' once three are collected.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' Set by KeyDown, so navigation keys do not trigger the digit lookup in KeyUp.
    ''' </summary>
    Dim useSearch As Boolean = False
    ''' <summary>
    ''' Stays True until Load finishes, so CheckedChanged raised by Load setting a radio button does
    ''' not refill the list before FillListWerkgevers runs.
    ''' </summary>
    Dim formLoad As Boolean = True

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try

            Fase = 0 : ErBnaam = ""
            QuitApplication()

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Wgkies - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdOpen_Click(sender As Object, e As EventArgs) Handles CmdOpen.Click

        Try

            If lst_WerkGevers.SelectedIndex < 0 Then Exit Sub
            ' Only in this multiUser mode, the first three characters of the selected line are
            ' compared with the four blocked codes of gebruiker. Any match refuses opening.
            If instellingen.multiUser = "199959" Then
                ' True als de gebruiker deze administratie mag zien.
                Dim isTeZien = True

                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then
                    isTeZien = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then
                    isTeZien = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then
                    isTeZien = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    isTeZien = False
                End If

                If Not isTeZien Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
            End If

            ' Lines are built as number & " " & name, so WgNr takes the leading three characters,
            ' while WgNaam keeps the whole line.
            WgNr = Strings.Left(lst_WerkGevers.Text, 3)
            WgNaam = lst_WerkGevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr
            ' The form is hidden, not closed, so its list and cache stay alive.
            Frm2Inhoud.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Wgkies - CmdOpenClick" : ErPres()
        End Try
    End Sub

    Private Sub Frm1Wg_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            Fase = 0 : ErBnaam = ""

            ' Only in this multiUser mode are the last-opened and sort settings copied into
            ' gebruiker. WriteFile is called in both modes.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde

                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde

                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If

            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Wgkies - Frm1Wg_FormClosed" : ErPres()
        End Try

    End Sub

    Private Sub frmWgKies_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            emailGemaakt = False

            ' Val returns 0 for "0" and for non-numeric text, which both give number order. Any
            ' other value, such as "1", gives name order. Setting Checked raises CheckedChanged,
            ' which writes the setting back as "0" or "1".
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                Rdb_werkgevernummer.Checked = True
            Else
                Rdb_werkgevernaam.Checked = True
            End If

            ' Filled after the radio button is set, so the chosen order is used.
            FillListWerkgevers()

            ' Extra pixels per list row beyond ten.
            Dim lst As Integer = 12

            ' Example: with WGDexlaatste = 20, aantal is 10, so the form becomes 447 high, the
            ' list 267 and the frame top 322. The form also moves up by 60, half the growth. From
            ' 30 upward, the fixed maximum sizes apply.
            If WGDexlaatste <= 10 Then    'normale hoogte
            ElseIf WGDexlaatste < 30 Then   'iets meer ruimte
                Dim aantal As Integer
                aantal = WGDexlaatste - 10
                Me.Height = 327 + lst * aantal
                lst_WerkGevers.Height = 147 + lst * aantal
                FraWgVolg.Top = 202 + lst * aantal
                Me.Top = Me.Top - CInt(aantal * lst / 2)
            Else                                'maximaal
                Me.Height = 550
                Me.Top = Me.Top - 120
                lst_WerkGevers.Height = 400
                FraWgVolg.Top = 440
            End If

            formLoad = False

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - FrmLoad" : ErPres()
        End Try

    End Sub

    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim wgtmp As New objListWerkGever
        Dim lijstWerkGevers As List(Of objListWerkGever)
        Dim teller As Integer
        Dim laatste As Integer

        Try

            Fase = 0 : ErBnaam = ""

            lst_WerkGevers.Items.Clear()

            ' Without an argument the cache is used, and the file is read only while the cache is
            ' empty. A Nothing result becomes an empty list, so an empty result is read again on
            ' the next refill.
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = If(wgtmp.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    lijstWerkGevers = listWerkGevers
                Else
                    lijstWerkGevers = listWerkGevers
                End If
            Else
                lijstWerkGevers = listWerkGeversFromSearch
            End If

            ' Sorteer is given the list and whether number order is checked. When no search list
            ' is passed, that list is the cache itself.
            wgtmp.Sorteer(lijstWerkGevers, Rdb_werkgevernummer.Checked)

            For Each item In lijstWerkGevers
                teller += 1
                lst_WerkGevers.Items.Add(item.nummer & " " & item.naam)
                ' laatste is the zero-based index of the last line whose number matches. If none
                ' matches it stays 0, and the first line is selected.
                If item.nummer = instellingen.werkGeverLaatstGeopend Then
                    laatste = teller - 1
                End If

            Next

            If lst_WerkGevers.Items.Count > 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which overwrites WgNr and
                ' werkGeverLaatstGeopend with the selected number.
                lst_WerkGevers.SelectedIndex = laatste
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - FillListWerkgevers" : ErPres()
        End Try

    End Sub

    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0 : ErBnaam = ""

            ' Entries without a name are left out of any search result, even when their number
            ' matches.
            If werkGever.naam = Nothing Then Return False

            ' Case-insensitive substring match. For example, "12" matches number "012" and any
            ' name containing "12".
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True

            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "WKR - frmWgkies - FindWerkgevers" : ErPres()
            Return False
        End Try

    End Function

    Private Sub lst_WerkGevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            ' Reuses the open logic, including the access check.
            CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - FrmWgKies - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub FrmKies_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Try

            Fase = 0 : ErBnaam = ""

            ' Enter moves focus as Tab would, and F1 or F2 opens the help page.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then       'F1 en F2 

                Help.ShowHelp(Me, "https://help.example/kennisbank/corrigeren-werkgeverspremies")

                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown" : ErPres()
        End Try

    End Sub

    Private Sub Rdb_werkgevernummer_CheckedChanged_1(sender As Object, e As EventArgs) Handles Rdb_werkgevernummer.CheckedChanged
        Try
            WerkGeverSorteer(Rdb_werkgevernummer.Checked)

            ' After loading, the current search is rerun, so the list is rebuilt in the new order,
            ' filtered or full.
            If formLoad = False Then
                txt_Zoek_TextChanged(sender, e)
            End If

            ' Stored as "0" or "1" and read back in Load through Val.
            If Rdb_werkgevernummer.Checked = True Then instellingen.werkGeverVolgorde = "0" Else instellingen.werkGeverVolgorde = "1"
        Catch ex As Exception
            ErModule = "PremieKorr-frm_KiesWerknemer-rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0 : ErBnaam = ""
            ' Restarts digit collection each time the list gets focus.
            searchFor = ""
        Catch ex As Exception
            ErModule = "PremieKorr-frm_KiesWerknemer-lst_WerkGevers_Gotfocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            ' KeyDown runs before KeyPress and KeyUp for the same key, so this flag governs that
            ' key's KeyUp.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
            Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "PremieKorr-frm_KiesWerknemer-lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            'True numbers 0 to 9
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "PremieKorr-frm_KiesWerknemer-lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            ' searchFor is not cleared here. After three digits, every further non-navigation key
            ' release calls SelectItem again with the growing text.
            If searchFor.Length >= 3 And useSearch = True Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "PremieKorr-frm_KiesWerknemer-lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            ' Keeps WgNr and the last-opened number in step with the highlighted line, so closing
            ' remembers it even without opening.
            WgNr = lst_WerkGevers.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
        Catch ex As Exception
            ErModule = "PremieKorr-frm_KiesWerknemer-lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ' An empty box shows the full cache. Otherwise FindAll returns a new filtered list,
            ' and the cache is left intact.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim found = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(found)
            End If

        Catch ex As Exception
            ErModule = "WKR - frmWgkies - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub
End Class
