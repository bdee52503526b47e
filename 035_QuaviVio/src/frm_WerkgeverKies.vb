' Shows a selectable list of records, each shown as its nummer and naam, and lets the user filter,
' sort and pick one before opening Frm_KeuzePer. Load runs the one-time startup routines, restores
' the two sort choices from instellingen, fills the list and sizes the form. Records are read once
' into a cached list; typed filters and sort changes rebuild the display from that cache.
' Selecting a row stores its first three characters in WgNr and
' instellingen.werkGeverLaatstGeopend, and opening reads data for that selection. Each handler
' resets Fase and ErBnaam, and on an exception sets ErModule to its own label and calls ErPres.
Imports SelnoDor
Imports System.Windows.Forms
Public Class frm_WerkgeverKies
    ''' <summary>
    ''' Cache of all records, filled on the first FillListWerkgevers call. Every search filters this
    ''' list, and the form height is based on its count, not on the filtered count.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list has focus. It is cleared on each GotFocus, so a search starts
    ''' fresh whenever the user returns to the list.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' Set per key in lst_Werkgevers_KeyDown. Navigation keys turn it off so that arrowing through
    ''' the list does not re-run the digit search on KeyUp.
    ''' </summary>
    Dim useSearch As Boolean = False
    ''' <summary>
    ''' Stays True until Load has filled the list, so the sort radio's CheckedChanged, fired by Load
    ''' setting Checked, skips the search refresh.
    ''' </summary>
    Dim fromLoad As Boolean = True


#Region "Form events"
    ''' <summary>
    ''' FormClosed runs after FormClosing has already set quitingApplication. Hiding the form in
    ''' cmd_Openen_Click does not reach this handler.
    ''' </summary>
    Private Sub frm_06WerkgeverKies_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            BetalenSluit()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - frm_06WerkgeverKies_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkgeverKies_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - frm_WerkgeverKies_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkgeverKies_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, except in the list, where
                ' lst_Werkgevers_KeyDown turns Enter into Openen.
                If Not (Me.ActiveControl.Name = "lst_Werkgevers") Then SendKeys.Send("{TAB}")
            ElseIf (e.KeyCode = Keys.F1) Or (e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/paww")
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - frm_WerkgeverKies_KeyDown"
            ErPres()
        End Try
    End Sub

#End Region

    Private Sub frm_WerkgeverKies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = instellingen.naamKantoor

            ' The startup routines run only once per application, even if this form is loaded
            ' again.
            If Not StarterAlGedaan Then
                StartAltijd()
                SpawwStart()

                StarterAlGedaan = True
            End If

            Me.Text = "PAWW " & ditJaar.ToString()

            ' A stored "0" means sort by nummer, and any other value means sort by naam. Setting
            ' Checked fires the matching CheckedChanged handler.
            If instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkgeversNummer.Checked = True
            Else
                rdb_WerkgeversNaam.Checked = True
            End If

            If instellingen.werkNemerVolgorde = "0" Then
                rdb_PrintWerknemerNummer.Checked = True
            Else
                rdb_PrintWerknemerNaam.Checked = True
            End If

            FillListWerkgevers()
            SetFormHeightControls()
            ' Cleared only after the list exists, so later radio changes also refresh the filtered
            ' view.
            fromLoad = False

        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - frm_WerkgeverKies_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With no argument, shows the cached list and reads it on first use. A ReadFile result of
    ''' Nothing becomes an empty list. With an argument, shows that filtered list instead.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim werkGever As New objListWerkGever
        Dim werkGevers As List(Of objListWerkGever)
        Dim RecordCount As Integer, indexHighlight As Integer

        Try
            Fase = 0
            ErBnaam = ""
            lst_Werkgevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = If(werkGever.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    werkGevers = listWerkGevers
                Else
                    werkGevers = listWerkGevers
                End If
            Else
                werkGevers = listWerkGeversFromSearch
            End If

            ' With no search list, the cached list object itself is passed, so any reordering
            ' Sorteer does also changes the cache.
            werkGever.Sorteer(werkGevers, rdb_WerkgeversNummer.Checked)

            For Each wg As objListWerkGever In werkGevers
                RecordCount = RecordCount + 1
                lst_Werkgevers.Items.Add(wg.nummer + " " + wg.naam)
                ' If nummer values repeat, the last match wins. If none match, indexHighlight
                ' stays 0 and the first row is selected. For example, with rows 001, 005 and 012
                ' and last-opened 005, the match comes on the second pass, so index 1 is selected.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then
                    indexHighlight = RecordCount - 1
                End If
            Next

            If lst_Werkgevers.Items.Count > 0 Then
                ' The list was just cleared, so this assignment fires SelectedIndexChanged, which
                ' rewrites WgNr and the last-opened value.
                lst_Werkgevers.SelectedIndex = indexHighlight
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkgeversNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkgeversNummer.CheckedChanged
        Try

            Fase = 0
            ErBnaam = ""
            ' CheckedChanged fires both when this radio is checked and when it is unchecked, so
            ' this one handler covers switching in either direction.
            WerkGeverSorteer(rdb_WerkgeversNummer.Checked)
            If Not fromLoad Then
                ' Re-runs the current text filter so that the visible rows pick up the new order.
                txt_ZoekWg_TextChanged(sender, e)
            End If

            If rdb_WerkgeversNummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_PrintWerknemerNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_PrintWerknemerNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If rdb_PrintWerknemerNummer.Checked Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - rdb_PrintWerknemerNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Openen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Openen.Click
        Dim KeuzePer As Frm_KeuzePer
        Try
            Fase = 0
            ErBnaam = ""

            cmd_Openen.Text = "Moment aub "
            cmd_Openen.Enabled = False
            cmd_Einde.Enabled = False
            ' Repaints now, so the "Moment aub" text and disabled buttons show during the reads
            ' that follow.
            Me.Refresh()

            LeesWgStam()

            ' Haal layoutcode uit de wgStam
            If WG(17).Length >= 3 Then
                instellingen.layOutCode = ConvertToInt32(WG(17).Substring(0, 3))
            Else
                instellingen.layOutCode = 101
            End If

            ' Als de layoutcode bestaat, haalt deze procedure de opmaakparameters voor de templates op
            GetLayout(instellingen.layOutCode)

            LeesEmpDex()

            KeuzePer = New Frm_KeuzePer
            KeuzePer.Show()
            ' The form is hidden, not closed, so its cached list and FormClosed handling stay in
            ' place. The buttons are restored below in case it is shown again.
            Me.Visible = False
            cmd_Openen.Text = "&Openen "
            cmd_Openen.Enabled = True
            cmd_Einde.Enabled = True
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - cmd_Openen_Click"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

#Region "listbox events"
    Private Sub lst_Werkgevers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            Fase = 0
            ErBnaam = ""
            ' Double-clicking empty space with nothing selected gives a message instead of
            ' opening.
            If lst_Werkgevers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werkgever te selecteren.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            cmd_Openen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - lst_Werkgevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - lst_Werkgevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Navigation keys turn the digit search off. Any other key, including digits, turns it
            ' on.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

            If e.KeyCode = Keys.Enter And lst_Werkgevers.SelectedItems.Count > 0 Then
                cmd_Openen.PerformClick()
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - lst_Werkgevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_Werkgevers.KeyPress
        Try
            ' Digits are buffered and marked handled, so the ListBox's own first-character jump
            ' does not also move the selection.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - lst_Werkgevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' Searching starts at three buffered digits. Each further digit extends the buffer and
            ' searches again, until the list gets focus again.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_Werkgevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_WerkgeverKies - lst_Werkgevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Werkgevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""
            If lst_Werkgevers.SelectedIndex = -1 Then Exit Sub
            ' Only when multiUser equals this fixed value is the row's three-character prefix
            ' compared with the user's four blocked values. On a match the handler exits before
            ' WgNr and the last-opened value change, so both keep their previous selection.
            If instellingen.multiUser = "199959" Then
                If lst_Werkgevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Or
                lst_Werkgevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Or
                lst_Werkgevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Or
                lst_Werkgevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then


                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' The first three characters of "nummer naam" are taken as the record key. Text
            ' shorter than three characters makes Substring throw, which ends in the Catch.
            WgNr = lst_Werkgevers.Items.Item(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr

        Catch ex As Exception
            ErModule = "Spaww - frm_Werkgeverkies - lst_Werkgevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

#End Region

    Private Sub SetFormHeightControls()
        Dim recordsCount As Integer
        Dim defaultItemHeight As Integer = 12
        Dim makeAutoScrollbar As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""

            ' Example heights: fewer than 11 records give 147; 20 records give 147 + 12 × (20 − 9)
            ' = 279; 30 or more records are capped at 400, with the list scrolling.
            If listWerkGevers.Count < 11 Then
                lst_Werkgevers.Height = 147
                makeAutoScrollbar = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_Werkgevers.Height = 400
                makeAutoScrollbar = True
            Else
                recordsCount = listWerkGevers.Count - 9
                lst_Werkgevers.Height = 147 + (defaultItemHeight * recordsCount)
                makeAutoScrollbar = False
            End If

            ' Both option groups sit 20 pixels below the list, and the form ends 125 pixels below
            ' them.
            grp_WerkgeversSorteer.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20
            grp_WerkGeversPrint.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20

            Me.Height = grp_WerkgeversSorteer.Top + 125

            If makeAutoScrollbar Then
                Dim scr As Screen = Screen.FromControl(Me)
                ' Only for the capped height is the form re-centred vertically in the screen's
                ' working area.
                If makeAutoScrollbar Then Me.Location = New Point(Me.Location.X, CInt(scr.WorkingArea.Top + scr.WorkingArea.Height / 2 - Me.Height / 2))
            End If

        Catch ex As Exception
            ErModule = "Spaww - frm_Werkgeverkies - SetFormHeightControls"
            ErPres()
        End Try

    End Sub

#Region "search list"

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged

        Try

            ' An empty search box shows the full cached list again. Otherwise the cache is
            ' filtered through FindWerkGevers.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim listWerkGevers2 As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(listWerkGevers2)
            End If

        Catch ex As Exception
            ErModule = "Spaww - frm_Werkgeverkies - txt_ZoekWg_TextChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on nummer or naam. For example, "12" matches nummer 112 and
    ''' 120. Records whose naam is Nothing never match, and an exception counts as no match.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean

        Try
            Fase = 0
            ErBnaam = ""
            If werkGever.naam = Nothing Then Return False

            If werkGever.nummer.ToUpper().IndexOf(txt_ZoekWg.Text.ToUpper()) <> -1 Then Return True
            If werkGever.naam.ToUpper().IndexOf(txt_ZoekWg.Text.ToUpper()) <> -1 Then Return True

            Return False
        Catch ex As Exception
            ErModule = "Spaww - frm_Werkgeverkies - FindWerkGevers"
            ErPres()
            Return False
        End Try

    End Function

#End Region

End Class
