' Lets the user pick a production-date range, lists every salary slip whose period start falls
' inside it, and prints the selected slips either as salary specifications or as cost-price
' output. cmd_Selecteer_Click walks employers and employees and calls KiesSlip for each one.
' KiesSlip adds a row to lvw_Slips and a record to the shared PrintenSlipsGeneral.DS table in the
' same order, so list index i always matches DS row i+1. The two print buttons clear shared
' accumulators, set onderdeelKostPrijs and call PrintActions. PrintActions backs DS up into RE,
' narrows DS to the selection, prints and opens a follow-up form. ResetSettings then restores DS
' from RE so another selection from the same search can be printed.
Option Strict Off
Option Explicit On
Imports SelnoDor

Public Class frm_01Datum

    Dim startZoeken As Boolean = False
    'Array voor reserve-printstatus
    Dim RE(3000, 2) As String
    ''' <summary>
    ''' Set only when a search finds at least one slip. It bounds the backup loops in PrintActions
    ''' and the restore loop in ResetSettings.
    ''' </summary>
    Dim totaalSlipsGevonden As Integer = 0

    ''' <summary>
    ''' quitingApplication is set before Close so that FormClosing does not make the employee
    ''' selection form visible again.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.quitingApplication = True
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_Datum - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closes without setting quitingApplication, so FormClosing shows frm_01EmployeeKies again.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_Datum - cmd_Terug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_SalarisSpecificatie_Click(sender As Object, e As EventArgs) Handles cmd_SalarisSpecificatie.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If lvw_Slips.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer eerst één of meerdere regels (c.q. salarisspecificaties)", "Geen selectie", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.Cursor = Cursors.WaitCursor
                ' Shared accumulators are cleared before each print run so totals from an earlier
                ' run do not carry over. Cum is cleared from index 0 here (41 elements), whereas
                ' the cost-price button clears 40 elements starting at index 1.
                Array.Clear(PrintenSlipsGeneral.Cum, 0, 41)
                Array.Clear(PrintenSlipsGeneral.ResC, 0, 10)
                Array.Clear(PrintenSlipsGeneral.PR, 0, 408)

                ' False makes PrintActions open frm_01PrintSlipFile afterwards instead of
                ' frm_01PrintKostPrijs.
                PrintenSlipsGeneral.onderdeelKostPrijs = False
                PrintenSlipsGeneral.SourceFormName = "Datum"

                PrintActions()
                ' PrintActions overwrote DS with only the selected slips; this puts the full
                ' search result back from RE.
                ResetSettings()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GeneralFunctions.ErModule = "PrintenSlips-frm_Datum-cmd_SalarisSpecificatie_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Takes one of two paths depending on how many rows are selected. Both paths first back up DS
    ''' into RE, then rebuild DS starting at row 1 with only the chosen slips before printing.
    ''' </summary>
    Private Sub PrintActions()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim DS As New List(Of objSalarisSpecificatie)
            ' One selected row: its list index plus one is its DS row, because KiesSlip fills both
            ' in lockstep starting at DSteller 1.
            If lvw_Slips.SelectedItems.Count = 1 Then
                'Canceler of printen, de hele slipFiles staat in de General DS, je kan verder printen
                GeneralFunctions.Fase = 14
                For I = 1 To totaalSlipsGevonden
                    RE(I, 0) = PrintenSlipsGeneral.DS(I, 0)
                    RE(I, 1) = PrintenSlipsGeneral.DS(I, 1)
                    RE(I, 2) = PrintenSlipsGeneral.DS(I, 2)
                Next

                GeneralFunctions.Fase = 7
                ' The selected record is read out before the clear below wipes DS.
                Dim Xwnr As String = PrintenSlipsGeneral.DS(lvw_Slips.SelectedIndices(0) + 1, 0)
                Dim XFil As String = PrintenSlipsGeneral.DS(lvw_Slips.SelectedIndices(0) + 1, 1)
                Dim XPDatum As String = PrintenSlipsGeneral.DS(lvw_Slips.SelectedIndices(0) + 1, 2)

                ' On a two-dimensional array Array.Clear counts elements in row-major order across
                ' both dimensions, so 9003 covers 3001 rows of three columns.
                Array.Clear(PrintenSlipsGeneral.DS, 0, 9003)

                PrintenSlipsGeneral.DS(1, 0) = Xwnr
                PrintenSlipsGeneral.DS(1, 1) = XFil
                PrintenSlipsGeneral.DS(1, 2) = XPDatum

                GeneralFunctions.Fase = 10
                PrintenSlipsGeneral.WensSlip = PrintenSlipsGeneral.DS(1, 2)
                ' Column 0 holds WgNr followed by EmpNr, as KiesSlip builds it, so the first three
                ' characters are the employer number and the rest the employee number. For
                ' example, "0120045" splits into "012" and "0045".
                GeneralFunctions.WgNr = PrintenSlipsGeneral.DS(1, 0).Substring(0, 3)
                GeneralFunctions.EmpNr = PrintenSlipsGeneral.DS(1, 0).Substring(3)
                GeneralFunctions.LeesWgStam()
                GeneralFunctions.LeesReserveringen(GeneralFunctions.WgNr)

                'LayOut van de slip
                GeneralFunctions.LeesWgAfd()
                Dim Layout As Integer
                ' The layout number is taken from the first three characters of WG(17). It falls
                ' back to 101 when the text is shorter than three characters or the number lies
                ' outside 101 to 130. For example, "115x" gives 115 and "095" gives 101.
                ' Non-numeric text makes CType throw, which lands in the outer Catch.
                If GeneralFunctions.WG(17).Length >= 3 Then
                    Layout = CType(GeneralFunctions.WG(17).Substring(0, 3), Integer)
                Else
                    Layout = 101
                End If
                If Layout < 101 Or Layout > 130 Then Layout = 101
                GeneralFunctions.GetLayout(Layout)

                ' The employee master is read after the employer data and layout, and before wage
                ' codes and cumulatives; PrintEen runs last on that loaded state.
                GeneralFunctions.LeesEmpStam()
                GeneralFunctions.Fase = 20

                'Layout van de loonkodes (op basis van de werkgever)
                GeneralFunctions.LeesLoonKode(GeneralFunctions.WgNr)

                'Cumulatieven voor de rapportage
                PrintenSlipsGeneral.CumulatievenReserveringen()
                ' DS is the list that is later handed to the follow-up form.
                PrintenSlipsGeneral.PrintEen(DS)
            Else
                'Controleren alleen de slips worden verwijderd die in hetzelfde DataSet zitten.
                'Op die manier kunnen ook de voorgaande jaren geprint worden.
                GeneralFunctions.Fase = 14
                ' Same backup as the single-row path, taken before DS is cleared and rebuilt from
                ' the selection.
                For x = 1 To totaalSlipsGevonden
                    RE(x, 0) = PrintenSlipsGeneral.DS(x, 0)
                    RE(x, 1) = PrintenSlipsGeneral.DS(x, 1)
                    RE(x, 2) = PrintenSlipsGeneral.DS(x, 2)
                Next

                GeneralFunctions.Fase = 16
                Array.Clear(PrintenSlipsGeneral.DS, 0, 9003)

                GeneralFunctions.Fase = 18
                ' DSteller is rebuilt from the selected indices. Only the path and period columns
                ' are copied back, so column 0 stays empty after the clear.
                PrintenSlipsGeneral.DSteller = 0 'zoek 3 van 3
                For Each itemRow As Integer In lvw_Slips.SelectedIndices
                    PrintenSlipsGeneral.DSteller += 1
                    PrintenSlipsGeneral.DS(PrintenSlipsGeneral.DSteller, 1) = RE(itemRow + 1, 1)
                    PrintenSlipsGeneral.DS(PrintenSlipsGeneral.DSteller, 2) = RE(itemRow + 1, 2)
                Next

                'LayOut voor de specifieke werkgever (lei de layout af van de werkgever)
                GeneralFunctions.Fase = 20 'print zoek 1 van de loop (later casecontrol)

                PrintenSlipsGeneral.printVerschillendeWerkGevers = False
                ' The path ends in WgNr + "SL" + EmpNr + ".dat". With a three-character employer
                ' and four-character employee number that is 13 characters, so Length-13 points at
                ' the employer number. For example, "...\012\012SL0045.dat" yields "012".
                Dim Xwnr As String = PrintenSlipsGeneral.DS(1, 1).Substring(PrintenSlipsGeneral.DS(1, 1).Length - 13, 3)

                GeneralFunctions.Fase = 22 'print zoek 2 van de loop (later casecontrol)
                ' Each selected slip's employer is compared with the first one's. The loop stops
                ' at the first mismatch.
                For J = 2 To PrintenSlipsGeneral.DSteller
                    If Xwnr <> PrintenSlipsGeneral.DS(J, 1).Substring(PrintenSlipsGeneral.DS(J, 1).Length - 13, 3) Then
                        PrintenSlipsGeneral.printVerschillendeWerkGevers = True
                        Exit For
                    End If
                Next

                ' Only when all selected slips share one employer are that employer's data and
                ' layout loaded here, using the same 101 to 130 fallback as the single-row path.
                If PrintenSlipsGeneral.printVerschillendeWerkGevers = False Then
                    GeneralFunctions.WgNr = PrintenSlipsGeneral.DS(1, 1).Substring(PrintenSlipsGeneral.DS(1, 1).Length - 13, 3)
                    GeneralFunctions.LeesWgStam()
                    GeneralFunctions.LeesReserveringen(GeneralFunctions.WgNr)

                    'LayOut van de slip
                    GeneralFunctions.LeesWgAfd()
                    Dim Layout As Integer
                    If GeneralFunctions.WG(17).Length >= 3 Then
                        Layout = CType(GeneralFunctions.WG(17).Substring(0, 3), Integer)
                    Else
                        Layout = 101
                    End If
                    If Layout < 101 Or Layout > 130 Then Layout = 101
                    GeneralFunctions.GetLayout(Layout)
                End If

                GeneralFunctions.Fase = 30
                PrintenSlipsGeneral.SourceFormName = "Datum"
                PrintenSlipsGeneral.PrintVeel(DS)
            End If
            ' The form is hidden rather than closed. The follow-up form gets the same DS list that
            ' PrintEen or PrintVeel received.
            Me.Visible = False

            If PrintenSlipsGeneral.onderdeelKostPrijs = True Then
                Dim frm As New frm_01PrintKostPrijs()
                frm.SetkostPrijsSpecificatie = DS
                frm.Show()
            Else
                Dim frm As New frm_01PrintSlipFile()
                frm.SetSalarisSpecificatie = DS
                frm.Show()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips-frm_Datum-PrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_KostPrijs_Click(sender As Object, e As EventArgs) Handles cmd_KostPrijs.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If lvw_Slips.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer eerst één of meerdere regels (c.q. salarisspecificaties)", "Geen selectie", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.Cursor = Cursors.WaitCursor
                Array.Clear(PrintenSlipsGeneral.Cum, 1, 40)
                Array.Clear(PrintenSlipsGeneral.ResC, 0, 10)
                Array.Clear(PrintenSlipsGeneral.Concept, 0, 1005)

                PrintenSlipsGeneral.onderdeelKostPrijs = True
                PrintenSlipsGeneral.SourceFormName = "Datum"

                PrintActions()
                ResetSettings()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips-frm_Datum-cmd_KostPrijs_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_01Datum_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' When the user went back rather than quit, the employee selection form is shown
            ' again.
            If Not GeneralFunctions.quitingApplication Then
                Application.OpenForms("frm_01EmployeeKies").Visible = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_Datum - frm_01Datum_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_Datum_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Enter moves focus to the next control, F1 or F2 opens help, and Ctrl+A selects every
            ' row in lvw_Slips.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/printen-slips")
            ElseIf e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then
                GeneralFunctions.SelectAll(lvw_Slips)
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_EmployeeKies - frm_Datum_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_Datum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Me.Text = "Printen salarisspecificaties " + GeneralFunctions.ditJaar.ToString()
            SetToolTips()

            Dim tekst As String

            ' A specific multiUser setting adds a line warning that slips of all users are listed.
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                tekst = "Het programma bewaart van alle slips de productiedatum (datum waarop u de slip gemaakt heeft). " +
                                                "U kunt hier alle slips van een bepaald productietijdvak printen. Dit is met name handig " +
                                                "als u wat correcties op een periode gemaakt heeft." + Environment.NewLine +
                                                               "U kunt nader selecteren met Click en Ctrl-Click en Shift-Click" + Environment.NewLine +
                                                               "Let op: In de multi-user versie worden hier de slips van alle gebruikers getoond."
            Else
                tekst = "Het programma bewaart van alle slips de productiedatum (datum waarop u de slip gemaakt heeft). " +
                                 "U kunt hier alle slips van een bepaald productietijdvak printen. Dit is met name handig " +
                                 "als u wat correcties op een periode gemaakt heeft." + Environment.NewLine +
                                                "U kunt nader selecteren met Click en Ctrl-Click en Shift-Click"
            End If

            lbl_FormTitle.Text = tekst

            ' Both date fields start at today, so an immediate search covers slips produced today
            ' only.
            lgs_ProductieDatum.AddValue(Date.Today, False)
            lgs_ProductieDdTm.AddValue(Date.Today, False)

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips-frm_Datum-cmd_KostPrijs_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Scans the slip file of the current GeneralFunctions.WgNr and EmpNr, which the caller must
    ''' set first. Bookings are read by number starting at 1 until LeesBoeking yields "LEEG" in
    ''' SL(1,1). Each booking whose period start lies within the two dates, inclusive, is added both
    ''' to the list view and to DS.
    ''' </summary>
    Private Sub KiesSlip()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim Xwnr As String = lgs_ProductieDatum.Text
            Dim PDdTm As String = lgs_ProductieDdTm.Text

            Dim TermijnStart As String

            ' BoeknEind must be reset first: Do Until tests it before the first pass, so a True
            ' left over from the previous employee would skip the scan entirely.
            GeneralFunctions.BoeknEind = False
            GeneralFunctions.LeesSlipFile(GeneralFunctions.WgNr, GeneralFunctions.EmpNr)
            Dim Teller = 0

            Do Until GeneralFunctions.BoeknEind = True
                Teller = Teller + 1
                GeneralFunctions.LeesBoeking(Teller)

                If GeneralFunctions.SL(1, 1) = "LEEG" Then
                    GeneralFunctions.BoeknEind = True
                Else
                    Try
                        ' The period start is the text before the first space in SL(1,4). If there
                        ' is no space, IndexOf returns -1 and Substring throws; the inner Catch
                        ' then skips that booking.
                        TermijnStart = GeneralFunctions.SL(1, 4).Substring(0, GeneralFunctions.SL(1, 4).IndexOf(" "))
                        ' All three values must parse as dates before the inclusive range
                        ' comparison is made; otherwise the booking is silently skipped.
                        If IsDate(TermijnStart) And IsDate(Xwnr) And IsDate(PDdTm) Then
                            If CType(TermijnStart, Date) >= CType(Xwnr, Date) And CType(TermijnStart, Date) <= CType(PDdTm, Date) Then

                                Dim lvw = New ListViewItem(GeneralFunctions.WgNr)
                                lvw_Slips.Items.Add(lvw)

                                lvw.SubItems.Add(GeneralFunctions.EmpNr)
                                ' The third column is SL(1,2) passed through AddCharToString with
                                ' "0" and length 3.
                                lvw.SubItems.Add(GeneralFunctions.AddCharToString(GeneralFunctions.SL(1, 2), "0", 3, GeneralFunctions.StartPosition.Left, 0))
                                lvw.SubItems.Add(GeneralFunctions.SL(1, 3))

                                'Netto Bedrag verkrijgen uit Cummulatieven
                                lvw.SubItems.Add(GeneralFunctions.FormatNumber(GeneralFunctions.SL(3, 5), 2, False, False, False, 0))
                                'Eerste LK bedrag verkrijgen uit Lonen

                                lvw.SubItems.Add(GeneralFunctions.SL(20, 1))
                                lvw.SubItems.Add(GeneralFunctions.FormatNumber(GeneralFunctions.SL(20, 3), 2, False, False, False, 0))

                                lvw.SubItems.Add(GeneralFunctions.SL(1, 4))

                                'Records voor printen salarisspecificaties
                                PrintenSlipsGeneral.DSteller += 1
                                PrintenSlipsGeneral.DS(PrintenSlipsGeneral.DSteller, 0) = (GeneralFunctions.WgNr + GeneralFunctions.EmpNr)
                                PrintenSlipsGeneral.DS(PrintenSlipsGeneral.DSteller, 1) = (GeneralFunctions.Pad + GeneralFunctions.WgNr + "\" + GeneralFunctions.WgNr + "SL" + GeneralFunctions.EmpNr + ".dat")
                                PrintenSlipsGeneral.DS(PrintenSlipsGeneral.DSteller, 2) = (GeneralFunctions.SL(1, 4))
                            End If
                        End If
                    Catch ex As Exception
                        ' A failure on one booking is swallowed so the scan continues with the
                        ' next booking number.
                        Err.Clear()
                    End Try
                End If
            Loop

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips-frm_Datum-KiesSlip"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Selecteer_Click(sender As Object, e As EventArgs) Handles cmd_Selecteer.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Both dates are required; focus goes to the first empty field.
            If lgs_ProductieDatum.IsEmpty Or lgs_ProductieDdTm.IsEmpty Then
                MessageBox.Show("Geef datum van en datum t/m.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                If lgs_ProductieDatum.IsEmpty Then
                    lgs_ProductieDatum.Focus()
                Else
                    lgs_ProductieDdTm.Focus()
                End If
            Else
                Me.Cursor = Cursors.WaitCursor
                ' DSteller, DS and the list are reset so that results never accumulate across
                ' searches.
                GeneralFunctions.LeesWgDex()
                PrintenSlipsGeneral.DSteller = 0 'cmd_Selecteer_Click
                Array.Clear(PrintenSlipsGeneral.DS, 0, 9003)
                lvw_Slips.Items.Clear()

                ' For this multiUser setting a user limited by alleenToegangTot sees only that
                ' employer. Otherwise every employer is scanned except the four blocked for the
                ' user.
                If GeneralFunctions.instellingen.multiUser = "199959" Then
                    If GeneralFunctions.gebruiker.alleenToegangTot <> Nothing Then
                        GeneralFunctions.WgNr = GeneralFunctions.gebruiker.alleenToegangTot
                        GeneralFunctions.LeesEmpDex()
                        ' The werkNemerVolgorde setting is converted to a number, then to a
                        ' Boolean, and inverted before it is passed as the sort argument.
                        GeneralFunctions.WerkNemerSorteer(Not Convert.ToBoolean(GeneralFunctions.ConvertToInt32(GeneralFunctions.instellingen.werkNemerVolgorde)))

                        For x = 1 To GeneralFunctions.EmpLaatste 'zoek 1 van 1
                            ' The first four characters of each employee index entry are the
                            ' employee number. That fixed width is what the Length-13 extraction
                            ' in PrintActions depends on.
                            GeneralFunctions.EmpNr = GeneralFunctions.EmpDex(x).Substring(0, 4)
                            KiesSlip()
                        Next
                    Else
                        For i = 1 To GeneralFunctions.WGDexlaatste 'zoek 2 van 3
                            GeneralFunctions.WgNr = GeneralFunctions.WGdex(i).Substring(0, 3)

                            If GeneralFunctions.gebruiker.administratieBlocked1 <> GeneralFunctions.WgNr And GeneralFunctions.gebruiker.administratieBlocked2 <> GeneralFunctions.WgNr And
                                       GeneralFunctions.gebruiker.administratieBlocked3 <> GeneralFunctions.WgNr And GeneralFunctions.gebruiker.administratieBlocked4 <> GeneralFunctions.WgNr Then

                                GeneralFunctions.LeesEmpDex()
                                GeneralFunctions.WerkNemerSorteer(Not Convert.ToBoolean(GeneralFunctions.ConvertToInt32(GeneralFunctions.instellingen.werkNemerVolgorde)))

                                For x = 1 To GeneralFunctions.EmpLaatste 'zoek 2 van 3
                                    GeneralFunctions.EmpNr = GeneralFunctions.EmpDex(x).Substring(0, 4)
                                    KiesSlip()
                                Next
                            End If
                        Next
                    End If
                Else
                    For i = 1 To GeneralFunctions.WGDexlaatste 'zoek 3 van 3 
                        GeneralFunctions.WgNr = GeneralFunctions.WGdex(i).Substring(0, 3)
                        GeneralFunctions.LeesEmpDex()
                        GeneralFunctions.WerkNemerSorteer(Not Convert.ToBoolean(GeneralFunctions.ConvertToInt32(GeneralFunctions.instellingen.werkNemerVolgorde)))

                        For x = 1 To GeneralFunctions.EmpLaatste 'zoek 3 van 3
                            GeneralFunctions.EmpNr = GeneralFunctions.EmpDex(x).Substring(0, 4)
                            KiesSlip()
                        Next
                    Next
                End If

                ' No matching slip: both date fields are reset and focus returns to the start
                ' date.
                If PrintenSlipsGeneral.DSteller = 0 Then
                    MessageBox.Show("Geen slips gevonden die dan gemaakt zijn.", "LogiSal Printen Slips", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_ProductieDatum.Reset(False)
                    lgs_ProductieDdTm.Reset(False)
                    lgs_ProductieDatum.Focus()
                Else
                    ' Equals DSteller here, because KiesSlip adds list rows and DS rows together.
                    totaalSlipsGevonden = lvw_Slips.Items.Count
                End If
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips-frm_Datum-cmd_Selecteer_Click"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lvw_Slips_DoubleClick(sender As Object, e As EventArgs) Handles lvw_Slips.DoubleClick
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' A double-click with a selection acts exactly like the salary specification button.
            If lvw_Slips.SelectedItems.Count <> 0 Then
                cmd_SalarisSpecificatie.PerformClick()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_Datum - lvw_Slips_DoubleClick"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim tt = New ToolTip()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            tt.SetToolTip(cmd_SalarisSpecificatie, "Print de geselecteerde slipfiles")
            tt.SetToolTip(cmd_KostPrijs, "Print de geselecteerde slipfiles")
            tt.SetToolTip(lvw_Slips, "Meervoudige selectie met Ctrl of Shift Click")

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_Datum - SetToolTips"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub ResetSettings()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' The selection is cleared and DS is refilled from RE for every slip the last search
            ' found.
            lvw_Slips.SelectedItems.Clear()

            For x = 1 To totaalSlipsGevonden
                PrintenSlipsGeneral.DS(x, 0) = RE(x, 0)
                PrintenSlipsGeneral.DS(x, 1) = RE(x, 1)
                PrintenSlipsGeneral.DS(x, 2) = RE(x, 2)
            Next
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintenSlips - frm_Datum - ResetSettings"
            GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
