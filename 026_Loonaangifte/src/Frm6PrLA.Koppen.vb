' Builds the printed header and summary blocks of a payroll tax return as C1 preview objects and
' appends each to the body of the shared document CP. The values come from lines of Ber, located
' with ZoekInX between start and end line indices, and each value is cut from the found line
' between positions P1 and P2. Most blocks set their Y with "prev.bottom", so where they land
' depends on what was added to CP just before them. Every method resets ErBnaam and Fase, updates
' Fase as it goes, and on any exception sets ErModule and calls ErPres.
Imports SelnoDor

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a 10-by-3 string grid and copies it into a table. Column 0 holds the labels, column 1
    ''' is a 5mm spacer, and column 2 holds the values.
    ''' </summary>
    Private Sub PrintKopTabel()
        Try
            Dim x As C1.C1Preview.RenderTable
            Dim nr As Integer
            Dim nk As Integer
            Dim i As Integer
            Dim j As Integer
            Dim a(,) As String
            Dim Datum As Date
            Dim verv As Date

            ErBnaam = ""
            Fase = 0

            x = New C1.C1Preview.RenderTable(CP)
            nr = 9
            nk = 2
            ' ReDim with upper bounds 9 and 2 gives rows 0 to 9 and columns 0 to 2. Cells that are
            ' never assigned stay Nothing and print empty, which is how the payment rows vanish
            ' when JopBel is set.
            ReDim a(nr, nk)

            If JopBel Then
                a(1, 0) = "JAARLOONOPGAAF"
                a(1, 2) = "BELASTINGDIENST"
            Else
                a(1, 2) = "LOONAANGIFTE"
            End If
            Fase = 27
            a(0, 1) = " "
            a(2, 0) = " "
            a(3, 0) = "Werkgever"
            ' The employer name from WG(1) is replaced by WG(35) only when the trimmed WG(35) has
            ' more than two characters.
            Oude = Trim(WG(1))
            Oude2 = Trim(WG(35))
            If Len(Oude2) > 2 Then Oude = Oude2
            a(3, 2) = WgNr & " " & Oude

            a(4, 0) = "Loonheffingen nr."
            a(4, 2) = Lhnrtje
            ' The payment reference, the two tax office IBAN/BIC pairs and the payment deadline
            ' rows are filled only for a return, not for an annual statement.
            If Not JopBel Then
                a(6, 0) = "Betaalkenmerk"
                a(6, 2) = BetKenmerk
                a(7, 0) = "Bankrek belastingdienst Apeldoorn"
                a(7, 2) = "Iban: " & IbanBeldienstNorm & " Bic: " & BicBeldienstNorm
                a(8, 0) = "Vanaf G-rekening"
                a(8, 2) = "Iban: " & IbanBeldienstGrek & " Bic: " & BicBeldienstGrek
                a(9, 0) = "Betaling moet ontvangen zijn"
                a(9, 2) = "uiterlijk 1 maand na datum einde tijdvak"
            End If

            Fase = 29
            Fase = 13
            ' The period rows are filled only when both TA1 and TA2 are non-zero.
            If Not (TA1 = 0 Or TA2 = 0) Then
                Fase = 20
                Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                Oude = "Geen tijdvak gevonden."
                ' When either tag is not found, the period cell shows the fallback text instead of
                ' "start tm end".
                If Z1 > 0 And Z2 > 0 Then Oude = Mid(Ber(Z1), P1, P2 - P1) & " tm " & Mid(Ber(Z2), P1, P2 - P1)
                a(5, 0) = "Tijdvak"
                a(5, 2) = Oude
                Fase = 211
                ' The deadline is worked out from the period end date. If that text is not a date,
                ' row 9 keeps the generic one-month wording.
                If IsDatum(Mid(Ber(Z2), P1, P2 - P1)) Then 'einddatum
                    Datum = CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000")
                    Fase = 212
                    ' A WG(21) starting with "1" adds one calendar month. Otherwise two months are
                    ' added and then the day number is subtracted, which lands on the last day of
                    ' the following month. For example, an end date of 30 April becomes 30 June,
                    ' and subtracting 30 days gives 31 May.
                    If Strings.Left(WG(21), 1) = "1" Then ' 1=maandelijks 2=viermaandelijks
                        Datum = DateAdd("m", 1, Datum)
                    Else
                        Datum = Datum.AddMonths(2)
                        Datum = Datum.AddDays(-Datum.Day) 'Laatste dag van de maand
                    End If
                    ' SepaBetaalDd is set five days before the deadline, so for a 31 May deadline
                    ' it becomes the 26th of May in dd-MM-yyyy form.
                    verv = Datum.AddDays(-5)
                    SepaBetaalDd = verv.ToString("dd-MM-yyyy")
                    Fout = 0
                    Fase = 888
                    ' The long-format deadline overwrites the generic text in row 9. It is put
                    ' back only if Fout is 8 at this point.
                    a(9, 2) = FormatDateTime(Datum, DateFormat.LongDate)
                    If Fout = 8 Then a(9, 2) = "uiterlijk 1 maand na datum einde tijdvak"
                    Fase = 213
                Else
                    Fase = 214
                    a(9, 2) = "uiterlijk 1 maand na datum einde tijdvak"
                End If


            End If
            ' Every row is fixed at 6mm and the three columns add up to 165mm. The table has no Y
            ' of its own, so it is placed by the default flow of CP.
            With x
                .X = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "70mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "90mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0mm", Color.Gray)
                For i = 0 To nr
                    .Rows(i).Height = "6mm"
                Next
                For i = 0 To nr
                    For j = 0 To nk
                        .Cells(i, j).Text = a(i, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(x)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - PrintKopTabel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds two bold 7-point text lines at the same left margin. The second line is placed 2mm
    ''' below the first through the "prev.bottom" expression.
    ''' </summary>
    Private Sub PrintCumlaKop()
        Try
            Dim x1 As C1.C1Preview.RenderText
            Dim x2 As C1.C1Preview.RenderText

            ErBnaam = ""
            Fase = 0

            x1 = New C1.C1Preview.RenderText(CP)
            x1.Y = "20mm"
            With x1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Werkgever " & WgNaam
            End With
            CP.Body.Children.Add(x1)

            x2 = New C1.C1Preview.RenderText(CP)
            x2.Y = "prev.bottom + 2mm"
            With x2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Cumulatieven van de gemaakte loonaangiften (niet van de boekingen) "
            End With
            CP.Body.Children.Add(x2)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - PrintCumLa"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the grand total to pay from the collective block that lies between TA1 and TA2.
    ''' </summary>
    Private Sub PrintTabelTotaalTeBetalen()
        Try
            Dim x As C1.C1Preview.RenderTable
            Dim nr As Integer
            Dim nk As Integer
            Dim i As Integer
            Dim j As Integer
            Dim a(,) As String

            ErBnaam = ""
            Fase = 0

            x = New C1.C1Preview.RenderTable(CP)
            nr = 1
            nk = 1
            ReDim a(nr, nk)

            a(0, 0) = "Loonaangifte"
            a(0, 1) = "Euro"
            a(1, 0) = "Totaal all-in te betalen"
            Z1 = ZoekInX("<CollectieveAangifte>", TA1, TA2)
            Z2 = ZoekInX("</CollectieveAangifte>", TA1, TA2)
            ' TotGen is searched only inside the CollectieveAangifte block found above. Unlike the
            ' bases table, the result Z3 is not tested for zero before Ber is read.
            Z3 = ZoekInX("<TotGen>", Z1, Z2)
            ' Val reads the leading numeric part of the raw text and FormatNumber formats it for
            ' printing. The unformatted text is kept separately in ETotTeBetalen.
            a(1, 1) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            ETotTeBetalen = Mid(Ber(Z3), P1, P2 - P1)

            With x
                .Y = "prev.bottom + 10mm"
                .X = "20mm"
                ' The table sits 10mm below whatever was added before it and forces a page break
                ' after itself.
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                ' The header row is shaded grey unless character 17 of WG(40) is "1". The bases
                ' table uses the same rule.
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "70mm"
                .Cols(1).Width = "30mm"
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .Cells(1, 1).Style.FontBold = True
                For i = 0 To nr
                    For j = 0 To nk
                        .Cells(i, j).Text = a(i, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(x)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - PrintTabelTotaalTeBetalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints one header row of field codes and one row of totals, all taken from the
    ''' CollectieveAangifte block within lines XrB to XrE. The caller decides the range, unlike the
    ''' total table, which always uses TA1 and TA2.
    ''' </summary>
    Private Sub PrintTabelCollectiefGrondslagen(ByVal XrB As Integer, ByVal XrE As Integer)
        Try
            ' er wordt altijd alleen zijn hoofdtotaal afgeladen.   los van aantal  opdrachtnemers of aantal ingediende
            Dim x As C1.C1Preview.RenderTable
            Dim nr As Integer
            Dim nk As Integer
            Dim i As Integer
            Dim j As Integer
            Dim a(,) As String
            Dim afdrukbaar As String
            ErBnaam = ""
            Fase = 0

            x = New C1.C1Preview.RenderTable(CP)
            nr = 1
            nk = 6
            ReDim a(nr, nk)

            Z1 = ZoekInX("<CollectieveAangifte>", XrB, XrE)
            Z2 = ZoekInX("</CollectieveAangifte>", XrB, XrE)
            a(0, 0) = "LnLbPh"
            a(0, 1) = "LnSV"

            a(0, 2) = "PrLnAwfLg"
            a(0, 3) = "PrLnAwfHg"
            a(0, 4) = "PrLnAwfUit"
            a(0, 5) = "PrLnAwfHz"
            a(0, 6) = "PrLnUFO"
            Fase = 72
            ' The two wage totals are left empty when their tag is missing.
            Z3 = ZoekInX("<TotLnLbPh>", Z1, Z2)
            If Z3 > 0 Then
                a(1, 0) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            End If
            Z3 = ZoekInX("<TotLnSV>", Z1, Z2)
            If Z3 > 0 Then
                a(1, 1) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            End If

            ' The AWF premium bases, the high-rate base, the other AWF bases and PrLnUFO are set
            ' to "0" when their tag is missing. So an absent tag prints as zero, not as a blank.
            Z3 = ZoekInX("<TotPrlnAwfAnwLg>", Z1, Z2)
            If Z3 > 0 Then
                a(1, 2) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            Else
                a(1, 2) = "0"
            End If
            Z3 = ZoekInX("<TotPrlnAwfAnwHg>", Z1, Z2)
            If Z3 > 0 Then
                a(1, 3) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            Else
                a(1, 3) = "0"
            End If
            Z3 = ZoekInX("<TotPrlnAwfAnwUit>", Z1, Z2)
            If Z3 > 0 Then
                afdrukbaar = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                a(1, 4) = afdrukbaar
            Else
                a(1, 4) = "0"
            End If
            Z3 = ZoekInX("<TotPrlnAwfAnwHz>", Z1, Z2)
            If Z3 > 0 Then
                a(1, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            Else
                a(1, 5) = "0"
            End If

            Getal = 0
            Z3 = ZoekInX("<PrLnUFO>", Z1, Z2)
            If Z3 > 0 Then
                a(1, 6) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            Else
                a(1, 6) = "0"
            End If
            ' There are seven right-aligned 20mm columns in 7-point type. The table is placed 2mm
            ' below the previous object and a page break follows it.
            With x
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "20mm"
                .Cols(1).Width = "20mm"
                .Cols(2).Width = "20mm"
                .Cols(3).Width = "20mm"
                .Cols(4).Width = "20mm"
                .Cols(5).Width = "20mm"
                .Cols(6).Width = "20mm"
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                For i = 0 To nr
                    For j = 0 To nk
                        .Cells(i, j).Text = a(i, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(x)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelCollectiefGrondslagen"
            ErPres()
        End Try
    End Sub

End Class
