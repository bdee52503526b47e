' Builds parts of a salary slip inside a C1PrintDocument: a titled two-column table of basic
' details, employer and employee address blocks, and a logo image. Positions, fonts, colours and
' grid settings are read from SV by fixed index, and logo placement can also come from WG(17).
' Each routine appends RenderTable, RenderText or RenderImage objects to report.Body.Children, and
' several use positions relative to the previous object ("prev.x", "prev.bottom", "prev.top"), so
' the order of additions matters. PrintLogo and PrintLogoExt share the module-level Logo* fields.
' Every routine sets Fase and ErBnaam as it goes and, on an exception, sets ErModule and calls
' ErPres instead of rethrowing.
Imports C1.C1Preview
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D

Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Printing
Imports SelnoDor
Imports LogiSalDataClasses


Partial Module PrintenSlipsGeneral

    ''' <summary>
    ''' Adds a one-cell title table at an absolute position, then the detail table directly beneath
    ''' it. Both tables get the width SV(88)+SV(89), so the title spans both detail columns.
    ''' </summary>
    Public Sub PrintBasisGegevensSlipFiles(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)
        ' Index of the last filled row. The code never adds rows explicitly; writing to Cells(row,
        ' c) makes the table grow to that row.
        Dim row As Integer = 0

        Try
            Fase = 0
            ErBnaam = ""

            'formatting cell    
            Dim titleTable As New C1.C1Preview.RenderTable
            titleTable.X = SV(70) & "mm"
            titleTable.Y = SV(71) & "mm"
            ' + is evaluated before &, so the two values are summed first. For example,
            ' SV(88)="40" and SV(89)="35" give "75mm".
            titleTable.Width = Convert.ToSingle(SV(88)) + Convert.ToSingle(SV(89)) & "mm"
            ' Called before any cell exists, so Rows.Count is 0 and the bottom-line loop in
            ' GridInstellingen runs once. False selects the full-frame style for the title.
            GridInstellingen(titleTable, SV(78), SV(79), SV(75), False)

            ' set font
            titleTable.Style.FontName = SV(72)          ' set font
            titleTable.Style.FontSize = ConvertToInt32(SV(73))         ' set font size
            titleTable.Style.FontBold = Convert.ToBoolean(ConvertToInt32(SV(76)))            ' set font bold
            titleTable.Style.FontItalic = Convert.ToBoolean(ConvertToInt32(SV(77)))            ' set font italic
            titleTable.Style.TextColor = System.Drawing.ColorTranslator.FromOle(ConvertToInt32(SV(74)))  ' set text color

            ' Only the title text is chosen by language here. The row labels come from the item's
            ' *Header properties.
            If Engels Then
                titleTable.Cells(0, 0).Text = "General details"
            Else
                titleTable.Cells(0, 0).Text = "Basisgegevens"
            End If

            report.Body.Children.Add(titleTable)


            Dim tblBasisGegevens As New C1.C1Preview.RenderTable

            ' "prev" is the object added just before, the title table. This table therefore has to
            ' be added right after it to start at the title's left edge and bottom.
            tblBasisGegevens.X = "prev.x"
            tblBasisGegevens.Y = "prev.bottom"
            tblBasisGegevens.Width = Convert.ToSingle(SV(88)) + Convert.ToSingle(SV(89)) & "mm"
            tblBasisGegevens.Cols(0).Width = SV(88) & "mm"
            tblBasisGegevens.Cols(1).Width = SV(89) & "mm"

            'formatting cell
            GridInstellingen(tblBasisGegevens, SV(86), SV(87), SV(83), True)

            ' set font
            tblBasisGegevens.Style.FontName = SV(80)
            tblBasisGegevens.Style.FontSize = ConvertToInt32(SV(81))
            tblBasisGegevens.Style.FontBold = Convert.ToBoolean(ConvertToInt32(SV(84)))
            tblBasisGegevens.Style.FontItalic = Convert.ToBoolean(ConvertToInt32(SV(85)))
            tblBasisGegevens.Style.TextColor = System.Drawing.ColorTranslator.FromOle(ConvertToInt32(SV(82)))  ' set text color

            ' Each row pairs a header text with its value. Thirteen rows are always written, so
            ' row ends between 12 and 19 depending on the optional rows below.
            tblBasisGegevens.Cells(row, 0).Text = item.loonNummerHeader
            tblBasisGegevens.Cells(row, 1).Text = item.loonNummer

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.periodeDatumHeader
            tblBasisGegevens.Cells(row, 1).Text = item.periodeDatum

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.periodeHeader
            tblBasisGegevens.Cells(row, 1).Text = item.periodeNummerDatum

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.aantalLoonDagenHeader
            tblBasisGegevens.Cells(row, 1).Text = item.aantalLoonDagen

            ' Optional rows are written only when the value is not Nothing. An empty string still
            ' produces a row, with a blank value.
            If Not IsNothing(item.aantalZiekteDagen) Then
                row = row + 1
                tblBasisGegevens.Cells(row, 0).Text = item.aantalZiekteDagenHeader
                tblBasisGegevens.Cells(row, 1).Text = item.aantalZiekteDagen
            End If

            If Not IsNothing(item.aantalUren) Then
                row += 1
                tblBasisGegevens.Cells(row, 0).Text = item.aantalUrenHeader
                tblBasisGegevens.Cells(row, 1).Text = item.aantalUren
            End If

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.tabelLhKortingHeader
            tblBasisGegevens.Cells(row, 1).Text = item.tabelLhKorting

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.ContractAwfHeader
            tblBasisGegevens.Cells(row, 1).Text = item.ContractAwf

            If Not IsNothing(item.arbeidsduur) Then
                row += 1
                tblBasisGegevens.Cells(row, 0).Text = item.arbeidsduurHeader
                tblBasisGegevens.Cells(row, 1).Text = item.arbeidsduur
            End If

            If Not IsNothing(item.partTimeFactor) Then
                row += 1
                tblBasisGegevens.Cells(row, 0).Text = item.partTimeFactorHeader
                tblBasisGegevens.Cells(row, 1).Text = item.partTimeFactor
            End If

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.geboorteDatumHeader
            tblBasisGegevens.Cells(row, 1).Text = item.geboorteDatum

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.BSNHeader
            tblBasisGegevens.Cells(row, 1).Text = item.BSN

            If Not IsNothing(item.beroep) Then
                row += 1
                tblBasisGegevens.Cells(row, 0).Text = item.beroepHeader
                tblBasisGegevens.Cells(row, 1).Text = item.beroep
            End If

            If Not IsNothing(item.afdeling) Then
                row += 1
                tblBasisGegevens.Cells(row, 0).Text = item.afdelingHeader
                tblBasisGegevens.Cells(row, 1).Text = item.afdeling
            End If

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.datumInDienstHeader
            tblBasisGegevens.Cells(row, 1).Text = item.datumInDienst

            If Not IsNothing(item.datumUitDienst) Then
                row += 1
                tblBasisGegevens.Cells(row, 0).Text = item.datumUitDienstHeader
                tblBasisGegevens.Cells(row, 1).Text = item.datumUitDienst
            End If

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.basisSalarisHeader
            tblBasisGegevens.Cells(row, 1).Text = item.basisSalaris

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.basisUurLoonHeader
            tblBasisGegevens.Cells(row, 1).Text = item.basisUurLoon

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.minimumLoonHeader
            tblBasisGegevens.Cells(row, 1).Text = item.minimumLoon

            row = row + 1
            tblBasisGegevens.Cells(row, 0).Text = item.vrijVeldHeader
            tblBasisGegevens.Cells(row, 1).Text = item.vrijVeld


            ' When SV(108) is "1" and this block has fewer lines than the cumulative block, blank
            ' cells pad the table. For example, row=14 and CumulatievenAantalRegels=18 fill rows
            ' 16 to 18 with a space. Writing row 18 makes the table 19 rows long, and row 15 gets
            ' no text. And evaluates both conditions.
            If item.basisGegevensAantalRegels < item.CumulatievenAantalRegels And SV(108) = "1" Then
                For datarow = row + 2 To item.CumulatievenAantalRegels Step 1
                    tblBasisGegevens.Cells(datarow, 0).Text = " "
                    tblBasisGegevens.Cells(datarow, 1).Text = " "

                Next
            End If

            report.Body.Children.Add(tblBasisGegevens)


        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintBasisGegevensSlipFiles"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Applies border, background, cell spacing and alignment to a whole table. Only whether
    ''' Gridwelniet is 0 matters here. GridKaderKleur and GridAchtergrondKleur are OLE colour
    ''' numbers held as strings.
    ''' </summary>
    Public Sub GridInstellingen(ByVal table As C1.C1Preview.RenderTable, ByVal Gridwelniet As String, ByVal GridKaderKleur As String, ByVal GridAchtergrondKleur As String, DitIsCijferdeel As Boolean)

        Try
            Fase = 3
            ErBnaam = Gridwelniet

            ' Empty inputs become "0" so the integer conversions below do not get an empty string.
            ' A non-numeric value still throws and is caught at the end.
            If Gridwelniet = "" Then Gridwelniet = "0"
            If GridKaderKleur = "" Then GridKaderKleur = "0"
            If GridAchtergrondKleur = "" Then GridAchtergrondKleur = "0"
            Fase = 4

            Dim Patroon As Integer = CType(Gridwelniet, Integer)
            Dim dikte As String = "0.2mm"
            Fase = 5
            ' A missing or "XX" frame colour gets a default. Patroon 0 then overrides it with
            ' colour 0 and thickness 0mm, so no lines show whatever colour was passed. For
            ' example, Gridwelniet "" gives Patroon 0 and dikte "0mm".
            If GridKaderKleur = "0" Or GridKaderKleur = "XX" Then GridKaderKleur = "986895"
            If Patroon = 0 Then
                GridKaderKleur = "0"
                dikte = "0mm"
            End If
            Fase = 7
            ' "XX", "0" or an originally empty value leaves the background transparent.
            If GridAchtergrondKleur = "XX" Or GridAchtergrondKleur = "0" Then
                table.Style.BackColor = Color.Transparent
            Else
                table.Style.BackColor = System.Drawing.ColorTranslator.FromOle(CType(GridAchtergrondKleur, Integer))
            End If
            Fase = 9

            ' margins
            table.CellStyle.Spacing.Left = "0.5mm"
            table.CellStyle.Spacing.Right = "0.5mm"
            Fase = 11

            ' With DitIsCijferdeel, only the left, right and bottom lines get the frame thickness
            ' and the vertical lines are hidden. No top or horizontal lines are set on this path.
            If DitIsCijferdeel Then
                ' Only table-wide styles are set here, so each pass sets the same lines. The
                ' bottom line is set on the last pass. If the table has no rows yet, the loop body
                ' still runs once and all border lines are set.
                For rij = 0 To Max(table.Rows.Count, 1) - 1
                    table.Style.GridLines.Vert = New LineDef("0mm", Color.White)
                    table.Style.GridLines.Left = New LineDef(dikte, System.Drawing.ColorTranslator.FromOle(CType(GridKaderKleur, Integer)))
                    table.Style.GridLines.Right = New LineDef(dikte, System.Drawing.ColorTranslator.FromOle(CType(GridKaderKleur, Integer)))

                    If rij = Max(table.Rows.Count, 1) - 1 Then
                        ' laatste rij
                        table.Style.GridLines.Bottom = New LineDef(dikte, System.Drawing.ColorTranslator.FromOle(CType(GridKaderKleur, Integer)))
                    End If
                Next
            Else
                Fase = 15

                ' All lines are set first, then Vert is overwritten with a 0mm white line. This
                ' leaves the outer frame and the horizontal row separators.
                table.Style.GridLines.All = New LineDef(dikte, System.Drawing.ColorTranslator.FromOle(CType(GridKaderKleur, Integer)))
                table.Style.GridLines.Vert = New LineDef("0mm", Color.White)
            End If


            Fase = 19

            ' The table-wide style right-aligns everything, and the column 0 style then overrides
            ' it, so labels sit left and values right.
            table.Style.TextAlignHorz = AlignHorzEnum.Right
            table.Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GridInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' SV is handed to reportFunctions before AddKader so the frame uses the same layout values.
    ''' Val lets SV(40) hold "1" with trailing text and still draw the frame. The three AddText
    ''' calls must follow in this order, because each later line is placed from the previous one.
    ''' </summary>
    Public Sub PrintWerkGeverGegevens(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.SlipFileLayout = SV
            If Val(SV(40)) = 1 Then reportFunctions.AddKader(report, SelnoDor.ReportFunctions.Onderdeel.WerkGever, True, Nothing)
            AddText(report, item.werkGeversNaam, SelnoDor.ReportFunctions.Onderdeel.WerkGever, True)
            AddText(report, item.werkGeverAdres, SelnoDor.ReportFunctions.Onderdeel.WerkGever, False)
            AddText(report, item.werkGeverPlaats, SelnoDor.ReportFunctions.Onderdeel.WerkGever, False)

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintWerkGeverGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Places one line of text for the employer block (SV 30–37) or the employee block (SV 50–57).
    ''' Any other onderdeel keeps the local defaults of position 0, spacing 5mm, Arial and size 8.
    ''' </summary>
    Public Sub AddText(ByRef report As C1.C1Preview.C1PrintDocument, value As String, onderdeel As SelnoDor.ReportFunctions.Onderdeel, firstLine As Boolean)

        Dim Text As New RenderText(report)
        Dim startPosX As String = "0"
        Dim startPosY As String = "0"
        Dim distanceToPrevLine As String = "5"
        Dim fontName As String = "Arial"
        Dim fontsize As Integer = 8
        Dim fontbold As Boolean = False
        Dim fontitalic As Boolean = False
        Dim textcolor As String = ""

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 10
            Select Case onderdeel
                Case SelnoDor.ReportFunctions.Onderdeel.WerkGever
                    startPosX = SV(30)
                    startPosY = SV(31)
                    distanceToPrevLine = SV(32)
                    fontName = SV(33)
                    fontsize = ConvertToInt32(SV(34))
                    textcolor = SV(35)
                    fontbold = ConvertToBoolean(ConvertToInt32(SV(36)))
                    fontitalic = ConvertToBoolean(ConvertToInt32(SV(37)))

                Case SelnoDor.ReportFunctions.Onderdeel.WerkNemer
                    startPosX = SV(50)
                    startPosY = SV(51)
                    distanceToPrevLine = SV(52)
                    fontName = SV(53)
                    fontsize = ConvertToInt32(SV(54))
                    textcolor = SV(55)
                    fontbold = ConvertToBoolean(SV(56))
                    fontitalic = ConvertToBoolean(SV(57))

            End Select

            ' The first line is absolute, and later lines measure from the top of the previous
            ' object. For example, startPosY "20" and distance "5" put the name at 20mm, the
            ' address at 25mm and the place at 30mm. This holds only if nothing else is added
            ' between the calls.
            If firstLine Then
                Text.X = startPosX & "mm"
                Text.Y = startPosY & "mm"

            Else
                Text.X = startPosX & "mm"
                Text.Y = "prev.top + " & distanceToPrevLine & "mm"

            End If
            Text.Style.FontName = fontName
            Text.Style.FontSize = fontsize
            Text.Style.TextColor = System.Drawing.ColorTranslator.FromOle(ConvertToInt32(textcolor))
            Text.Style.FontBold = fontbold
            Text.Style.FontItalic = fontitalic

            Text.Text = value

            report.Body.Children.Add(Text)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - AddText"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Same sequence as PrintWerkGeverGegevens, but SV(60) switches the frame and the WerkNemer
    ''' settings give the text layout.
    ''' </summary>
    Public Sub PrintWerkNemerGegevens(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)
        Try
            Fase = 0
            ErBnaam = ""

            reportFunctions.SlipFileLayout = SV
            If Val(SV(60)) = 1 Then reportFunctions.AddKader(report, SelnoDor.ReportFunctions.Onderdeel.WerkNemer, True, Nothing)
            AddText(report, item.werkNemerNaam, SelnoDor.ReportFunctions.Onderdeel.WerkNemer, True)
            AddText(report, item.werkNemerAdres, SelnoDor.ReportFunctions.Onderdeel.WerkNemer, False)
            AddText(report, item.werkNemerPlaats, SelnoDor.ReportFunctions.Onderdeel.WerkNemer, False)

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintWerkNemerGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the logo from WG(17) when that value is long enough and its flag is "1", and
    ''' otherwise from the SV(180)–SV(184) settings. When the chosen file exists, it adds the image
    ''' to the report.
    ''' </summary>
    Public Sub PrintLogo(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As objSalarisSpecificatie)
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 3
            ' Only LogoDoen is reset. LogoLeft, LogoTop, LogoBreed and LogoNaam keep values from
            ' earlier calls unless WG(17) is longer than 18 characters.
            LogoDoen = "0"
            If WG(17).Length > 18 Then
                If WG(17).IndexOf(";") = -1 Then
                    Fase = 207
                    ' Fixed-width form, zero-based: character 3 is the flag, 4–8 the left offset
                    ' and 9–13 the top offset. The trimmed rest from 14 is the file name under Pad
                    ' & WgNr. The width is measured from the image file.
                    LogoDoen = WG(17).Substring(3, 1)
                    LogoLeft = WG(17).Substring(4, 5)
                    LogoTop = WG(17).Substring(9, 5)
                    LogoNaam = Pad & WgNr & "\" & WG(17).Substring(14).Trim
                    LogoBreed = GetBreedteImage(LogoNaam)
                Else
                    Fase = 312
                    ' Semicolon form: field 0 goes to Oude, then flag, left, top, width and file
                    ' name. With fewer than six fields, lijn(5) throws, the handler runs and no
                    ' logo is added.
                    Dim lijn() As String = WG(17).Split(";"c)
                    Oude = lijn(0)
                    LogoDoen = lijn(1)
                    LogoLeft = lijn(2)
                    LogoTop = lijn(3)
                    LogoBreed = lijn(4)
                    LogoNaam = Pad & WgNr & "\" & lijn(5)
                End If

                ' In VB, a String compared with Nothing is also equal when it is empty, so an
                ' empty name switches the logo off.
                If LogoNaam = Nothing Then
                    LogoDoen = "0"
                End If
            End If


            Fase = 103
            Dim logo As New C1.C1Preview.RenderImage()
            Fase = 105
            ' A long WG(17) whose flag is not "1" falls through to the SV settings. When this
            ' branch is taken but the file is missing, nothing is added and the SV logo is not
            ' tried.
            If WG(17).Length > 18 And LogoDoen = "1" Then
                Fase = 128
                If LogoDoen = "1" Then
                    If File.Exists(LogoNaam) Then
                        ' ErBnaam is set before loading, so it holds the file name if
                        ' Image.FromFile fails.
                        ErBnaam = "Logonaam " & LogoNaam
                        logo.Image = Image.FromFile(LogoNaam.Replace("\", "/"))
                        logo.X = ConvertToInt32(LogoLeft) & "mm"
                        logo.Y = ConvertToInt32(LogoTop) & "mm"
                        logo.Width = LogoBreed & "mm"
                        report.Body.Children.Add(logo)
                    End If
                End If


            Else
                Fase = 126

                ' SV(180)="1" enables this logo and SV(183) is the file under Pad. X comes from
                ' SV(182) and Y from SV(181).
                If SV(180) = "1" Then
                    If File.Exists(Pad & SV(183)) Then
                        ErBnaam = "Logonaam " & SV(183)
                        logo.Image = Image.FromFile((Pad & SV(183)).Replace("\", "/"))
                        logo.X = SV(182).Trim & "mm"
                        logo.Y = SV(181).Trim & "mm"
                        ' A width of 0, or text that Val reads as 0 such as "", means the width is
                        ' measured from the image.
                        If Val(SV(184)) = 0 Then
                            LogoBreed = GetBreedteImage(Pad & SV(183))
                            logo.Width = LogoBreed & "mm"
                        Else
                            logo.Width = SV(184).Trim & "mm"
                        End If
                        report.Body.Children.Add(logo)
                    End If
                End If

            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintLogo"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same selection rules as PrintLogo and updates the same shared Logo* fields. It
    ''' returns the positioned RenderImage instead of adding it, so the caller decides where it
    ''' goes.
    ''' </summary>
    Public Function PrintLogoExt() As C1.C1Preview.RenderImage
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 3
            LogoDoen = "0"
            If WG(17).Length > 18 Then
                If WG(17).IndexOf(";") = -1 Then
                    Fase = 207
                    LogoDoen = WG(17).Substring(3, 1)
                    LogoLeft = WG(17).Substring(4, 5)
                    LogoTop = WG(17).Substring(9, 5)
                    LogoNaam = Pad & WgNr & "\" & WG(17).Substring(14).Trim
                    LogoBreed = GetBreedteImage(LogoNaam)
                Else
                    Fase = 312
                    Dim lijn() As String = WG(17).Split(";"c)
                    Oude = lijn(0)
                    LogoDoen = lijn(1)
                    LogoLeft = lijn(2)
                    LogoTop = lijn(3)
                    LogoBreed = lijn(4)
                    LogoNaam = Pad & WgNr & "\" & lijn(5)
                End If

                If LogoNaam = Nothing Then
                    LogoDoen = "0"
                End If
            End If


            Fase = 103
            Dim logo As New C1.C1Preview.RenderImage()
            Fase = 105
            If WG(17).Length > 18 And LogoDoen = "1" Then
                Fase = 128
                If LogoDoen = "1" Then
                    If File.Exists(LogoNaam) Then
                        ErBnaam = "Logonaam " & LogoNaam
                        logo.Image = Image.FromFile(LogoNaam.Replace("\", "/"))
                        logo.X = ConvertToInt32(LogoLeft) & "mm"
                        logo.Y = ConvertToInt32(LogoTop) & "mm"
                        logo.Width = LogoBreed & "mm"
                        Return logo
                    End If
                End If


            Else
                Fase = 126

                If SV(180) = "1" Then
                    If File.Exists(Pad & SV(183)) Then
                        ErBnaam = "Logonaam " & SV(183)
                        logo.Image = Image.FromFile((Pad & SV(183)).Replace("\", "/"))
                        logo.X = SV(182).Trim & "mm"
                        logo.Y = SV(181).Trim & "mm"
                        If Val(SV(184)) = 0 Then
                            LogoBreed = GetBreedteImage(Pad & SV(183))
                            logo.Width = LogoBreed & "mm"
                        Else
                            logo.Width = SV(184).Trim & "mm"
                        End If
                        Return logo
                    End If
                End If

            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintLogo"
            ErPres()
        End Try
        ' Reached when the logo is disabled, the file does not exist, or an exception was handled.
        Return Nothing
    End Function


End Module
