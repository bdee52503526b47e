' Lets the user pick employer administrations and a period range, then counts each employee's
' bookings per period and shows the result in frm_CheckBoekingen. The employer list is loaded once
' into listWerkGevers, filtered by the search box, and sorted by number or name. It can be
' narrowed further by a group code that is checked against each employer's data file. On print,
' the chosen three-character employer numbers flow through GetBoekingenGegevens, which drives the
' shared reader routines through module-level state such as WgNr, EmpNr, EmpDex, SL and BoeknEind,
' so those globals must be set in the order shown before each read. Per-employee counts are summed
' into per-employer totals and then into grand totals.
Imports SelnoDor

Public Class frm_CheckBoekingenKies
    ''' <summary>
    ''' Cache of the current administration's employers. It is filled from file on the first
    ''' FillListWerkgevers call and reused afterwards as the source for search filtering and for
    ''' sizing the list.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever) 'werkgevers van huidige administratie
    ''' <summary>
    ''' Values stored in instellingen.werkGeverVolgorde; on load, "0" selects ordering by number and
    ''' any other value selects ordering by name.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"

    Dim selectieOpGroepsCodeGedaan As Boolean

    ''' <summary>
    ''' Runs on every close, whether through cmd_Einde or the window itself, so SluitInstellingen is
    ''' reached in both cases.
    ''' </summary>
    Private Sub frm_CheckBoekingenKies_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            fase = 0 : erBnaam = ""
            SluitInstellingen()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - frm_CheckBoekingenKies_FormClosing"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' F1 or F2 opens the help page and swallows the key; Enter is turned into Tab so it advances
    ''' focus to the next control.
    ''' </summary>
    Private Sub frm_CheckBoekingenKies_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/checklist-logisal")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - frm_CheckBoekingenKies_KeyDown"
            Call ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingenKies_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            fase = 0 : erBnaam = ""
            Call SetToolTips()
            ' The radio button must be set before FillListWerkgevers, which reads
            ' rdb_WerkGeverNummer.Checked to choose the sort. Setting Checked in code does not
            ' raise the Click handlers, so the stored order is not rewritten here.
            If GeneralFunctions.instellingen.werkGeverVolgorde = sorteerOpNummer Then
                rdb_WerkGeverNummer.Checked = True
            Else
                rdb_WerkgeverNaam.Checked = True
            End If
            Call FillListWerkgevers()
            ' Height is computed after filling because it depends on the item count. The period
            ' fields get 1 and 13, matching the thirteen period slots the report counts.
            Call SetFormHeightControls()
            lgs_PeriodeBegin.AddValue(1)
            lgs_PeriodeEinde.AddValue(13)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - frm_CheckBoekingenKies_Load"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Refills lst_WerkGevers from the cached list, or from a filtered list passed by the search
    ''' handler, and selects the last-opened employer.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim inst As New objListWerkGever
        Dim aanIets As Integer
        Dim geopendeIndex As Integer
        Dim werkgevers As List(Of SelnoDor.objListWerkGever)

        Try
            fase = 0 : erBnaam = ""
            Call lst_WerkGevers.Items.Clear()
            ' A count of zero is treated as not loaded yet, so an empty result from ReadFile is
            ' read again on every refill.
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = inst.ReadFile(instellingen, gebruiker, "")
                    werkgevers = listWerkGevers
                Else
                    werkgevers = listWerkGevers
                End If
            Else
                werkgevers = listWerkGeversFromSearch
            End If
            ' Sorteer is given the list about to be shown and whether number order is selected;
            ' its result is not assigned, so the loop shows werkgevers in whatever order Sorteer
            ' leaves it.
            inst.Sorteer(werkgevers, rdb_WerkGeverNummer.Checked)
            For Each lwg As objListWerkGever In werkgevers
                aanIets += 1
                ' Each item is "nummer naam". SelecteerOpGroepsCode and GetAdministraties take the
                ' first three characters as the employer number, so the number must stay first and
                ' three characters long.
                lst_WerkGevers.Items.Add(lwg.nummer & " " & lwg.naam)
                ' geopendeIndex stays 0 when the last-opened employer is not listed, so the first
                ' item is selected; if the number occurs more than once, the last match wins.
                If lwg.nummer = instellingen.werkGeverLaatstGeopend Then
                    geopendeIndex = aanIets - 1
                End If
            Next
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = geopendeIndex
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - FillListWerkgevers"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the list to its contents and places the group box and the form's bottom edge under it.
    ''' Example: 20 items gives 147 + 12 * (20 - 9) = 279 pixels; fewer than 11 items keep 147, and
    ''' 30 or more cap at 400.
    ''' </summary>
    Private Sub SetFormHeightControls()
        Dim hoogteListControl As Integer
        Dim hoogteVoorLijst As Integer
        Const onderTotControl As Integer = 125

        Try
            fase = 0 : erBnaam = ""
            hoogteVoorLijst = 147
            hoogteListControl = 12
            If lst_WerkGevers.Items.Count < 11 Then
                lst_WerkGevers.Height = hoogteVoorLijst
            ElseIf lst_WerkGevers.Items.Count >= 30 Then
                lst_WerkGevers.Height = 400
            Else
                ' The middle case counts listWerkGevers, not the list box items; the two are equal
                ' at load, which is the only caller.
                Dim aantal As Integer = listWerkGevers.Count - 9
                lst_WerkGevers.Height = hoogteVoorLijst + hoogteListControl * aantal
            End If
            ' The group box sits 20 pixels below the list, and the form ends 125 pixels below the
            ' group box's top.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + onderTotControl
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - SetFormHeightControls"
            Call ErPres()
        End Try
    End Sub

    Private Sub lgs_GroepsCode_GotFocus(sender As System.Object, e As System.EventArgs) Handles lgs_GroepsCode.GotFocus
        Try
            fase = 0 : erBnaam = ""
            selectieOpGroepsCodeGedaan = False
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - lgs_GroepsCode_GotFocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reselects on every key release, so each keystroke re-reads the data file of every listed
    ''' employer.
    ''' </summary>
    Private Sub lgs_GroepsCode_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles lgs_GroepsCode.KeyUp
        Try
            Call SelecteerOpGroepsCode(lgs_GroepsCode.Text)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - lgs_GroepsCode_KeyUp"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Selects every listed employer whose data file carries the given group code. An empty code
    ''' leaves the selection cleared, which makes GetAdministraties fall back to all listed
    ''' employers.
    ''' </summary>
    Private Sub SelecteerOpGroepsCode(groepsCode As String)
        Try
            fase = 0 : erBnaam = ""
            lst_WerkGevers.SelectedItems.Clear()
            If groepsCode.Length = 0 Then
                Exit Sub
            End If
            ' A one-digit code is zero-padded, so typing "5" matches a stored "05"; longer codes
            ' are left as they are.
            groepsCode = groepsCode.PadLeft(2, "0"c)
            For Teller As Integer = 0 To lst_WerkGevers.Items.Count - 1
                ' Writes the shared WgNr global, not a local, so after the loop it holds the last
                ' listed employer's number.
                WgNr = lst_WerkGevers.Items.Item(Teller).ToString.Substring(0, 3)
                If CheckOpGroepsCode(WgNr, groepsCode) Then
                    lst_WerkGevers.SetSelected(Teller, True)
                End If
            Next
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - SelecteerOpGroepsCode"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employer's wg.dat file under Pad and keeps only its 40th line, with double quotes
    ''' removed. The group code is the two characters at positions 20 and 21 of that line, trimmed.
    ''' Example: if those characters are "05", the code "5", padded to "05", matches.
    ''' </summary>
    Private Function CheckOpGroepsCode(WgNr As String, groepsCode As String) As Boolean
        Dim StamGegevens As String = ""

        Try
            fase = 0 : erBnaam = ""
            erBnaam = Pad & WgNr & "\" & WgNr & "wg.dat"
            Using Lezen As New System.IO.StreamReader(erBnaam)
                ' If the file has fewer than 40 lines, ReadLine returns Nothing and Replace
                ' throws. The catch then reports the error and the employer counts as not
                ' matching.
                For R = 1 To 40
                    StamGegevens = Lezen.ReadLine.Replace(Chr(34), "")
                Next R
            End Using
            ' PadRight(21) keeps Substring from throwing on a short line. A line shorter than 20
            ' characters yields an empty code, which never equals a padded code.
            If StamGegevens.PadRight(21).Substring(19, 2).Trim = groepsCode Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - SelecteerOpGroepsCode"
            Call ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the shared quitingApplication flag before closing; FormClosing still runs
    ''' SluitInstellingen afterwards.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            fase = 0 : erBnaam = ""
            quitingApplication = True
            Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - cmd_Einde_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's list with the three-character employer numbers to report on. It takes
    ''' every listed item when nothing is selected and no group code is entered, and otherwise only
    ''' the selected items. A group code with no matches therefore yields an empty list, not all
    ''' employers.
    ''' </summary>
    Private Sub GetAdministraties(ByRef listWerkGevers As List(Of String))
        Try
            fase = 0 : erBnaam = ""
            If lst_WerkGevers.SelectedItems.Count = 0 And lgs_GroepsCode.IsEmpty Then
                For Each wg As Object In lst_WerkGevers.Items
                    listWerkGevers.Add(wg.ToString.Substring(0, 3))
                Next
            Else
                For Each wg As Object In lst_WerkGevers.SelectedItems
                    listWerkGevers.Add(wg.ToString.Substring(0, 3))
                Next
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - GetAdministraties"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Buttons are disabled and the form repainted first so the wait state shows during the long
    ''' read. Every exit path, including the catch, re-enables the buttons and restores the cursor.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        Dim printBoekingen As New objListBoekingen
        Dim listWerkgevers As New List(Of String)

        Try
            fase = 0 : erBnaam = ""
            Cursor = Cursors.WaitCursor
            cmd_Print.Enabled = False
            cmd_Einde.Enabled = False
            Call Me.Refresh()
            ' Both periods are required. A begin later than the end is not rejected and yields
            ' zero counts, since no booking period can fall in that range.
            If lgs_PeriodeBegin.IsEmpty Then
                MessageBox.Show("Veld 'Periode begin' is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = Cursors.Default
                cmd_Print.Enabled = True
                cmd_Einde.Enabled = True
                Exit Sub
            End If
            If lgs_PeriodeEinde.IsEmpty Then
                MessageBox.Show("Veld 'Periode einde' is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = Cursors.Default
                cmd_Print.Enabled = True
                cmd_Einde.Enabled = True
                Exit Sub
            End If
            ' The periods are stored in the shared periode1 and periode2 globals and are also
            ' passed directly to GetBoekingenGegevens.
            periode1 = lgs_PeriodeBegin.GetalAsInteger
            periode2 = lgs_PeriodeEinde.GetalAsInteger

            Call GetAdministraties(listWerkgevers)
            If listWerkgevers.Count = 0 Then
                MessageBox.Show("Geen administraties bij deze groepscode gevonden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The report form is shown only when gathering succeeded, and this form is hidden
                ' while that dialog is open.
                If GetBoekingenGegevens(listWerkgevers, printBoekingen, lgs_PeriodeBegin.GetalAsInteger, lgs_PeriodeEinde.GetalAsInteger) Then
                    Using newForm As New frm_CheckBoekingen()
                        newForm.SetPrintGegevens = printBoekingen
                        Me.Hide()
                        newForm.ShowDialog()
                    End Using
                End If
            End If
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
            cmd_Einde.Enabled = True
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - cmd_Print_Click"
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
            cmd_Einde.Enabled = True
            Me.Show()
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report object. For each employer it loads the master data to get the name, then
    ''' walks the sorted employee index and counts bookings per period for each employee. The
    ''' readers communicate through globals, so WgNr is set before LeesWgStam, and EmpNr is set
    ''' before LeesSlipFile and the employee reads that follow. Any exception aborts the whole
    ''' report and returns False.
    ''' </summary>
    Private Function GetBoekingenGegevens(listWerkgevers As List(Of String), ByRef boekingen As objListBoekingen, periodeBegin As Integer, periodeEinde As Integer) As Boolean
        Try
            fase = 0 : erBnaam = ""

            boekingen.reportTitel = "Checklist boekingen."

            boekingen.printDatum = "Geprint op " & DateTime.Today.ToLongDateString & Chr(32) & TimeOfDay.ToLongTimeString
            For Each tegenwg In listWerkgevers
                Dim boekingPerWerkgever As New objBoekingenPerWerkgever
                WgNr = tegenwg
                boekingPerWerkgever.nummer = WgNr
                Call LeesWgStam()
                boekingPerWerkgever.naam = WG(1).Trim

                Call LeesEmpDex()
                ' Sorts EmpLaatste entries starting at index 1 and leaves index 0 untouched.
                ' Entries begin with the four-character employee number, so this orders employees
                ' by that string.
                Array.Sort(EmpDex, 1, EmpLaatste)
                For e = 1 To EmpLaatste
                    Dim boekingPerWerknemer As New objBoekingenPerWerknemer
                    EmpNr = EmpDex(e).Substring(0, 4)
                    Call LeesSlipFile(tegenwg, EmpNr)
                    ' The name follows the separator at index 4. When an entry is only four
                    ' characters long, EmpNaam is not assigned here and keeps its previous value.
                    If EmpDex(e).Length > 4 Then EmpNaam = EmpDex(e).Substring(5)
                    boekingPerWerknemer.nummer = EmpNr
                    boekingPerWerknemer.naam = EmpNaam
                    Call SetBoekingPeriode(boekingPerWerknemer, periodeBegin, periodeEinde)
                    boekingPerWerknemer.periodeWerknemerAangemaakt = CheckIfNieuweWerknemer(periodeBegin, periodeEinde)
                    boekingPerWerkgever.listBoekingenPerWerknemer.Add(boekingPerWerknemer)

                Next e
                ' Employer totals must be computed before alleBoekingenTotalen, which sums them.
                ' Both add with +=, so they rely on freshly created objects starting at zero.
                Call WerkgeverTotalen(boekingPerWerkgever)
                boekingen.listBoekingenPerWerkgever.Add(boekingPerWerkgever)
            Next
            Call alleBoekingenTotalen(boekingen)
            Return True
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - GetBoekingenGegevens"
            Call ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads booking records one by one through LeesBoeking until SL(1, 1) is "LEEG". Each booking
    ''' whose period SL(1, 2) lies in the range is counted in a slot relative to periodeBegin. The
    ''' loop runs only if the shared BoeknEind flag is False on entry, and it leaves the flag True.
    ''' </summary>
    Private Sub SetBoekingPeriode(ByRef boeking As objBoekingenPerWerknemer, periodeBegin As Integer, periodeEinde As Integer)
        Dim periodeNummer As Integer
        Dim boekingNummer As Integer

        Try
            While BoeknEind = False
                boekingNummer += 1
                Call LeesBoeking(boekingNummer)
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                Else
                    ' Val turns a non-numeric period into 0, which falls outside any range
                    ' starting at 1 or higher.
                    If Val(SL(1, 2)) >= periodeBegin And Val(SL(1, 2)) <= periodeEinde Then
                        ' Slot = period - periodeBegin + 1. Example: with range 3 to 8, a booking
                        ' in period 5 gives slot 3 and is counted in periode3. Slots above 13,
                        ' possible when the range spans more than 13 periods, match no case and
                        ' are not counted.
                        periodeNummer = ConvertToInt32(Val(SL(1, 2)) - periodeBegin + 1)
                        Select Case periodeNummer
                            Case 1
                                boeking.periode1 += 1
                            Case 2
                                boeking.periode2 += 1
                            Case 3
                                boeking.periode3 += 1
                            Case 4
                                boeking.periode4 += 1
                            Case 5
                                boeking.periode5 += 1
                            Case 6
                                boeking.periode6 += 1
                            Case 7
                                boeking.periode7 += 1
                            Case 8
                                boeking.periode8 += 1
                            Case 9
                                boeking.periode9 += 1
                            Case 10
                                boeking.periode10 += 1
                            Case 11
                                boeking.periode11 += 1
                            Case 12
                                boeking.periode12 += 1
                            Case 13
                                boeking.periode13 += 1
                        End Select
                    End If

                End If
            End While
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - SetBoekingPeriode"
            Call ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the chosen order in the settings and refills through the search handler, so the
    ''' current search filter is kept.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_Click(sender As System.Object, e As System.EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            fase = 0 : erBnaam = ""
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)
            txt_ZoekWg_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - rdb_WerkGeverNummer_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the number handler, so either button leaves werkGeverVolgorde consistent with
    ''' whichever one is checked.
    ''' </summary>
    Private Sub rdb_WerkgeverNaam_Click(sender As System.Object, e As System.EventArgs) Handles rdb_WerkgeverNaam.Click
        Try
            fase = 0 : erBnaam = ""
            instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
            txt_ZoekWg_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - rdb_WerkgeverNaam_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Tooltips explain the group-code field and the right-click reset offered by the list's
    ''' context menu.
    ''' </summary>
    Private Sub SetToolTips()
        Dim toolTipControl As ToolTip
        Try
            fase = 0 : erBnaam = ""
            toolTipControl = New System.Windows.Forms.ToolTip()
            toolTipControl.SetToolTip(lgs_GroepsCode, "Geef groepscode. Hiernaast ziet u de selectie op dit scherm.")
            toolTipControl.SetToolTip(lst_WerkGevers, "Met de rechtermuisknop kunt u de bestaande selectie ongedaan maken.")
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - SetToolTips"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both the selection and the group code makes GetAdministraties fall back to all
    ''' listed employers again.
    ''' </summary>
    Private Sub VerwijderSelectieToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles VerwijderSelectieToolStripMenuItem.Click
        Try
            fase = 0 : erBnaam = ""
            lst_WerkGevers.SelectedItems.Clear()
            lgs_GroepsCode.Reset()
            selectieOpGroepsCodeGedaan = False
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - VerwijderSelectieToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A right-click opens the selection-reset menu at the cursor's screen position.
    ''' </summary>
    Private Sub lst_WerkGevers_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lst_WerkGevers.MouseDown
        Try
            fase = 0 : erBnaam = ""
            If e.Button = MouseButtons.Right Then
                cms_SelectieOngedaan.Show(MousePosition)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - lst_WerkGevers_MouseDown"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the period in which the employee was created when that period falls in the chosen
    ''' range and in the current book year, and 0 otherwise. It reads the employee master through
    ''' LeesEmpStam and is called in GetBoekingenGegevens after EmpNr is set and LeesSlipFile has
    ''' run for the current employee.
    ''' </summary>
    Private Function CheckIfNieuweWerknemer(periodeBegin As Integer, periodeEinde As Integer) As Integer
        Dim periodeAangemaaktOp As Integer

        Try
            fase = 0 : erBnaam = ""
            Call LeesEmpStam()
            If Emp(211).Trim.Length > 0 Then
                ' Field 211 holds the book year at characters 7 to 10 and the period at characters
                ' 4 and 5. Example: with "04" at characters 4 and 5, the matching year and a range
                ' of 1 to 13, the result is 4. A shorter field or a non-numeric period throws, and
                ' the catch returns 0.
                If Emp(211).Substring(6, 4) = instellingen.boekJaar Then
                    periodeAangemaaktOp = Integer.Parse(Emp(211).Substring(3, 2))
                    If periodeAangemaaktOp >= periodeBegin And periodeAangemaaktOp <= periodeEinde Then Return periodeAangemaaktOp
                End If
                Return 0
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - CheckIfNieuweWerknemer"
            Call ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Adds each employer's per-period totals into the report's grand totals, then sums the
    ''' thirteen grand totals into totaalAllePeriodes.
    ''' </summary>
    Private Sub alleBoekingenTotalen(boekingen As objListBoekingen)
        Try
            For Each wg As objBoekingenPerWerkgever In boekingen.listBoekingenPerWerkgever
                With boekingen
                    .totaalPeriode1 += wg.totaalPeriode1
                    .totaalPeriode2 += wg.totaalPeriode2
                    .totaalPeriode3 += wg.totaalPeriode3
                    .totaalPeriode4 += wg.totaalPeriode4
                    .totaalPeriode5 += wg.totaalPeriode5
                    .totaalPeriode6 += wg.totaalPeriode6
                    .totaalPeriode7 += wg.totaalPeriode7
                    .totaalPeriode8 += wg.totaalPeriode8
                    .totaalPeriode9 += wg.totaalPeriode9
                    .totaalPeriode10 += wg.totaalPeriode10
                    .totaalPeriode11 += wg.totaalPeriode11
                    .totaalPeriode12 += wg.totaalPeriode12
                    .totaalPeriode13 += wg.totaalPeriode13
                End With
            Next
            boekingen.totaalAllePeriodes = boekingen.totaalPeriode1 + boekingen.totaalPeriode2 + boekingen.totaalPeriode3 +
                                           boekingen.totaalPeriode4 + boekingen.totaalPeriode5 + boekingen.totaalPeriode6 +
                                           boekingen.totaalPeriode7 + boekingen.totaalPeriode8 + boekingen.totaalPeriode9 +
                                           boekingen.totaalPeriode10 + boekingen.totaalPeriode11 + boekingen.totaalPeriode12 +
                                           boekingen.totaalPeriode13
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - alleBoekingenTotalen"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds each employee's thirteen period counts into the employer's totals and sums those into
    ''' totaalAllePeriodes. It is called once per employer, before that employer is added to the
    ''' report.
    ''' </summary>
    Private Sub WerkgeverTotalen(boekingWerkgever As objBoekingenPerWerkgever)
        Try
            For Each wn As objBoekingenPerWerknemer In boekingWerkgever.listBoekingenPerWerknemer
                With boekingWerkgever
                    .totaalPeriode1 += wn.periode1
                    .totaalPeriode2 += wn.periode2
                    .totaalPeriode3 += wn.periode3
                    .totaalPeriode4 += wn.periode4
                    .totaalPeriode5 += wn.periode5
                    .totaalPeriode6 += wn.periode6
                    .totaalPeriode7 += wn.periode7
                    .totaalPeriode8 += wn.periode8
                    .totaalPeriode9 += wn.periode9
                    .totaalPeriode10 += wn.periode10
                    .totaalPeriode11 += wn.periode11
                    .totaalPeriode12 += wn.periode12
                    .totaalPeriode13 += wn.periode13
                End With
            Next
            boekingWerkgever.totaalAllePeriodes = boekingWerkgever.totaalPeriode1 + boekingWerkgever.totaalPeriode2 + boekingWerkgever.totaalPeriode3 +
                                           boekingWerkgever.totaalPeriode4 + boekingWerkgever.totaalPeriode5 + boekingWerkgever.totaalPeriode6 +
                                           boekingWerkgever.totaalPeriode7 + boekingWerkgever.totaalPeriode8 + boekingWerkgever.totaalPeriode9 +
                                           boekingWerkgever.totaalPeriode10 + boekingWerkgever.totaalPeriode11 + boekingWerkgever.totaalPeriode12 +
                                           boekingWerkgever.totaalPeriode13
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - WerkgeverTotalen"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' An empty search shows the whole cache. Otherwise FindAll builds a new filtered list, so
    ''' searching never narrows the cache itself.
    ''' </summary>
    Private Sub txt_ZoekWg_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            If txt_ZoekWg.Text.Length = 0 Then
                Call FillListWerkgevers()
            Else
                Dim gesorteerdeWg As List(Of objListWerkGever)
                gesorteerdeWg = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                Call FillListWerkgevers(gesorteerdeWg)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - txt_ZoekWg_TextChanged"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Matches the search text, ignoring case, as a substring of the number or the name. In Visual
    ''' Basic, comparing a String with = Nothing is also true for an empty string, so employers with
    ''' no name are left out even when their number matches.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean

        Try
            fase = 0 : erBnaam = ""
            If werkGever.naam = Nothing Then Return False
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckBoekingenKies - FindWerkGevers"
            Call ErPres()
            Return False
        End Try

    End Function

End Class
