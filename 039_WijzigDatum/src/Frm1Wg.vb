' Shows the employer list so the user can pick one, and then opens Frm2Param for that employer.
' The full list is read once through objListWerkGever.ReadFile and cached in listWerkGevers. The
' search box filters that cache through FindWerkGevers, and the radio buttons re-sort it. Digit
' keys typed in the list jump to a matching employer number. Opening the chosen employer sets the
' shared WgNr and WgNaam and records it as the last one opened, which is then preselected the next
' time the list is filled.
Imports SelnoDor.GeneralFunctions

Public Class Frm1Wg
    ''' <summary>
    ''' Digits typed in the list since it last got focus, used by the KeyUp handler to jump to an
    ''' employer number.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' False after navigation keys, so arrow, page, Home and End presses don't trigger the number
    ''' jump.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Cache of every employer read from file; search results are filtered from this list and never
    ''' replace it.
    ''' </summary>
    Private listWerkGevers As New List(Of SelnoDor.objListWerkGever)

    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        Call SelnoDor.GeneralFunctions.QuitApplication()
    End Sub
    Private Sub CmdOpen_Click(sender As System.Object, e As System.EventArgs) Handles CmdOpen.Click
        Try
            If lst_WerkGevers.SelectedIndex < 0 Then Exit Sub
            ' The blocked-administration check applies only for this multiUser setting; other
            ' settings open any employer.
            If instellingen.multiUser = "199959" Then
                Dim toegang As Boolean = True
                ' Items read "nummer naam", so the first three characters are the employer number
                ' checked against the blocked administrations.
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then
                    toegang = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then
                    toegang = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then
                    toegang = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    toegang = False
                End If
                If toegang = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
            End If
            ' WgNr and WgNaam are set before Frm2Param is shown, and the last-opened number is
            ' saved so FillListWerkgevers preselects this employer next time.
            WgNr = Strings.Left(lst_WerkGevers.Text, 3)
            WgNaam = lst_WerkGevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr
            Frm2Param.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "WijzigDatum(DN) - Wgkies - CmdOpenClick"
            Call ErPres()
        End Try
    End Sub
    Private Sub frmWgKies_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            emailGemaakt = False ' alle adressen niet gemaakt
            ' Reads the setting that the radio handler writes as "0" or "1"; Val turns anything
            ' non-numeric into 0, which means number order.
            If Val(instellingen.werkGeverVolgorde) = 0 Then 'werkgevers 0=nummer volgorde, 1=naam volgorde
                Me.Rdb_werkgevernummer.Checked = True
            Else
                Me.Rdb_werkgevernaam.Checked = True
            End If
            Call FillListWerkgevers()
            ' The form grows twelve pixels per employer beyond ten. For example, WGDexlaatste 15
            ' gives extra 5 and 60 pixels: height 387, list 207, frame top 262, and the form moves
            ' up 30. From 30 on, fixed sizes are used; at 10 or fewer, the designer sizes stay.
            Dim eenRegel As Integer = 12
            If WGDexlaatste > 10 Then
                If WGDexlaatste < 30 Then
                    Dim extra As Integer = WGDexlaatste - 10
                    Me.Height = 327 + (extra * eenRegel)
                    lst_WerkGevers.Height = 147 + (extra * eenRegel)
                    FraWgVolg.Top = 202 + (extra * eenRegel)
                    Me.Top = Me.Top - CInt((extra * eenRegel) / 2)
                Else
                    Me.Height = 550
                    Me.Top = Me.Top - 120
                    lst_WerkGevers.Height = 400
                    FraWgVolg.Top = 440
                End If
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - FrmLoad"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Without an argument it shows the cached full list, reading the file only while the cache is
    ''' empty. With search results it shows only those. Each item is written as "nummer naam", the
    ''' format CmdOpen relies on.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)
        Dim listWerkGever As New SelnoDor.objListWerkGever
        Dim listWerkGevers As List(Of SelnoDor.objListWerkGever)
        Try
            Fase = 0 'voor de foutafhandeling 
            ErBnaam = ""
            Dim n As Integer
            Dim laatstWerkgever As Integer
            lst_WerkGevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If Me.listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, an empty list is cached instead, so the count
                    ' stays 0 and the next call tries the file again.
                    Me.listWerkGevers = If(listWerkGever.ReadFile(instellingen, gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
                    listWerkGevers = Me.listWerkGevers
                Else
                    listWerkGevers = Me.listWerkGevers
                End If
            Else
                listWerkGevers = listWerkGeversFromSearch
            End If

            ' Passes the cached list itself when no search is active, so sorting works on the same
            ' object the search later filters.
            Call listWerkGever.Sorteer(listWerkGevers, Rdb_werkgevernummer.Checked)
            For Each werkgever As SelnoDor.objListWerkGever In listWerkGevers
                n = n + 1
                lst_WerkGevers.Items.Add(werkgever.nummer + " " + werkgever.naam)
                If werkgever.nummer = instellingen.werkGeverLaatstGeopend Then
                    ' Gives the zero-based index of the last-opened employer, for example 2 when
                    ' it is the third row. It stays 0 if that employer is absent, so the first row
                    ' is selected; if the number appears twice, the later row wins.
                    laatstWerkgever = n - 1
                End If
            Next
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = laatstWerkgever
            End If
        Catch ex As Exception
            ErModule = "Kasstaat-frm_WerkgeverKies-FillListWerkgevers"
            Call ErPres()
        End Try
    End Sub
    Private Sub lst_WerkGevers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.DoubleClick
        Try

            CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "WijzigDatum(DN) - FrmWgKies - lst_WerkGevers_DoubleClick"
            Call ErPres()
        End Try
    End Sub
    Private Sub FrmKies_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 'voor de foutafhandeling 
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so it moves focus to the next control instead of acting
                ' on the current one.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/wijzigen-periodedatum-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm_KeyDown"
            Call ErPres()
        End Try
    End Sub

    Private Sub Rdb_werkgevernummer_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles Rdb_werkgevernummer.CheckedChanged
        Try
            WerkGeverSorteer(Rdb_werkgevernummer.Checked)
            ' Rebuilds the list in the new order while keeping any search text applied.
            Call txt_ZoekWg_TextChanged(sender, e)
            If Rdb_werkgevernummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - RdbWerkgevernr-Checkedchanged"
            Call ErPres()
        End Try
    End Sub


    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As System.EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0 'voor de foutafhandeling 
            ErBnaam = ""
            ' Each time the list gains focus, the number typed so far starts over.
            searchFor = ""

        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - lstWerkgevers_Gotfocus"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0 'voor de foutafhandeling 
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - lstWerkgevers_KeyDown"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Only digits are collected and swallowed, so the list's own first-letter jump doesn't
            ' also move the selection.
            If CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9" Then
                searchFor += CStr(e.KeyChar)
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - lstWerkgevers_Keypress"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            ' Once three digits are typed, SelectItem is asked to match the three-character
            ' employer number.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - lstWerkgevers_KeyUp"
            Call ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            ' Clearing the search box restores the full cached list.
            If txt_ZoekWg.Text.Length = 0 Then
                Call FillListWerkgevers()
            Else
                Dim searchedWerkgevers As List(Of SelnoDor.objListWerkGever)
                searchedWerkgevers = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                Call FillListWerkgevers(searchedWerkgevers)
            End If

        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - txt_ZoekWg_TextChanged"
            Call ErPres()
        End Try
    End Sub

    Private Function FindWerkGevers(werkGever As SelnoDor.objListWerkGever) As Boolean
        Try
            Fase = 0 'voor de foutafhandeling 
            ErBnaam = ""

            ' Comparing a string with Nothing in VB is also true for an empty string, so employers
            ' without a name never match a search.
            If werkGever.naam = Nothing Then
                Return False
            End If

            ' Matches case-insensitively anywhere in the number or the name, so typing "12" finds
            ' number "012" as well as names containing "12".
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm1Wg - FindWerkGevers"
            Call ErPres()
            ' An error excludes this employer from the results instead of stopping FindAll.
            Return False
        End Try
    End Function

End Class
