' Builds print tables for the loonaangifte as C1 Preview RenderTables and adds each one to the
' body of the shared document CP, with a page break after it. One method reads amounts from a
' CollectieveAangifte block in the text lines of Ber. Unless JeBentInPrintCorr is set, it also
' copies those amounts into the Wg variables. The other three methods lay out figures already held
' in per-employee arrays, per-period arrays and total variables. Each method fills a string grid
' first and then copies it into the table cells, so any grid entry never assigned prints as an
' empty cell.
Imports C1.C1Preview
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.Mod_Proc

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

#Region "Tabellen"

    ''' <summary>
    ''' Prints a header row of captions and one row of whole-number amounts. The amounts come from
    ''' the CollectieveAangifte block located between lines XrB and XrE of Ber. Z1 and Z2 bound
    ''' every later search, so elements outside that block are ignored.
    ''' </summary>
    Private Sub PrintTabelCollectiefLoonheffingen(ByVal XrB As Integer, ByVal XrE As Integer)
        Dim RTC As RenderTable
        Dim tablx(1, 8) As String
        Dim a As Double
        Dim i1 As Integer
        Try
            ErBnaam = ""
            ' Fase is overwritten before each group of steps, so when an exception reaches the
            ' handler it still holds the last step reached.
            Fase = 90
            Z1 = ZoekInX("<CollectieveAangifte>", XrB, XrE)
            Z2 = ZoekInX("</CollectieveAangifte>", XrB, XrE)

            RTC = New RenderTable(CP)

            ' Row 0 holds the column captions; the caption of column 5 is replaced below when
            ' PrUFO is present.
            tablx(0, 0) = "IngLbPh"
            tablx(0, 1) = "PrAof"
            tablx(0, 2) = "Wko"
            tablx(0, 3) = "PrWhk"
            tablx(0, 4) = "PrAWf"
            tablx(0, 5) = "Ufo"
            tablx(0, 6) = "WghZvw"
            tablx(0, 7) = "ZvwBy"
            tablx(0, 8) = "Totaal"

            Fase = 76
            ' ZoekInX gives 0 when the element is missing, and the cell then shows "0". Otherwise
            ' the text between P1 and P2 of Ber(Z3), read right after the search, is parsed by
            ' Val, so non-numeric text becomes 0. FormatNumber with 0 decimals and no grouping
            ' turns 1234.56 into "1235".
            Z3 = ZoekInX("<IngLbPh>", Z1, Z2)
            If Z3 <> 0 Then
                tablx(1, 0) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                ' Wg values are recorded only in normal printing; with JeBentInPrintCorr set the
                ' table still prints, but the stored values keep what they had.
                If Not JeBentInPrintCorr Then WgIngLbPh = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                tablx(1, 0) = "0"
            End If

            Dim x(3) As String
            x = {"TotPrAofLg", "TotPrAofHg", "TotPrAofUit", "TotOpslWko"}
            ' The three AOF parts are added into a single column; for example Lg 1200, Hg 300 and
            ' Uit 0 give 1500.
            Dim TotPrAofLg As Double = Methods.GetXmlElementValue(Ber, x(0), Z1, Z2, False)
            Dim TotPrAofHg As Double = Methods.GetXmlElementValue(Ber, x(1), Z1, Z2, False)
            Dim TotPrAofUit As Double = Methods.GetXmlElementValue(Ber, x(2), Z1, Z2, False)
            Dim TotPrAof As Double = TotPrAofLg + TotPrAofHg + TotPrAofUit
            tablx(1, 1) = FormatNumber(TotPrAof, 0, False, False, False, 0)
            ' WgPrWaoAof, WgPrWko and WgPrWgaWhk are each stored only when the summed AOF amount
            ' is non-zero. A block with zero AOF therefore leaves all three unchanged, even when
            ' Wko or Whk amounts are present.
            If TotPrAof <> 0 And Not JeBentInPrintCorr Then WgPrWaoAof = TotPrAof
            Dim TotOpslWko As Double = Methods.GetXmlElementValue(Ber, "TotOpslWko", Z1, Z2, False)
            tablx(1, 2) = FormatNumber(TotOpslWko, 0, False, False, False, 0)
            If TotPrAof <> 0 And Not JeBentInPrintCorr Then WgPrWko = TotOpslWko

            ' The Whk column is read from the TotPrGediffWhk element, with the last argument True,
            ' unlike the AOF and Wko reads.
            Dim TotPrWghWhkLeg As Double = Methods.GetXmlElementValue(Ber, "TotPrGediffWhk", Z1, Z2, True)
            tablx(1, 3) = FormatNumber(TotPrWghWhkLeg, 0, False, False, False, 0)
            If TotPrAof <> 0 And Not JeBentInPrintCorr Then WgPrWgaWhk = TotPrWghWhkLeg
            ' The AWF column adds up to four parts that are searched one by one. A missing part
            ' adds nothing and leaves its own Wg variable untouched. Example: Lg 400, Hg 100, Hz
            ' absent and Uit 50 give 550 in column 4.
            Dim TotPrAwf As Double = 0
            Z3 = ZoekInX("<TotPrAwfLg>", Z1, Z2)
            If Z3 <> 0 Then
                a = Val(Mid(Ber(Z3), P1, P2 - P1))
                TotPrAwf += a
                If Not JeBentInPrintCorr Then WgPrAwfV = a
            End If
            Z3 = ZoekInX("<TotPrAwfHg>", Z1, Z2)
            If Z3 <> 0 Then
                a = Val(Mid(Ber(Z3), P1, P2 - P1))
                TotPrAwf += a
                If Not JeBentInPrintCorr Then WgPrAwfFl = a
            End If
            Z3 = ZoekInX("<TotPrAwfHz>", Z1, Z2)
            If Z3 <> 0 Then
                a = Val(Mid(Ber(Z3), P1, P2 - P1))
                TotPrAwf += a
                If Not JeBentInPrintCorr Then WgPrAwfHz = a
            End If
            Z3 = ZoekInX("<TotPrAwfUit>", Z1, Z2)
            If Z3 <> 0 Then
                a = Val(Mid(Ber(Z3), P1, P2 - P1))
                TotPrAwf += a
                If Not JeBentInPrintCorr Then WgPrAwfUit = a
            End If
            tablx(1, 4) = FormatNumber(TotPrAwf, 0, False, False, False, 0)

            ' When PrUFO is present the caption of column 5 changes from "Ufo" to "PrUFO";
            ' otherwise the column shows "0" under the old caption.
            Z3 = ZoekInX("<PrUFO>", Z1, Z2)
            If Z3 <> 0 Then
                tablx(0, 5) = "PrUFO"
                tablx(1, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            Else
                tablx(1, 5) = "0"
            End If

            Fase = 79
            Z3 = ZoekInX("<TotWghZvw>", Z1, Z2)
            If Z3 <> 0 Then
                tablx(1, 6) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If Not JeBentInPrintCorr Then WgWghZvw = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                tablx(1, 6) = "0"
            End If

            Fase = 80
            Z3 = ZoekInX("<IngBijdrZvw>", Z1, Z2)
            If Z3 <> 0 Then
                tablx(1, 7) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If Not JeBentInPrintCorr Then WgBijdrZvw = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                tablx(1, 7) = "0"
            End If
            Getal = 0
            Fase = 89
            ' Unlike the other columns there is no else branch here, so a missing TotTeBet leaves
            ' the Totaal cell empty rather than showing "0".
            Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
            If Z3 <> 0 Then
                tablx(1, 8) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            End If

            ' The table is placed 20mm from the left and 10mm below the previous body object, with
            ' a page break after it. It has nine 20mm columns in a 7pt font, right aligned.
            With RTC
                .BreakAfter = BreakEnum.Page
                .X = "20mm" : .Y = "prev.bottom + 10mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                ' The grey header background is skipped when the 17th character of WG(40) is "1";
                ' the same test is used by every table here.
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Width = Unit.Auto
                For i1 = 0 To 8
                    .Cols(i1).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Copies both grid rows into the cells; entries that were never assigned render as
                ' empty cells.
                For i1 = 0 To 1
                    For i2 = 0 To 8
                        .Cells(i1, i2).Text = tablx(i1, i2)
                    Next
                Next
            End With
            ' RTC joins the document only after it is fully built, so an exception at any earlier
            ' step leaves this table out of the print.
            CP.Body.Children.Add(RTC)
        Catch ex As Exception
            ' ErModule names this method for ErPres. The exception is not rethrown, so the caller
            ' carries on with the next table.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelCollectiefLoonheffingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints one row per employee marked in EmpsDone (indices 1 to 9999), plus a header row and a
    ''' totals row, with amounts shown to two decimals.
    ''' </summary>
    Private Sub PrintCumlaTabelCumulatievenPerWerkn()
        Dim RTC As RenderTable
        Dim tablx(,) As String
        Dim iRij, iWn As Integer
        Dim totPrAof As Double

        Try
            ErBnaam = ""
            Fase = 90
            RTC = New RenderTable(CP)
            iRij = 1
            Fase = 91
            ' This first pass counts the marked employees to size the grid. With 3 marked, iRij
            ' becomes 4, which gives rows 0 to 4 for the header, the three employees and the
            ' totals.
            For i = 1 To 9999
                If EmpsDone(i) Then iWn += 1
            Next
            iRij = iWn + 1
            iWn = 0
            Fase = 92
            ReDim tablx(iRij, 8)
            tablx(0, 0) = "Totalen p wn"
            tablx(0, 1) = "IngLbPh"
            tablx(0, 2) = "PrAof"
            tablx(0, 3) = "OpslWko"
            tablx(0, 4) = "PrWhk"
            tablx(0, 5) = "PrAwf"
            tablx(0, 6) = "Zvw-beiden"
            tablx(0, 7) = "HefLoon"
            tablx(0, 8) = "Uren"
            Fase = 76
            totPrAof = 0
            ' The second pass fills rows in index order. Because iWn was reset to 0, rows 1 to n
            ' line up with the count from the first pass.
            For i1 = 1 To 9999
                If EmpsDone(i1) Then
                    iWn += 1
                    Oude = ""
                    ' Finds the employee's name at the position whose EmpDex equals the index. If
                    ' no position matches, Oude stays empty and the name cell is blank.
                    For i2 = 1 To EmpLaatste
                        If ConvertToInt32(EmpDex(i2)) = i1 Then
                            Oude = Naamdex(i2).Trim
                            ' Names longer than 33 characters are cut to 32, while a name of
                            ' exactly 33 characters is kept whole.
                            If Oude.Length > 33 Then Oude = Oude.Substring(0, 32)
                            Exit For
                        End If
                    Next
                    ' Each value comes from element (1, i1, 0) of a cumulative array. PrAof adds
                    ' the Lg, Hg and Uit parts and is also summed into totPrAof. The totals row
                    ' uses that local sum for column 2, while its other columns use the E totals.
                    Dim PrAof As Double = 0
                    PrAof += PrAofLg(1, i1, 0)
                    PrAof += PrAofHg(1, i1, 0)
                    PrAof += PrAofUit(1, i1, 0)
                    totPrAof += PrAof
                    tablx(iWn, 0) = Oude
                    tablx(iWn, 1) = FormatNumber(IngLbPh(1, i1, 0), 2, False, False, False, 0)
                    tablx(iWn, 2) = FormatNumber(PrAof, 2, False, False, False, 0)
                    tablx(iWn, 3) = FormatNumber(OpslWko(1, i1, 0), 2, False, False, False, 0)
                    tablx(iWn, 4) = FormatNumber(PrWgaWhk(1, i1, 0), 2, False, False, False, 0)
                    ' The AWF cell adds four parts, and column 6 adds WghZvw and BijdrZvw for the
                    ' employee.
                    tablx(iWn, 5) = FormatNumber(PrAwfLg(1, i1, 0) + PrAwfHg(1, i1, 0) + PrAWfHz(1, i1, 0) + PrAwfUit(1, i1, 0), 2, False, False, False, 0)
                    tablx(iWn, 6) = FormatNumber(WghZvw(1, i1, 0) + BijdrZvw(1, i1, 0), 2, False, False, False, 0)
                    tablx(iWn, 7) = FormatNumber(LnLbPh(1, i1, 0), 2, False, False, False, 0)
                    tablx(iWn, 8) = FormatNumber(AantVerlU(1, i1, 0), 2, False, False, False, 0)
                End If
            Next
            ' After the loop iWn equals the number of employees, so the totals row lands on iRij,
            ' the last row, with a blank name cell.
            iWn += 1
            tablx(iWn, 0) = ""
            tablx(iWn, 1) = FormatNumber(Einglbph, 2, False, False, False, 0)
            tablx(iWn, 2) = FormatNumber(totPrAof, 2, False, False, False, 0)
            tablx(iWn, 3) = FormatNumber(EopslWko, 2, False, False, False, 0)
            tablx(iWn, 4) = FormatNumber(Eprwgawhk, 2, False, False, False, 0)
            tablx(iWn, 5) = FormatNumber(EprawfV + EprawfFl + EprawfHz + EprawfUit, 2, False, False, False, 0)
            tablx(iWn, 6) = FormatNumber(Ezvwbeiden, 2, False, False, False, 0)
            tablx(iWn, 7) = FormatNumber(Elnlbph, 2, False, False, False, 0)
            tablx(iWn, 8) = FormatNumber(Euren, 2, False, False, False, 0)

            With RTC
                .BreakAfter = BreakEnum.Page
                .X = "20mm" : .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Width = Unit.Auto
                ' The name column is 44mm wide and left aligned, and the eight amount columns are
                ' 17mm wide.
                .Cols(0).Width = "44mm"
                For i1 = 1 To 8
                    .Cols(i1).Width = "17mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Runs to iRij inclusive, matching the bounds given to ReDim.
                For i1 = 0 To iRij
                    For i2 = 0 To 8
                        .Cells(i1, i2).Text = tablx(i1, i2)
                    Next
                Next
            End With
            CP.Body.Children.Add(RTC)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelCumulatievenPerWerkn"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints a 15-row table: a header, 13 rows for i2 = 0 to 12 labelled tijdVak(i2 + 1), and a
    ''' totals row at 14, all in whole numbers.
    ''' </summary>
    Private Sub PrintCumlaTabelTotalenPerSoort()
        Dim RTC As RenderTable
        Dim tablx(14, 8) As String
        Dim i As Integer
        Try
            ErBnaam = ""
            Fase = 90
            RTC = New RenderTable(CP)
            i = 0
            tablx(0, 0) = "Totalen p soort"
            tablx(0, 1) = "IngLbPh"
            tablx(0, 2) = "PrAof"
            tablx(0, 3) = "OpslWko"
            tablx(0, 4) = "PrWhk"
            tablx(0, 5) = "PrAwf"
            tablx(0, 6) = "BijdrZvw"
            tablx(0, 7) = "HefLoon"
            tablx(0, 8) = "TotZvw"
            Fase = 76
            For i2 = 0 To 12
                i += 1
                ' Row i is always i2 + 1, so index 0 of each period array goes to row 1 and index
                ' 12 goes to row 13.
                tablx(i, 0) = tijdVak(i2 + 1)
                tablx(i, 1) = FormatNumber(Ainglbph(i2), 0, False, False, False, 0)
                tablx(i, 2) = FormatNumber(Apraof(i2), 0, False, False, False, 0)
                tablx(i, 3) = FormatNumber(Aopslwko(i2), 0, False, False, False, 0)
                tablx(i, 4) = FormatNumber(Aprwgawhk(i2), 0, False, False, False, 0)
                ' This AWF column adds only the V, Fl and Hz parts, whereas the per-employee table
                ' also adds the Uit part.
                tablx(i, 5) = FormatNumber(AprawfV(i2) + AprawfFl(i2) + AprawfHz(i2), 0, False, False, False, 0)
                tablx(i, 6) = FormatNumber(AIngBijdrZvw(i2), 0, False, False, False, 0)
                tablx(i, 7) = FormatNumber(ATotLnLbPh(i2), 0, False, False, False, 0)
                ' TotZvw adds ATotWghZvw and AIngBijdrZvw, so it includes the amount already shown
                ' in column 6.
                tablx(i, 8) = FormatNumber(ATotWghZvw(i2) + AIngBijdrZvw(i2), 0, False, False, False, 0)
            Next
            ' Totals row 14 leaves column 0 blank, and its amounts come from the TA variables
            ' rather than from summing the rows here.
            i += 1
            tablx(i, 1) = FormatNumber(TAinglbph, 0, False, False, False, 0)
            tablx(i, 2) = FormatNumber(TAPrWaoAof, 0, False, False, False, 0)
            tablx(i, 3) = FormatNumber(TAopslwko, 0, False, False, False, 0)
            tablx(i, 4) = FormatNumber(TAprwgawhk, 0, False, False, False, 0)
            tablx(i, 5) = FormatNumber(TAprawfV + TAprawfFl + TAprawfHz, 0, False, False, False, 0)
            tablx(i, 6) = FormatNumber(TAIngBijdrZvw, 0, False, False, False, 0)
            tablx(i, 7) = FormatNumber(TATotLnLbPh, 0, False, False, False, 0)
            tablx(i, 8) = FormatNumber(TATotWghZvw + TAIngBijdrZvw, 0, False, False, False, 0)
            With RTC
                .BreakAfter = BreakEnum.Page
                .X = "20mm" : .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Width = Unit.Auto
                .Cols(0).Width = "20mm"
                For i2 = 1 To 8
                    .Cols(i2).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                For i1 = 0 To 14
                    For i2 = 0 To 8
                        .Cells(i1, i2).Text = tablx(i1, i2)
                    Next
                Next
            End With
            CP.Body.Children.Add(RTC)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelTotalenPerSoort"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same 15 by 9 layout as the per-period table, this time for the subsidy columns. rij
    ''' and kol set both the grid bounds and the copy loops.
    ''' </summary>
    Private Sub PrintCumlaTabelAfdrachtverminderingen()
        Dim RTC As RenderTable
        Dim rij As Integer = 14
        Dim kol As Integer = 8
        Dim tablx(rij, kol) As String
        Dim i As Integer = 0
        Dim TotPkJong As Double = 0
        Try
            ErBnaam = ""
            Fase = 90
            RTC = New RenderTable(CP)
            ' Only eight captions are set; column 8 is never filled, so it prints as an empty 20mm
            ' column.
            tablx(0, 0) = "Subsidies"
            tablx(0, 1) = "PkAgh"
            tablx(0, 2) = "PkJong"
            tablx(0, 3) = "Pk50"
            tablx(0, 4) = "ArboNP"
            tablx(0, 5) = "Zeev"
            tablx(0, 6) = "Vrij(ond)"
            tablx(0, 7) = "Speur"
            Fase = 76
            ' Column 6 is never assigned in the period rows or in the totals, so it prints blank
            ' under its caption.
            For i2 = 0 To 12
                i += 1
                tablx(i, 0) = tijdVak(i2 + 1)
                tablx(i, 1) = FormatNumber(ApkAgh(i2), 0, False, False, False, 0)
                tablx(i, 2) = FormatNumber(ApkJong(i2), 0, False, False, False, 0)
                ' The PkJong total is built here from the 13 periods, while the other totals come
                ' from TA variables.
                TotPkJong += ApkJong(i2)
                tablx(i, 3) = FormatNumber(ApkNw(i2), 0, False, False, False, 0)
                ' ArboNP, Zeev and VrlAVSO are read at first index 0 of two-dimensional arrays,
                ' and VrlAVSO fills the Speur column.
                tablx(i, 4) = FormatNumber(AVArboNP(0, i2), 0, False, False, False, 0)
                tablx(i, 5) = FormatNumber(AVZeev(0, i2), 0, False, False, False, 0)
                tablx(i, 7) = FormatNumber(VrlAVSO(0, i2), 0, False, False, False, 0)
            Next
            i += 1
            tablx(i, 1) = FormatNumber(TAPkAgh, 0, False, False, False, 0)
            tablx(i, 2) = FormatNumber(TotPkJong, 0, False, False, False, 0)
            tablx(i, 3) = FormatNumber(TAPkNw, 0, False, False, False, 0)
            tablx(i, 4) = FormatNumber(taAVArboNP, 0, False, False, False, 0)
            tablx(i, 5) = FormatNumber(taAVZeev, 0, False, False, False, 0)
            tablx(i, 7) = FormatNumber(taVrlAVSO, 0, False, False, False, 0)

            With RTC
                .BreakAfter = BreakEnum.Page
                .X = "20mm" : .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Width = Unit.Auto
                .Cols(0).Width = "20mm"
                For i2 = 1 To kol
                    .Cols(i2).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                For i1 = 0 To rij
                    For i2 = 0 To kol
                        .Cells(i1, i2).Text = tablx(i1, i2)
                    Next
                Next
            End With
            CP.Body.Children.Add(RTC)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelAfdrachtverminderingen"
            ErPres()
        End Try
    End Sub

#End Region
End Class
