' Reads the selected wage return XML files of every employer in wgLst, turns each income relation
' in them into per-employee, per-period figures, and then totals hours and contract hours per BSN
' across all employers. Frm3Log2_Shown starts Log2Actief. For each employer it runs BasisActiesWg
' (reset, master data, periods, file selection), then DoeAangiften (parsing, calling Histtellen,
' IntrekRubs and IntrekTellen per relation), then TellenNaarTotalen and NaarMatrix. After the last
' employer, SorteerMatrix and TelAlleBsn work on the combined Bsn rows. The steps pass data
' through shared module variables rather than parameters: Z1/Z2 bound the block in Ber, EmpX and
' PerX pick the employee and period slot, and AtvKaldagen/CUfactor describe the current period
' length, so each helper relies on its caller having set these first.
Imports SelnoDor.GeneralFunctions

Public Class Frm3Log2
    Dim Act2Gedaan As Boolean
    ''' <summary>
    ''' Holds the Ber index of the &lt;PersNr&gt; line found between Z1 and the SofiNr line during
    ''' the exact BSN-plus-number match in DoeAangiften; it is only meaningful inside that loop.
    ''' </summary>
    Dim z6 As Integer

    ''' <summary>
    ''' Clears the shared error context. When JaarCorr is set it also lowers AangifteTijdvak by one,
    ''' the bound that DoeAangiften compares PerX against before it processes a period.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            If JaarCorr Then
                AangifteTijdvak -= 1
            End If
        Catch ex As Exception
            ' Every routine in this form names itself in ErModule before calling ErPres, so an
            ' error report carries the routine name together with the last Fase value set inside
            ' it.
            ErModule = "WabJaar - FrmLog2 - FrmLog2_FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so focus moves to the next control; SuppressKeyPress keeps the original
    ''' Enter from also reaching the focused control.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' F1 and F2 both open the same help target, Helplink.
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - FrmLog2_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only prepares the screen; the actual reading starts from Frm3Log2_Shown, so the form is
    ''' visible before the long run begins.
    ''' </summary>
    Private Sub FrmLog2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' BringToFront and the progress bar each get their own empty Try, so a failure there
            ' does not skip the label text and first log line below.
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
            Try
                PB1.Visible = True
            Catch ex As Exception
            End Try
            ' The instruction text is built in the shared Oude string with vbCr between the two
            ' sentences, then copied into label3.
            Text = "WAB controle 30% overschrijding "
            Oude = "Alle loonaangiften worden ingelezen en geteld."
            Oude += vbCr
            Oude += "Als dit klaar is klikt u op Volgende."
            label3.Text = Oude
            ' First entry in LL; every later progress message is appended below it, so LL reads as
            ' a running log.
            LL.Items.Add("Initialiseren. Moment a.u.b. ")
        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - FrmLog2_load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' In CumulatiefLA mode the three buttons are disabled and the caption changed while Frm6PrLA
    ''' is opened, then restored before this form closes; otherwise the form just closes.
    ''' </summary>
    Private Sub CmdOK_click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            PB1.Visible = False
            ToolStripStatusLabel1.Visible = True
            Cursor = Cursors.WaitCursor


            If CumulatiefLA Then
                cmdOK.Text = "Moment a.u.b."
                cmdOK.Enabled = False
                CmdTerug.Enabled = False
                cmdX.Enabled = False
                ' Refresh repaints the changed caption and disabled buttons before Frm6PrLA.Show
                ' runs.
                Refresh()
                Frm6PrLA.Show()
                cmdOK.Enabled = True
                cmdOK.Text = "Volgende"
                CmdTerug.Enabled = True
                cmdX.Enabled = True
                Me.Close()
            Else
                Me.Close()
            End If


        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - CmdOK_click"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Drives the whole run. Each employer is processed completely (select, parse, total, add rows)
    ''' before the next one starts, because the per-employee and per-period arrays are shared and
    ''' reset per employer. The Bsn rows are sorted and summed once, after all employers.
    ''' </summary>
    Public Sub Log2Actief()
        Try
            Me.Refresh()

            Dim Pers(100) As String
            Dim Srt(100) As String
            Dim blnGedaxx(13) As Boolean

            ' wgLst is read from index 1 up to wgT, and the first three characters of each entry
            ' are the number passed to BasisActiesWg.
            For bgT As Integer = 1 To wgT
                Fase = 102
                WgNr = wgLst(bgT).Substring(0, 3)
                ' BasisActiesWg also shortens XLHs to the chosen returns, so the lines below only
                ' see those files.
                BasisActiesWg(WgNr)


                Fase = 106

                PB1.Minimum = 0
                PB1.Maximum = XLHlaatste + 4
                PB1.Value = 1

                LL.Items.Add("Inlezen gedane aangiften van wg " & WgNr)

                Fase = 110
                ' Each kept file name is shown in LL and also appended to MasLstAangiften.
                ' MLAlaatste is not reset here, so the list grows across all employers of the run.
                For Xnr As Integer = 1 To XLHlaatste
                    LL.Items.Add(XLHs(Xnr))
                    MLAlaatste += 1
                    MasLstAangiften(MLAlaatste) = XLHs(Xnr)
                Next
                LL.Items.Add("")
                Me.Refresh()


                Fase = 120 'Aangiften verwerken
                ' Fills the per-employee, per-period arrays from the files in XLHs for the current
                ' WgNr.
                Call DoeAangiften()

                LL.Items.Add("")
                LL.Items.Add("Werknemers tellen")
                LL.SelectedIndex = LL.Items.Count - 1

                If PB1.Value < PB1.Maximum Then PB1.Value += 1

                ' Must run after DoeAangiften and before NaarMatrix, because NaarMatrix reads the
                ' totals this step builds (first index 1, period slot 0, and slot 14).
                Call TellenNaarTotalen()

                LL.Items.Add("BSN index opbouwen")
                LL.SelectedIndex = LL.Items.Count - 1

                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                ' Appends one Bsn row per employee marked in EmpsDone. Rows from earlier employers
                ' stay in place, so after the loop Bsn holds all employers together.
                Call NaarMatrix()

                LL.Items.Add("")
                LL.SelectedIndex = LL.Items.Count - 1
                Me.Refresh()

                Fase = 199
            Next

            ' The second phase reuses the bar with four fixed steps: sorting, counting, and
            ' finishing.
            Fase = 210
            PB1.Minimum = 0
            PB1.Maximum = 4
            PB1.Value = 1

            LL.Items.Add("Sorteren")
            LL.SelectedIndex = LL.Items.Count - 1
            Me.Refresh()

            Me.Refresh()
            ' Orders all rows by BSN (column 1), so rows of the same person from different
            ' employers end up adjacent and the distinct list in TelAlleBsn comes out in BSN
            ' order.
            Call SorteerMatrix()
            PB1.Value = 2
            Me.Refresh()

            Fase = 220
            LL.Items.Add("Tellen en overschrijding berekenen")
            LL.SelectedIndex = LL.Items.Count - 1
            Me.Refresh()
            ' Writes one Tot row per distinct BSN with the summed hours and the computed weekly
            ' hours and percentage.
            Call TelAlleBsn()
            PB1.Value = 3
            Me.Refresh()

            Fase = 230
            PB1.Value = 4
            Fase = 240

            LTe = "Klaar. Klik op Volgende."
            LL.Items.Add(LTe)
            LL.SelectedIndex = LL.Items.Count - 1
            Me.Refresh()
            ' The three buttons are enabled here, once all counting has run.
            cmdOK.Enabled = True
            CmdTerug.Enabled = True
            cmdX.Enabled = True
            PB1.Value = PB1.Maximum

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - Sub Log2Actief"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Records the NumIV, SofiNr and PersNr values of the income relation between Z1 and Z2 into
    ''' slot IntrekTeller(PerX) of period PerX. Callers raise IntrekTeller(PerX) first, so each call
    ''' fills a fresh slot. A missing element leaves whatever that slot held before. The entries are
    ''' later removed again by the withdrawal loop in DoeAangiften when a matching
    ''' InkomstenverhoudingIntrekking is found.
    ''' </summary>
    Private Sub IntrekRubs()
        Try
            ' The slot number goes into ErBnaam so an error report shows which slot was being
            ' filled.
            ErBnaam = IntrekTeller(PerX).ToString

            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            If Z3 > 0 Then
                ' Every value is cut from its line as Mid(Ber(Z3), P1, P2 - P1), using P1 and P2
                ' as they stand right after the matching ZoekInX call.
                IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If
            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If
            Z3 = ZoekInX("<PersNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekP(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - SubIntrekRubs"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Adds one income relation to employee EmpX in period slot PerX. Preconditions: Z1..Z2 bound
    ''' the relation in Ber, LaTV holds the period start/end dates, and AtvKaldagen/CUfactor were
    ''' set for the return's period. The method stores dates, wage amounts and hours, keeps the
    ''' employee's overall first and last dates in DatAanvDex/DatEindDex, and fills a day-by-day
    ''' grid of contract hours used later for the weekly average.
    ''' </summary>
    Public Sub Histtellen()
        Try

            Fase = 25


            ' Marks that EmpX has data in period PerX.
            EmpAgg(EmpX, PerX) = True

            Dim strAuvSerie As Boolean

            strAuvSerie = False

            Dim strInkomst As Integer = 0

            ' Only relations whose <SrtIV> (searched within three lines after <Inkomstenperiode>)
            ' is 11, 13 or 15 set strAuvSerie. Only those get hours, contract hours and the day
            ' grid further down; the dates and amounts are stored for every relation.
            strInkomst = ZoekInX("<Inkomstenperiode>", Z1, Z2)
            If strInkomst > 0 Then
                Fase = 35
                Z3 = ZoekInX("<SrtIV>", strInkomst, strInkomst + 3)
                If Z3 > 0 Then
                    Dim Srti As String = Mid(Ber(Z3), P1, P2 - P1)
                    If Srti = "11" Or Srti = "13" Or Srti = "15" Then
                        strAuvSerie = True
                    End If
                End If
            End If


            Fase = 45
            Z3 = ZoekInX("<Gebdat>", Z1, Z2)
            If Z3 <> 0 Then
                ' Dates in the return are converted with ConvDdNaarDdMmJjjj before being stored.
                ' An element that is absent leaves the earlier value for that slot untouched.
                GebdatAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, P2 - P1))
            End If

            Fase = 55

            Z3 = ZoekInX("<DatAanv>", Z1, Z2)
            If Z3 <> 0 Then
                DIDAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, P2 - P1))
            End If

            Fase = 65
            Dim datOke As Boolean = False
            ' <DatEind> is searched only from Z1 to Z1 + 5, so an end date further into the block
            ' is not seen here; datOke records whether one was found.
            Z3 = ZoekInX("<DatEind>", Z1, Z1 + 5)
            If Z3 <> 0 Then
                DUDAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, P2 - P1))
                datOke = True
            Else
                DUDAgg(EmpX, PerX) = ""
                datOke = False
                If EmpX = 10 Then Fase = 66
            End If


            Fase = 75
            Z3 = ZoekInX("<CdAard>", Z1, Z2)
            If Z3 <> 0 Then
                ' One value per employee, not per period: the last relation processed decides
                ' CdAardDex(EmpX), which decides in the hours section whether verlofuren count as
                ' AantUitzU.
                CdAardDex(EmpX) = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Fase = 105

            ' First pass: computes the employee's overall first and last dates. It starts from the
            ' first period's start LaTV(0,0) and the end of period PerX, then narrows them with
            ' the dates in the relation.
            Dim datKaldagenVan As String = LaTV(0, 0)
            Dim datKaldagenTot As String = LaTV(PerX, 1)

            Z3 = ZoekInX("<DatAanv>", Z1, Z1 + 3)
            If Z3 > 0 Then
                Fase = 112
                Dim dmj As String = Mid(Ber(Z3), P1, P2 - P1)
                ' The element date is in year-month-day order; characters 8-9, 5-6 and 0-3 are
                ' rejoined with dashes into day-month-year, the form CDatum and DidDex use.
                dmj = dmj.Substring(8, 2) + "-" & dmj.Substring(5, 2) & "-" & dmj.Substring(0, 4)
                ' A start date only replaces datKaldagenVan when it lies after LaTV(0,0); an
                ' earlier or equal date keeps the first-period start.
                If DateDiff(DateInterval.Day, CDatum(LaTV(0, 0), "00/00/0000"), CDatum(dmj, "00/00/0000")) > 0 Then
                    datKaldagenVan = dmj
                End If
                ' A start date that differs from the master DidDex is only logged in LL;
                ' processing goes on with the date from the return.
                If dmj <> DidDex(EmpX).Replace("/", "-") Then
                    Fase = 123
                    LL.Items.Add("LET OP: Emp " & EmpX.ToString & " Per " & PerX.ToString & " datum in dienst in aangifte wijkt af = " & dmj)
                End If
            End If

            Fase = 125

            ' An end date only shortens the range when it lies strictly inside period PerX (after
            ' its start and before its end); an end date outside that period leaves the period end
            ' in place.
            If IsDate(DUDAgg(EmpX, PerX)) Then
                If CDatum(DUDAgg(EmpX, PerX), "00/00/0000") < CDatum(LaTV(PerX, 1), "00/00/0000") Then
                    If CDatum(DUDAgg(EmpX, PerX), "00/00/0000") > CDatum(LaTV(PerX, 0), "00/00/0000") Then
                        datKaldagenTot = DUDAgg(EmpX, PerX)
                    End If
                End If
            End If
            ' Overwritten on every call, so the start of the last relation processed for this
            ' employee is the one that reaches NaarMatrix column 14.
            DatAanvDex(EmpX) = datKaldagenVan.Replace("/", "-")


            ' An explicit <DatEind> always wins. Without one, DatEindDex only moves forward: it is
            ' set when still empty or when the period end computed above is later than the stored
            ' date. This keeps the latest end date seen over all periods.
            If datOke Then
                DatEindDex(EmpX) = DUDAgg(EmpX, PerX).Replace("/", "-")
            Else
                Dim doe78 As Boolean = False
                If DatEindDex(EmpX) = "" Then
                    doe78 = True
                Else
                    If DateDiff(DateInterval.Day, CDatum(DatEindDex(EmpX), "00/00/0000"), CDatum(datKaldagenTot, "00/00/0000")) > 0 Then
                        doe78 = True
                    End If
                End If
                If doe78 Then
                    DatEindDex(EmpX) = datKaldagenTot.Replace("/", "-")
                    If PerX = 1 Then Fase = 126
                End If
            End If
            If EmpX = 10 Then Fase = 126

            Fase = 205

            ' Second pass: calendar days of period PerX itself. It starts from that period's own
            ' start and end, independent of the first pass.
            datKaldagenVan = LaTV(PerX, 0)
            datKaldagenTot = LaTV(PerX, 1)

            Dim strIkp As Integer = 0

            strIkp = ZoekInX("<Inkomstenperiode>", Z1, Z2)

            ' Here <DatAanv> is looked for within three lines after <Inkomstenperiode>, not at the
            ' top of the block, and it replaces the start only when it lies after LaTV(0,0).
            If strIkp > 0 Then
                Fase = 215
                Z3 = ZoekInX("<DatAanv>", strIkp, strIkp + 3)
                If Z3 > 0 Then
                    Dim dmj As String = Mid(Ber(Z3), P1, P2 - P1)
                    dmj = dmj.Substring(8, 2) + "-" & dmj.Substring(5, 2) & "-" & dmj.Substring(0, 4)
                    If DateDiff(DateInterval.Day, CDatum(LaTV(0, 0), "00/00/0000"), CDatum(dmj, "00/00/0000")) > 0 Then
                        datKaldagenVan = dmj
                    End If
                End If
            End If

            Fase = 225

            If IsDate(DUDAgg(EmpX, PerX)) Then
                If CDatum(DUDAgg(EmpX, PerX), "00/00/0000") < CDatum(LaTV(PerX, 1), "00/00/0000") Then
                    If CDatum(DUDAgg(EmpX, PerX), "00/00/0000") > CDatum(LaTV(PerX, 0), "00/00/0000") Then
                        datKaldagenTot = DUDAgg(EmpX, PerX)
                    End If
                End If
            End If

            ' Both ends count, hence the + 1. A relation covering a whole 31-day period gives
            ' DateDiff 30, so Kaldagen is 31, which then equals AtvKaldagen for a monthly return.
            Kaldagen(EmpX, PerX) = ConvertToInt32(DateDiff(DateInterval.Day, CDatum(datKaldagenVan, "00/00/0000"), CDatum(datKaldagenTot, "00/00/0000")) + 1)

            Fase = 235
            ' The three wage amounts land in first index 0 (per period); TellenNaarTotalen later
            ' sums them into first index 1, slot 0. An absent element stores 0, so a second
            ' relation for the same slot replaces rather than adds.
            Z3 = ZoekInX("<PrAwfLg>", Z1, Z2)
            If Z3 <> 0 Then
                PrAWfV(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                PrAWfV(0, EmpX, PerX) = 0
            End If

            Fase = 245
            Z3 = ZoekInX("<PrAwfHg>", Z1, Z2)
            If Z3 <> 0 Then
                PrAWfFl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                PrAWfFl(0, EmpX, PerX) = 0
            End If

            Fase = 255

            Z3 = ZoekInX("<PrAwfHz>", Z1, Z2)
            If Z3 <> 0 Then
                PrAWfHz(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                PrAWfHz(0, EmpX, PerX) = 0
            End If

            ' Only the SrtIV 11/13/15 relations reach the hours part.
            If strAuvSerie Then
                Fase = 265
                ' Any one of three conditions copies the verlofuren into AantUitzU as well: CdAard
                ' 83, an age under 21 on the first day of the period as computed by
                ' LeeftijdEersteDagATV, or WgBetDex "1". TelAlleBsn only computes weekly hours
                ' when total verlofuren exceed total AantUitzU.
                Z3 = ZoekInX("<AantVerlU>", Z1, Z2)
                If Z3 <> 0 Then
                    Fase = 275
                    AantVerlU(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                    If CdAardDex(EmpX) = "83" Then
                        AantUitzU(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                    If LeeftijdEersteDagATV(LaTV(PerX, 0), GebDatDex(EmpX), DidDex(EmpX)) < 21 Then
                        AantUitzU(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                    If WgBetDex(EmpX) = "1" Then AantUitzU(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                End If

                Fase = 275
                Z3 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
                If Z3 <> 0 Then
                    Dim zl As Double = PrAWfV(0, EmpX, PerX)
                    Dim CtUr As Double = Val(Mid(Ber(Z3), P1, P2 - P1))
                    ' Contract hours per week are turned into hours for the period. A partial
                    ' period uses Kaldagen / 7 weeks; a relation covering the whole period uses
                    ' CUfactor. Example, monthly return: 30 hours for a full month gives 30 ×
                    ' 52/12 = 130, while 14 days gives 30 × 14 / 7 = 60 and adds 2 to Weging.
                    ' CtrctUrenPWkLg only gets the value when PrAWfV is above 0.
                    If CtUr > 0 Then
                        If Kaldagen(EmpX, PerX) <> AtvKaldagen Then
                            Weging(EmpX) += Kaldagen(EmpX, PerX) / 7
                            CtrctUrenPWkAll(0, EmpX, PerX) = CtUr * Kaldagen(EmpX, PerX) / 7
                            If PrAWfV(0, EmpX, PerX) > 0 Then CtrctUrenPWkLg(0, EmpX, PerX) = CtUr * Kaldagen(EmpX, PerX) / 7
                        Else
                            Weging(EmpX) += CUfactor
                            CtrctUrenPWkAll(0, EmpX, PerX) = CtUr * CUfactor
                            If PrAWfV(0, EmpX, PerX) > 0 Then CtrctUrenPWkLg(0, EmpX, PerX) = CtUr * CUfactor

                        End If
                    End If
                End If
                ' Day grid: every calendar day from datKaldagenVan to datKaldagenTot gets a
                ' seventh of the weekly contract hours in GCtel and a 1 in GCNoe, indexed by
                ' DayOfYear (1 to 366). With 35 hours each day holds 5. Values are assigned, not
                ' added, so a later relation for the same employee and period overwrites those
                ' days.
                Fase = 285
                Z3 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
                If Z3 <> 0 Then
                    If PrAWfV(0, EmpX, PerX) > 0 Then
                        Dim CtUr As Double = Val(Mid(Ber(Z3), P1, P2 - P1))
                        If EmpX = 4 Then
                            Fase = 286
                        End If
                        If CtUr > 0 Then
                            Dim datx1 As Date = CDatum(datKaldagenVan, "00/00/0000")
                            Dim datx2 As Date = CDatum(datKaldagenTot, "00/00/0000")
                            Dim datx As Date = datx1
                            Do While datx <= datx2
                                Fase = 305
                                Dim dagnum As Integer = datx.DayOfYear
                                If EmpX = 7 Then
                                    Fase = 305
                                End If
                                GCtel(EmpX, dagnum, PerX) = CtUr / 7
                                GCNoe(EmpX, dagnum, PerX) = 1
                                datx = datx.AddDays(1)
                            Loop
                        End If
                    End If
                End If
            End If

            Fase = 999




        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - Sub HistTellen"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Takes back what Histtellen stored for EmpX in period ffIP. Weging is reduced with the same
    ''' rule used to add it, so this must run before Kaldagen is cleared. AtvKaldagen and CUfactor
    ''' are those set for the current correction period. EmpsDone and the Dex fields stay as they
    ''' are, so the employee still gets a Bsn row with zeros for this period.
    ''' </summary>
    Public Sub IntrekTellen(ffIP As Integer)
        Try
            Dim IPX As Integer = ffIP
            DIDAgg(EmpX, IPX) = ""
            DUDAgg(EmpX, IPX) = ""
            GebdatAgg(EmpX, IPX) = ""
            PrAWfV(0, EmpX, IPX) = 0

            PrAWfFl(0, EmpX, IPX) = 0
            PrAWfHz(0, EmpX, IPX) = 0
            AantVerlU(0, EmpX, IPX) = 0
            AantUitzU(0, EmpX, IPX) = 0
            If CtrctUrenPWkAll(0, EmpX, IPX) > 0 Then
                If Kaldagen(EmpX, IPX) <> AtvKaldagen Then
                    Weging(EmpX) -= Kaldagen(EmpX, IPX) / 7
                Else
                    Weging(EmpX) -= CUfactor
                End If
            End If
            Kaldagen(EmpX, IPX) = 0
            CtrctUrenPWkLg(0, EmpX, IPX) = 0
            CtrctUrenPWkAll(0, EmpX, IPX) = 0
            ' Clears all 366 day entries of this period, so the slot-14 sum in TellenNaarTotalen
            ' no longer counts them.
            For xD As Integer = 1 To 366
                GCtel(EmpX, xD, IPX) = 0
                GCNoe(EmpX, xD, IPX) = 0
            Next

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - Sub Intrektellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False and "Wabjaar" plus the login name before
    ''' QuitApplication ends the program.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""

            Call SchrijfOpenModuleFix(False, "Wabjaar" & gebruiker.loginNaam)
            Call QuitApplication()

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - CmdX_Click"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' AlleVarLeeg clears the shared state before Frm0WgKies is shown again, so a new selection
    ''' does not start from this run's counts.
    ''' </summary>
    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""

            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - CmdTerug_Click"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Runs the processing from Shown rather than Load: the form is already on screen, and the
    ''' Refresh paints it before the long synchronous run starts.
    ''' </summary>
    Private Sub Frm3Log2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Me.Refresh()
            Log2Actief()

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - FrmLog2_Shown"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Prepares one employer: clears the shared arrays, reads the employer and employee master data
    ''' into the per-employee Dex arrays, builds the period table and indexes, then narrows XLHs to
    ''' the returns to read.
    ''' </summary>
    Private Sub BasisActiesWg(sWgnr As String)
        Try
            Fase = 2

            AlleVarLeeg() 'Elke loop van workbook?

            WgNr = sWgnr

            Fase = 10
            LeesWgStam()

            ' AangifteTijdvak is 12, or 13 when WG(21) starts with "1". DoeAangiften only
            ' processes periods with PerX below it, so with 12 the thirteenth slot (PerX 12) is
            ' never counted.
            AangifteTijdvak = 12
            If WG(21).Substring(0, 1) = "1" Then AangifteTijdvak = 13

            Fase = 20
            LeesEmpDex()

            ' NaamDex(I) briefly holds the full list entry by list position, while EmpDex is cut
            ' to its first four characters, the employee number; the loop below overwrites NaamDex
            ' keyed by that number.
            For I As Integer = 1 To EmpLaatste
                NaamDex(I) = EmpDex(I)
                EmpDex(I) = Strings.Left(EmpDex(I), 4)
            Next

            Fase = 30

            For EmpT = 1 To EmpLaatste 'werknemers in werkgever loop
                'EmpT wordt ook weer gebruikt in subs

                EmpNr = Strings.Left(EmpDex(EmpT), 4) 'ook nodig in tweede module
                EN = ConvertToInt32(EmpNr)
                LeesEmpStam()
                ' The SofiDex key combines the BSN with " E" and the four-digit employee number.
                ' DoeAangiften compares its first nine characters with <SofiNr> and its last four
                ' with the end of <PersNr>; a nine-digit BSN plus " E0012" gives a right-hand
                ' "0012".
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                NumIvDex(EN) = Emp(37)
                ' The last name is padded with ten spaces before Substring(0, 10), so short or
                ' empty values never throw; the result is trimmed again.
                NaamDex(EN) = Emp(1).Trim & "-" & (Emp(2) & "          ").Substring(0, 10).Trim
                GebDatDex(EN) = Emp(10)
                DidDex(EN) = Emp(14)
                ' WgBetDex takes the single character at index 23 of Emp(58); Histtellen tests it
                ' for "1".
                WgBetDex(EN) = Emp(58).Substring(23, 1)
            Next

            Fase = 40
            ' These calls run in this order: the periods (LaTV) must exist before indexing, and
            ' both before the returns are chosen.
            VulTijdvakken()
            Fase = 50
            Indexeer()

            Fase = 60
            SelecteerAangiften()

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - BasisActiesWg"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Keeps one return per slot, plus every return whose code is outside the mapped ranges, and
    ''' then sorts the names kept. Pers and Srt hold as many names as XLHs.
    ''' </summary>
    Private Sub SelecteerAangiften()
        ' A code from 41 to 52 in characters 21-22 lands on the same slot as the code 40 lower (45
        ' and 05 both give slot 5); 90 and 91 give slot 0 and 92 slot 1. Any other code above 59
        ' gives -1 and is always kept. The list is walked from the last entry back, so for each
        ' slot the entry latest in XLHs wins.
        Try
            Fase = 21
            Dim X1 As Integer
            Dim X2 As Integer
            Dim Pers(UBound(XLHs)) As String
            Dim Srt(UBound(XLHs)) As String
            Dim Aantal As Integer
            Dim blnGedaxx(13) As Boolean

            Dim srtDex As Integer

            ' Pers is a copy of the current names, because XLHs is cleared below and then rebuilt
            ' from the kept ones.
            For X1 = 1 To XLHlaatste
                Pers(X1) = XLHs(X1)
            Next


            Fase = 23

            ' Clears only indexes 1 to 100 of XLHs.
            For X1 = 1 To 100
                XLHs(X1) = ""
            Next

            Fase = 25

            If XLHlaatste > 0 Then 'XLHlaatste is Aantal aangiften aanwezig
                X2 = 1
                Fase = 27
                ' The last name in the list is always kept and marks its slot first.
                Srt(X2) = Pers(XLHlaatste)
                If Val(Mid(Pers(XLHlaatste), 21, 2)) < 13 Then
                    srtDex = ConvertToInt32(Mid(Pers(XLHlaatste), 21, 2))
                ElseIf Val(Mid(Pers(XLHlaatste), 21, 2)) < 60 Then
                    srtDex = ConvertToInt32(Mid(Pers(XLHlaatste), 21, 2)) - 40
                ElseIf Val(Mid(Pers(XLHlaatste), 21, 2)) = 90 Then
                    srtDex = 0
                ElseIf Val(Mid(Pers(XLHlaatste), 21, 2)) = 91 Then
                    srtDex = 0
                ElseIf Val(Mid(Pers(XLHlaatste), 21, 2)) = 92 Then
                    srtDex = 1
                Else
                    srtDex = -1
                End If
                If srtDex <> -1 Then blnGedaxx(srtDex) = True

                If XLHlaatste > 1 Then
                    Fase = 29
                    For X1 = XLHlaatste - 1 To 1 Step -1
                        Xnr = X1
                        If Val(Mid(Pers(Xnr), 21, 2)) < 13 Then
                            srtDex = ConvertToInt32(Mid(Pers(Xnr), 21, 2))
                        ElseIf Val(Mid(Pers(Xnr), 21, 2)) < 60 Then
                            srtDex = ConvertToInt32(Mid(Pers(Xnr), 21, 2)) - 40
                        ElseIf Val(Mid(Pers(Xnr), 21, 2)) = 90 Then
                            srtDex = 0
                        ElseIf Val(Mid(Pers(Xnr), 21, 2)) = 91 Then
                            srtDex = 0
                        ElseIf Val(Mid(Pers(Xnr), 21, 2)) = 92 Then
                            srtDex = 1
                        Else
                            srtDex = -1
                        End If

                        If srtDex = -1 Then
                            Fase = 2912
                            X2 = X2 + 1
                            Srt(X2) = Pers(Xnr)
                        Else
                            If blnGedaxx(srtDex) = False Then
                                Fase = 291
                                X2 = X2 + 1
                                Srt(X2) = Pers(Xnr)
                                blnGedaxx(srtDex) = True
                            End If
                        End If
                    Next
                End If
                Aantal = X2
            Else
                Aantal = 0
            End If

            Fase = 293
            X1 = 0
            X2 = 0
            ' Srt holds the kept names in reverse list order; copying it back from the end
            ' restores their original order before the sort.
            For X1 = Aantal To 1 Step -1
                X2 += 1
                XLHs(X2) = Srt(X1)
            Next

            ' XLHlaatste becomes the number kept, which DoeAangiften and Log2Actief then loop
            ' over.
            XLHlaatste = Aantal

            Fase = 301
            ' Exchange sort on the whole file name as a string, ascending, so the files are read
            ' in name order.
            For X1 = 1 To XLHlaatste - 1
                For X2 = X1 To XLHlaatste
                    If XLHs(X2) < XLHs(X1) Then
                        Oude = XLHs(X1)
                        XLHs(X1) = XLHs(X2)
                        XLHs(X2) = Oude
                    End If
                Next
            Next

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - SelecteerAangiften"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Reads each file in XLHs into Ber and walks its elements by line index. ZoekInX(text, from,
    ''' to) gives a line index, 0 meaning not found. The main period part (TijdvakAangifte) handles
    ''' collective totals and initial income relations. Each TijdvakCorrectie block then adds
    ''' corrected relations and takes back withdrawn ones (InkomstenverhoudingIntrekking) for the
    ''' period it names.
    ''' </summary>
    Private Sub DoeAangiften()
        Try
            Dim rampix As Boolean
            Dim xP As Integer
            Dim F1 As Integer
            Dim F2 As Integer
            Dim S1 As Integer
            Dim S2 As Integer
            Dim J As Integer
            Dim K As Integer

            Fase = 10

            For Xnr = 1 To XLHlaatste
                FN = FreeFile()
                ' ErBnaam holds the full path while a file is processed, so an error report names
                ' the file.
                ErBnaam = Pad & WgNr & "\" & XLHs(Xnr)

                If PB1.Value < PB1.Maximum Then PB1.Value += 1

                LeesXML(ErBnaam, False)

                Fase = 15
                rampix = False
                ' <Loonaangifte> must appear within the first three lines; without it rampix makes
                ' the file be logged and skipped.
                K = ZoekInX("Loonaangifte", 1, 3)
                If K = 0 Then
                    rampix = True
                End If

                Fase = 16
                K = ZoekInX("<LhNr>", 1, BerLaatste)
                ' Without an LhNr, <DatAanvTv> or <DatEindTv> the file is logged and skipped. The
                ' fatal period message below ends the whole file loop.
                If K = 0 Then
                    If LaSerie = False Then LTe = "GEEN LHNR GEVONDEN. BESTAND WORDT OVERGESLAGEN." : LL.Items.Add(LTe)
                    Continue For
                End If
                Oude = Mid(Ber(K), P1, P2 - P1)
                ' The <LhNr> value must equal PuntenWeg(WG(12)). The checks form one If chain, so
                ' a file is skipped with at most one of these messages.
                If Oude <> PuntenWeg(WG(12)) Then
                    If LaSerie = False Then
                        LTe = "ONJUIST LBNR. " & Ber(K) & " WORDT OVERGESLAGEN."
                        LL.Items.Add(LTe)
                    End If
                ElseIf rampix Then
                    If LaSerie = False Then LTe = "Ramp: Geen loonaangifte in xml bestand." : LL.Items.Add(LTe)
                Else
                    Fase = 20

                    ' TA1..TA2 bound the main period part; all searches for that part stay inside
                    ' it.
                    TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                    TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
                    If TA1 = 0 Or TA2 = 0 Then
                        If LaSerie = False And CumulatiefLA = False Then
                            LTe = "GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN."
                            LL.Items.Add(LTe)
                        End If
                    Else

                        Fase = 28

                        Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                        Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                        If Z1 = 0 Or Z2 = 0 Then
                            If LaSerie = False Then LTe = "GEEN ELEMENT DatAanvTv OF DatEindTv GEVONDEN." : LL.Items.Add(LTe)
                            Continue For
                        End If

                        ' JaarKlaar is set when the return's period ends on the last day of
                        ' ditjaar.
                        If Mid(Ber(Z2), P1, P2 - P1) = ditjaar.ToString & "-12-31" Then JaarKlaar = True

                        ' PerX becomes the first slot J from 0 to 12 whose LaTV range contains
                        ' both <DatAanvTv> and <DatEndTv>; 99 means no slot contains the whole
                        ' period.
                        PerX = 99

                        Fase = 29
                        For J = 0 To 12
                            Fase = 901
                            If IsDatum(LaTV(J, 0)) And IsDatum(LaTV(J, 1)) Then
                                K = ConvertToInt32(DateDiff("d", CDatum(LaTV(J, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                Fase = 902
                                If DateDiff("d", CDatum(LaTV(J, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                    Fase = 903
                                    K = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(J, 1), "00/00/0000")))
                                    Fase = 904
                                    If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(J, 1), "00/00/0000")) >= 0 Then
                                        Fase = 905
                                        PerX = J
                                        Exit For
                                    End If
                                End If
                            End If
                        Next

                        Fase = 97
                        If PerX = 99 Then
                            LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                            If LaSerie = False Then LL.Items.Add(LTe)
                            ' FataalFout stays set after the loop.
                            FataalFout = True
                            Exit For
                        Else
                            Fase = 99
                            LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                            If LaSerie = False Then LL.Items.Add(LTe)
                        End If

                        Fase = 991
                        ' Period length decides the hour factors. Above 300 days is a year
                        ' (CUfactor 52), above 50 days a half year (26), above 28 days a month
                        ' (52/12, about 4.33), and anything shorter four weeks (4). A 31-day
                        ' period counts as Maand; a 28-day one as 4W. Histtellen and IntrekTellen
                        ' read AtvKaldagen and CUfactor, so this must run before them.
                        AtvKaldagen = ConvertToInt32(DateDiff(DateInterval.Day, CDatum(LaTV(PerX, 0), "00/00/0000"), CDatum(LaTV(PerX, 1), "00/00/0000")) + 1)
                        If AtvKaldagen > 300 Then
                            AangifteLengte = "Jaar"
                            CUfactor = 52
                            UrenGrens = 52 * 12
                        ElseIf AtvKaldagen > 50 Then
                            AangifteLengte = "HalfJaar"
                            CUfactor = 26
                            UrenGrens = 26 * 12
                        ElseIf AtvKaldagen > 28 Then
                            AangifteLengte = "Maand"
                            CUfactor = 52 / 12
                            UrenGrens = 52
                        Else
                            AangifteLengte = "4W"
                            CUfactor = 4
                            UrenGrens = 4 * 12
                        End If

                        Fase = 80

                        If PerX < AangifteTijdvak Then
                            ' The collective block is searched after <DatEindTv>. If it is found,
                            ' Z2 ends up at its closing tag, otherwise Z2 stays on <DatEindTv>.
                            ' Either way the income relation search below starts from Z2.
                            Z1 = ZoekInX("<CollectieveAangifte>", Z2, TA2)
                            If Z1 > 0 Then
                                Z2 = ZoekInX("</CollectieveAangifte>", Z1, TA2)
                                If Z2 > 0 Then
                                    Fase = 112
                                    ' Only in CumulatiefLA mode are the amounts collected:
                                    ' <TotTeBet> goes into ATotTeBet and into BetaaldPP on the
                                    ' diagonal (PerX, PerX), and <TotGen> into ATotGen.
                                    If CumulatiefLA Then
                                        Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
                                        If Z3 <> 0 Then
                                            ATotTeBet(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                            BetaaldPP(PerX, PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If
                                        Z3 = ZoekInX("<TotGen>", Z1, Z2)
                                        If Z3 <> 0 Then
                                            ATotGen(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If

                                        ' Visits each SaldoCorrectiesVoorgaandTijdvak block in
                                        ' turn, each search resuming at the previous block's end,
                                        ' until one is missing. Each <Saldo> adds to Acorr(PerX)
                                        ' and, in BetaaldPP, to the column xP of the period its
                                        ' own DatAanvTv/DatEindTv fall in.
                                        Co2 = Z1
                                        Do
                                            Co1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", Co2, Z2)
                                            Co2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", Co1, Z2)
                                            If Co1 <> 0 And Co2 <> 0 Then
                                                Z3 = ZoekInX("<Saldo>", Co1, Co2)
                                                If Z3 <> 0 Then
                                                    Acorr(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                    S1 = P1
                                                    S2 = P2
                                                    Fase = 228
                                                    F1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                                    F2 = ZoekInX("<DatEindTv>", Co1, Co2)
                                                    xP = 99
                                                    Fase = 229
                                                    For J = 0 To 12
                                                        Fase = 901
                                                        If IsDate(LaTV(J, 0)) And IsDate(LaTV(J, 1)) Then
                                                            Fase = 902
                                                            If DateDiff("d", LaTV(J, 0), Mid(Ber(F1), P1, P2 - P1)) >= 0 Then
                                                                Fase = 903

                                                                Fase = 904
                                                                If DateDiff("d", Mid(Ber(F2), P1, P2 - P1), LaTV(J, 1)) >= 0 Then
                                                                    Fase = 905
                                                                    xP = J
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                    BetaaldPP(PerX, xP) += Val(Mid(Ber(Z3), S1, S2 - S1))
                                                End If
                                            End If
                                        Loop While Co1 <> 0 And Co2 <> 0
                                    End If
                                End If
                            End If

                            Fase = 320
                            ' Walks every InkomstenverhoudingInitieel block up to TA2. Each
                            ' block's bounds are left in Z1/Z2, which Histtellen and IntrekRubs
                            ' read. The loop ends when no further block start is found.
                            Do
                                Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                                If Z1 > 0 Then
                                    Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                                    If Z2 > 0 Then
                                        Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                        If Z3 > 0 Then
                                            Fase = 2001
                                            ' LbTab 940 relations are matched by the last four
                                            ' characters of <PersNr> only. When that number is not
                                            ' among this employer's EmpDex entries, the relation
                                            ' is also recorded in the Intrek lists after its
                                            ' counter goes up.
                                            If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                If Z3 > 0 Then
                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                    Oude = Strings.Right(Oude, 4)
                                                    EmpX = ConvertToInt32(Oude)
                                                    EmpsDone(EmpX) = True
                                                    Call Histtellen()
                                                    'EmpX niet in deze reeks, zeker ui antwerpen?
                                                    Fase = 321
                                                    K = 0
                                                    For J = 1 To EmpLaatste
                                                        If Val(EmpDex(J)) = EmpX Then K = 1
                                                    Next
                                                    If K = 0 Then
                                                        'plaats EmpX in overzicht voor controle
                                                        IntrekTeller(PerX) += 1
                                                        Call IntrekRubs()
                                                    End If
                                                Else
                                                    ' Without a <PersNr> the relation is counted under
                                                    ' employee slot 9998 and always recorded in the
                                                    ' Intrek lists.
                                                    EmpX = 9998 ' weet niet of dit klopt
                                                    Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                    Call Histtellen()
                                                    Fase = 323

                                                    IntrekTeller(PerX) += 1
                                                    Call IntrekRubs()
                                                End If
                                            Else
                                                Fase = 2011

                                                Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                ZoekSofi = Mid(Ber(Z3), P1, P2 - P1)
                                                If Z3 > 0 Then
                                                    EmpX = 0
                                                    EmpY = 0 'Ivm dubbele sofinr bij fusies
                                                    EmpZ = 0 'Ivm drievoudige sofinr bij fusies
                                                    ' First pass: an exact match needs both the
                                                    ' nine-character BSN part of SofiDex and the last
                                                    ' four characters of the <PersNr> found between Z1
                                                    ' and the <SofiNr> line to equal J.
                                                    For J = 1 To 9999
                                                        If Strings.Left(SofiDex(J) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                            z6 = ZoekInX("<PersNr>", Z1, Z3)
                                                            Oude = Mid(Ber(z6), P1, P2 - P1)
                                                            If Val(Strings.Right(Oude, 4)) = Val(J) Then
                                                                EmpX = J
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next
                                                    ' Second pass, when no exact match exists: collects
                                                    ' up to three entries with this BSN into EmpX, EmpY
                                                    ' and EmpZ in index order.
                                                    If EmpX = 0 Then
                                                        For J = 1 To 9999
                                                            If Strings.Left(SofiDex(J) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                If EmpX = 0 Then
                                                                    EmpX = J
                                                                ElseIf EmpY = 0 Then
                                                                    EmpY = J
                                                                Else
                                                                    EmpZ = J
                                                                    Exit For
                                                                End If
                                                            End If

                                                        Next
                                                    End If
                                                    ' The BSN is unknown for this employer. The counter
                                                    ' goes up, the relation is counted under the number
                                                    ' in <PersNr> when characters 4-5 are "EM", or under
                                                    ' slot 9998 otherwise, and it is recorded through
                                                    ' IntrekRubs in both cases.
                                                    If EmpX = 0 Then
                                                        Oude = "BSN " & Mid(Ber(Z3), P1, P2 - P1)
                                                        Oude &= " niet gevonden bij huidige werknemers."
                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                        IntrekTeller(PerX) += 1
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                            If Mid(Oude, 4, 2) = "EM" Then
                                                                EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                                Call Histtellen()
                                                                Fase = 325
                                                            Else
                                                                EmpX = 9998 ' weet niet of dit klopt
                                                                Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                                Call Histtellen()
                                                                Fase = 363
                                                            End If
                                                        End If
                                                        Call IntrekRubs()
                                                    Else
                                                        Fase = 2015
                                                        ' With several matches, EmpZ and then EmpY replace
                                                        ' EmpX when their last four SofiDex characters match
                                                        ' the end of <PersNr>. EmpY is tested last, so it
                                                        ' wins if both match; with no match the lowest index
                                                        ' stays.
                                                        If EmpZ > 0 Then
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then

                                                                If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                    EmpX = EmpZ

                                                                End If

                                                            End If
                                                        End If
                                                        If EmpY > 0 Then
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                    EmpX = EmpY
                                                                End If
                                                            End If
                                                        End If

                                                        Fase = 2022

                                                        EmpsDone(EmpX) = True

                                                        LTe = ZoekSofi & " = " & SofiDex(EmpX) & " = " & Strings.Right(DoubleToString(10000 + EmpX), 4)

                                                        Fase = 22

                                                        Call Histtellen()
                                                        Fase = 371

                                                    End If
                                                Else
                                                    ' Without a <SofiNr> the counter is raised first.
                                                    ' For an "EM" <PersNr> it is lowered again and the
                                                    ' relation counted normally; otherwise it goes to
                                                    ' slot 9998 and is recorded through IntrekRubs.
                                                    IntrekTeller(PerX) += 1
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                        If Mid(Oude, 4, 2) = "EM" Then
                                                            EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                            If LaSerie = False Then LL.Items.Add(Oude)
                                                            EmpsDone(EmpX) = True
                                                            IntrekTeller(PerX) += -1
                                                            Call Histtellen()
                                                            Fase = 376

                                                        Else
                                                            EmpX = 9998
                                                            Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                            If LaSerie = False Then LL.Items.Add(Oude)
                                                            Call Histtellen()
                                                            Fase = 381
                                                            Call IntrekRubs()
                                                            Fase = 382
                                                        End If
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            Loop While Z1 <> 0
                        End If
                        LL.SelectedIndex = LL.Items.Count - 1
                    End If

                    ' PerX here is still the slot of the main period part; corrections are only
                    ' read when that slot is below AangifteTijdvak.
                    If PerX < AangifteTijdvak Then
                        Fase = 730
                        CorrX = 0
                        Fase = 732
                        Do
                            Z1 = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                            If Z1 > 0 Then
                                CorrX += 1
                            End If
                            TA2 = Z1 + 1
                        Loop While Z1 > 0

                        Fase = 734
                        Co2 = TA2

                        For Ct = 1 To CorrX
                            Co1 = ZoekInX("<TijdvakCorrectie>", Co2, BerLaatste)

                            Co2 = ZoekInX("</TijdvakCorrectie>", Co1, BerLaatste)

                            If Co1 = 0 Or Co2 = 0 Then
                                Fase = 736
                                LTe = "Geen element TijdvakCorrectie gevonden."
                                If LaSerie = False Then LL.Items.Add(LTe)
                            Else
                                Fase = 738
                                If LaSerie = False AndAlso CumulatiefLA = False Then
                                    LTe = "Begin Tijdvakcorrectie op " & IntegerToString(Co1)
                                    LL.Items.Add(LTe)
                                    LTe = "Eind Tijdvakcorrectie op " & IntegerToString(Co2)
                                    LL.Items.Add(LTe)
                                End If

                                Fase = 740
                                ' A correction without one of its dates ends the correction loop
                                ' for this file, so later corrections in the same file are not
                                ' read.
                                Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                If Z1 = 0 Then Exit For

                                Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                                If Z2 = 0 Then Exit For

                                ' PerX is switched to the slot of the corrected period. Histtellen
                                ' and IntrekTellen below then write into that period, and
                                ' AtvKaldagen/CUfactor are recomputed for its length.
                                PerX = 99
                                Fase = 742
                                For J = 0 To 12
                                    If IsDatum(LaTV(J, 0)) And IsDatum(LaTV(J, 1)) Then
                                        K = ConvertToInt32(DateDiff("d", CDatum(LaTV(J, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                        If DateDiff("d", CDatum(LaTV(J, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                            K = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(J, 1), "00/00/0000")))
                                            If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(J, 1), "00/00/0000")) >= 0 Then
                                                PerX = J
                                                Exit For
                                            End If
                                        End If
                                    End If

                                Next

                                Fase = 744
                                If PerX = 99 Then
                                    LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                    FataalFout = True
                                    ' Unlike the main part, this leaves only the correction loop;
                                    ' the next file is still read.
                                    Exit For
                                Else
                                    Fase = 746
                                    LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                                    If LaSerie = False And CumulatiefLA = False Then LL.Items.Add(LTe)
                                End If

                                AtvKaldagen = ConvertToInt32(DateDiff(DateInterval.Day, CDatum(LaTV(PerX, 0), "00/00/0000"), CDatum(LaTV(PerX, 1), "00/00/0000")) + 1)
                                If AtvKaldagen > 300 Then
                                    AangifteLengte = "Jaar"
                                    CUfactor = 52
                                    UrenGrens = 52 * 12
                                ElseIf AtvKaldagen > 50 Then
                                    AangifteLengte = "HalfJaar"
                                    CUfactor = 26
                                    UrenGrens = 26 * 12
                                ElseIf AtvKaldagen > 28 Then
                                    AangifteLengte = "Maand"
                                    CUfactor = 52 / 12
                                    UrenGrens = 52
                                Else
                                    AangifteLengte = "4W"
                                    CUfactor = 4
                                    UrenGrens = 4 * 12
                                End If

                                Fase = 748

                                Do
                                    Fase = 481
                                    ' The open tag text without ">" matches every kind of
                                    ' Inkomstenverhouding element. A block whose closing line
                                    ' contains "intrekking" (case-insensitive) is skipped here and
                                    ' handled by the withdrawal loop below.
                                    Z1 = ZoekInX("<Inkomstenverhouding", Z2, Co2)
                                    If Z1 > 0 Then
                                        Fase = 482
                                        Z2 = ZoekInX("</Inkomstenverhouding", Z1, Co2)
                                        If InStr(Ber(Z2), "intrekking", CompareMethod.Text) > 0 Then
                                            Fase = 1234
                                        Else
                                            Fase = 483
                                            If Z2 > 0 Then
                                                Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                                Fase = 484
                                                ErBnaam = Z3.ToString
                                                If Z3 > 0 Then
                                                    ' In corrections, a 940 relation is matched on
                                                    ' characters 6 to 9 of <PersNr> against this
                                                    ' employer's EmpDex entries. A number not in that
                                                    ' list is not counted at all. HistTelCorr is True
                                                    ' only for the duration of each Histtellen call.
                                                    If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                        Fase = 485
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then

                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                            Oude = Mid(Oude, 6, 4)
                                                            For J = 1 To EmpLaatste
                                                                If Val(EmpDex(J)) = Val(Oude) Then
                                                                    EmpX = ConvertToInt32(EmpDex(J)) ' weet niet of dit klopt
                                                                    EmpsDone(EmpX) = True
                                                                    If LaSerie = False Then
                                                                        LTe = "Anoniem " & EmpDex(J)
                                                                        LL.Items.Add(LTe)
                                                                    End If
                                                                    Fase = 22

                                                                    HistTelCorr = True
                                                                    Call Histtellen()
                                                                    Fase = 319
                                                                    HistTelCorr = False
                                                                    Exit For
                                                                End If
                                                            Next
                                                        Else
                                                            EmpX = 9998 ' weet niet of dit klopt
                                                            Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                            If LaSerie = False Then LL.Items.Add(Oude)

                                                            HistTelCorr = True
                                                            Call Histtellen()
                                                            Fase = 318
                                                            HistTelCorr = False
                                                        End If
                                                    Else
                                                        Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                        ZoekSofi = Mid(Ber(Z3), P1, P2 - P1)
                                                        Fase = 50
                                                        If Z3 > 0 Then
                                                            LTe = IntegerToString(Z3) & " <SofiNr> In correctiedeel "
                                                            If LaSerie = False And CumulatiefLA = False Then
                                                                LL.Items.Add(LTe)
                                                                LL.Items.Add(Mid(Ber(Z3), P1, P2 - P1))
                                                            End If
                                                            EmpX = 0
                                                            EmpY = 0 'Ivm dubbele sofinr bij fusies
                                                            EmpZ = 0 'Ivm drievoudige sofinr bij fusies

                                                            ' Corrections skip the exact BSN-plus-number pass
                                                            ' and go straight to collecting up to three entries
                                                            ' with the same BSN.
                                                            For J = 1 To 9999
                                                                If Strings.Left(SofiDex(J) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                    If EmpX = 0 Then
                                                                        EmpX = J
                                                                    ElseIf EmpY = 0 Then
                                                                        EmpY = J
                                                                    Else
                                                                        EmpZ = J
                                                                        Exit For
                                                                    End If
                                                                End If

                                                            Next
                                                            If EmpX = 0 Then
                                                                Oude = "UIt Correctiedeel: Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                                Oude &= " niet gevonden bij huidige werknemers."
                                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                                IntrekTeller(PerX) += 1
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 Then
                                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                    If Mid(Oude, 4, 2) = "EM" Then
                                                                        EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                        Oude = "Gevonden PersNr = " & Oude
                                                                        If LaSerie = False Then LL.Items.Add(Oude)

                                                                        HistTelCorr = True
                                                                        Call Histtellen()
                                                                        Fase = 333
                                                                        HistTelCorr = False
                                                                    Else
                                                                        EmpX = 9998 ' weet niet of dit klopt
                                                                        If LaSerie = False Then
                                                                            Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                            LL.Items.Add(Oude)
                                                                        End If

                                                                        HistTelCorr = True
                                                                        Call Histtellen()
                                                                        Fase = 334
                                                                        HistTelCorr = False
                                                                    End If
                                                                End If
                                                                Call IntrekRubs()
                                                            Else
                                                                If EmpZ > 0 Then
                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                    If Z3 > 0 Then

                                                                        If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                            EmpX = EmpZ

                                                                        End If

                                                                    End If


                                                                End If
                                                                If EmpY > 0 Then
                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                    If Z3 > 0 Then
                                                                        If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                            EmpX = EmpY
                                                                        End If
                                                                    End If
                                                                End If

                                                                ' After the BSN match, an "EM" <PersNr> with a
                                                                ' different number wins: EmpX switches to that
                                                                ' number and the relation is recorded in the Intrek
                                                                ' lists. With the same number, the relation is
                                                                ' recorded there only when DIDEmp lies after the end
                                                                ' of period PerX. In both cases Histtellen still
                                                                ' counts it.
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 AndAlso Mid(Mid$(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                    Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                    If Val(Oude) <> EmpX Then
                                                                        If LaSerie = False AndAlso CumulatiefLA = False Then
                                                                            LTe = "BSN " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                            LL.Items.Add(LTe)
                                                                        End If
                                                                        EmpX = ConvertToInt32(Oude)

                                                                        IntrekTeller(PerX) += 1
                                                                        Call IntrekRubs()

                                                                    Else

                                                                        If CDatum(DIDEmp(EmpX), "00/00/0000") > CDatum(LaTV(PerX, 1), "00/00/0000") Then
                                                                            If LaSerie = False And CumulatiefLA = False Then
                                                                                LTe = "Emp " & EmpX.ToString & " wel in aangifte per " & (PerX + 1).ToString & " maar niet in dienst: wordt ingetrokken."
                                                                                LL.Items.Add(LTe)
                                                                            End If

                                                                            IntrekTeller(PerX) += 1
                                                                            Call IntrekRubs()

                                                                        End If

                                                                    End If

                                                                End If

                                                                Fase = 52

                                                                If LaSerie = False And CumulatiefLA = False Then
                                                                    LTe = ZoekSofi & " = " & SofiDex(EmpX) & Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                                    LL.Items.Add(LTe)
                                                                End If

                                                                Fase = 54
                                                                HistTelCorr = True
                                                                Call Histtellen()
                                                                Fase = 3231
                                                                EmpsDone(EmpX) = True
                                                                HistTelCorr = False

                                                            End If
                                                        Else
                                                            ' No <SofiNr>: matched like the 940 case, on
                                                            ' characters 6 to 9 of <PersNr>.
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                Oude = Mid(Oude, 6, 4)

                                                                For J = 1 To EmpLaatste
                                                                    If Val(EmpDex(J)) = Val(Oude) Then
                                                                        EmpX = ConvertToInt32(EmpDex(J)) ' weet niet of dit klopt
                                                                        EmpsDone(EmpX) = True
                                                                        If LaSerie = False Then
                                                                            LTe = "Anoniem " & EmpDex(J)
                                                                            LL.Items.Add(LTe)
                                                                        End If
                                                                        Fase = 22

                                                                        HistTelCorr = True
                                                                        Call Histtellen()
                                                                        Fase = 324
                                                                        HistTelCorr = False
                                                                        Exit For
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    LL.SelectedIndex = LL.Items.Count - 1
                                Loop While Z1 <> 0

                                ' Withdrawal pass over the same correction block, from Co1 to Co2.
                                ' Z1 = 1 only lets the While loop start; it ends when no further
                                ' InkomstenverhoudingIntrekking is found.
                                Fase = 704
                                Z2 = Co1
                                Z1 = 1 ' initialiseren
                                Do While Z1 > 0
                                    J1 = Z2
                                    Fase = 706
                                    ErBnaam = J1.ToString & "    " & Co2.ToString
                                    Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", J1, Co2)
                                    If Z1 > 0 Then
                                        Fase = 708
                                        ErBnaam = J1.ToString & "    " & Co2.ToString

                                        Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)

                                        If Z2 > 0 Then
                                            Fase = 74
                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                            If Z3 <> 0 Then
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)

                                                ' Removes every entry in IntrekP for this period
                                                ' equal to the withdrawn <PersNr>. Each removal
                                                ' shifts the later P, S and N entries down one
                                                ' place, and the scan repeats until nothing matches.
                                                ' Entries A, B, A with PersNr A become B, A, then B,
                                                ' with the counter going 3, 2, 1.
                                                Do
                                                    Fout = 0
                                                    For J = 1 To IntrekTeller(PerX)
                                                        If Oude = IntrekP(PerX, J) Then

                                                            For K = J To IntrekTeller(PerX)
                                                                IntrekP(PerX, K) = IntrekP(PerX, K + 1)
                                                                IntrekS(PerX, K) = IntrekS(PerX, K + 1)
                                                                IntrekN(PerX, K) = IntrekN(PerX, K + 1)
                                                            Next
                                                            IntrekTeller(PerX) += -1
                                                            Fout = 1
                                                            Exit For
                                                        End If
                                                    Next
                                                Loop While Fout = 1
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                ' For an "EM" number, J looks for its last five
                                                ' characters between Co1 and the start of this
                                                ' withdrawal block. Any hit is at or before Z3, so
                                                ' IntrekTellen only runs when the number does not
                                                ' appear earlier in the same correction (J = 0).
                                                If Mid$(Oude, 4, 2) = "EM" Then
                                                    J = 0
                                                    J = ZoekInX(Strings.Right(Oude, 5), Co1, Z1)
                                                    EmpX = ConvertToInt32(Strings.Right(Oude, 4))

                                                    Oude = "Intrekking gevonden PersNr = " & Oude
                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                    If Not (J > 0 And J <= Z3) Then
                                                        Call IntrekTellen(PerX)
                                                    End If
                                                Else
                                                    ' A withdrawal without an "EM" number always clears
                                                    ' slot 9998 for this period.
                                                    EmpX = 9998 ' weet niet of dit klopt
                                                    Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                    Call IntrekTellen(PerX)

                                                End If

                                            End If
                                        End If
                                    End If
                                Loop
                            End If
                        Next
                    End If
                End If
            Next ' Xnr

            LL.SelectedIndex = LL.Items.Count - 1

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - DoeAangiften"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Sums periods 0 to 12 per employee. Amounts and hours go into first index 1, period slot 0;
    ''' Kaldagen and the day grid go into slot 14. The sums are added onto what those slots already
    ''' hold, so they must start at zero for each employer. The loops cover 9999 × 13 × 366, about
    ''' 47.6 million day additions per employer.
    ''' </summary>
    Private Sub TellenNaarTotalen()
        Try
            Fase = 709

            If PB1.Value < PB1.Maximum Then PB1.Value += 1

            Fase = 72
            For EmpXX = 1 To 9999
                For pxt = 0 To 12
                    PrAWfV(1, EmpXX, 0) += PrAWfV(0, EmpXX, pxt)
                    PrAWfFl(1, EmpXX, 0) += PrAWfFl(0, EmpXX, pxt)
                    PrAWfHz(1, EmpXX, 0) += PrAWfHz(0, EmpXX, pxt)
                    AantVerlU(1, EmpXX, 0) += AantVerlU(0, EmpXX, pxt)
                    AantUitzU(1, EmpXX, 0) += AantUitzU(0, EmpXX, pxt)
                    Kaldagen(EmpXX, 14) += Kaldagen(EmpXX, pxt)
                    CtrctUrenPWkLg(1, EmpXX, 0) += CtrctUrenPWkLg(0, EmpXX, pxt)
                    CtrctUrenPWkAll(1, EmpXX, 0) += CtrctUrenPWkAll(0, EmpXX, pxt)

                    ' Slot 14 of GCNoe ends up holding, per day of the year, how many periods gave
                    ' that day contract hours.
                    For XD = 1 To 366
                        GCtel(EmpXX, XD, 14) += GCtel(EmpXX, XD, pxt)
                        GCNoe(EmpXX, XD, 14) += GCNoe(EmpXX, XD, pxt)

                    Next
                Next

            Next

            Getal = GCtel(7, 1, 14)
            Getal = GCtel(7, 31, 14)
            Getal = GCtel(7, 32, 14)
            Getal = GCtel(7, 60, 14)

            Getal = GCtel(7, 61, 14)
        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - TellenNaarTotalen"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Appends one Bsn row per employee marked in EmpsDone, with amounts written as text. Each
    ''' value has two decimals, no leading zero and no digit grouping, and the decimal separator
    ''' comes from the current culture, which is why TelAlleBsn replaces "," with "." before Val.
    ''' Column 9 is always "0" and 11-12 are empty. BsnT and BsnN get the 366 summed day values in
    ''' the same row number.
    ''' </summary>
    Private Sub NaarMatrix()
        Try
            Fase = 555
            For EmpXX = 1 To 9999
                If EmpsDone(EmpXX) Then

                    bsnL += 1
                    ' SofiDex holds the BSN followed by " E" and the number; its first ten
                    ' characters, trimmed, give just the nine-character BSN.
                    Bsn(bsnL, 1) = (SofiDex(EmpXX) & "          ").Substring(0, 10).Trim
                    Bsn(bsnL, 2) = WgNr
                    Bsn(bsnL, 3) = EmpXX.ToString
                    Bsn(bsnL, 4) = NaamDex(EmpXX)
                    Bsn(bsnL, 5) = NumIvDex(EmpXX)
                    Bsn(bsnL, 6) = Strings.FormatNumber(CtrctUrenPWkLg(1, EmpXX, 0), 2,
                                                False, False, False)
                    Bsn(bsnL, 7) = Strings.FormatNumber(AantVerlU(1, EmpXX, 0), 2, False, False, False)
                    Bsn(bsnL, 8) = Strings.FormatNumber(PrAWfV(1, EmpXX, 0), 2, False, False, False)
                    Bsn(bsnL, 9) = "0"

                    Bsn(bsnL, 10) = Kaldagen(EmpXX, 14).ToString
                    Bsn(bsnL, 11) = ""
                    Bsn(bsnL, 12) = ""
                    Bsn(bsnL, 13) = GebDatDex(EmpXX)
                    Bsn(bsnL, 14) = DatAanvDex(EmpXX)
                    Bsn(bsnL, 15) = DatEindDex(EmpXX)
                    Bsn(bsnL, 16) = CdAardDex(EmpXX)
                    Bsn(bsnL, 17) = Strings.FormatNumber(AantUitzU(1, EmpXX, 0), 2,
                                                False, False, False)
                    Bsn(bsnL, 18) = Strings.FormatNumber(Weging(EmpXX), 2,
                                                False, False, False)
                    Bsn(bsnL, 19) = Strings.FormatNumber(CtrctUrenPWkAll(1, EmpXX, 0), 2,
                                                False, False, False)
                    For K = 1 To 366
                        BsnT(bsnL, K) = GCtel(EmpXX, K, 14)
                        BsnN(bsnL, K) = GCNoe(EmpXX, K, 14)
                    Next
                    Getal = BsnT(bsnL, 31)
                    Getal = BsnT(bsnL, 33)
                End If

                Fase = 559
            Next

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - NaarMatrix"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Repeats full exchange passes over rows 1 to bsnL until a pass swaps nothing, comparing
    ''' column 1 as text. Each swap moves all 20 text columns and both 366-day rows, so a row's day
    ''' values stay with its BSN.
    ''' </summary>
    Private Sub SorteerMatrix()
        Try
            Fase = 10
            Dim BsnB(20) As String
            Dim BsnVlgT(366) As Double
            Dim aas As Boolean = True
            Do While aas = True
                aas = False
                For J = 1 To bsnL - 1
                    For K = J + 1 To bsnL
                        If Bsn(K, 1) < Bsn(J, 1) Then
                            For I = 1 To 20
                                BsnB(I) = Bsn(J, I)
                                Bsn(J, I) = Bsn(K, I)
                                Bsn(K, I) = BsnB(I)
                            Next

                            For I = 1 To 366
                                BsnVlgT(I) = BsnT(J, I)
                                BsnT(J, I) = BsnT(K, I)
                                BsnT(K, I) = BsnVlgT(I)
                            Next
                            For I = 1 To 366
                                BsnVlgT(I) = BsnN(J, I)
                                BsnN(J, I) = BsnN(K, I)
                                BsnN(K, I) = BsnVlgT(I)
                            Next
                            aas = True

                        End If
                    Next
                Next
            Loop

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - SorteerMatrix"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Writes one Tot row per distinct BSN over all Bsn rows, summing the hours of that person over
    ''' all employers. From the day grid it derives the average contract hours per week, and from
    ''' the hour totals the percentage by which verlofuren exceed contract hours.
    ''' </summary>
    Private Sub TelAlleBsn()
        Try
            Fase = 20

            totL = 0
            ' Only columns 1 to 8 of rows 0 to 9000 are cleared.
            For J = 0 To 9000

                For Kx = 1 To 8
                    Tot(J, Kx) = ""
                Next

            Next

            Fase = 300
            Dim BsnLst(9000) As String
            Dim BsnLstLaatste As Integer = 0
            BsnLstLaatste += 1
            ' Row 1 is taken before the loop, so even with bsnL at 0 one Tot row is produced for
            ' Bsn(1, 1). Later BSNs are added in first-seen order, which is sorted order after
            ' SorteerMatrix.
            BsnLst(BsnLstLaatste) = Bsn(1, 1)
            For J = 2 To bsnL
                Dim BsnGevonden As Boolean = False
                For K = 1 To BsnLstLaatste
                    If BsnLst(K) = Bsn(J, 1) Then
                        BsnGevonden = True
                        Exit For
                    End If
                Next
                If BsnGevonden = False Then
                    BsnLstLaatste += 1
                    BsnLst(BsnLstLaatste) = Bsn(J, 1)
                End If
            Next

            Fase = 30

            For J = 1 To BsnLstLaatste


                totL += 1
                Tot(totL, 1) = BsnLst(J)
                Dim SomRefUren As Double = 0
                Dim SomUren As Double = 0
                Dim SomLoon As Double = 0
                Dim SomUrenPeriode As Double = 0

                Dim SomUitzU As Double = 0
                Dim SomTvuWw As Double = 0
                Dim SomTvuWwr As Double = 0

                Dim SomG(366) As Double
                Dim SomAant(366) As Double

                Fase = 40
                For K = 1 To bsnL
                    Fase = 50

                    If Bsn(K, 1) = BsnLst(J) Then
                        Fase = 60
                        ' Column 6 is CtrctUrenPWkLg, 19 CtrctUrenPWkAll, 18 Weging, 7 AantVerlU,
                        ' 17 AantUitzU and 8 PrAWfV. SomUren is summed but not written to Tot.
                        SomRefUren = SomRefUren + Val(Bsn(K, 6).Replace(",", "."))
                        SomTvuWwr = SomTvuWwr + Val(Bsn(K, 19).Replace(",", "."))
                        SomUren = SomUren + Val(Bsn(K, 18).Replace(",", "."))
                        SomUrenPeriode = SomUrenPeriode + Val(Bsn(K, 7).Replace(",", "."))
                        SomUitzU = SomUitzU + Val(Bsn(K, 17).Replace(",", "."))
                        SomLoon = SomLoon + Val(Bsn(K, 8).Replace(",", "."))
                        For KK = 1 To 366
                            SomG(KK) += BsnT(K, KK)
                            SomAant(KK) += BsnN(K, KK)
                        Next
                    End If
                    Fase = 99
                Next

                Fase = 210
                Tot(totL, 8) = FormatNumber(SomRefUren, 2, False, False, False)
                Tot(totL, 9) = FormatNumber(SomTvuWwr, 2, False, False, False)
                Tot(totL, 3) = FormatNumber(SomUrenPeriode, 2, False, False, False)
                Tot(totL, 4) = FormatNumber(SomUitzU, 2, False, False, False)
                Tot(totL, 5) = FormatNumber(SomLoon, 2, False, False, False)
                Fase = 220

                If Tot(totL, 1) = "111222333" Then
                    Fase = 211
                End If

                ' The weekly figures are only computed with wage above 0 and more verlofuren than
                ' AantUitzU; otherwise columns 2, 6, 7 and 10 stay empty.
                If SomLoon > 0 And SomUrenPeriode > SomUitzU Then
                    Dim GewUren As Double = 0

                    Dim GewWkn As Double = 0
                    Dim SomDagenAnt As Double = 0
                    ' Counts days on which any row for this BSN had contract hours; the grid only
                    ' holds days from relations with a wage and contract hours above 0.
                    For KK = 1 To 366
                        If SomAant(KK) > 0 Then SomDagenAnt += 1
                    Next
                    Tot(totL, 10) = FormatNumber(SomDagenAnt, 0, False, False, False)
                    GewWkn = SomDagenAnt / 7
                    SomTvuWw = SomRefUren
                    Tot(totL, 2) = FormatNumber(SomTvuWw, 2, False, False, False)
                    If GewWkn > 0 Then
                        Fase = 220
                        GewUren = (SomTvuWw / GewWkn)
                        ' Any fraction over 0.01 rounds up, otherwise down. 1300 hours over 365
                        ' days (52.14 weeks) gives 24.93, stored as 25; 20.005 becomes 20.
                        If GewUren - Math.Floor(GewUren) > 0.01 Then
                            GewUren = Math.Ceiling(GewUren)
                        Else
                            GewUren = Math.Floor(GewUren)
                        End If
                    End If
                    Fase = 310
                    ' The percentage is only computed for averages between 0 and 35 hours. It is
                    ' floor(verlofuren / CtrctUrenPWkAll × 100 − 100), so 1560 hours against 1300
                    ' gives 20.
                    If GewUren < 35 And GewUren > 0 Then
                        Dim Pct As Double = Math.Floor((SomUrenPeriode / SomTvuWwr) * 100 - 100)
                        Tot(totL, 7) = FormatNumber(Pct, 0, False, False, False)
                    End If
                    Fase = 320
                    If GewUren > 0 Then
                        Tot(totL, 6) = FormatNumber(GewUren, 0, False, False, False)

                    End If
                End If


            Next

        Catch ex As Exception
            ErModule = "WabJaar - FrmLog2 - TelAlleBsn"
            ErPres()
        End Try
    End Sub


End Class
