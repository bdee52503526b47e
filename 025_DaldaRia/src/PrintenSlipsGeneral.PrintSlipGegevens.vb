' Builds parts of a salary slip in a C1PrintDocument and measures logo images. Each Print routine
' reads its fonts, colours, positions and grid options from numbered SV entries. It adds a header
' RenderTable to the report body and then a data RenderTable whose Y is "prev.bottom", so the
' header must be added first for the data to sit directly beneath it. Each table's total width is
' the sum of its fixed column widths. Every routine catches its own exceptions, sets ErModule and
' calls ErPres, with Fase marking the last stage reached.
Imports SelnoDor.GeneralFunctions

Partial Module PrintenSlipsGeneral

    ''' <summary>
    ''' Returns the width of the image file at logoNaam in whole millimetres, as a string. It
    ''' returns "0" when the file is missing or cannot be loaded, so callers always get a string.
    ''' </summary>
    Public Function GetBreedteImage(ByVal logoNaam As String) As String
        Try
            ' Fase is set to a step number before each stage, so its value when the Catch runs
            ' marks the last stage reached. ErBnaam is cleared here and set to the path before the
            ' file is touched.
            Fase = 0 : ErBnaam = ""

            Fase = 1
            Dim afbeeldingsLocatie As String = logoNaam
            ErBnaam = logoNaam
            ' A missing file is not treated as an error: "0" is returned without reaching the
            ' Catch.
            If Not System.IO.File.Exists(afbeeldingsLocatie) Then Return "0"

            Fase = 2
            Dim afbeelding As Image = Image.FromFile(afbeeldingsLocatie.Replace("\", "/"))
            ' 0.2646 is about 25.4 / 96, the millimetres per pixel at 96 dots per inch. For
            ' example, a logo 300 pixels wide gives 300 × 0.2646 = 79.38, which rounds to "79".
            Return Math.Round(afbeelding.Width * 0.2646).ToString
        Catch ex As Exception

            ' A file that exists but cannot be loaded as an image ends up here and also yields
            ' "0".
            ErModule = "Hoofdmenu - PrintenSlipsGeneral - GetBreedteImage" : ErPres()
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Prints the employer message and then the employee message as free text, both with the same
    ''' font settings. The employee message moves down when the employer message was printed, so the
    ''' two do not overlap.
    ''' </summary>
    Public Sub PrintWgBoodschapOpSlip(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)


        ' Records whether the employer message was printed, which decides where the employee
        ' message is placed.
        Dim wel_boodschap As Boolean = False
        Try
            Fase = 103
            Dim fontNaam As String

            ' A blank or "XX" entry means no font is configured, so Arial is used.
            If SV(185).Trim.Length > 0 And SV(185) <> "XX" Then
                fontNaam = SV(185)
            Else
                fontNaam = "Arial"
            End If

            Fase = 106
            Dim fontGrootte As Integer
            ' The size follows the same rule: a blank or "XX" entry gives 8 points.
            If SV(186).Trim.Length > 0 And SV(186) <> "XX" Then
                fontGrootte = ConvertToInt32(SV(186))
            Else
                fontGrootte = 8
            End If

            Fase = 111
            ' Comparing a String with Nothing in VB treats Nothing as an empty string, so an empty
            ' message is skipped as well as a missing one.
            If item.boodschapWerkgever <> Nothing Then
                reportItems.fontColor = ColorTranslator.FromOle(ConvertToInt32(SV(187)))
                reportItems.fontName = fontNaam
                reportItems.fontSize = fontGrootte
                reportItems.fontBold = ConvertToBoolean(SV(189))
                reportItems.fontItalic = ConvertToBoolean(SV(190))
                ' "0" means no position is configured, so the defaults of 20 (left) and 240 (top)
                ' are used.
                reportItems.positionLeft = If(SV(188) = "0", 20, ConvertToInt32(SV(188)))
                reportItems.positionTop = If(SV(178) = "0", 240, ConvertToInt32(SV(178)))
                reportFunctions.AddText(report, reportItems, item.boodschapWerkgever)
                wel_boodschap = True
            End If

            Fase = 116
            If item.boodschapWerknemer <> Nothing Then
                reportItems.fontColor = ColorTranslator.FromOle(ConvertToInt32(SV(187)))
                reportItems.fontName = fontNaam
                reportItems.fontSize = fontGrootte
                reportItems.fontBold = ConvertToBoolean(SV(189))
                reportItems.fontItalic = ConvertToBoolean(SV(190))
                ' When the employer message was printed, the employee message goes lower: 248
                ' instead of the default 240, or 4 below a configured top. For example,
                ' SV(178)="250" puts the employer message at 250 and the employee message at 254.
                ' Otherwise the employee message takes the employer's slot.
                If wel_boodschap = True Then
                    reportItems.positionLeft = If(SV(188) = "0", 20, ConvertToInt32(SV(188)))
                    reportItems.positionTop = If(SV(178) = "0", 248, ConvertToInt32(SV(178)) + 4)
                Else
                    reportItems.positionLeft = If(SV(188) = "0", 20, ConvertToInt32(SV(188)))
                    reportItems.positionTop = If(SV(178) = "0", 240, ConvertToInt32(SV(178)))
                End If
                reportFunctions.AddText(report, reportItems, item.boodschapWerknemer)
            End If


            Fase = 199
        Catch ex As Exception

            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintWgBoodschapOpSlip" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the main salary lines: a header table, then a data table with one row per entry in
    ''' item.slipGegevens, and optionally the levensVerloopKorting text below them. tableTeller is
    ''' appended to the data table's name, so each call can give it a different name.
    ''' </summary>
    Public Sub PrintSlipGegevens(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie, tableTeller As Integer)

        Dim dtGrid As New C1.C1Preview.RenderTable
        Dim dtGrid2 As New C1.C1Preview.RenderTable

        ' radius accumulates the column widths in millimetres to set each table's total width.
        Dim radius As Integer = 0
        Dim teller As Integer
        Dim fontSizeNormaal As Integer
        Dim tableReferentie As String

        Try
            Fase = 0 : ErBnaam = ""

            Fase = 100
            ' The header is placed absolutely from SV(110) and SV(111) in mm. The data table
            ' reuses SV(110), so both tables share a left edge.
            dtGrid.X = SV(110) & "mm"
            dtGrid.Y = SV(111) & "mm"

            GridInstellingen(dtGrid, SV(118), SV(119), SV(115), False)

            dtGrid.Style.FontName = SV(112)
            dtGrid.Style.FontSize = ConvertToInt32(SV(113))
            dtGrid.Style.FontBold = ConvertToBoolean(SV(116))
            dtGrid.Style.FontItalic = ConvertToBoolean(SV(117))
            dtGrid.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(114)))

            ' The header has six columns: 50 + 5 × 23 = 165 mm. Column 1 has no caption, and
            ' columns 0 and 1 together span 73 mm. That matches the data table's first column, so
            ' the remaining captions sit above data columns 1–4.
            dtGrid.Cols(0).Width = "50mm"
            dtGrid.Cols(1).Width = "23mm"
            dtGrid.Cols(2).Width = "23mm"
            dtGrid.Cols(3).Width = "23mm"
            dtGrid.Cols(4).Width = "23mm"
            dtGrid.Cols(5).Width = "23mm"
            ' Width.Value is the numeric part of a width such as "50mm". Summing the values gives
            ' 165 here, which is read as millimetres.
            For MyCount = 0 To dtGrid.Cols.Count - 1
                radius += ConvertToInt32(dtGrid.Cols(MyCount).Width.Value)
            Next
            dtGrid.Width = radius & "mm"

            ' Engels selects English captions instead of the Dutch ones.
            dtGrid.Cells(0, 0).Text = If(Engels, "Description", "Omschrijving")
            dtGrid.Cells(0, 2).Text = If(Engels, "Tax wages", "Heffingsloon")
            dtGrid.Cells(0, 3).Text = If(Engels, "Base", "Grondslag")
            dtGrid.Cells(0, 4).Text = If(Engels, "% or Nr", "% of aantal")
            dtGrid.Cells(0, 5).Text = If(Engels, "Gross/net", "Bruto-Netto")

            dtGrid.Rows(0).Style.Padding.All = "1mm"
            dtGrid.Rows(0).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center

            ' The header must be added before the data table, because the data table's
            ' "prev.bottom" places it directly under the object added just before it.
            report.Body.Children.Add(dtGrid)


            'Gegevens tonen slip
            Fase = 200

            ' For example, tableTeller 2 gives the name "TabelSlipGegevens2".
            tableReferentie = "TabelSlipGegevens" & tableTeller

            dtGrid2.Name = tableReferentie
            dtGrid2.X = SV(110) & "mm"

            dtGrid2.Y = "prev.bottom"

            GridInstellingen(dtGrid2, SV(126), SV(127), SV(123), True)

            dtGrid2.Style.FontName = SV(120)
            dtGrid2.Style.FontSize = ConvertToInt32(SV(121))
            dtGrid2.Style.FontBold = ConvertToBoolean(SV(124))
            dtGrid2.Style.FontItalic = ConvertToBoolean(SV(125))
            dtGrid2.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(122)))

            ' The data table has five columns: 73 + 4 × 23 = 165 mm, the same total width as the
            ' header.
            dtGrid2.Cols(0).Width = "73mm"
            dtGrid2.Cols(1).Width = "23mm"
            dtGrid2.Cols(2).Width = "23mm"
            dtGrid2.Cols(3).Width = "23mm"
            dtGrid2.Cols(4).Width = "23mm"

            radius = 0
            For MyCount = 0 To dtGrid2.Cols.Count - 1
                radius += ConvertToInt32(dtGrid2.Cols(MyCount).Width.Value)
            Next
            dtGrid2.Width = radius & "mm"

            ' teller starts at 0, so the first entry fills row 0 and each following entry fills
            ' the next row.
            For Each slipGegevens In item.slipGegevens
                dtGrid2.Cells(teller, 0).Text = slipGegevens.omschrijving
                ' Without heffingsLoon (Nothing or empty), the description spans columns 0 and 1
                ' and can use the unused tax-wage space.
                If slipGegevens.heffingsLoon = Nothing Then
                    dtGrid2.Cells(teller, 0).SpanCols = 2
                Else
                    dtGrid2.Cells(teller, 1).Text = slipGegevens.heffingsLoon
                End If
                dtGrid2.Cells(teller, 2).Text = slipGegevens.grondslag
                dtGrid2.Cells(teller, 3).Text = slipGegevens.percentageOfAantal
                dtGrid2.Cells(teller, 4).Text = slipGegevens.brutoNetto

                'Padding toegevoegd
                dtGrid2.Rows(teller).Style.Padding.All = "1mm"
                dtGrid2.Rows(teller).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                ' The per-row bold flag for the amount column applies only when the whole table is
                ' not already bold.
                If dtGrid2.Style.FontBold = False Then
                    dtGrid2.Cells(teller, 4).Style.FontBold = slipGegevens.printVet
                End If

                teller += 1
            Next

            ' Once the rows are counted, the font shrinks by one point if there are more than 25
            ' rows. For example, SV(121)="9" with 26 rows gives 8, while exactly 25 rows stays at
            ' 9. This replaces the size set earlier from the same entry.
            fontSizeNormaal = ConvertToInt32(SV(121))
            If teller > 25 Then
                fontSizeNormaal -= 1
            End If
            dtGrid2.Style.FontSize = fontSizeNormaal

            ' "XX" means the amount column gets no background colour; any other value is read as
            ' an OLE colour.
            If SV(128) <> "XX" Then
                dtGrid2.Cols(4).Style.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(128)))
            End If

            report.Body.Children.Add(dtGrid2)

            ' The text is placed relative to the data table: a blank line is added after it, then
            ' the text goes at the tables' left edge from SV(110). Integer.Parse throws if SV(110)
            ' is not an integer; the Catch then handles it and the text is not printed.
            If item.levensVerloopKorting <> Nothing Then
                reportItems.positionToPreviousControl = True
                reportFunctions.AddLegeRegel(report, reportItems, 1)
                reportItems.positionLeft = Integer.Parse(SV(110))
                reportFunctions.AddText(report, reportItems, item.levensVerloopKorting)

            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintSlipGegevens" : ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Prints the reservations as a header table plus one row for each reservation that has a
    ''' description. Nothing is printed when the list is empty.
    ''' </summary>
    Public Sub PrintReserveringsGegevens(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)
        Dim dtGrid As New C1.C1Preview.RenderTable
        Dim dtGrid2 As New C1.C1Preview.RenderTable
        Dim radius As Integer = 0
        Dim teller As Integer

        Try
            Fase = 0 : ErBnaam = ""
            ' Returning here, before any table is added, means an empty list leaves no header on
            ' the slip.
            If item.reserveringenGegevens.Count = 0 Then Exit Sub

            Fase = 100

            dtGrid.X = SV(140) & "mm"
            dtGrid.Y = SV(141) & "mm"

            GridInstellingen(dtGrid, SV(148), SV(149), SV(145), False)

            ' The header row's height is set again to 3mm below, and that later value is the one
            ' that remains.
            dtGrid.Rows(0).Height = "5mm"

            dtGrid.Style.FontName = SV(142)
            dtGrid.Style.FontSize = ConvertToInt32(SV(143))
            dtGrid.Style.FontBold = ConvertToBoolean(SV(146))
            dtGrid.Style.FontItalic = ConvertToBoolean(SV(147))
            dtGrid.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(144)))

            ' 25 + 14 + 12 + 12 + 14 = 77 mm. The data table uses the same widths, so its columns
            ' line up under the captions.
            dtGrid.Cols(0).Width = "25mm"
            dtGrid.Cols(1).Width = "14mm"
            dtGrid.Cols(2).Width = "12mm"
            dtGrid.Cols(3).Width = "12mm"
            dtGrid.Cols(4).Width = "14mm"

            For MyCount = 0 To dtGrid.Cols.Count - 1
                radius += ConvertToInt32(dtGrid.Cols(MyCount).Width.Value)
            Next
            dtGrid.Width = radius & "mm"

            dtGrid.Cells(0, 0).Text = If(Engels, "Reservation", "Reservering")
            dtGrid.Cells(0, 1).Text = If(Engels, "Base", "Grondslag")
            dtGrid.Cells(0, 2).Text = If(Engels, "% or B/E", "% of B/E")
            dtGrid.Cells(0, 3).Text = If(Engels, "Add", "opbouw")
            dtGrid.Cells(0, 4).Text = If(Engels, "Cumul.", "Cumul.")

            dtGrid.Rows(0).Height = "3mm"

            dtGrid.Rows(0).Style.Padding.All = "1mm"
            dtGrid.Rows(0).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center

            report.Body.Children.Add(dtGrid)


            'Gegevens tonen slip
            Fase = 200
            ' "prev.x" and "prev.bottom" put the data table at the header's left edge, directly
            ' below it.
            dtGrid2.X = "prev.x"
            dtGrid2.Y = "prev.bottom"

            ' False is passed here, while the main data table and the time-off data table pass
            ' True.
            GridInstellingen(dtGrid2, SV(156), SV(157), SV(153), False)

            dtGrid2.Style.FontName = SV(150)
            dtGrid2.Style.FontSize = ConvertToInt32(SV(151))
            dtGrid2.Style.FontBold = ConvertToBoolean(SV(154))
            dtGrid2.Style.FontItalic = ConvertToBoolean(SV(155))
            dtGrid2.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(152)))

            dtGrid2.Cols(0).Width = "25mm"
            dtGrid2.Cols(1).Width = "14mm"
            dtGrid2.Cols(2).Width = "12mm"
            dtGrid2.Cols(3).Width = "12mm"
            dtGrid2.Cols(4).Width = "14mm"

            radius = 0
            For MyCount = 0 To dtGrid2.Cols.Count - 1
                radius += ConvertToInt32(dtGrid2.Cols(MyCount).Width.Value)
            Next
            dtGrid2.Width = radius & "mm"

            For Each reserveringenGegevens In item.reserveringenGegevens
                ' Entries without a description are skipped entirely, and teller advances only for
                ' written rows, so no blank rows appear. For example, entries A, (empty), B fill
                ' rows 0 and 1.
                If reserveringenGegevens.omschrijving <> Nothing Then
                    dtGrid2.Cells(teller, 0).Text = reserveringenGegevens.omschrijving
                    dtGrid2.Cells(teller, 1).Text = reserveringenGegevens.grondSlag
                    dtGrid2.Cells(teller, 2).Text = reserveringenGegevens.percentageOfBe
                    dtGrid2.Cells(teller, 3).Text = reserveringenGegevens.opbouw
                    dtGrid2.Cells(teller, 4).Text = reserveringenGegevens.cumulatieven

                    ' Each data row gets a fixed 3mm height with 1mm padding and vertically
                    ' centred text, matching the header row.
                    dtGrid2.Rows(teller).Height = "3mm"

                    'Padding toegevoegd
                    dtGrid2.Rows(teller).Style.Padding.All = "1mm"
                    dtGrid2.Rows(teller).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                    teller += 1
                End If
            Next

            report.Body.Children.Add(dtGrid2)


        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintReserveringsGegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the time-off hours in the same two-table layout with the same 77 mm column widths.
    ''' The header is placed either below the previous object or at an absolute position.
    ''' </summary>
    Public Sub PrintSnipperUrenGegevens(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)

        Dim dtGrid As New C1.C1Preview.RenderTable
        Dim dtGrid2 As New C1.C1Preview.RenderTable
        Dim radius As Integer = 0
        Dim teller As Integer

        Try
            Fase = 0 : ErBnaam = ""


            ' An empty list prints nothing, not even the header.
            If item.snipperUrenGegevens.Count = 0 Then Exit Sub


            Fase = 100
            ' SV(179)="1" stacks the header 5mm below the last object added to the body, aligned
            ' with its left edge; this may be the reservations table if it was printed. Any other
            ' value places the header absolutely from SV(160) and SV(161) in mm.
            If SV(179) = "1" Then
                dtGrid.X = "prev.x"
                dtGrid.Y = "prev.bottom+5mm"
            Else
                dtGrid.X = SV(160) & "mm"
                dtGrid.Y = SV(161) & "mm"
            End If

            Fase = 103
            GridInstellingen(dtGrid, SV(168), SV(169), SV(165), False)

            ' Fase gets 14 here, out of step with the surrounding 1xx values, so a failure in this
            ' step reports 14.
            Fase = 14
            dtGrid.Rows(0).Height = "5mm"

            Fase = 105
            dtGrid.Style.FontName = SV(162)
            dtGrid.Style.FontSize = ConvertToInt32(SV(163))
            dtGrid.Style.FontBold = ConvertToBoolean(SV(166))
            dtGrid.Style.FontItalic = ConvertToBoolean(SV(167))
            dtGrid.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(164)))

            Fase = 107
            dtGrid.Cols(0).Width = "25mm"
            dtGrid.Cols(1).Width = "14mm"
            dtGrid.Cols(2).Width = "12mm"
            dtGrid.Cols(3).Width = "12mm"
            dtGrid.Cols(4).Width = "14mm"

            Fase = 109
            For MyCount = 0 To dtGrid.Cols.Count - 1
                radius += ConvertToInt32(dtGrid.Cols(MyCount).Width.Value)
            Next
            dtGrid.Width = radius & "mm"


            Fase = 111
            dtGrid.Cells(0, 0).Text = If(Engels, "Time", "Tijd")
            dtGrid.Cells(0, 1).Text = If(Engels, "Add", "Begin")
            dtGrid.Cells(0, 2).Text = If(Engels, "Add by hand", "Bij")
            dtGrid.Cells(0, 3).Text = If(Engels, "Deduct", "Af")
            dtGrid.Cells(0, 4).Text = If(Engels, "Cumul.", "Cumul.")

            Fase = 113
            dtGrid.Rows(0).Height = "3mm"

            dtGrid.Rows(0).Style.Padding.All = "1mm"
            dtGrid.Rows(0).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center

            report.Body.Children.Add(dtGrid)

            'Gegevens tonen slip
            Fase = 200

            dtGrid2.X = "prev.x"
            dtGrid2.Y = "prev.bottom"
            ' True is passed here, as for the main data table.
            GridInstellingen(dtGrid2, SV(176), SV(177), SV(173), True)
            dtGrid2.Style.FontName = SV(170)
            dtGrid2.Style.FontSize = ConvertToInt32(SV(171))
            dtGrid2.Style.FontBold = ConvertToBoolean(SV(174))
            dtGrid2.Style.FontItalic = ConvertToBoolean(SV(175))
            dtGrid2.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(172)))

            dtGrid2.Cols(0).Width = "25mm"
            dtGrid2.Cols(1).Width = "14mm"
            dtGrid2.Cols(2).Width = "12mm"
            dtGrid2.Cols(3).Width = "12mm"
            dtGrid2.Cols(4).Width = "14mm"

            radius = 0
            For MyCount = 0 To dtGrid2.Cols.Count - 1
                radius += ConvertToInt32(dtGrid2.Cols(MyCount).Width.Value)
            Next
            dtGrid2.Width = radius & "mm"


            ' Unlike the reservations, this loop does no filtering: every entry gets a row,
            ' including entries with an empty description.
            For Each snipperGegevens In item.snipperUrenGegevens
                dtGrid2.Cells(teller, 0).Text = snipperGegevens.omschrijving
                dtGrid2.Cells(teller, 1).Text = snipperGegevens.begin
                dtGrid2.Cells(teller, 2).Text = snipperGegevens.bij
                dtGrid2.Cells(teller, 3).Text = snipperGegevens.af
                dtGrid2.Cells(teller, 4).Text = snipperGegevens.cumulatieven

                ' Rows use the same fixed 3mm height and 1mm padding as the header.
                dtGrid2.Rows(teller).Height = "3mm"

                'Padding toegevoegd
                dtGrid2.Rows(teller).Style.Padding.All = "1mm"
                dtGrid2.Rows(teller).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                teller += 1
            Next

            ' The data table is added last, after its header, so its "prev" placement refers to
            ' that header.
            report.Body.Children.Add(dtGrid2)

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintSnipperUrenGegevens" : ErPres()
        End Try
    End Sub

End Module
