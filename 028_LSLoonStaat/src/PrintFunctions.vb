Imports SelnoDor
Imports SelnoDor.GeneralFunctions

''' <summary>
''' Each routine looks up a table by name in a C1PrintDocument and writes formatted text into its
''' cells row by row, starting at row 1. Row 0 is never written, so it keeps whatever the report
''' template holds. MMteller is raised as rows are written.
''' </summary>
Module PrintFunctions

    ''' <summary>
    ''' One ReportFunctions instance serves every fill in this module. It is used here only to look
    ''' up tables by name.
    ''' </summary>
    Private reportHelper As New ReportFunctions

    ''' <summary>
    ''' Writes one row per entry of list: period, date, days and the wage, tax and net columns 3 to
    ''' 12.
    ''' </summary>
    Public Sub FillTableRangeLogiSalLoonStaat(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWettelijkeLoonStaat))

        ' The table reference is a local, so each call looks its table up again and keeps nothing
        ' from an earlier call. It stays Nothing until the lookup below assigns it.
        Dim table As C1.C1Preview.RenderTable = Nothing

        ' rijNr is the row the current entry goes to. It starts at 1 and grows by exactly one per
        ' entry, so entry k of the list (counting from 0) lands on row k + 1. Twelve entries fill
        ' rows 1 to 12, and the last entry always sits on the row equal to the list's count.
        Dim rijNr As Integer = 1
        ' The lookup sits inside the Try as well. An exception thrown while finding the table is
        ' therefore handled by the same catch as one thrown while writing cells.
        Try
            ' The lookup goes through the module's shared reportHelper, passing the document and
            ' the name unchanged. Nothing else in this routine depends on that instance.
            table = reportHelper.FindTable(report, tableName)
            ' If FindTable returns Nothing, the fill ends silently: nothing is written, no error
            ' is reported, and MMteller is unchanged.
            If table Is Nothing Then Exit Sub
            ' Entries are written in list order, one row each. An empty list writes no cells and
            ' adds nothing to MMteller. A list that is Nothing makes the For Each throw, and the
            ' catch below handles it.
            For Each item As objWettelijkeLoonStaat In list
                With table
                    ' Period and date are assigned straight to the cell text without number
                    ' formatting, so they show exactly as their values convert to text.
                    .Cells(rijNr, 0).Text = item.periode
                    .Cells(rijNr, 1).Text = item.datum
                    ' Days print with no decimals and amounts with two, without thousands grouping
                    ' and without parentheses for negatives. For example, 1234.5 gives "1234.50",
                    ' -3 gives "-3.00" and 21.4 days gives "21". The decimal separator follows the
                    ' current culture.
                    .Cells(rijNr, 2).Text = FormatNumber(item.dagen, 0, True, False, False)
                    ' Columns 3 to 12 share one format: two decimals with the leading zero kept,
                    ' so 0.5 prints "0.50" rather than ".50". Each value is rounded on its own for
                    ' display, because nothing is summed in this routine.
                    .Cells(rijNr, 3).Text = FormatNumber(item.grondSlagLoon, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.loonGewoon, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.loonBijzonder, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(item.overig, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(item.svwLoon, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(item.lhLoon, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(item.loonHeffing, 2, True, False, False)
                    .Cells(rijNr, 10).Text = FormatNumber(item.inhouding, 2, True, False, False)
                    .Cells(rijNr, 11).Text = FormatNumber(item.netto, 2, True, False, False)
                    ' Column 12 is the highest index written here, so each entry spans thirteen
                    ' columns, 0 to 12.
                    .Cells(rijNr, 12).Text = FormatNumber(item.arbeidsKorting, 2, True, False, False)
                End With
                ' The row advances only after all thirteen cells are set. A row that fails halfway
                ' is therefore not counted, and after a failure MMteller reflects only completed
                ' rows.
                rijNr += 1
                ' MMteller grows by 6 for every row written here.
                MMteller += 6
            Next
        Catch ex As Exception
            ' The exception is caught and not rethrown, so rows written before the failure stay in
            ' the table and the caller gets no signal. ErModule names this routine for ErPres, and
            ' ex itself is not passed on.
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLogiSalLoonStaat"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee with the chosen block of ten employer deductions, taken from the
    ''' employee's last entry. Then it writes a spacer row and a totals row for that block.
    ''' </summary>
    Public Sub FillTableRangeInhoudingenWgTotalen(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer), inhoudingTeller As Integer)

        ' The table is found afresh on every call and is held only in this local.
        Dim table As C1.C1Preview.RenderTable = Nothing

        ' rijNr moves one row per employee, then one more for the spacer. With three employees,
        ' the detail rows are 1 to 3, the spacer goes on row 4 and the totals on row 5.
        Dim rijNr As Integer = 1
        ' teller is recomputed for each employee as that employee's own last index. It is not
        ' carried from one employee to the next.
        Dim teller As Integer
        ' There are thirty running totals, one per deduction number, and iWgN collects
        ' inhoudingNWg. As Doubles they start at zero. In one call only the ten of the chosen
        ' block can grow, while the other twenty stay zero and are never printed.
        Dim iWg1 As Double
        Dim iWg2 As Double
        Dim iWg3 As Double
        Dim iWg4 As Double
        Dim iWg5 As Double
        Dim iWg6 As Double
        Dim iWg7 As Double
        Dim iWg8 As Double
        Dim iWg9 As Double
        Dim iWg10 As Double
        Dim iWg11 As Double
        Dim iWg12 As Double
        Dim iWg13 As Double
        Dim iWg14 As Double
        Dim iWg15 As Double
        Dim iWg16 As Double
        Dim iWg17 As Double
        Dim iWg18 As Double
        Dim iWg19 As Double
        Dim iWg20 As Double
        Dim iWg21 As Double
        Dim iWg22 As Double
        Dim iWg23 As Double
        Dim iWg24 As Double
        Dim iWg25 As Double
        Dim iWg26 As Double
        Dim iWg27 As Double
        Dim iWg28 As Double
        Dim iWg29 As Double
        Dim iWg30 As Double
        ' One Try covers the lookup, the detail rows and the totals row, so a failure at any point
        ' stops every step after it.
        Try
            ' When the lookup gives Nothing, the routine leaves before any row is written, so
            ' neither the spacer nor the totals row appears.
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Employees are written in list order. An empty employee list still produces the
            ' spacer on row 1 and the totals row on row 2. For a block of 0, 1 or 2, every total
            ' in that row prints as "0.00".
            For Each werkNemer As objWerkNemer In list
                ' The employee's figures come from the last entry of listInhoudingenWg. An empty
                ' list gives index -1, which throws. The catch then ends the whole fill, so later
                ' employees and the totals row are not written.
                teller = werkNemer.listInhoudingenWg.Count - 1
                With table
                    ' The name goes in column 0 before the block choice, so it appears for every
                    ' employee whatever inhoudingTeller holds.
                    .Cells(rijNr, 0).Text = werkNemer.volledigeNaam
                    ' inhoudingTeller picks which block of ten deductions fills columns 1 to 10: 0
                    ' gives deductions 1-10, 1 gives 11-20 and 2 gives 21-30. Any other value
                    ' leaves those columns empty, while the name is still written and the row
                    ' still advances. Only the chosen block is added to the running totals.
                    Select Case inhoudingTeller
                        ' "Case = 0" compares inhoudingTeller with 0 in the same way as "Case 0".
                        ' Every cell below reads listInhoudingenWg(teller) again, and all of them
                        ' reach the same last entry.
                        Case = 0
                            .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding1Wg, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding2Wg, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding3Wg, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding4Wg, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding5Wg, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding6Wg, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding7Wg, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding8Wg, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding9Wg, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding10Wg, 2, True, False, False)
                            ' Totals add the unrounded Doubles, and rounding to two decimals
                            ' happens only when printing. Three rows of 0.004 each print "0.00",
                            ' but their total prints "0.01".
                            iWg1 += werkNemer.listInhoudingenWg(teller).inhouding1Wg
                            iWg2 += werkNemer.listInhoudingenWg(teller).inhouding2Wg
                            iWg3 += werkNemer.listInhoudingenWg(teller).inhouding3Wg
                            iWg4 += werkNemer.listInhoudingenWg(teller).inhouding4Wg
                            iWg5 += werkNemer.listInhoudingenWg(teller).inhouding5Wg
                            iWg6 += werkNemer.listInhoudingenWg(teller).inhouding6Wg
                            iWg7 += werkNemer.listInhoudingenWg(teller).inhouding7Wg
                            iWg8 += werkNemer.listInhoudingenWg(teller).inhouding8Wg
                            iWg9 += werkNemer.listInhoudingenWg(teller).inhouding9Wg
                            iWg10 += werkNemer.listInhoudingenWg(teller).inhouding10Wg
                        ' The same ten columns 1 to 10 now carry deductions 11 to 20. A column's
                        ' meaning therefore depends on inhoudingTeller, and this block's totals
                        ' collect in iWg11 to iWg20.
                        Case = 1
                            .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding11Wg, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding12Wg, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding13Wg, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding14Wg, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding15Wg, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding16Wg, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding17Wg, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding18Wg, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding19Wg, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding20Wg, 2, True, False, False)
                            iWg11 += werkNemer.listInhoudingenWg(teller).inhouding11Wg
                            iWg12 += werkNemer.listInhoudingenWg(teller).inhouding12Wg
                            iWg13 += werkNemer.listInhoudingenWg(teller).inhouding13Wg
                            iWg14 += werkNemer.listInhoudingenWg(teller).inhouding14Wg
                            iWg15 += werkNemer.listInhoudingenWg(teller).inhouding15Wg
                            iWg16 += werkNemer.listInhoudingenWg(teller).inhouding16Wg
                            iWg17 += werkNemer.listInhoudingenWg(teller).inhouding17Wg
                            iWg18 += werkNemer.listInhoudingenWg(teller).inhouding18Wg
                            iWg19 += werkNemer.listInhoudingenWg(teller).inhouding19Wg
                            iWg20 += werkNemer.listInhoudingenWg(teller).inhouding20Wg
                        ' The third block puts deductions 21 to 30 into columns 1 to 10, with
                        ' totals in iWg21 to iWg30.
                        Case = 2
                            .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding21Wg, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding22Wg, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding23Wg, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding24Wg, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding25Wg, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding26Wg, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding27Wg, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding28Wg, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding29Wg, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listInhoudingenWg(teller).inhouding30Wg, 2, True, False, False)
                            iWg21 += werkNemer.listInhoudingenWg(teller).inhouding21Wg
                            iWg22 += werkNemer.listInhoudingenWg(teller).inhouding22Wg
                            iWg23 += werkNemer.listInhoudingenWg(teller).inhouding23Wg
                            iWg24 += werkNemer.listInhoudingenWg(teller).inhouding24Wg
                            iWg25 += werkNemer.listInhoudingenWg(teller).inhouding25Wg
                            iWg26 += werkNemer.listInhoudingenWg(teller).inhouding26Wg
                            iWg27 += werkNemer.listInhoudingenWg(teller).inhouding27Wg
                            iWg28 += werkNemer.listInhoudingenWg(teller).inhouding28Wg
                            iWg29 += werkNemer.listInhoudingenWg(teller).inhouding29Wg
                            iWg30 += werkNemer.listInhoudingenWg(teller).inhouding30Wg
                    End Select
                End With
                ' The row advances once per employee whatever the block choice, so an unknown
                ' inhoudingTeller still gives one name-only row per employee.
                rijNr += 1
                ' MMteller gets six per employee row here, plus six each for the spacer and the
                ' totals row further down. Three employees therefore add 30 in all.
                MMteller += 6
            Next
            ' A row holding a single space separates the employee rows from the totals row.
            table.Cells(rijNr, 0).Text = " "
            ' The spacer row is counted in MMteller just like a detail row.
            rijNr += 1
            MMteller += 6
            ' "Totaal" goes in column 0 of the row after the spacer, whatever inhoudingTeller
            ' holds.
            table.Cells(rijNr, 0).Text = "Totaal"
            ' The totals row follows the same block choice as the detail rows. With any other
            ' inhoudingTeller it shows only the "Totaal" label.
            Select Case inhoudingTeller
                ' The totals are printed from the summed Doubles with the same two-decimal format
                ' as the detail cells, so they can differ from a sum of the printed values.
                Case 0
                    table.Cells(rijNr, 1).Text = FormatNumber(iWg1, 2, True, False, False)
                    table.Cells(rijNr, 2).Text = FormatNumber(iWg2, 2, True, False, False)
                    table.Cells(rijNr, 3).Text = FormatNumber(iWg3, 2, True, False, False)
                    table.Cells(rijNr, 4).Text = FormatNumber(iWg4, 2, True, False, False)
                    table.Cells(rijNr, 5).Text = FormatNumber(iWg5, 2, True, False, False)
                    table.Cells(rijNr, 6).Text = FormatNumber(iWg6, 2, True, False, False)
                    table.Cells(rijNr, 7).Text = FormatNumber(iWg7, 2, True, False, False)
                    table.Cells(rijNr, 8).Text = FormatNumber(iWg8, 2, True, False, False)
                    table.Cells(rijNr, 9).Text = FormatNumber(iWg9, 2, True, False, False)
                    table.Cells(rijNr, 10).Text = FormatNumber(iWg10, 2, True, False, False)
                Case 1
                    table.Cells(rijNr, 1).Text = FormatNumber(iWg11, 2, True, False, False)
                    table.Cells(rijNr, 2).Text = FormatNumber(iWg12, 2, True, False, False)
                    table.Cells(rijNr, 3).Text = FormatNumber(iWg13, 2, True, False, False)
                    table.Cells(rijNr, 4).Text = FormatNumber(iWg14, 2, True, False, False)
                    table.Cells(rijNr, 5).Text = FormatNumber(iWg15, 2, True, False, False)
                    table.Cells(rijNr, 6).Text = FormatNumber(iWg16, 2, True, False, False)
                    table.Cells(rijNr, 7).Text = FormatNumber(iWg17, 2, True, False, False)
                    table.Cells(rijNr, 8).Text = FormatNumber(iWg18, 2, True, False, False)
                    table.Cells(rijNr, 9).Text = FormatNumber(iWg19, 2, True, False, False)
                    table.Cells(rijNr, 10).Text = FormatNumber(iWg20, 2, True, False, False)
                Case 2
                    table.Cells(rijNr, 1).Text = FormatNumber(iWg21, 2, True, False, False)
                    table.Cells(rijNr, 2).Text = FormatNumber(iWg22, 2, True, False, False)
                    table.Cells(rijNr, 3).Text = FormatNumber(iWg23, 2, True, False, False)
                    table.Cells(rijNr, 4).Text = FormatNumber(iWg24, 2, True, False, False)
                    table.Cells(rijNr, 5).Text = FormatNumber(iWg25, 2, True, False, False)
                    table.Cells(rijNr, 6).Text = FormatNumber(iWg26, 2, True, False, False)
                    table.Cells(rijNr, 7).Text = FormatNumber(iWg27, 2, True, False, False)
                    table.Cells(rijNr, 8).Text = FormatNumber(iWg28, 2, True, False, False)
                    table.Cells(rijNr, 9).Text = FormatNumber(iWg29, 2, True, False, False)
                    table.Cells(rijNr, 10).Text = FormatNumber(iWg30, 2, True, False, False)
            End Select
            ' This last addition counts the totals row itself.
            MMteller += 6
        Catch ex As Exception
            ' On failure, the running totals are lost with the locals. A totals row exists only if
            ' the loop and the spacer finished first.
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeInhoudingenWgTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee with the chosen block of ten employee deductions, taken from the
    ''' employee's last entry. Then it writes a spacer row and a totals row for that block.
    ''' </summary>
    Public Sub FillTableRangeInhoudingenWnTotalen(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer), inhoudingTeller As Integer)

        Dim table As C1.C1Preview.RenderTable = Nothing

        ' The layout matches the employer variant: detail rows from row 1, then a spacer, then a
        ' totals row.
        Dim rijNr As Integer = 1
        ' teller starts at 0 but is overwritten for each employee before it is used.
        Dim teller As Integer = 0
        ' iWn1 to iWn30 pair with inhouding1Wn to inhouding30Wn. In one call only the chosen block
        ' of ten grows, and the rest stay zero.
        Dim iWn1 As Double
        Dim iWn2 As Double
        Dim iWn3 As Double
        Dim iWn4 As Double
        Dim iWn5 As Double
        Dim iWn6 As Double
        Dim iWn7 As Double
        Dim iWn8 As Double
        Dim iWn9 As Double
        Dim iWn10 As Double
        Dim iWn11 As Double
        Dim iWn12 As Double
        Dim iWn13 As Double
        Dim iWn14 As Double
        Dim iWn15 As Double
        Dim iWn16 As Double
        Dim iWn17 As Double
        Dim iWn18 As Double
        Dim iWn19 As Double
        Dim iWn20 As Double
        Dim iWn21 As Double
        Dim iWn22 As Double
        Dim iWn23 As Double
        Dim iWn24 As Double
        Dim iWn25 As Double
        Dim iWn26 As Double
        Dim iWn27 As Double
        Dim iWn28 As Double
        Dim iWn29 As Double
        Dim iWn30 As Double
        Try
            ' Fase is set before each step, so after a failure it holds the last step reached.
            Fase = 3
            ' Fase 3 marks the lookup. If the table is not found, the routine returns with Fase
            ' still at 3.
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Fase 6 means the table was found and the loop is about to start. With an empty
            ' employee list, Fase goes from 6 straight to 41.
            Fase = 6
            For Each werkNemer As objWerkNemer In list
                ' Fase 9 is the first step for each employee, so a failure while reading the entry
                ' count leaves 9.
                Fase = 9
                ' The employee's figures come from the last entry of listInhoudingenWn. An empty
                ' list gives index -1, which throws, and the catch ends the fill before the totals
                ' row.
                teller = werkNemer.listInhoudingenWn.Count - 1
                ' Fase 12 means the index was computed. ErBnaam is set right after it.
                Fase = 12
                ' ErBnaam carries the index of the entry in use, offset by 10000. For example, 5
                ' entries give teller 4 and "10004", and an empty list gives -1 and "9999".
                ErBnaam = (10000 + teller).ToString
                With table
                    ' The name is written before the block choice, so it shows even when
                    ' inhoudingTeller is outside 0 to 2.
                    .Cells(rijNr, 0).Text = werkNemer.volledigeNaam
                    ' inhoudingTeller 0, 1 or 2 selects deductions 1-10, 11-20 or 21-30 for
                    ' columns 1 to 10. Any other value leaves them empty and adds nothing to the
                    ' totals.
                    Select Case inhoudingTeller
                        Case = 0
                            ' Fase 15, 18 or 21 records which block was being written. A failure
                            ' inside one block can then be told apart from one inside another.
                            Fase = 15
                            .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding1Wn, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding2Wn, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding3Wn, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding4Wn, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding5Wn, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding6Wn, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding7Wn, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding8Wn, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding9Wn, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding10Wn, 2, True, False, False)
                            iWn1 += werkNemer.listInhoudingenWn(teller).inhouding1Wn
                            iWn2 += werkNemer.listInhoudingenWn(teller).inhouding2Wn
                            iWn3 += werkNemer.listInhoudingenWn(teller).inhouding3Wn
                            iWn4 += werkNemer.listInhoudingenWn(teller).inhouding4Wn
                            iWn5 += werkNemer.listInhoudingenWn(teller).inhouding5Wn
                            iWn6 += werkNemer.listInhoudingenWn(teller).inhouding6Wn
                            iWn7 += werkNemer.listInhoudingenWn(teller).inhouding7Wn
                            iWn8 += werkNemer.listInhoudingenWn(teller).inhouding8Wn
                            iWn9 += werkNemer.listInhoudingenWn(teller).inhouding9Wn
                            iWn10 += werkNemer.listInhoudingenWn(teller).inhouding10Wn
                        Case = 1
                            Fase = 18
                            .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding11Wn, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding12Wn, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding13Wn, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding14Wn, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding15Wn, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding16Wn, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding17Wn, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding18Wn, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding19Wn, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding20Wn, 2, True, False, False)
                            iWn11 += werkNemer.listInhoudingenWn(teller).inhouding11Wn
                            iWn12 += werkNemer.listInhoudingenWn(teller).inhouding12Wn
                            iWn13 += werkNemer.listInhoudingenWn(teller).inhouding13Wn
                            iWn14 += werkNemer.listInhoudingenWn(teller).inhouding14Wn
                            iWn15 += werkNemer.listInhoudingenWn(teller).inhouding15Wn
                            iWn16 += werkNemer.listInhoudingenWn(teller).inhouding16Wn
                            iWn17 += werkNemer.listInhoudingenWn(teller).inhouding17Wn
                            iWn18 += werkNemer.listInhoudingenWn(teller).inhouding18Wn
                            iWn19 += werkNemer.listInhoudingenWn(teller).inhouding19Wn
                            iWn20 += werkNemer.listInhoudingenWn(teller).inhouding20Wn
                        Case = 2
                            Fase = 21
                            .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding21Wn, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding22Wn, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding23Wn, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding24Wn, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding25Wn, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding26Wn, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding27Wn, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding28Wn, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding29Wn, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listInhoudingenWn(teller).inhouding30Wn, 2, True, False, False)
                            iWn21 += werkNemer.listInhoudingenWn(teller).inhouding21Wn
                            iWn22 += werkNemer.listInhoudingenWn(teller).inhouding22Wn
                            iWn23 += werkNemer.listInhoudingenWn(teller).inhouding23Wn
                            iWn24 += werkNemer.listInhoudingenWn(teller).inhouding24Wn
                            iWn25 += werkNemer.listInhoudingenWn(teller).inhouding25Wn
                            iWn26 += werkNemer.listInhoudingenWn(teller).inhouding26Wn
                            iWn27 += werkNemer.listInhoudingenWn(teller).inhouding27Wn
                            iWn28 += werkNemer.listInhoudingenWn(teller).inhouding28Wn
                            iWn29 += werkNemer.listInhoudingenWn(teller).inhouding29Wn
                            iWn30 += werkNemer.listInhoudingenWn(teller).inhouding30Wn
                    End Select
                End With
                ' Fase 31 means this employee's row is complete.
                Fase = 31
                rijNr += 1
                MMteller += 6
            Next
            ' Fase 41 marks the spacer step after all employees.
            Fase = 41
            ' No MMteller addition follows this spacer, unlike in the employer variant. This
            ' routine adds 6 per employee plus 6 for the totals row, so three employees add 24.
            table.Cells(rijNr, 0).Text = " "
            rijNr += 1
            ' Fase 43 marks the "Totaal" label.
            Fase = 43
            table.Cells(rijNr, 0).Text = "Totaal"
            ' The totals row uses the same block as the detail rows. Any other inhoudingTeller
            ' leaves only the "Totaal" label.
            Select Case inhoudingTeller
                Case = 0
                    ' Fase 46, 49 or 52 marks which block of totals is being written.
                    Fase = 46
                    table.Cells(rijNr, 1).Text = FormatNumber(iWn1, 2, True, False, False)
                    table.Cells(rijNr, 2).Text = FormatNumber(iWn2, 2, True, False, False)
                    table.Cells(rijNr, 3).Text = FormatNumber(iWn3, 2, True, False, False)
                    table.Cells(rijNr, 4).Text = FormatNumber(iWn4, 2, True, False, False)
                    table.Cells(rijNr, 5).Text = FormatNumber(iWn5, 2, True, False, False)
                    table.Cells(rijNr, 6).Text = FormatNumber(iWn6, 2, True, False, False)
                    table.Cells(rijNr, 7).Text = FormatNumber(iWn7, 2, True, False, False)
                    table.Cells(rijNr, 8).Text = FormatNumber(iWn8, 2, True, False, False)
                    table.Cells(rijNr, 9).Text = FormatNumber(iWn9, 2, True, False, False)
                    table.Cells(rijNr, 10).Text = FormatNumber(iWn10, 2, True, False, False)
                Case = 1
                    Fase = 49
                    table.Cells(rijNr, 1).Text = FormatNumber(iWn11, 2, True, False, False)
                    table.Cells(rijNr, 2).Text = FormatNumber(iWn12, 2, True, False, False)
                    table.Cells(rijNr, 3).Text = FormatNumber(iWn13, 2, True, False, False)
                    table.Cells(rijNr, 4).Text = FormatNumber(iWn14, 2, True, False, False)
                    table.Cells(rijNr, 5).Text = FormatNumber(iWn15, 2, True, False, False)
                    table.Cells(rijNr, 6).Text = FormatNumber(iWn16, 2, True, False, False)
                    table.Cells(rijNr, 7).Text = FormatNumber(iWn17, 2, True, False, False)
                    table.Cells(rijNr, 8).Text = FormatNumber(iWn18, 2, True, False, False)
                    table.Cells(rijNr, 9).Text = FormatNumber(iWn19, 2, True, False, False)
                    table.Cells(rijNr, 10).Text = FormatNumber(iWn20, 2, True, False, False)
                Case = 2
                    Fase = 52
                    table.Cells(rijNr, 1).Text = FormatNumber(iWn21, 2, True, False, False)
                    table.Cells(rijNr, 2).Text = FormatNumber(iWn22, 2, True, False, False)
                    table.Cells(rijNr, 3).Text = FormatNumber(iWn23, 2, True, False, False)
                    table.Cells(rijNr, 4).Text = FormatNumber(iWn24, 2, True, False, False)
                    table.Cells(rijNr, 5).Text = FormatNumber(iWn25, 2, True, False, False)
                    table.Cells(rijNr, 6).Text = FormatNumber(iWn26, 2, True, False, False)
                    table.Cells(rijNr, 7).Text = FormatNumber(iWn27, 2, True, False, False)
                    table.Cells(rijNr, 8).Text = FormatNumber(iWn28, 2, True, False, False)
                    table.Cells(rijNr, 9).Text = FormatNumber(iWn29, 2, True, False, False)
                    table.Cells(rijNr, 10).Text = FormatNumber(iWn30, 2, True, False, False)
            End Select
            ' Fase 55 precedes the last MMteller addition, for the totals row.
            Fase = 55
            MMteller += 6
            ' Fase 99 is reached only when every step succeeded. After a normal return Fase holds
            ' 99, while an early return for a missing table leaves 3.
            Fase = 99
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeInhoudingenWnTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee with department, sick days, cost price, hours, contract hours
    ''' and part-time factor, taken from the last entry of listDiversen. Then it writes a spacer row
    ''' and a totals row.
    ''' </summary>
    Public Sub FillTableRangeDiversenTotalen(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer))

        ' The table is declared without an initializer and is assigned only by the lookup, before
        ' any use.
        Dim table As C1.C1Preview.RenderTable
        Dim rijNr As Integer = 1
        Dim teller As Integer
        ' There are seven running totals, one per numeric column. Each is fed only from the
        ' employee's last entry.
        Dim iziekteDagen As Double
        Dim ikostPrijs As Double
        Dim iuren As Double
        Dim inormUren As Double
        Dim ioverUren As Double
        Dim icontractUren As Double
        Dim ipartTimeFactor As Double
        ' afdeling holds the department text for the current employee. It is found by a scan over
        ' all entries, not taken from the last one.
        Dim afdeling As String = ""
        ' myDiversen holds the entry the department scan is examining.
        Dim myDiversen As objLoonStaatDiversen
        Try
            ' Fase and ErBnaam are reset first, so a value left by earlier code is not reported
            ' for a failure here.
            Fase = 0
            ErBnaam = ""
            Fase = 3
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Fase 6 means the table was found and the employee loop begins.
            Fase = 6
            For Each werkNemer As objWerkNemer In list
                Fase = 9
                ' ErBnaam names the employee number, so a failure can be tied to one employee.
                ' Fase marks the step reached.
                ErBnaam = "Werknemer " & werkNemer.nummer
                ' The department is reset for each employee. An employee whose entries all lack a
                ' department gets an empty cell instead of the previous employee's department.
                afdeling = ""
                ' The scan covers every entry, not only the last. With an empty list the range 0
                ' To -1 runs no times, and afdeling stays empty.
                For iDiv = 0 To werkNemer.listDiversen.Count - 1
                    myDiversen = werkNemer.listDiversen(iDiv)
                    ' Comparing a String with Nothing treats Nothing as an empty string, so
                    ' entries with an empty department are skipped as well. The last non-empty
                    ' department in the list is the one printed.
                    If myDiversen.afdeling <> Nothing Then
                        ' Later entries overwrite earlier ones. Departments "A", empty, "B" in
                        ' that order give "B", and "A", "B", empty give "B" as well.
                        afdeling = myDiversen.afdeling
                        Dim leefijd As String = CStr(myDiversen.leefijd)
                    End If
                Next
                ' Fase 21 marks the step that picks the last entry.
                Fase = 21
                ' The figures come from the last entry of listDiversen. With an empty list, the
                ' name and department are written first, then index -1 throws and the catch ends
                ' the fill.
                teller = werkNemer.listDiversen.Count - 1
                With table
                    ' Fase 24 marks the cell writes for this employee.
                    Fase = 24
                    .Cells(rijNr, 0).Text = werkNemer.volledigeNaam
                    .Cells(rijNr, 1).Text = afdeling
                    ' Column 2 is blanked on every employee row, while the totals row below leaves
                    ' columns 1 and 2 unset.
                    .Cells(rijNr, 2).Text = ""
                    ' Each figure comes from the last entry. An employee with several periods
                    ' shows only the last one's values, even when the department came from an
                    ' earlier entry.
                    .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listDiversen(teller).ziekteDagen, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listDiversen(teller).kostPrijs, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listDiversen(teller).uren, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listDiversen(teller).normUren, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listDiversen(teller).overUren, 2, True, False, False)
                    ' Cells are addressed by index, so writing column 9 before column 8 does not
                    ' affect the layout.
                    .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listDiversen(teller).partTimeFactor, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listDiversen(teller).Contracturen, 2, True, False, False)
                    ' Fase 27 marks the additions to the running totals, which happen only after
                    ' all of this row's cells were written.
                    Fase = 27
                    ' The totals add the unrounded values, while each detail cell shows its own
                    ' value rounded to two decimals.
                    iziekteDagen += werkNemer.listDiversen(teller).ziekteDagen
                    ikostPrijs += werkNemer.listDiversen(teller).kostPrijs
                    iuren += werkNemer.listDiversen(teller).uren
                    inormUren += werkNemer.listDiversen(teller).normUren
                    ioverUren += werkNemer.listDiversen(teller).overUren
                    ' Part-time factors are summed like the other columns. For example, 0.5 and
                    ' 0.8 give a total of "1.30".
                    ipartTimeFactor += werkNemer.listDiversen(teller).partTimeFactor
                    icontractUren += werkNemer.listDiversen(teller).Contracturen
                End With
                ' Each employee takes one row and adds 6 to MMteller.
                rijNr += 1
                MMteller += 6
            Next
            ' Fase 31 marks the spacer step.
            Fase = 31
            table.Cells(rijNr, 0).Text = " "
            rijNr += 1
            ' Here the spacer row is counted in MMteller as well.
            MMteller += 6
            ' Fase 34 marks the totals row.
            Fase = 34
            table.Cells(rijNr, 0).Text = "Totaal"
            ' The totals fill columns 3 to 9 in the same order as the detail rows, with contract
            ' hours in column 8 and the part-time factor in column 9. Three employees give detail
            ' rows 1 to 3, the spacer on row 4 and the totals on row 5.
            table.Cells(rijNr, 3).Text = FormatNumber(iziekteDagen, 2, True, False, False)
            table.Cells(rijNr, 4).Text = FormatNumber(ikostPrijs, 2, True, False, False)
            table.Cells(rijNr, 5).Text = FormatNumber(iuren, 2, True, False, False)
            table.Cells(rijNr, 6).Text = FormatNumber(inormUren, 2, True, False, False)
            table.Cells(rijNr, 7).Text = FormatNumber(ioverUren, 2, True, False, False)
            table.Cells(rijNr, 8).Text = FormatNumber(icontractUren, 2, True, False, False)
            table.Cells(rijNr, 9).Text = FormatNumber(ipartTimeFactor, 2, True, False, False)
            ' Across the routine, MMteller grows by 6 times the number of employees plus 12.
            MMteller += 6
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeDiversenTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee with the nine reservation releases from the employee's last
    ''' entry, followed directly by a totals row.
    ''' </summary>
    Public Sub FillTableRangeReserveringenTotalen(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer))

        Dim table As C1.C1Preview.RenderTable
        Dim rijNr As Integer = 1
        ' iRes1 to iRes9 sum ReserveringVrijVal1 to ReserveringVrijVal9 from each employee's last
        ' entry. Employees without entries add nothing.
        Dim iRes1 As Double
        Dim iRes2 As Double
        Dim iRes3 As Double
        Dim iRes4 As Double
        Dim iRes5 As Double
        Dim iRes6 As Double
        Dim iRes7 As Double
        Dim iRes8 As Double
        Dim iRes9 As Double
        ' achterNaam is a local working copy. Shortening it leaves the employee's own surname
        ' field as it was.
        Dim achterNaam As String
        Try
            ' Fase and ErBnaam start from known values, so a failure before the first employee
            ' reports 3 or 5 with an empty name.
            Fase = 0
            ErBnaam = ""

            Fase = 3
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Fase 5 marks the loop start. Fase 8 is set only inside the With, after ErBnaam, so a
            ' failure while shortening a surname leaves Fase at 5 or at the previous employee's
            ' last step.
            Fase = 5
            For Each werkNemer As objWerkNemer In list
                achterNaam = werkNemer.achterNaam
                ' The row label is the employee number plus at most the first four characters of
                ' the surname. Commas are removed after cutting, so the label can end up shorter
                ' than four: "Ab,cde" becomes "Ab,c" and then "Abc". A surname of Nothing throws
                ' on Length and ends the fill.
                If achterNaam.Length > 4 Then
                    ' Surnames of four characters or fewer are kept whole. "Bos" stays "Bos", and
                    ' "Bakker" becomes "Bakk".
                    achterNaam = achterNaam.Substring(0, 4)
                End If
                achterNaam = achterNaam.Replace(",", "")
                ' ErBnaam joins the number and the shortened surname with no space, while the cell
                ' label puts one between them. Number 12 with "Bakker" gives "Werknemer 12Bakk"
                ' here and "12 Bakk" in the cell.
                ErBnaam = "Werknemer " & werkNemer.nummer & achterNaam
                With table
                    ' Fase 8 marks the check for entries and the cell writes.
                    Fase = 8
                    ' An employee without entries still uses a row, because rijNr advances after
                    ' the If. The table shows an empty row for them, and nothing is added to the
                    ' totals.
                    If werkNemer.listReserveringenVrijval.Count > 0 Then
                        ' The label is written only when entries exist, so an employee without
                        ' entries leaves column 0 empty too.
                        .Cells(rijNr, 0).Text = werkNemer.nummer & " " & achterNaam
                        ' Every value comes from the last entry. The surrounding If guarantees
                        ' Count - 1 is at least 0, so an empty list cannot throw here.
                        .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal1, 2, True, False, False)
                        .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal2, 2, True, False, False)
                        .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal3, 2, True, False, False)
                        .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal4, 2, True, False, False)
                        .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal5, 2, True, False, False)
                        .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal6, 2, True, False, False)
                        .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal7, 2, True, False, False)
                        .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal8, 2, True, False, False)
                        .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal9, 2, True, False, False)
                        ' Fase 11 marks the additions to the totals, which follow the nine cell
                        ' writes for the same entry.
                        Fase = 11
                        iRes1 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal1
                        iRes2 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal2
                        iRes3 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal3
                        iRes4 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal4
                        iRes5 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal5
                        iRes6 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal6
                        iRes7 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal7
                        iRes8 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal8
                        iRes9 += werkNemer.listReserveringenVrijval(werkNemer.listReserveringenVrijval.Count - 1).ReserveringVrijVal9
                    Else
                        ' Fase 44 marks an employee skipped for having no entries. The next
                        ' employee sets Fase 8 again.
                        Fase = 44
                    End If
                End With
                ' No MMteller addition happens per employee in this routine. It adds 6 once, after
                ' the totals row, however many employees are written.
                rijNr += 1
            Next
            ' Here the totals row directly follows the last employee row, with no spacer row
            ' before it.
            With table
                ' Fase 21 marks the totals row.
                Fase = 21
                ' Three employees give rows 1 to 3 and the totals on row 4. An empty list puts the
                ' totals on row 1, all at "0.00".
                .Cells(rijNr, 0).Text = "Totaal"
                .Cells(rijNr, 1).Text = FormatNumber(iRes1, 2, True, False, False)
                .Cells(rijNr, 2).Text = FormatNumber(iRes2, 2, True, False, False)
                .Cells(rijNr, 3).Text = FormatNumber(iRes3, 2, True, False, False)
                .Cells(rijNr, 4).Text = FormatNumber(iRes4, 2, True, False, False)
                .Cells(rijNr, 5).Text = FormatNumber(iRes5, 2, True, False, False)
                .Cells(rijNr, 6).Text = FormatNumber(iRes6, 2, True, False, False)
                .Cells(rijNr, 7).Text = FormatNumber(iRes7, 2, True, False, False)
                .Cells(rijNr, 8).Text = FormatNumber(iRes8, 2, True, False, False)
                .Cells(rijNr, 9).Text = FormatNumber(iRes9, 2, True, False, False)
            End With

            ' This single addition of 6 is the routine's whole contribution to MMteller.
            MMteller += 6
            ' Fase 99 is reached only after every step succeeded.
            Fase = 99
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeReserveringenTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee with ten wage-code amounts from the last entry, plus a counts
    ''' row when InclAant is set. Then it writes a spacer row and a totals row of the amounts.
    ''' </summary>
    Public Sub FillTableRangeLoonCodesTotalen(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer))

        Dim table As C1.C1Preview.RenderTable
        Dim rijNr As Integer = 1
        ' teller holds the index of the current employee's last entry in listLoonCodes.
        Dim teller As Integer
        ' DLC1 to DLC10 sum loonCode1 to loonCode10 from each employee's last entry, and these ten
        ' are what the totals row prints.
        Dim DLC1 As Double
        Dim DLC2 As Double
        Dim DLC3 As Double
        Dim DLC4 As Double
        Dim DLC5 As Double
        Dim DLC6 As Double
        Dim DLC7 As Double
        Dim DLC8 As Double
        Dim DLC9 As Double
        Dim DLC10 As Double
        Dim aantLC1 As Double
        Dim aantLC2 As Double
        Dim aantLC3 As Double
        Dim aantLC4 As Double
        Dim aantLC5 As Double
        Dim aantLC6 As Double
        Dim aantLC7 As Double
        Dim aantLC8 As Double
        Dim aantLC9 As Double
        Dim aantLC10 As Double
        ' nam is a local copy of the full name, which may be shortened for column 0.
        Dim nam As String
        Try
            Fase = 0
            ErBnaam = ""

            ' No Fase is set in this routine after the reset, so a failure anywhere reports Fase 0
            ' with an empty ErBnaam.
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Employees are written in list order. How many rows each one takes depends on
            ' InclAant, which is checked twice per employee.
            For Each werkNemer As objWerkNemer In list
                ' The figures come from the last entry of listLoonCodes. An empty list throws on
                ' index -1 and ends the fill.
                teller = werkNemer.listLoonCodes.Count - 1
                With table
                    nam = werkNemer.volledigeNaam
                    ' Substring throws when the name is shorter than 20 characters, and the empty
                    ' catch then keeps the full name. A 25-character name prints its first 20
                    ' characters, while a 12-character name prints whole.
                    Try
                        ' A name of exactly 20 characters passes through whole. A name of Nothing
                        ' also throws here, that exception is swallowed as well, and Nothing goes
                        ' on to the cell.
                        nam = nam.Substring(0, 20)
                    Catch ex As Exception

                    End Try
                    ' This is the only employee table shown here that caps the name's length in
                    ' column 0.
                    .Cells(rijNr, 0).Text = nam
                    ' The ten amounts come from the last entry and fill columns 1 to 10 on the
                    ' first row of this employee.
                    .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode1, 2, True, False, False)
                    .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode2, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode3, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode4, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode5, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode6, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode7, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode8, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode9, 2, True, False, False)
                    .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listLoonCodes(teller).loonCode10, 2, True, False, False)
                    If InclAant = True Then
                        ' With InclAant set, each employee takes three rows: amounts on the first,
                        ' counts on the second, and a third that stays empty because rijNr is
                        ' advanced again further down. For example, the first employee fills rows
                        ' 1 and 2, row 3 stays empty, and the second employee starts on row 4.
                        ' MMteller grows by 18 per employee in that case.
                        rijNr += 1
                        MMteller += 6
                        ' The counts row leaves column 0 empty. Counts use the same two-decimal
                        ' format as amounts, so a count of 3 prints "3.00".
                        .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant1, 2, True, False, False)
                        .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant2, 2, True, False, False)
                        .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant3, 2, True, False, False)
                        .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant4, 2, True, False, False)
                        .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant5, 2, True, False, False)
                        .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant6, 2, True, False, False)
                        .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant7, 2, True, False, False)
                        .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant8, 2, True, False, False)
                        .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant9, 2, True, False, False)
                        .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listLoonCodes(teller).lcAant10, 2, True, False, False)
                    End If
                    ' Only the amounts feed the totals row printed below. The totals row has no
                    ' counts row beneath it.
                    DLC1 += werkNemer.listLoonCodes(teller).loonCode1
                    DLC2 += werkNemer.listLoonCodes(teller).loonCode2
                    DLC3 += werkNemer.listLoonCodes(teller).loonCode3
                    DLC4 += werkNemer.listLoonCodes(teller).loonCode4
                    DLC5 += werkNemer.listLoonCodes(teller).loonCode5
                    DLC6 += werkNemer.listLoonCodes(teller).loonCode6
                    DLC7 += werkNemer.listLoonCodes(teller).loonCode7
                    DLC8 += werkNemer.listLoonCodes(teller).loonCode8
                    DLC9 += werkNemer.listLoonCodes(teller).loonCode9
                    DLC10 += werkNemer.listLoonCodes(teller).loonCode10
                    ' When InclAant is off, this advance ends the amounts row. When it is on, this
                    ' advance moves past the counts row, and the one below moves past the empty
                    ' row.
                    rijNr += 1
                    MMteller += 6
                    ' The second check of InclAant adds the counts to their own sums and skips the
                    ' extra empty row.
                    If InclAant = True Then
                        aantLC1 += werkNemer.listLoonCodes(teller).lcAant1
                        aantLC2 += werkNemer.listLoonCodes(teller).lcAant2
                        aantLC3 += werkNemer.listLoonCodes(teller).lcAant3
                        aantLC4 += werkNemer.listLoonCodes(teller).lcAant4
                        aantLC5 += werkNemer.listLoonCodes(teller).lcAant5
                        aantLC6 += werkNemer.listLoonCodes(teller).lcAant6
                        aantLC7 += werkNemer.listLoonCodes(teller).lcAant7
                        aantLC8 += werkNemer.listLoonCodes(teller).lcAant8
                        aantLC9 += werkNemer.listLoonCodes(teller).lcAant9
                        aantLC10 += werkNemer.listLoonCodes(teller).lcAant10
                        rijNr += 1
                        MMteller += 6
                    End If
                End With
            Next
            ' The spacer follows all employee rows. With InclAant off and two employees, they fill
            ' rows 1 and 2, the spacer goes on row 3 and the totals on row 4. With InclAant on,
            ' amounts are on rows 1 and 4, counts on 2 and 5, rows 3 and 6 stay empty, the spacer
            ' is on 7 and the totals on 8.
            table.Cells(rijNr, 0).Text = " "
            rijNr += 1
            MMteller += 6
            ' The totals row holds the summed amounts only, under the label in column 0.
            table.Cells(rijNr, 0).Text = "Totaal"
            table.Cells(rijNr, 1).Text = FormatNumber(DLC1, 2, True, False, False)
            table.Cells(rijNr, 2).Text = FormatNumber(DLC2, 2, True, False, False)
            table.Cells(rijNr, 3).Text = FormatNumber(DLC3, 2, True, False, False)
            table.Cells(rijNr, 4).Text = FormatNumber(DLC4, 2, True, False, False)
            table.Cells(rijNr, 5).Text = FormatNumber(DLC5, 2, True, False, False)
            table.Cells(rijNr, 6).Text = FormatNumber(DLC6, 2, True, False, False)
            table.Cells(rijNr, 7).Text = FormatNumber(DLC7, 2, True, False, False)
            table.Cells(rijNr, 8).Text = FormatNumber(DLC8, 2, True, False, False)
            table.Cells(rijNr, 9).Text = FormatNumber(DLC9, 2, True, False, False)
            table.Cells(rijNr, 10).Text = FormatNumber(DLC10, 2, True, False, False)
            ' In all, MMteller grows by 6 per employee plus 12 with InclAant off, and by 18 per
            ' employee plus 12 with it on.
            MMteller += 6
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonCodesTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per wage-code total: code, description and amount as currency. No totals row
    ''' is added.
    ''' </summary>
    Public Sub FillTableRangeAlleenTotalenAlleLoonCodes(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objAlleLoonCodesTotalen))

        Dim table As C1.C1Preview.RenderTable
        ' rijNr starts at Integer's default of 0, unlike the other fills, which start at 1.
        Dim rijNr As Integer
        Try
            ' Fase and ErBnaam are reset and not changed again here, so after a failure they still
            ' hold 0 and an empty string.
            Fase = 0
            ErBnaam = ""

            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Entries are written one row each in list order. An empty list leaves the table as it
            ' was found, and the last entry lands on the row equal to the count.
            For Each totalen As objAlleLoonCodesTotalen In list
                ' rijNr starts at 0 and is advanced before writing, so the first entry lands on
                ' row 1 like in the other tables.
                rijNr += 1
                With table
                    ' Code and description are assigned directly, without formatting.
                    .Cells(rijNr, 0).Text = totalen.code
                    .Cells(rijNr, 1).Text = totalen.omschrijving
                    ' FormatCurrency uses the current culture's currency symbol and digit
                    ' grouping, unlike the plain FormatNumber calls elsewhere. This table adds
                    ' nothing to MMteller.
                    .Cells(rijNr, 2).Text = FormatCurrency(totalen.bedragTotaal, 2)
                End With
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeAlleenTotalenAlleLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee from the last entry of listWettelijkeLoonStaat. Then it writes a
    ''' spacer row and a totals row over all employees.
    ''' </summary>
    Public Sub FillTableRangeLogiSalLoonStaatTotalen(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer))

        Dim table As C1.C1Preview.RenderTable

        ' Each employee takes one row from row 1, followed by a spacer and a totals row. Two
        ' employees fill rows 1 and 2, the spacer goes on row 3 and the totals on row 4.
        Dim rijNr As Integer = 1
        Dim teller As Integer
        ' There are eleven running totals, one for each numeric column printed on the totals row.
        Dim ldagen As Double
        Dim lgrondSlagLoon As Double
        Dim lloonGewoon As Double
        Dim lloonBijzonder As Double
        Dim loverig As Double
        Dim lsvwLoon As Double
        Dim llhLoon As Double
        Dim lloonheffing As Double
        Dim linhouding As Double
        Dim lnetto As Double
        Dim lArbKort As Double
        Try
            ' Fase and ErBnaam are reset and stay so, since this routine sets neither again.
            Fase = 0
            ErBnaam = ""
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            For Each werkNemer As objWerkNemer In list
                ' An empty listWettelijkeLoonStaat gives index -1, which throws and ends the fill.
                teller = werkNemer.listWettelijkeLoonStaat.Count - 1
                With table
                    ' The full name goes in column 0 without any length cap.
                    .Cells(rijNr, 0).Text = werkNemer.volledigeNaam
                    ' Days print with no decimals here and in the total, though they are summed as
                    ' Double. For example, 20.4 and 21.3 total 41.7, which prints "42".
                    .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).dagen, 0, True, False, False)
                    ' Columns 2 to 11 use two decimals. Only column 1, days, differs.
                    .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).grondSlagLoon, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).loonGewoon, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).loonBijzonder, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).overig, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).svwLoon, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).lhLoon, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).loonHeffing, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).inhouding, 2, True, False, False)
                    .Cells(rijNr, 10).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).netto, 2, True, False, False)
                    .Cells(rijNr, 11).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).arbeidsKorting, 2, True, False, False)
                End With

                ' The additions come after the With, from the same last entry, and use raw values.
                ' If a cell write throws first, this employee's additions are skipped and the
                ' catch ends the fill.
                ldagen += werkNemer.listWettelijkeLoonStaat(teller).dagen
                lgrondSlagLoon += werkNemer.listWettelijkeLoonStaat(teller).grondSlagLoon
                lloonGewoon += werkNemer.listWettelijkeLoonStaat(teller).loonGewoon
                lloonBijzonder += werkNemer.listWettelijkeLoonStaat(teller).loonBijzonder
                loverig += werkNemer.listWettelijkeLoonStaat(teller).overig
                lsvwLoon += werkNemer.listWettelijkeLoonStaat(teller).svwLoon
                llhLoon += werkNemer.listWettelijkeLoonStaat(teller).lhLoon
                lloonheffing += werkNemer.listWettelijkeLoonStaat(teller).loonHeffing
                linhouding += werkNemer.listWettelijkeLoonStaat(teller).inhouding
                lnetto += werkNemer.listWettelijkeLoonStaat(teller).netto
                lArbKort += werkNemer.listWettelijkeLoonStaat(teller).arbeidsKorting
                ' Each employee row adds 6 to MMteller.
                rijNr += 1
                MMteller += 6
            Next
            ' The spacer row is counted in MMteller here.
            table.Cells(rijNr, 0).Text = " "
            rijNr += 1
            MMteller += 6
            table.Cells(rijNr, 0).Text = "Totaal"
            ' The days total rounds only at printing, so a sum such as 41.7 shows as "42".
            table.Cells(rijNr, 1).Text = FormatNumber(ldagen, 0, True, False, False)
            table.Cells(rijNr, 2).Text = FormatNumber(lgrondSlagLoon, 2, True, False, False)
            table.Cells(rijNr, 3).Text = FormatNumber(lloonGewoon, 2, True, False, False)
            table.Cells(rijNr, 4).Text = FormatNumber(lloonBijzonder, 2, True, False, False)
            table.Cells(rijNr, 5).Text = FormatNumber(loverig, 2, True, False, False)
            table.Cells(rijNr, 6).Text = FormatNumber(lsvwLoon, 2, True, False, False)
            table.Cells(rijNr, 7).Text = FormatNumber(llhLoon, 2, True, False, False)
            table.Cells(rijNr, 8).Text = FormatNumber(lloonheffing, 2, True, False, False)
            table.Cells(rijNr, 9).Text = FormatNumber(linhouding, 2, True, False, False)
            table.Cells(rijNr, 10).Text = FormatNumber(lnetto, 2, True, False, False)
            table.Cells(rijNr, 11).Text = FormatNumber(lArbKort, 2, True, False, False)
            ' The totals row is counted too, so the routine adds 6 times the number of employees
            ' plus 12.
            MMteller += 6
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLogiSalLoonStaatTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes paid amount, net, labour discount and leave discount per employee from the last
    ''' entry. Then it writes a spacer row and a totals row.
    ''' </summary>
    Public Sub FillTableRangeWettelijkeLoonStaatTotalen2(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer))

        Dim table As C1.C1Preview.RenderTable

        ' Layout: one row per employee from row 1, then the spacer and the totals row.
        Dim rijNr As Integer = 1
        Dim teller As Integer
        ' There are four running totals matching the four numeric columns. The local netto shares
        ' its name with the entry field but is a separate Double.
        Dim betaald As Double
        Dim netto As Double
        Dim arbKort As Double
        Dim llKort As Double
        Try
            Fase = 0
            ErBnaam = ""

            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Employees are written in list order, one row each.
            For Each werkNemer As objWerkNemer In list
                ' The last entry holds the employee's figures. An empty list throws on index -1
                ' and ends the fill.
                teller = werkNemer.listWettelijkeLoonStaat.Count - 1
                With table
                    .Cells(rijNr, 0).Text = werkNemer.volledigeNaam
                    ' Columns 1 to 4 hold paid amount, net, labour discount and leave discount, in
                    ' that order, on both the detail rows and the totals row.
                    .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).betaald, 2, True, False, False)
                    .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).netto, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).arbeidsKorting, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).llVerlofKorting, 2, True, False, False)
                End With

                ' The sums use the raw values from the same last entry that fed the cells.
                betaald += werkNemer.listWettelijkeLoonStaat(teller).betaald
                netto += werkNemer.listWettelijkeLoonStaat(teller).netto
                arbKort += werkNemer.listWettelijkeLoonStaat(teller).arbeidsKorting
                llKort += werkNemer.listWettelijkeLoonStaat(teller).llVerlofKorting

                rijNr += 1
                MMteller += 6
            Next
            ' The spacer is counted in MMteller. Two employees give rows 1 and 2, the spacer on 3
            ' and the totals on 4.
            table.Cells(rijNr, 0).Text = " "
            rijNr += 1
            MMteller += 6
            table.Cells(rijNr, 0).Text = "Totaal"
            table.Cells(rijNr, 1).Text = FormatNumber(betaald, 2, True, False, False)
            table.Cells(rijNr, 2).Text = FormatNumber(netto, 2, True, False, False)
            table.Cells(rijNr, 3).Text = FormatNumber(arbKort, 2, True, False, False)
            table.Cells(rijNr, 4).Text = FormatNumber(llKort, 2, True, False, False)
            ' This counts the totals row, for 6 times the number of employees plus 12 in all.
            MMteller += 6
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeWettelijkeLoonStaatTotalen2"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes wage in money, other wage, deductions, the wage bases, tax, contribution and paid
    ''' amount per employee from the last entry. Then it writes a spacer row and a totals row.
    ''' </summary>
    Public Sub FillTableRangeWettelijkeLoonStaatTotalen1(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWerkNemer))

        Dim table As C1.C1Preview.RenderTable

        ' Layout: one row per employee from row 1, then the spacer and the totals row.
        Dim rijNr As Integer = 1
        Dim teller As Integer
        ' There are nine running totals, one per numeric column from 1 to 9.
        Dim iloonInGeld As Double
        Dim iloonAnders As Double
        Dim iaftrekPosten As Double
        Dim isvwLoon As Double
        Dim izvwLoon As Double
        Dim ilhLoon As Double
        Dim iloonHeffing As Double
        Dim ibijdrageZvw As Double
        Dim ibetaald As Double
        Try
            Fase = 0
            ErBnaam = ""
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            For Each werkNemer As objWerkNemer In list
                ' The last entry holds the employee's figures. An empty list throws on index -1
                ' and ends the fill.
                teller = werkNemer.listWettelijkeLoonStaat.Count - 1
                With table
                    .Cells(rijNr, 0).Text = werkNemer.volledigeNaam
                    ' Columns 1 to 9 all use two decimals, and the totals row repeats this column
                    ' order.
                    .Cells(rijNr, 1).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).loonInGeld, 2, True, False, False)
                    .Cells(rijNr, 2).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).loonAnders, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).aftrekPosten, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).svwLoon, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).zvwLoon, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).lhLoon, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).loonHeffing, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).bijdrageZvw, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(werkNemer.listWettelijkeLoonStaat(teller).betaald, 2, True, False, False)
                End With

                ' The totals add the raw values of the same last entry written to the cells just
                ' above.
                iloonInGeld += werkNemer.listWettelijkeLoonStaat(teller).loonInGeld
                iloonAnders += werkNemer.listWettelijkeLoonStaat(teller).loonAnders
                iaftrekPosten += werkNemer.listWettelijkeLoonStaat(teller).aftrekPosten
                isvwLoon += werkNemer.listWettelijkeLoonStaat(teller).svwLoon
                izvwLoon += werkNemer.listWettelijkeLoonStaat(teller).zvwLoon
                ilhLoon += werkNemer.listWettelijkeLoonStaat(teller).lhLoon
                iloonHeffing += werkNemer.listWettelijkeLoonStaat(teller).loonHeffing
                ibijdrageZvw += werkNemer.listWettelijkeLoonStaat(teller).bijdrageZvw
                ibetaald += werkNemer.listWettelijkeLoonStaat(teller).betaald
                rijNr += 1
                MMteller += 6
            Next
            ' The spacer row is counted in MMteller.
            table.Cells(rijNr, 0).Text = " "
            rijNr += 1
            MMteller += 6
            table.Cells(rijNr, 0).Text = "Totaal"
            table.Cells(rijNr, 1).Text = FormatNumber(iloonInGeld, 2, True, False, False)
            table.Cells(rijNr, 2).Text = FormatNumber(iloonAnders, 2, True, False, False)
            table.Cells(rijNr, 3).Text = FormatNumber(iaftrekPosten, 2, True, False, False)
            table.Cells(rijNr, 4).Text = FormatNumber(isvwLoon, 2, True, False, False)
            table.Cells(rijNr, 5).Text = FormatNumber(izvwLoon, 2, True, False, False)
            table.Cells(rijNr, 6).Text = FormatNumber(ilhLoon, 2, True, False, False)
            table.Cells(rijNr, 7).Text = FormatNumber(iloonHeffing, 2, True, False, False)
            table.Cells(rijNr, 8).Text = FormatNumber(ibijdrageZvw, 2, True, False, False)
            table.Cells(rijNr, 9).Text = FormatNumber(ibetaald, 2, True, False, False)
            ' This counts the totals row, so MMteller grows by 6 times the number of employees
            ' plus 12.
            MMteller += 6
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeWettelijkeLoonStaatTotalen1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per period with the wage bases, tax and contribution. No totals row is added.
    ''' </summary>
    Public Sub FillTableRangeWettelijkeLoonStaat1(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWettelijkeLoonStaat))

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1
        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Each period entry becomes one row. No totals are kept, so nothing is summed.
            For Each item As objWettelijkeLoonStaat In list

                With table
                    ' Period and date are written without formatting, as in the other per-period
                    ' tables.
                    .Cells(rijNr, 0).Text = item.periode
                    .Cells(rijNr, 1).Text = item.datum
                    ' numIV is written as it is, without number formatting.
                    .Cells(rijNr, 2).Text = item.numIV
                    ' Columns 3 to 10 use two decimals with no grouping.
                    .Cells(rijNr, 3).Text = FormatNumber(item.loonInGeld, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.loonAnders, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.aftrekPosten, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(item.svwLoon, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(item.zvwLoon, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(item.lhLoon, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(item.loonHeffing, 2, True, False, False)
                    .Cells(rijNr, 10).Text = FormatNumber(item.bijdrageZvw, 2, True, False, False)
                End With
                ' Each row adds 6 to MMteller, so n entries add 6 times n.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeWettelijkeLoonStaat1"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes one row per entry of listDiversen. No totals row is added.
    ''' </summary>
    Public Sub FillTableRangeLoonstaatDiversen(report As C1.C1Preview.C1PrintDocument, tableName As String, listDiversen As List(Of objLoonStaatDiversen))

        Dim table As C1.C1Preview.RenderTable = Nothing
        Dim rijNr As Integer = 1
        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Here the list holds the entries themselves, not employees, so every entry gets its
            ' own row in list order.
            For Each divers As objLoonStaatDiversen In listDiversen

                With table
                    ' Period and department are written as they are, and an empty department gives
                    ' an empty cell.
                    .Cells(rijNr, 0).Text = divers.periode
                    .Cells(rijNr, 1).Text = divers.afdeling
                    ' PeriodeCum prints with two decimals like the other measures.
                    .Cells(rijNr, 2).Text = FormatNumber(divers.PeriodeCum, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(divers.ziekteDagen, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(divers.kostPrijs, 2, True, False, False)
                    ' Age prints with no decimals.
                    .Cells(rijNr, 5).Text = FormatNumber(divers.leefijd, 0, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(divers.uren, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(divers.normUren, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(divers.overUren, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(divers.Contracturen, 2, True, False, False)
                    ' The part-time factor prints with four decimals, so 0.88888 gives "0.8889".
                    .Cells(rijNr, 10).Text = FormatNumber(divers.partTimeFactor, 4, True, False, False)
                    .Cells(rijNr, 11).Text = FormatNumber(divers.llverlofKorting, 2, True, False, False)
                    ' tabelLhKortingTijdvak is written as it is, without number formatting.
                    .Cells(rijNr, 12).Text = divers.tabelLhKortingTijdvak
                End With
                ' Each entry adds one row and 6 to MMteller.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonstaatDiversen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per period with paid amount, net and the discount columns. No totals row is
    ''' added.
    ''' </summary>
    Public Sub FillTableRangeWettelijkeLoonStaat2(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objWettelijkeLoonStaat))

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1
        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Each period entry becomes one row in list order.
            For Each item As objWettelijkeLoonStaat In list

                With table
                    .Cells(rijNr, 0).Text = item.periode
                    .Cells(rijNr, 1).Text = item.datum
                    ' Paid amount, net and the two discounts use two decimals.
                    .Cells(rijNr, 2).Text = FormatNumber(item.betaald, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(item.netto, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.arbeidsKorting, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.llVerlofKorting, 2, True, False, False)
                    ' rechtTHK and jongGehandicapteKorting are written as they are, without number
                    ' formatting.
                    .Cells(rijNr, 6).Text = item.rechtTHK
                    ' The temporary discount and the work bonus use two decimals, while the two
                    ' columns between them are written as they are.
                    .Cells(rijNr, 7).Text = FormatNumber(item.tijdelijkeLoonHeffingsKorting, 2, True, False, False)
                    .Cells(rijNr, 8).Text = item.jongGehandicapteKorting
                    .Cells(rijNr, 9).Text = FormatNumber(item.werkBonus, 2, True, False, False)
                End With
                ' Each entry adds one row and 6 to MMteller.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeWettelijkeLoonStaat2"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per period with ten wage-code amounts, plus counts on the following row when
    ''' InclAant is set.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatLoonCodes(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of obj10LoonCodes))

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1
        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Periods are written in list order, and each takes two rows whatever InclAant holds.
            For Each item As obj10LoonCodes In list
                With table
                    ' The period label appears only on the amounts row. On the counts row column 0
                    ' stays empty.
                    .Cells(rijNr, 0).Text = item.periode
                    .Cells(rijNr, 1).Text = FormatNumber(item.loonCode1, 2, True, False, False)
                    .Cells(rijNr, 2).Text = FormatNumber(item.loonCode2, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(item.loonCode3, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.loonCode4, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.loonCode5, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(item.loonCode6, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(item.loonCode7, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(item.loonCode8, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(item.loonCode9, 2, True, False, False)
                    .Cells(rijNr, 10).Text = FormatNumber(item.loonCode10, 2, True, False, False)
                    ' rijNr moves on here whether or not counts follow, and again after the block,
                    ' so each period always uses two rows. Without InclAant the second row stays
                    ' empty and periods land on rows 1, 3, 5. With it, the counts fill rows 2, 4,
                    ' 6.
                    rijNr += 1
                    ' MMteller grows by 12 per period: once here and once after the block, whether
                    ' or not the counts are written.
                    MMteller += 6
                    If InclAant = True Then
                        ' Counts use two decimals, so a count of 3 prints "3.00".
                        .Cells(rijNr, 1).Text = FormatNumber(item.lcAant1, 2, True, False, False)
                        .Cells(rijNr, 2).Text = FormatNumber(item.lcAant2, 2, True, False, False)
                        .Cells(rijNr, 3).Text = FormatNumber(item.lcAant3, 2, True, False, False)
                        .Cells(rijNr, 4).Text = FormatNumber(item.lcAant4, 2, True, False, False)
                        .Cells(rijNr, 5).Text = FormatNumber(item.lcAant5, 2, True, False, False)
                        .Cells(rijNr, 6).Text = FormatNumber(item.lcAant6, 2, True, False, False)
                        .Cells(rijNr, 7).Text = FormatNumber(item.lcAant7, 2, True, False, False)
                        .Cells(rijNr, 8).Text = FormatNumber(item.lcAant8, 2, True, False, False)
                        .Cells(rijNr, 9).Text = FormatNumber(item.lcAant9, 2, True, False, False)
                        .Cells(rijNr, 10).Text = FormatNumber(item.lcAant10, 2, True, False, False)
                    End If
                End With
                ' This second advance ends the period's pair of rows. The next period starts two
                ' rows below the previous one.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatLoonCodes"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per mutation: period, date, wage code, description, amount and count or
    ''' percentage.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatMutaties(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objMutaties))

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1
        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Mutations are written in list order, one row each, plus a spacer after each net-wage
            ' line.
            For Each item As objMutaties In list
                With table
                    ' Period, date, wage code and description are written as they are.
                    .Cells(rijNr, 0).Text = item.periode
                    .Cells(rijNr, 1).Text = item.datum
                    .Cells(rijNr, 2).Text = item.loonCode
                    .Cells(rijNr, 3).Text = item.omschrijving
                    ' The amount prints with two decimals. aantalPercentage uses the same format,
                    ' so 8 prints "8.00" whatever it represents.
                    .Cells(rijNr, 4).Text = FormatNumber(item.bedrag, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.aantalPercentage, 2, True, False, False)
                    ' A mutation described exactly as "Netto loon" is followed by a spacer row
                    ' holding one space. Only the mutation row itself is counted in MMteller.
                    If item.omschrijving = "Netto loon" Then
                        ' A "Netto loon" mutation on row 5 puts the spacer on row 6 and the next
                        ' mutation on row 7. A description of Nothing compares as an empty string
                        ' and never matches.
                        rijNr += 1
                        .Cells(rijNr, 0).Text = " "
                    End If
                End With
                ' The row advances for every mutation, while the spacer row itself adds nothing to
                ' MMteller.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatMutaties"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per basis entry, with a totals row and a spacer after each period total.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatGrondSlagen(report As C1.C1Preview.C1PrintDocument, tableName As String, listGrondSlagen As List(Of objGrondSlagen), listTotalen As List(Of objGrondSlagTotaalPeriodes))

        Dim table As C1.C1Preview.RenderTable = Nothing

        ' Items start at row 1, and rows grow by one per item plus two after each period total.
        Dim rijNr As Integer = 1
        ' teller is the index into listTotalen. It starts at 0 and is separate from the item loop.
        Dim teller As Integer = 0
        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Items are walked in order, and listTotalen is consumed in step with the period-total
            ' items found.
            For Each item As objGrondSlagen In listGrondSlagen
                With table
                    ' Period, wage code and description are written as they are.
                    .Cells(rijNr, 0).Text = item.periode
                    .Cells(rijNr, 1).Text = item.loonCode
                    .Cells(rijNr, 2).Text = item.omschrijving
                    ' Cost price and the ten bases fill columns 3 to 13, so each row spans
                    ' fourteen columns.
                    .Cells(rijNr, 3).Text = FormatNumber(item.kostPrijs, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.grondSlag1, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.grondSlag2, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(item.grondSlag3, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(item.grondSlag4, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(item.grondSlag5, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(item.grondSlag6, 2, True, False, False)
                    .Cells(rijNr, 10).Text = FormatNumber(item.grondSlag7, 2, True, False, False)
                    .Cells(rijNr, 11).Text = FormatNumber(item.grondSlag8, 2, True, False, False)
                    .Cells(rijNr, 12).Text = FormatNumber(item.grondSlag9, 2, True, False, False)
                    .Cells(rijNr, 13).Text = FormatNumber(item.grondSlag10, 2, True, False, False)
                    ' MMteller counts the item row here, inside the With, and the totals row
                    ' below. The spacer row is not counted.
                    MMteller += 6
                    ' Every row whose description is exactly "Totaal deze periode" uses up the
                    ' next entry of listTotalen, in order. listTotalen must hold at least as many
                    ' entries as there are such rows. If it holds fewer, the index throws and the
                    ' catch ends the fill with the rest of the table left empty.
                    If item.omschrijving = "Totaal deze periode" Then
                        ' A period total takes three rows: the item itself, the totals from
                        ' listTotalen on the next row, and a spacer row holding one space. For
                        ' example, a total item on row 7 puts its totals on row 8, the spacer on
                        ' row 9 and the next item on row 10.
                        rijNr += 1
                        ' The totals row leaves columns 0 and 1 empty and puts listTotalen's own
                        ' description in column 2.
                        .Cells(rijNr, 2).Text = listTotalen(teller).omschrijving
                        .Cells(rijNr, 3).Text = FormatNumber(listTotalen(teller).kostPrijsTotaal, 2, True, False, False)
                        .Cells(rijNr, 4).Text = FormatNumber(listTotalen(teller).grondSlagTotaal1, 2, True, False, False)
                        .Cells(rijNr, 5).Text = FormatNumber(listTotalen(teller).grondSlagTotaal2, 2, True, False, False)
                        .Cells(rijNr, 6).Text = FormatNumber(listTotalen(teller).grondSlagTotaal3, 2, True, False, False)
                        .Cells(rijNr, 7).Text = FormatNumber(listTotalen(teller).grondSlagTotaal4, 2, True, False, False)
                        .Cells(rijNr, 8).Text = FormatNumber(listTotalen(teller).grondSlagTotaal5, 2, True, False, False)
                        .Cells(rijNr, 9).Text = FormatNumber(listTotalen(teller).grondSlagTotaal6, 2, True, False, False)
                        .Cells(rijNr, 10).Text = FormatNumber(listTotalen(teller).grondSlagTotaal7, 2, True, False, False)
                        .Cells(rijNr, 11).Text = FormatNumber(listTotalen(teller).grondSlagTotaal8, 2, True, False, False)
                        .Cells(rijNr, 12).Text = FormatNumber(listTotalen(teller).grondSlagTotaal9, 2, True, False, False)
                        .Cells(rijNr, 13).Text = FormatNumber(listTotalen(teller).grondSlagTotaal10, 2, True, False, False)
                        ' teller advances only after a period total, so each total row pairs with
                        ' the next unused entry of listTotalen.
                        teller += 1
                        ' This moves to the spacer row, which is counted in MMteller.
                        rijNr += 1
                        MMteller += 6
                        ' The spacer holds one space in column 0 only.
                        .Cells(rijNr, 0).Text = " "
                    End If
                End With
                ' The row advances after every item. After a period total, this step moves past
                ' the spacer. Entries of listTotalen beyond the number of total rows are never
                ' read.
                rijNr += 1
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatGrondSlagen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per period with the nine reservation releases. No totals row is added.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatReserveringenVrijval(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objReserveringenVrijval))

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1

        Try
            ' Fase and ErBnaam are reset and not changed again in this routine.
            Fase = 0
            ErBnaam = ""
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Periods are written in list order, one row each.
            For Each item As objReserveringenVrijval In list
                With table
                    .Cells(rijNr, 0).Text = item.periode
                    ' The nine releases fill columns 1 to 9 with two decimals.
                    .Cells(rijNr, 1).Text = FormatNumber(item.ReserveringVrijVal1, 2, True, False, False)
                    .Cells(rijNr, 2).Text = FormatNumber(item.ReserveringVrijVal2, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(item.ReserveringVrijVal3, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.ReserveringVrijVal4, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.ReserveringVrijVal5, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(item.ReserveringVrijVal6, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(item.ReserveringVrijVal7, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(item.ReserveringVrijVal8, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(item.ReserveringVrijVal9, 2, True, False, False)
                End With
                ' Each row adds 6 to MMteller.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatReserveringenVrijval"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per period with the nine reservation build-ups. No totals row is added.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatReserveringenOpbouw(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objReserveringenOpbouw))

        Dim table As C1.C1Preview.RenderTable = Nothing
        ' Rows start at 1. This routine does not set Fase or ErBnaam, so after a failure they hold
        ' whatever earlier code left.
        Dim rijNr As Integer = 1

        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Periods are written in list order, one row each.
            For Each item As objReserveringenOpbouw In list
                With table
                    .Cells(rijNr, 0).Text = item.periode
                    ' The nine build-ups fill columns 1 to 9 with two decimals.
                    .Cells(rijNr, 1).Text = FormatNumber(item.ReserveringOpbouw1, 2, True, False, False)
                    .Cells(rijNr, 2).Text = FormatNumber(item.ReserveringOpbouw2, 2, True, False, False)
                    .Cells(rijNr, 3).Text = FormatNumber(item.ReserveringOpbouw3, 2, True, False, False)
                    .Cells(rijNr, 4).Text = FormatNumber(item.ReserveringOpbouw4, 2, True, False, False)
                    .Cells(rijNr, 5).Text = FormatNumber(item.ReserveringOpbouw5, 2, True, False, False)
                    .Cells(rijNr, 6).Text = FormatNumber(item.ReserveringOpbouw6, 2, True, False, False)
                    .Cells(rijNr, 7).Text = FormatNumber(item.ReserveringOpbouw7, 2, True, False, False)
                    .Cells(rijNr, 8).Text = FormatNumber(item.ReserveringOpbouw8, 2, True, False, False)
                    .Cells(rijNr, 9).Text = FormatNumber(item.ReserveringOpbouw9, 2, True, False, False)
                End With
                ' Each row adds 6 to MMteller.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatReserveringenOpbouw"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per period with the employee deductions chosen by inhoudingTeller.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatInhoudingenWn(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objInhoudingenWn), inhoudingTeller As Integer)

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1

        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Periods are written in list order, one row each.
            For Each item As objInhoudingenWn In list
                With table
                    ' inhoudingTeller 0, 1 or 2 selects deductions 1-10, 11-20 or 21-30. Any other
                    ' value leaves the row empty, but rijNr and MMteller still advance.
                    Select Case inhoudingTeller
                        Case = 0
                            ' The period is written inside each case. With any other
                            ' inhoudingTeller the period column stays empty too, unlike the
                            ' employee tables, where the name always shows.
                            .Cells(rijNr, 0).Text = item.periode
                            .Cells(rijNr, 1).Text = FormatNumber(item.inhouding1Wn, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(item.inhouding2Wn, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(item.inhouding3Wn, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(item.inhouding4Wn, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(item.inhouding5Wn, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(item.inhouding6Wn, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(item.inhouding7Wn, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(item.inhouding8Wn, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(item.inhouding9Wn, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(item.inhouding10Wn, 2, True, False, False)
                        ' The second block reuses columns 1 to 10 for deductions 11 to 20.
                        Case = 1
                            .Cells(rijNr, 0).Text = item.periode
                            .Cells(rijNr, 1).Text = FormatNumber(item.inhouding11Wn, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(item.inhouding12Wn, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(item.inhouding13Wn, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(item.inhouding14Wn, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(item.inhouding15Wn, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(item.inhouding16Wn, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(item.inhouding17Wn, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(item.inhouding18Wn, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(item.inhouding19Wn, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(item.inhouding20Wn, 2, True, False, False)
                        ' The third block reuses columns 1 to 10 for deductions 21 to 30.
                        Case = 2
                            .Cells(rijNr, 0).Text = item.periode
                            .Cells(rijNr, 1).Text = FormatNumber(item.inhouding21Wn, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(item.inhouding22Wn, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(item.inhouding23Wn, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(item.inhouding24Wn, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(item.inhouding25Wn, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(item.inhouding26Wn, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(item.inhouding27Wn, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(item.inhouding28Wn, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(item.inhouding29Wn, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(item.inhouding30Wn, 2, True, False, False)
                    End Select
                End With
                ' Each period adds one row and 6 to MMteller, even when the row was left empty.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatInhoudingenWn"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per period with the employer deductions chosen by inhoudingTeller.
    ''' </summary>
    Public Sub FillTableRangeLoonStaatInhoudingenWG(report As C1.C1Preview.C1PrintDocument, tableName As String, list As List(Of objInhoudingenWg), inhoudingTeller As Integer)

        Dim table As C1.C1Preview.RenderTable = Nothing

        Dim rijNr As Integer = 1

        Try
            table = reportHelper.FindTable(report, tableName)
            If table Is Nothing Then Exit Sub
            ' Periods are written in list order, one row each.
            For Each item As objInhoudingenWg In list

                With table
                    ' inhoudingTeller 0, 1 or 2 selects deductions 1-10, 11-20 or 21-30. Any other
                    ' value leaves the row empty, but rijNr and MMteller still advance.
                    Select Case inhoudingTeller
                        Case = 0
                            ' The period is written only inside a case. An inhoudingTeller outside
                            ' 0 to 2 leaves the whole row blank, period included.
                            .Cells(rijNr, 0).Text = item.periode
                            .Cells(rijNr, 1).Text = FormatNumber(item.inhouding1Wg, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(item.inhouding2Wg, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(item.inhouding3Wg, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(item.inhouding4Wg, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(item.inhouding5Wg, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(item.inhouding6Wg, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(item.inhouding7Wg, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(item.inhouding8Wg, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(item.inhouding9Wg, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(item.inhouding10Wg, 2, True, False, False)
                        ' The second block reuses columns 1 to 10 for deductions 11 to 20.
                        Case = 1
                            .Cells(rijNr, 0).Text = item.periode
                            .Cells(rijNr, 1).Text = FormatNumber(item.inhouding11Wg, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(item.inhouding12Wg, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(item.inhouding13Wg, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(item.inhouding14Wg, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(item.inhouding15Wg, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(item.inhouding16Wg, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(item.inhouding17Wg, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(item.inhouding18Wg, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(item.inhouding19Wg, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(item.inhouding20Wg, 2, True, False, False)
                        ' The third block reuses columns 1 to 10 for deductions 21 to 30.
                        Case = 2
                            .Cells(rijNr, 0).Text = item.periode
                            .Cells(rijNr, 1).Text = FormatNumber(item.inhouding21Wg, 2, True, False, False)
                            .Cells(rijNr, 2).Text = FormatNumber(item.inhouding22Wg, 2, True, False, False)
                            .Cells(rijNr, 3).Text = FormatNumber(item.inhouding23Wg, 2, True, False, False)
                            .Cells(rijNr, 4).Text = FormatNumber(item.inhouding24Wg, 2, True, False, False)
                            .Cells(rijNr, 5).Text = FormatNumber(item.inhouding25Wg, 2, True, False, False)
                            .Cells(rijNr, 6).Text = FormatNumber(item.inhouding26Wg, 2, True, False, False)
                            .Cells(rijNr, 7).Text = FormatNumber(item.inhouding27Wg, 2, True, False, False)
                            .Cells(rijNr, 8).Text = FormatNumber(item.inhouding28Wg, 2, True, False, False)
                            .Cells(rijNr, 9).Text = FormatNumber(item.inhouding29Wg, 2, True, False, False)
                            .Cells(rijNr, 10).Text = FormatNumber(item.inhouding30Wg, 2, True, False, False)
                    End Select
                End With
                ' Each period adds one row and 6 to MMteller, even when the row was left empty.
                rijNr += 1
                MMteller += 6
            Next
        Catch ex As Exception
            ErModule = "LoonStaat - PrintFunctions - FillTableRangeLoonStaatInhoudingenWG"
            ErPres()
        End Try
    End Sub


End Module
