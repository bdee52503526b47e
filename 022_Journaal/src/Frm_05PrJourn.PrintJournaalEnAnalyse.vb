' Builds the printed journal and the analysis report by appending text blocks and tables to the
' preview document CP, placing each one relative to the object appended before it. PrintJournaal
' walks periods 1 to 100 and, for each period that is listed and in range, emits a heading and one
' or more tables of up to five department columns plus a running total column. It then adds
' footnotes and a sorted slip table. PrintAnalyse emits a heading, a fixed looncode legend and one
' row per analysis entry for the single period PerPr. Both methods read form-level arrays and
' flags that must already be filled, and update Fase as each step is reached.
Imports C1.C1Preview
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm_05PrJourn
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Emits every selected period in order; for each period, department columns are handed out five
  ''' at a time, so a period with more flagged departments produces several consecutive tables.
  ''' </summary>
  Private Sub PrintJournaal()
    Try
      Fase = 0
      ErBnaam = ""

      Dim GTMax As Integer = 0
      ' Telling keeps the numeric value behind each formatted cell, so the empty-row filter below
      ' can add numbers instead of parsing text; it is cleared before every table.
      Dim Telling(100, 100) As Double

      For P = 1 To 100
        Fase = 3

        ' For example, period 1 is recorded as "Periode 1001".
        ErBnaam = "Periode " & (1000 + P).ToString

        PerPr = P
        Per = P
        Fase = 5

        'Om de afdelingen op te vullen
        AfdT = 0

        ' A period with an empty PerList entry is skipped entirely, even inside the Pvan..Ptm
        ' range.
        If PerList(PerPr) = "" Then
        Else

          ' P and PerPr hold the same value here, so this is an inclusive range test: with Pvan =
          ' 3 and Ptm = 5, periods 3, 4 and 5 print.
          If P >= Pvan And PerPr <= Ptm Then

            Fase = 11

            Oude = ""

            ' TransP is reset once per period, not per table, so the sixth column of a second
            ' table for the same period shows running sums over all departments printed so far for
            ' that period.
            For X = 1 To 100
              TransP(X) = 0
            Next

            Fase = 15

            'Kijken of iets in kolom 0 staat om te kunnen bepalen of totaal geprint moet worden
            For fl = 1 To 100
              ' Slot (fl, 0, 0) becomes 1 when any of the 100 values for row fl in this period is
              ' nonzero after rounding to 2 decimals; the department loop uses this flag to decide
              ' which rows get a column.
              Aa(fl, 0, 0) = 0
              For fc = 1 To 100
                If AfrondXDec(Aa(fl, fc, PerPr), 2) <> 0 Then
                  Aa(fl, 0, 0) = 1
                  Exit For
                End If
              Next
            Next
            Fase = 19

            ' A blank text with a page break is appended before every printed period except the
            ' first, so each period starts on a new page.
            If PaginaPerPeriode And Not EerstePeriode Then
              Dim t As New C1.C1Preview.RenderText(CP)
              t.BreakAfter = BreakEnum.Page
              CP.Body.Children.Add(t)
            Else
              EerstePeriode = False
            End If

            Fase = 22

            'Een tekst toevoegen voor de tabel 
            Dim txt As New C1.C1Preview.RenderText(CP)
            With txt
              ' "prev.bottom" positions are relative to the last appended object, so the order of
              ' Children.Add calls determines the layout.
              .Y = "prev.bottom + 6mm"
              .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
              .X = "20mm"
              .Style.FontBold = True

              ' Only when Keuze is 0 does the heading include the date taken from PerList.
              If Keuze = 0 Then
                .Text = WgNr & " " & WG(1) & Oude & " Periode: " & IntegerToString(PerPr) & ".  Datum: " & PerList(PerPr) & "."
              Else
                .Text = WgNr & " " & WG(1) & Oude & " Periode: " & IntegerToString(PerPr)
              End If

            End With

            CP.Body.Children.Add(txt)

            Fase = 31

            'Berekenen hoeveel regels er op moet komen 
            GT = 1
            For Gr = 1 To 100
              ' GT counts the nonzero account slots plus one for the header row.
              If Aa(0, Gr, 0) <> 0 Then
                GT = GT + 1
              End If
            Next

            If Pvan = Ptm Then
              GT = 1
              For x = 1 To 100
                If Aa(0, x, Per) <> 0 Then
                  GT = GT + 1
                End If
              Next
            End If

            If JPPop = False Then
              If GT < GTMax Then
                GT = GTMax
              Else
                GTMax = GT
              End If
            Else
              GTMax = GT
            End If

            ' Each pass builds one table; AfdT is not reset inside the loop, so the next pass
            ' continues with the department after the last one used.
            Do
              Dim NA As Integer = 0
              For Gs = 1 To 100
                If Aa(0, Gs, Per) <> 0 Then
                  NA = NA + 1
                End If
              Next
              ' The table height is recomputed from this period's accounts: for example, 12
              ' nonzero accounts give GTMax = 13, meaning header plus 12 rows, with the Totaal row
              ' at index 13.
              GTMax = NA + 1

              Fase = 51

              'Het 2d array vullen met de waarden uit de datastruct array
              'array(0,0) is de kop, array(1-100,0) zijn de rekeningnummers en namen, de overige cellen de bedragen
              Dim myTable As New C1.C1Preview.RenderTable(CP)
              Dim nRows As Integer = GTMax
              Dim nCols As Integer = 6
              ' Two extra rows leave room for the Totaal row at NA + 1.
              Dim cellText(nRows + 2, nCols) As String
              Array.Clear(Telling, 0, Telling.Length)
              Fase = 52

              cellText(0, 0) = "Rekeningnr. en naam"

              Fase = 55
              'Met in de eerste kolom de rekeningnummers en namen
              NA = 0
              Dim m As Integer = 0
              Dim WnsAantalLeden As Boolean = False
              Dim STTarr As Integer = 0
              Dim FLArr As Integer = 0

              ' If the marker is absent, the loop runs to the end and WnsAantalLeden stays False,
              ' so the offset reads at m + 6 and m + 8 are skipped.
              For m = 0 To UBound(WG)
                If WG(m) = "WNSWAOBASIS*" Then
                  WnsAantalLeden = True
                  Exit For
                End If
              Next
              If WnsAantalLeden = True Then
                STTarr = Convert.ToInt32(WG(m + 6))
                FLArr = Convert.ToInt32(WG(m + 8))
              End If

              Dim vAMT As String
              For j = 1 To 100
                ' Accounts are taken in ascending slot order; the department columns below use the
                ' same order and the same nonzero test, which keeps each value on its account's
                ' row.
                If Aa(0, j, Per) <> 0 Then
                  NA = NA + 1
                  vAMT = grt(j)
                  cellText(NA, 0) = vAMT
                End If
              Next

              Fase = 56

              Dim CellInh As Double
              Dim z As Integer = 1
              Do

                Fase = 58
                AfdTot = 0

                ' Columns 1 to 5 hold departments; column 6 is reserved for the running totals, so
                ' the table is closed after five departments.
                If z >= 6 Then Exit Do

                AfdT = AfdT + 1

                If AfdT > 100 Then Exit Do
                Fase = 54
                Getal = Aa(AfdT, 0, 0)

                ' Departments without the flag set above are skipped without using up a column.
                If Aa(AfdT, 0, 0) = 1 Then
                  AfdOpNwBlad = True
                  cellText(0, z) = Afd(AfdT) 'Vul de kolomkoppen in
                  NA = 0
                  For j = 1 To 100
                    Getal = Aa(0, j, PerPr)
                    If Aa(0, j, PerPr) <> 0 Then
                      NA = NA + 1
                      CellInh = Aa(AfdT, j, PerPr)

                      cellText(NA, z) = FormatNumber(CellInh, 2, False, False, False, 0)

                      ' Each value feeds three totals: the cell's numeric copy, the per-account
                      ' running sum TransP(j), and this department's column total AfdTot.
                      Telling(NA, z) = CellInh
                      TransP(j) = TransP(j) + CellInh
                      AfdTot += CellInh
                    End If
                  Next

                  ' The column total goes directly below the last account row; for example, with
                  ' 12 accounts it lands in row 13, labelled "Totaal".
                  cellText(NA + 1, z) = FormatNumber(AfdTot, 2, False, False, False, 0) 'Totaal 
                  Telling(NA + 1, z) = AfdTot
                  cellText(NA + 1, 0) = "Totaal"
                  z = z + 1
                End If
              Loop

              AfdTot = 0
              cellText(0, 6) = "(sub)Totaal"

              NA = 0
              Fase = 57 'Transporten
              For j = 1 To 100
                If Aa(0, j, Per) <> 0 Then
                  NA = NA + 1
                  ' Column 6 shows TransP, which is cumulative for the period, with the grand sum
                  ' placed in the Totaal row.
                  cellText(NA, 6) = FormatNumber(TransP(j), 2, False, False, False, 0)
                  Telling(NA, 6) = TransP(j)
                  AfdTot = AfdTot + TransP(j)
                End If
              Next
              Fase = 5711
              ErBnaam = NA.ToString
              cellText(NA + 1, 6) = FormatNumber(AfdTot, 2, False, False, False, 0) 'Totale som

              Fase = 571

              ErBnaam = ""

              'Lege regels verwijderen
              Dim CeRoLe As Integer
              Dim msgtotaal As Double
              Dim tmp(nRows + 1, nCols) As String
              Dim RowIndex As Integer = -1
              ' Rows are compacted into tmp in their original order; each row's numeric total is
              ' taken over Telling columns 2 to 6.
              For CeCoLe = 0 To nRows

                msgtotaal = 0
                Fase = 572
                For CeRoLe = 2 To nCols
                  msgtotaal = msgtotaal + Telling(CeCoLe, CeRoLe)
                Next

                Fase = 573
                Fase = 2000 + CeCoLe

                ErBnaam = Fase.ToString & " * " & nRows.ToString

                ' A row is kept if it has a non-zero sum, or is the header or the Totaal row.
                If msgtotaal <> 0 Or CeCoLe = 0 Or UCase(cellText(CeCoLe, 0)) = "TOTAAL" Then
                  RowIndex += 1
                  For CeRoLe = 0 To nCols
                    tmp(RowIndex, CeRoLe) = cellText(CeCoLe, CeRoLe)
                  Next CeRoLe
                End If
                Fase = 575
              Next CeCoLe

              Fase = 577

              ' nRows now reflects the compacted table and becomes the bound of the rendering
              ' loop.
              nRows = RowIndex + 1

              Fase = 578

              Dim liDatTy As Boolean = False
              ' The table is appended only if some department cell in columns 1 to 5 reads as
              ' nonzero through Val; otherwise nothing is added for this pass.
              For liRiLo1 = 1 To nRows
                For liCeLo1 = 1 To 5
                  If Val(tmp(liRiLo1, liCeLo1)) <> 0 Then
                    liDatTy = True
                    Exit For
                  End If
                Next
              Next

              If liDatTy = True Then

                'Het tabel-object maken
                Fase = 58
                With myTable
                  .BreakAfter = BreakEnum.Line
                  .X = "20mm"
                  .Y = "prev.bottom + 7mm"
                  .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                  .Style.TextAlignVert = AlignVertEnum.Center
                  .Style.TextAlignHorz = AlignHorzEnum.Right
                  .Rows(0).Style.FontBold = True

                  ' When character 17 of WG(40) is "1", the header row keeps no gray background.
                  If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                  End If
                  .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                  .CellStyle.Padding.All = "1mm"
                  .RowSizingMode = TableSizingModeEnum.Auto
                  .Width = Unit.Auto
                  .Cols(0).Width = "45mm"
                  .Cols(1).Width = "22mm"
                  .Cols(2).Width = "22mm"
                  .Cols(3).Width = "22mm"
                  .Cols(4).Width = "22mm"
                  .Cols(5).Width = "22mm"
                  .Cols(6).Width = "22mm"
                  .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                  ' The first row is marked as a page header, so it repeats at the top of each
                  ' page when the table splits.
                  .RowGroups(0, 1).Header = TableHeaderEnum.Page

                  For NA = 0 To nRows 'rijen
                    For CeRoLe = 0 To nCols 'kolommen
                      .Cells(NA, CeRoLe).Text = tmp(NA, CeRoLe)
                    Next
                  Next

                End With
                CP.Body.Children.Add(myTable)

              End If

            Loop While AfdOpNwBlad = True AndAlso AfdT <= 100 AndAlso AfdT <> 99

          End If
        End If
      Next

      ' The supplementary and booked notes appear only when the trimmed, uppercased office name
      ' differs from this literal.
      If instellingen.naamKantoor.ToUpper().Trim() <> "RALNENO" Then

        If Aanv = True Then

          Fase = 522

          Dim txtAanv As New C1.C1Preview.RenderText(CP)
          txtAanv.Y = "prev.bottom + 10mm"
          With txtAanv
            .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
            .X = "20mm"
            .Style.FontBold = False
            .Text = "Dit is een aanvullende journaalpost"
          End With
          CP.Body.Children.Add(txtAanv)
        End If

        'De tekst die zegt: deze journaalpost is geboekt!
        If PrintIsGeboekt = True Then

          Fase = 523

          Dim txtIsGeb As New C1.C1Preview.RenderText(CP)
          txtIsGeb.Y = "prev.bottom + 4mm"
          With txtIsGeb
            .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
            .X = "20mm"
            .Style.FontBold = False
            .Text = "Deze journaalpost is geboekt."
          End With
          CP.Body.Children.Add(txtIsGeb)
        End If

      End If

      Fase = 525
      ' The subsidy note does not depend on the office-name check.
      If SubsidiesGeprint = True Then

        Fase = 523

        Dim txtSubs As New C1.C1Preview.RenderText(CP)
        txtSubs.Y = "prev.bottom + 4mm"
        With txtSubs
          .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
          .X = "20mm"
          .Style.FontBold = False
          .Text = "De subsidies zijn gebaseerd op voorlopige berekeningen en kunnen afwijken door afrondingen en samenloop."
        End With
        CP.Body.Children.Add(txtSubs)
      End If

      Fase = 527

      'De slips
      If Spec = True Then

        Dim txtSlip As New C1.C1Preview.RenderText(CP)
        txtSlip.Y = "prev.bottom + 10mm"
        With txtSlip
          .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
          .X = "20mm"
          .Style.FontBold = False
          .Text = "Specificatie van de slips"
        End With
        CP.Body.Children.Add(txtSlip)

        Dim myTable3 As New C1.C1Preview.RenderTable(CP)
        Dim nRows As Integer = SpT
        Dim nCols As Integer = 3
        Fase = 528

        ' Exchange sort in ascending order by the key Specs(0,x) + Specs(1,x); all four fields are
        ' swapped together through O. For example, keys 7, 3, 5 become 3, 7, 5 after i = 1 and 3,
        ' 5, 7 after i = 2.
        For i = 1 To SpT - 1
          For Dbl = i To SpT
            If Specs(0, Dbl) + Specs(1, Dbl) < Specs(0, i) + Specs(1, i) Then
              For j = 0 To 3
                O(j) = Specs(j, i)
                Specs(j, i) = Specs(j, Dbl)
                Specs(j, Dbl) = O(j)
              Next
            End If
          Next
        Next
        'Tabel opmaken
        Fase = 529
        ' Row 0 holds the headers and rows 1 to SpT the sorted slips, matching the rendering loop
        ' bound nRows = SpT.
        Dim cellText3(SpT + 1, 3) As String

        cellText3(0, 0) = "Wg"
        cellText3(0, 1) = "Per"
        cellText3(0, 2) = "PerDd"
        cellText3(0, 3) = "MaakDatum"
        For i = 1 To SpT
          cellText3(i, 0) = Specs(0, i)
          cellText3(i, 1) = Specs(1, i)
          cellText3(i, 2) = Specs(2, i)
          cellText3(i, 3) = Specs(3, i)
        Next

        Fase = 530

        With myTable3
          .BreakAfter = BreakEnum.Line
          .X = "20mm"
          .Y = "prev.bottom + 7mm"
          .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
          .Style.TextAlignVert = AlignVertEnum.Center
          .Style.TextAlignHorz = AlignHorzEnum.Right

          .CellStyle.Padding.All = "1mm"
          .RowSizingMode = TableSizingModeEnum.Auto
          .Width = Unit.Auto
          .Cols(0).Width = "10mm"
          .Cols(1).Width = "10mm"
          .Cols(2).Width = "20mm"
          .Cols(3).Width = "35mm"

          .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
          .RowGroups(0, 1).Header = TableHeaderEnum.Page

          For fl = 0 To nRows
            For fc = 0 To nCols
              .Cells(fl, fc).Text = cellText3(fl, fc)
            Next
          Next

        End With
        CP.Body.Children.Add(myTable3)

      End If

    Catch ex As Exception
      ErModule = "Journaal - FrmPrJourn - PrintJournaal" : ErPres()
    End Try

  End Sub

  ''' <summary>
  ''' Prints only the period in PerPr, with no range or empty-period checks: a heading, the looncode
  ''' legend, then the analysis rows 1 to AnalyLaatste.
  ''' </summary>
  Private Sub PrintAnalyse()
    Try
      Fase = 0
      ErBnaam = ""

      Fase = 3

      ErBnaam = (1000 + PerPr).ToString

      Fase = 5

      'Om de afdelingen op te vullen
      AfdT = 0

      Fase = 11

      Oude = ""
      Fase = 22

      'Een tekst toevoegen voor de tabel 
      Dim txt As New C1.C1Preview.RenderText(CP)
      txt.Y = "prev.bottom + 10mm"
      With txt
        .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
        .X = "20mm"
        .Style.FontBold = True
        .Text = WgNr & " " & WG(1) & Oude & " Periode: " & IntegerToString(PerPr) & ".  Datum: " & PerList(PerPr) & "."
      End With

      CP.Body.Children.Add(txt)

      Fase = 25

      Dim myTable2 As New C1.C1Preview.RenderTable(CP)
      Dim nRows As Integer = 7
      Dim nCols As Integer = 0

      ' With nCols = 0 this is a single-column table of eight fixed lines.
      Dim cellText2(nRows, nCols) As String

      cellText2(0, 0) = "Verklaring looncode:"
      cellText2(1, 0) = "100-199 = Gewone looncode"
      cellText2(2, 0) = "200-299 = Inhouding werknemersdeel gewoon loon"
      cellText2(3, 0) = "300-399 = Inhouding werknemersdeel bijzonder loon"
      cellText2(4, 0) = "400-499 = Loonheffing"
      cellText2(5, 0) = "700-799 = Werkgeversdeel gewoon loon"
      cellText2(6, 0) = "800-899 = Werkgeversdeel bijzonder loon"
      cellText2(7, 0) = "900-999 = LB en reserveringen"

      With myTable2
        .BreakAfter = BreakEnum.Line
        .X = "20mm"
        .Y = "prev.bottom + 7mm"
        .Style.Font = New Font(CP.Style.Font.FontFamily, 6)
        .Style.TextAlignVert = AlignVertEnum.Center
        .Style.TextAlignHorz = AlignHorzEnum.Left

        ' This uses the same WG(40) character-17 rule as the journal tables for the gray header.
        If Mid(WG(40), 17, 1) <> "1" Then
          .Rows(0).Style.BackColor = Color.LightGray
        End If

        .CellStyle.Padding.All = "1mm"
        .RowSizingMode = TableSizingModeEnum.Auto
        .Width = Unit.Auto

        .Cols(0).Width = "70mm"

        .RowGroups(0, 1).Header = TableHeaderEnum.Page

        For fl = 0 To nRows
          For fc = 0 To nCols
            .Cells(fl, fc).Text = cellText2(fl, fc)
          Next
        Next
      End With ' myTable2
      CP.Body.Children.Add(myTable2)

      Fase = 30

      Dim myTable As New C1.C1Preview.RenderTable(CP)

      Fase = 33

      ' cellText is sized nRows + 1 and rendered through nRows, so the rows after AnalyLaatste
      ' stay empty.
      nRows = AnalyLaatste + 1
      nCols = 6

      Fase = 42

      Dim cellText(nRows + 1, nCols) As String

      cellText(0, 0) = "Rekeningnr. en naam"
      cellText(0, 1) = "looncode"
      cellText(0, 2) = "per"
      cellText(0, 3) = "afd"
      cellText(0, 4) = "werknemer"
      cellText(0, 5) = "bedrag"
      cellText(0, 6) = "telling"

      Fase = 52

      For j = 1 To AnalyLaatste
        ' The account code is converted with Convert.ToInt32 to index grt; a non-numeric code
        ' throws and ends up in the Catch block, stopping the rest of this report.
        cellText(j, 0) = Analy(1, j) & " = " & Strings.Trim(grt(Convert.ToInt32(Analy(1, j))))
        cellText(j, 1) = Analy(2, j)
        cellText(j, 2) = Analy(3, j)
        cellText(j, 3) = Analy(4, j)
        cellText(j, 4) = Analy(5, j)
        cellText(j, 5) = FormatNumber(AnalG(0, j), 2, False, False, False, 0)
        ' The telling column is left blank instead of showing zero.
        If AnalG(1, j) <> 0 Then cellText(j, 6) = FormatNumber(AnalG(1, j), 2, False, False, False, 0)
      Next j
      Fase = 65

      'Nu komt het echte vullen van de tabel
      With myTable
        .BreakAfter = BreakEnum.Line
        .X = "20mm"
        .Y = "prev.bottom + 7mm"
        .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
        .Style.TextAlignVert = AlignVertEnum.Center
        .Style.TextAlignHorz = AlignHorzEnum.Right

        .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
        .CellStyle.Padding.All = "1mm"
        .RowSizingMode = TableSizingModeEnum.Auto
        .Width = Unit.Auto

        .Cols(0).Width = "60mm"
        .Cols(1).Width = "15mm"
        .Cols(2).Width = "10mm"
        .Cols(3).Width = "10mm"
        .Cols(4).Width = "19mm"
        .Cols(5).Width = "19mm"
        .Cols(6).Width = "19mm"

        .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
        .RowGroups(0, 1).Header = TableHeaderEnum.Page

        Fase = 71

        For fl = 0 To nRows 'rijen
          For fc = 0 To nCols 'kolommen
            .Cells(fl, fc).Text = cellText(fl, fc)
          Next
        Next
      End With
      Fase = 101
      CP.Body.Children.Add(myTable)

    Catch ex As Exception
      ErModule = "Journaal - FrmPrJourn - PrintAnalyse" : ErPres()
    End Try
  End Sub

End Class
