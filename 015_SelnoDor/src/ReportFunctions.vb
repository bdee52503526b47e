' Builds C1PrintDocument reports piece by piece: frames, text blocks, blank lines, page breaks and
' named tables are appended to the document body, and page margins, header and footer are set on
' its page layout. Most positions are written as C1 Unit strings such as "20mm" or "prev.bottom +
' 1mm", so each new element is placed relative to the one added just before it. A
' ReportLayOutItems object, usually started from GetReportDefaultItems, carries fonts, colours,
' margins and placement flags between calls. Text calls pass it ByRef and clear its one-shot flags
' after each element. Tables are filled later by looking them up by name, and every method reports
' its own errors in a message box instead of throwing.
Imports System.Windows.Forms
Imports System.Drawing
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports SelnoDorDataClasses.DATA
Imports SelnoDorCustomControls

''' <summary>
''' Instances hold only the last measured table height; the frame layout array and the Fase and
''' ErBnaam values shown in error messages live in GeneralFunctions and are shared by all callers.
''' </summary>
Public Class ReportFunctions

    ''' <summary>
    ''' Replaces the shared GeneralFunctions.SV. AddKader reads its frame positions and
    ''' colours from fixed indexes of that array when fromSjabloon is True.
    ''' </summary>
    Public WriteOnly Property SlipFileLayout() As String()
        'alleen nodig als er een l.o.n.slipformulier wordt gebruikt -
        'berekeningen kunnen hierdoor gemakkelijker overgenomen worden.
        Set(ByVal layoutspecs As String())
            GeneralFunctions.SV = layoutspecs
        End Set
    End Property

    ''' <summary>
    ''' Werkgever is 0, Werknemer is 1 and Pagina is 2. GeheelVenster and slip are aliases with the
    ''' value of Pagina, so AddKader handles them in the Pagina case.
    ''' </summary>
    Public Enum Onderdeel
        Werkgever
        Werknemer
        Pagina
        GeheelVenster = Pagina
        slip = Pagina
    End Enum


    ''' <summary>
    ''' Set by AddTable from the measured table size, as text in the document's units.
    ''' </summary>
    Private tableHeight As String

    ''' <summary>
    ''' Adds a framed rectangle to the report body. When fromSjabloon is True, the layout comes from
    ''' GeneralFunctions.SV; otherwise it comes from reportItems with fixed offsets of
    ''' 15mm left and 20mm top. Any error is shown in a message box and nothing is added.
    ''' </summary>
    Public Sub AddKader(ByVal report As C1PrintDocument, ByVal onderdeel As Onderdeel, ByVal fromSjabloon As Boolean, Optional ByVal reportItems As ReportLayOutItems = Nothing)
        Dim document As RenderRectangle = New RenderRectangle(report)
        Dim backgrColor As String = ""
        Dim lineColor As String = ""
        Dim lineWidth As String = "0.5pt"
        Dim positionLeft As Integer = 0
        Dim positionTop As Integer = 0
        Dim textWidth As Integer = 0
        Dim textHeight As Integer = 0
        Dim transparant As Boolean = False
        Try
            ' With fromSjabloon False, reportItems must be supplied: it is dereferenced at once,
            ' and a Nothing value ends in the message box with no frame added.
            If fromSjabloon Then
                Select Case onderdeel
                    Case Is = ReportFunctions.Onderdeel.Werkgever
                        backgrColor = GeneralFunctions.SV(46)
                        lineColor = GeneralFunctions.SV(47)
                        positionLeft = CInt(GeneralFunctions.SV(42))
                        positionTop = CInt(GeneralFunctions.SV(43))
                        ' The page width cancels out, so the width is SV(44) minus the left
                        ' position; for example, left 20 and SV(44) = 190 give 170. The result is
                        ' stored in an Integer, so fractional values are rounded.
                        textWidth = report.PageLayout.PageSettings.Width.Value - positionLeft - (report.PageLayout.PageSettings.Width.Value - CDbl(GeneralFunctions.SV(44)))
                        textHeight = report.PageLayout.PageSettings.Height.Value - positionTop - (report.PageLayout.PageSettings.Height.Value - CDbl(GeneralFunctions.SV(45)))
                        transparant = False
                    Case Is = ReportFunctions.Onderdeel.Werknemer
                        backgrColor = GeneralFunctions.SV(66)
                        lineColor = GeneralFunctions.SV(67)
                        positionLeft = CInt(GeneralFunctions.SV(62))
                        positionTop = CInt(GeneralFunctions.SV(63))
                        textWidth = report.PageLayout.PageSettings.Width.Value - positionLeft - (report.PageLayout.PageSettings.Width.Value - CDbl(GeneralFunctions.SV(64)))
                        textHeight = report.PageLayout.PageSettings.Height.Value - positionTop - (report.PageLayout.PageSettings.Height.Value - CDbl(GeneralFunctions.SV(65)))
                        transparant = False
                    ' For Pagina the background is always transparent, because transparant is True
                    ' whatever backgrColor holds.
                    Case Is = ReportFunctions.Onderdeel.Pagina
                        backgrColor = "-1"
                        lineColor = GeneralFunctions.SV(4)
                        positionLeft = CInt(GeneralFunctions.SV(5))
                        positionTop = CInt(GeneralFunctions.SV(7))
                        ' Width and height come from fixed sizes of 210 by 297 mm minus both
                        ' margins, not from the report's page settings; for example, SV(5) = 15
                        ' and SV(6) = 15 give a width of 180.
                        textWidth = 210 - CDbl(GeneralFunctions.SV(5)) - CDbl(GeneralFunctions.SV(6))
                        textHeight = 297 - CDbl(GeneralFunctions.SV(7)) - CDbl(GeneralFunctions.SV(8))
                        transparant = True
                End Select
            Else
                ' The background is turned into OLE colour text so both branches share the CInt
                ' parse at the end.
                backgrColor = CStr(ColorTranslator.ToOle(reportItems.backColor))
                ' This OLE colour value is used as-is for the frame line whenever the layout does
                ' not come from GeneralFunctions.SV.
                lineColor = "986895"
                lineWidth = reportItems.lineWidth
                positionLeft = 15
                positionTop = 20
                ' Subtracting 30 and 40 keeps the frame symmetric: 15mm margins left and right,
                ' and 20mm top and bottom. The page size values are treated as millimetres.
                textWidth = report.PageLayout.PageSettings.Width.Value - 30
                textHeight = report.PageLayout.PageSettings.Height.Value - 40
            End If

            ' lineColor must be numeric text; anything else fails in CInt and ends in the message
            ' box before the frame is added.
            document.Style.ShapeLine = New LineDef(CType(lineWidth, Unit), ColorTranslator.FromOle(CInt(lineColor)))

            document.Width = CType(CStr(textWidth) & "mm", Unit)
            document.Height = CType(CStr(textHeight) & "mm", Unit)
            document.X = CType(CStr(positionLeft) & "mm", Unit)
            document.Y = CType(CStr(positionTop) & "mm", Unit)

            Dim kleur As Color
            ' "XX" and "0" in the layout mean no fill. Any other value must parse as an integer
            ' OLE colour.
            If backgrColor = "XX" Or backgrColor = "0" Or transparant = True Then
                document.Style.BackColor = Color.Transparent
            Else
                kleur = ColorTranslator.FromOle(CInt(backgrColor))
                document.Style.BackColor = kleur
            End If
            report.Body.Children.Add(document)
        Catch ex As Exception
            MessageBox.Show("ReportFunctions - AddKader" & Environment.NewLine & ex.Message)
        End Try
    End Sub 'AddKader voor zo'n tabelletje da's netter.
    ''' <summary>
    ''' Adds an empty RenderTable used only as a bordered box: it has grid lines and an optional
    ''' fill, but no cells are written.
    ''' </summary>
    Public Sub AddKader(ByVal report As C1PrintDocument, ByVal reportItems As ReportLayOutItems, ByVal backColor As Boolean, ByVal width As Integer, ByVal height As Integer)

        Dim table As RenderTable = New RenderTable(report)

        Try
            ' When both sizes are 0, the box fills the page inside the margins, with 20mm less
            ' height. X and Y are left unset, so the box flows after the previous body element.
            ' For example, a 210mm page with 10mm side margins gives a width of 190mm.
            If width = 0 And height = 0 Then
                table.Width = CType((report.PageLayout.PageSettings.Width.Value - (report.PageLayout.PageSettings.LeftMargin.Value + report.PageLayout.PageSettings.RightMargin.Value)).ToString & "mm", Unit)
                table.Height = CType((report.PageLayout.PageSettings.Height.Value - (report.PageLayout.PageSettings.TopMargin.Value + report.PageLayout.PageSettings.BottomMargin.Value + 20)).ToString & "mm", Unit)

            Else
                ' A single zero size leaves that dimension to C1's own sizing, while the other is
                ' set in mm.
                If width <> 0 Then table.Width = CType(CStr(width) & "mm", Unit)
                If height <> 0 Then table.Height = CType(CStr(height) & "mm", Unit)

                ' With alignToRight, positionLeft is the right edge: positionLeft 190 and width 60
                ' put X at 130mm.
                If reportItems.alignToRight Then
                    table.X = CType(CStr(reportItems.positionLeft - table.Width.Value) & "mm", Unit)
                Else
                    ' A positionLeft of 0 falls back to the page margin text, for example "10mm",
                    ' rather than placing the box at 0.
                    table.X = CType(If(reportItems.positionLeft = 0, reportItems.pageMarginLeft, CStr(reportItems.positionLeft) & "mm"), Unit)
                End If

                ' "prev.bottom" is resolved by C1 against the body element added just before this
                ' one, so the call order sets the layout.
                If reportItems.positionToPreviousControl Then
                    table.Y = CType("prev.bottom + " & CStr(reportItems.lineSpacing) & "mm", Unit)
                Else
                    table.Y = CType(If(reportItems.positionTop = 0, reportItems.pageMarginTop, CStr(reportItems.positionTop) & "mm"), Unit)
                End If
            End If

            If backColor Then
                table.Style.BackColor = reportItems.backColor
            Else
                table.Style.BackColor = Color.Transparent
            End If

            ' reportItems.lineWidth must be a Unit string such as "0.5pt".
            table.Style.GridLines.All = New LineDef(CType(reportItems.lineWidth, Unit), CType(reportItems.lineColor, Color))

            report.Body.Children.Add(table)
        Catch ex As Exception
            MessageBox.Show("ReportFunctions - AddKader" & Environment.NewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts an empty text element that forces a new page. alignToBottom anchors it to the bottom
    ''' of the previous element.
    ''' </summary>
    Public Sub AddPageBreak(ByVal report As C1PrintDocument, Optional ByVal alignToBottom As Boolean = False)
        Dim text As RenderText = New RenderText(report)
        Try
            If alignToBottom Then
                text.Y = CType("prev.bottom", Unit)
            End If

            text.BreakBefore = BreakEnum.Page

            text.Text = ""

            report.Body.Children.Add(text)

        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddpageBreak" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' reportItems is ByRef because SetPositie clears its positionOnSameLine and pageBreak flags.
    ''' This overload also clears fontBold, so bold applies to one text only, while the other
    ''' overloads leave fontBold set.
    ''' </summary>
    Public Sub AddText(ByVal report As C1PrintDocument, ByRef reportItems As ReportLayOutItems, ByVal value As String)
        Dim text As RenderText = New RenderText()
        Try
            SetFont(text, reportItems)
            SetPositie(text, reportItems, report)
            ' Empty text is replaced by one space, so the element still holds a character and
            ' keeps a line in the flow.
            If value.Length = 0 Then value = " "
            text.Text = value
            report.Body.Children.Add(text)
            reportItems.fontBold = False
        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddText " & GeneralFunctions.Fase.ToString & GeneralFunctions.ErBnaam & Environment.NewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the other overloads: an optional thin black border, the layout back colour, and
    ''' fixed sizes in mm, where 0 leaves that size to C1.
    ''' </summary>
    Public Sub AddText(ByVal report As C1PrintDocument, ByRef reportItems As ReportLayOutItems, ByVal value As String, ByVal addKader As Boolean, ByVal backColor As Boolean, ByVal textWidth As Integer, ByVal textHeight As Integer)
        Dim text As RenderText = New RenderText()
        Try
            SetFont(text, reportItems)
            SetPositie(text, reportItems, report)
            If addKader Then text.Style.Borders.All = New LineDef(CType("0.5pt", Unit), Color.Black)
            If backColor Then text.Style.BackColor = reportItems.backColor
            If textWidth <> 0 Then text.Width = CType(CStr(textWidth) & "mm", Unit)
            If textHeight <> 0 Then text.Height = CType(CStr(textHeight) & "mm", Unit)
            If value.Length = 0 Then value = " "
            text.Text = value
            report.Body.Children.Add(text)

        Catch ex As Exception
            MessageBox.Show("reportFunctions - Addtext" & GeneralFunctions.Fase.ToString & GeneralFunctions.ErBnaam & Environment.NewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The margin fields must hold Unit strings, as GetReportDefaultItems sets them, for example
    ''' "10mm". Any bad value stops the remaining margins from being set.
    ''' </summary>
    Public Sub SetReportMargins(ByVal report As C1PrintDocument, ByVal reportItems As ReportLayOutItems)
        Try
            report.PageLayout.PageSettings.TopMargin = CType(reportItems.pageMarginTop, Unit)
            report.PageLayout.PageSettings.LeftMargin = CType(reportItems.pageMarginLeft, Unit)
            report.PageLayout.PageSettings.RightMargin = CType(reportItems.pageMarginRight, Unit)
            report.PageLayout.PageSettings.BottomMargin = CType(reportItems.pageMarginBottom, Unit)
        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddpageBreak" & Environment.NewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Margins are stored as unit strings for later CType to Unit, and lineSpacing as a number of
    ''' mm. Fields not set here keep their ReportLayOutItems defaults.
    ''' </summary>
    Public Function GetReportDefaultItems() As ReportLayOutItems
        Dim reportItems As New ReportLayOutItems
        Try
            reportItems.pageMarginLeft = "10mm"
            reportItems.pageMarginTop = "10mm"
            reportItems.pageMarginRight = "10mm"
            reportItems.pageMarginBottom = "5mm"
            reportItems.pageBreak = False
            reportItems.lineSpacing = 1
            reportItems.fontName = "Arial"
            reportItems.fontSize = 8
            reportItems.fontBold = False
            reportItems.fontItalic = False
            reportItems.fontColor = Color.Black
            reportItems.alignToTop = False
            reportItems.alignToRight = False
            reportItems.tableCellSpacingLeft = "1mm"
            reportItems.tableCellSpacingRight = "1mm"
            reportItems.tableCellSpacingTop = "1mm"
            reportItems.tableCellSpacingBottom = "1mm"
            reportItems.backColor = Color.Silver
            reportItems.lineWidth = "0.5pt"
            reportItems.lineColor = Color.Black
            reportItems.tableGridLines = True
            reportItems.tableHeaderFontBold = True

            Return reportItems
        Catch ex As Exception
            MessageBox.Show("reportFunctions - GetReportDefaultItems" & Environment.NewLine & ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Copies the font settings from reportItems onto the text style. An error here shows its own
    ''' message, and the caller still goes on to position and add the text.
    ''' </summary>
    Private Sub SetFont(ByRef text As RenderText, ByVal reportItems As ReportLayOutItems)
        Try
            text.Style.FontName = reportItems.fontName
            text.Style.FontSize = reportItems.fontSize
            text.Style.TextColor = reportItems.fontColor
            text.Style.FontBold = reportItems.fontBold
            text.Style.FontItalic = reportItems.fontItalic
        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetFont" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Placement rules, first match wins when no page break is asked for: positionOnSameLine puts
    ''' the text at the previous element's top; positionToPreviousControl puts it lineSpacing mm
    ''' below the previous top (alignToTop) or bottom; otherwise a non-zero positionTop sets an
    ''' absolute Y. With none of these, Y is left to C1's flow.
    ''' </summary>
    Private Sub SetPositie(ByRef text As RenderText, ByRef reportItems As ReportLayOutItems, ByVal report As C1PrintDocument)
        Try

            ' A positionLeft of 0 leaves X unset, so the text starts where C1 places it rather
            ' than at 0mm.
            If reportItems.positionLeft <> 0 Then text.X = CType(CStr(reportItems.positionLeft) & "mm", Unit)

            If reportItems.pageBreak = False Then
                If reportItems.positionOnSameLine Then
                    text.Y = CType("prev.top", Unit)
                Else
                    If reportItems.positionToPreviousControl And reportItems.pageBreak = False Then
                        If reportItems.alignToTop Then
                            text.Y = CType("prev.top" & " + " & CStr(reportItems.lineSpacing) & "mm", Unit)
                        Else
                            text.Y = CType("prev.bottom" & " + " & CStr(reportItems.lineSpacing) & "mm", Unit)
                        End If
                    Else
                        If reportItems.positionTop <> 0 And reportItems.pageBreak = False Then text.Y = CType(CStr(reportItems.positionTop) & "mm", Unit)
                    End If
                End If
            End If
            ' With pageBreak set, Y is the previous element's bottom minus the full page height,
            ' and the text also starts a new page.
            If reportItems.pageBreak Then
                Dim pagehoogte As Integer = CInt(report.Body.Document.PageLayout.PageSettings.Height.ToString.Substring(0, report.Body.Document.PageLayout.PageSettings.Height.ToString.IndexOf("m")))
                Dim hoogte As String = " - " & report.Body.Document.PageLayout.PageSettings.Height.ToString
                text.Y = CType("prev.top + prev.height " & hoogte, Unit)
                text.BreakBefore = BreakEnum.Page
            Else
                text.BreakBefore = BreakEnum.None
            End If
            ' Both flags apply to one element only, so a caller must set them again before each
            ' text that needs them.
            reportItems.positionOnSameLine = False
            reportItems.pageBreak = False
        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetPositie" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    'overbodig
    Public Sub AddText(ByVal report As C1PrintDocument, ByRef reportItems As ReportLayOutItems, ByVal value As String, ByVal addKader As Boolean)
        ' Same as the full text overload without back colour or sizes.
        Dim text As RenderText = New RenderText(report)
        Try
            SetFont(text, reportItems)
            SetPositie(text, reportItems, report)
            If addKader Then text.Style.Borders.All = New LineDef(CType("0.5pt", Unit), Color.Black)
            If value.Length = 0 Then value = " "
            text.Text = value
            report.Body.Children.Add(text)
        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddText" & GeneralFunctions.Fase.ToString & GeneralFunctions.ErBnaam & Environment.NewLine & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Same as the full text overload without fixed sizes.
    ''' </summary>
    Public Sub AddText(ByVal report As C1PrintDocument, ByRef reportItems As ReportLayOutItems, ByVal value As String, ByVal addKader As Boolean, ByVal backColor As Boolean)
        Dim text As RenderText = New RenderText(report)
        Try
            SetFont(text, reportItems)
            SetPositie(text, reportItems, report)
            If addKader Then text.Style.Borders.All = New LineDef(CType("0.5pt", Unit), Color.Black)
            If backColor Then text.Style.BackColor = reportItems.backColor
            If value.Length = 0 Then value = " "
            text.Text = value
            report.Body.Children.Add(text)
        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddText" & GeneralFunctions.Fase.ToString & GeneralFunctions.ErBnaam & Environment.NewLine & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Same as the full text overload without border or back colour; a size of 0 is left to C1.
    ''' </summary>
    Public Sub AddText(ByVal report As C1PrintDocument, ByRef reportItems As ReportLayOutItems, ByVal value As String, ByVal textWidth As Integer, ByVal textHeight As Integer)
        Dim text As RenderText = New RenderText(report)
        Try
            SetFont(text, reportItems)
            SetPositie(text, reportItems, report)
            If textWidth <> 0 Then text.Width = CType(CStr(textWidth) & "mm", Unit)
            If textHeight <> 0 Then text.Height = CType(CStr(textHeight) & "mm", Unit)
            If value.Length = 0 Then value = " "
            text.Text = value
            report.Body.Children.Add(text)
        Catch ex As Exception
            MessageBox.Show("reportFunctions - Addtext" & GeneralFunctions.Fase.ToString & GeneralFunctions.ErBnaam & Environment.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds aantal blank lines, each placed lineSpacing mm below the previous element's bottom, or
    ''' its top with alignToTop. An aantal below 1 adds nothing, and reportItems flags are not
    ''' cleared here.
    ''' </summary>
    Public Sub AddLegeRegel(ByVal report As C1PrintDocument, ByVal reportItems As ReportLayOutItems, Optional ByVal aantal As Integer = 1)
        Try
            For i As Integer = 1 To aantal
                Dim text As RenderText = New RenderText(report)
                If reportItems.alignToTop Then
                    text.Y = CType("prev.top" & " + " & CStr(reportItems.lineSpacing) & "mm", Unit)
                Else
                    text.Y = CType("prev.bottom" & " + " & CStr(reportItems.lineSpacing) & "mm", Unit)
                End If
                text.Text = " "
                report.Body.Children.Add(text)
            Next

        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddLegeRegel" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a named, empty table that FillTableCell, SetBackColor and FillTableRangeJaarOpgaves
    ''' later find through FindTable by that name. tableColumnWidths must not be Nothing, or the
    ''' call ends in the message box before the table is added.
    ''' </summary>
    Public Sub AddTable(ByVal report As C1PrintDocument, ByRef reportItems As ReportLayOutItems)
        Dim table As RenderTable = New RenderTable(report)
        Dim columnNo As Integer = 0
        Dim totalWidth As Integer
        Try

            table.Name = reportItems.tableName
            ' Each width is converted to a Unit, so entries need a unit, for example "40mm"; the
            ' column index grows by one per entry.
            For Each columnWidth As String In reportItems.tableColumnWidths
                table.Cols(columnNo).Width = CType(columnWidth, Unit)
                columnNo += 1

            Next

            ' The table width is the sum of the column widths, treated as mm: "40mm", "60mm" and
            ' "30mm" give 130mm. Each addition is stored as an Integer, so fractions are rounded.
            For i As Integer = 0 To table.Cols.Count - 1
                totalWidth += table.Cols(i).Width.Value
            Next

            table.Width = CType(CStr(totalWidth) & "mm", Unit)

            ' As in AddKader, alignToRight makes positionLeft the right edge: positionLeft 190
            ' with a 130mm table gives X = 60mm.
            If reportItems.alignToRight Then
                table.X = CType(CStr(reportItems.positionLeft - table.Width.Value) & "mm", Unit)
            Else
                table.X = CType(If(reportItems.positionLeft = 0, reportItems.pageMarginLeft, CStr(reportItems.positionLeft) & "mm"), Unit)
            End If


            If reportItems.positionToPreviousControl Then
                table.Y = CType("prev.bottom + " & CStr(reportItems.lineSpacing) & "mm", Unit)
            Else
                ' Unlike AddKader, a positionTop of 0 is used as 0mm here rather than falling back
                ' to the top margin.
                table.Y = CType(CStr(reportItems.positionTop) & "mm", Unit)
            End If

            ' Headers go into row 0, so data rows written with FillTableCell start at row 1 when
            ' headers are given.
            If Not IsNothing(reportItems.tableColumnHeaders) AndAlso reportItems.tableColumnHeaders.GetLength(0) <> 0 Then
                columnNo = 0

                For Each columnHeader As String In reportItems.tableColumnHeaders
                    table.Cells(0, columnNo).Text = columnHeader
                    columnNo = columnNo + 1
                Next
                ' Row group (0, 1) is the first row. Marking it PageHeader repeats it on each page
                ' the table spans, with the layout back colour and the header bold setting.
                table.RowGroups(0, 1).PageHeader = True
                table.RowGroups(0, 1).Style.BackColor = reportItems.backColor
                table.RowGroups(0, 1).Style.FontBold = reportItems.tableHeaderFontBold
            End If

            If reportItems.tableGridLines Then table.Style.GridLines.All = New LineDef(CType(reportItems.lineWidth, Unit), CType(reportItems.lineColor, Color))


            ' Each AlignHorzEnum goes to text and back to an integer, so its numeric value is
            ' assigned to the column alignment; columns are taken in array order.
            If Not IsNothing(reportItems.alignment) Then

                columnNo = 0
                For Each col As AlignHorzEnum In reportItems.alignment
                    Dim cell As String = CStr(col)
                    table.Cols(columnNo).Style.TextAlignHorz = CInt(cell)
                    columnNo += 1
                Next
            End If


            table.Style.FontSize = reportItems.fontSize
            table.Style.FontName = reportItems.fontName
            table.Style.FontItalic = reportItems.fontItalic
            table.Style.FontBold = reportItems.fontBold
            ' Cell spacing values must be Unit strings such as "1mm".
            table.CellStyle.Spacing.Top = CType(reportItems.tableCellSpacingTop, Unit)
            table.CellStyle.Spacing.Bottom = CType(reportItems.tableCellSpacingBottom, Unit)
            table.CellStyle.Spacing.Left = CType(reportItems.tableCellSpacingLeft, Unit)
            table.CellStyle.Spacing.Right = CType(reportItems.tableCellSpacingRight, Unit)

            report.Body.Children.Add(table)

            ' The size is measured after the table joins the document, using the width set above
            ' and the table's current height.
            Dim tableSize As SizeD = table.CalcSize(table.Width, table.Height)
            tableHeight = CStr(tableSize.Height)
        Catch ex As Exception
            MessageBox.Show("reportFunctions - AddTable" & Environment.NewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one cell of a table found by name, ignoring case. A missing table does nothing, and
    ''' fontBold can only turn bold on, never off.
    ''' </summary>
    Public Sub FillTableCell(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal value As String, ByVal row As Integer, ByVal column As Integer, Optional ByVal fontBold As Boolean = False)
        Dim table As RenderTable = Nothing
        Try
            table = FindTable(report, tableName)
            If Not IsNothing(table) Then
                With table
                    .Cells(row, column).Text = value
                    If fontBold Then .Cells(row, column).Style.FontBold = True
                End With
            End If

        Catch ex As Exception
            MessageBox.Show("reportFunctions - FillTableCell" & Environment.NewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Searches only the top-level body children and returns the first one whose name matches,
    ''' ignoring case. If the match is not a RenderTable, the cast fails and the method shows the
    ''' error and returns Nothing.
    ''' </summary>
    Public Function FindTable(ByVal report As C1PrintDocument, ByVal tableName As String) As RenderTable
        Try
            For Each obj As Object In report.Body.Children
                ' Name is read late-bound on Object. A child with no name makes ToUpper fail, so
                ' the search ends in the Catch and returns Nothing.
                If obj.Name.ToUpper = tableName.ToUpper Then
                    Return CType(obj, RenderTable)

                End If

            Next

            Return Nothing
        Catch ex As Exception
            MessageBox.Show("reportFunctions - FindTable" & Environment.NewLine & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' data is read at indexes 1 to 6 only, so it needs at least seven entries: 1 to 3 are the
    ''' header's left, centre and right texts, and 4 to 6 the footer's.
    ''' </summary>
    Public Sub SetHeaderFooter(ByVal report As C1PrintDocument, ByVal reportItems As ReportLayOutItems, ByVal data As String(), Optional ByVal layoutSpec As String() = Nothing)


        Try
            ' Fase is shown in the AddText error messages, so after this call those messages
            ' report phase 5.
            GeneralFunctions.Fase = 5

            ' The second pair of assignments overrides the first, so the page ends with 10mm top
            ' and bottom margins.
            report.PageLayout.PageSettings.TopMargin = CType("15mm", Unit)
            report.PageLayout.PageSettings.BottomMargin = CType("10mm", Unit)
            report.PageLayout.PageSettings.TopMargin = CType("10mm", Unit)
            report.PageLayout.PageSettings.BottomMargin = CType("10mm", Unit)

            ' The header is built only if at least one of its three texts is not Nothing.
            ' Otherwise any existing page header is kept.
            If data(1) IsNot Nothing Or data(2) IsNot Nothing Or data(3) IsNot Nothing Then

                'header

                Dim headerTable As RenderTable = New RenderTable(report)

                With headerTable

                    .Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
                    .Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
                    .Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
                    .ColumnSizingMode = TableSizingModeEnum.Auto
                    .Cells(0, 0).Text = data(1)
                    .Cells(0, 1).Text = data(2)
                    .Cells(0, 2).Text = data(3)
                    .X = CType("10mm", Unit)
                    .Y = CType("10mm", Unit)

                End With

                ' The header style is set through PageLayout.PageHeader after assignment, so it
                ' applies to the table now held by the page layout.
                report.PageLayout.PageHeader = headerTable



                report.PageLayout.PageHeader.Style.FontName = reportItems.fontName
                report.PageLayout.PageHeader.Style.FontSize = reportItems.fontSize
                report.PageLayout.PageHeader.Style.FontBold = reportItems.fontBold
                report.PageLayout.PageHeader.Style.FontItalic = reportItems.fontItalic
                report.PageLayout.PageHeader.Style.TextColor = reportItems.fontColor
                report.PageLayout.PageHeader.Height = CType("10mm", Unit)
            End If

            ' The footer table gets no X or Y, so C1 places it in the footer area, unlike the
            ' header's fixed 10mm offsets.
            If data(4) IsNot Nothing Or data(5) IsNot Nothing Or data(6) IsNot Nothing Then
                Dim footerTable As RenderTable = New RenderTable(report)
                With footerTable

                    .Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
                    .Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
                    .Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right

                    .Cells(0, 0).Text = data(4)
                    .Cells(0, 1).Text = data(5)
                    .Cells(0, 2).Text = data(6)
                End With

                report.PageLayout.PageFooter = footerTable

                report.PageLayout.PageFooter.Style.FontName = reportItems.fontName
                report.PageLayout.PageFooter.Style.FontSize = reportItems.fontSize
                report.PageLayout.PageFooter.Style.FontBold = reportItems.fontBold
                report.PageLayout.PageFooter.Style.FontItalic = reportItems.fontItalic
                report.PageLayout.PageFooter.Style.TextColor = reportItems.fontColor
            End If


        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetHeaderFooter" & Environment.NewLine & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Colours every cell in the rectangle, both ends included; rows 0 to 2 by columns 1 to 3
    ''' colour nine cells. A start after its end colours nothing.
    ''' </summary>
    Public Sub SetBackColor(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal backColor As Color, ByVal rowStart As Integer, ByVal columnStart As Integer, ByVal rowEnd As Integer, ByVal columnEnd As Integer)
        Dim table As RenderTable = Nothing
        Try
            table = FindTable(report, tableName)

            If Not IsNothing(table) Then

                With table
                    ' Each cell is indexed directly, so the range is not limited to the rows and
                    ' columns the table already had.
                    For row As Integer = rowStart To rowEnd
                        For column As Integer = columnStart To columnEnd
                            .Cells(row, column).Style.BackColor = backColor
                        Next
                    Next
                End With
            End If
        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetBackColor" & Environment.NewLine & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Single-cell form of the range overload; a missing table does nothing.
    ''' </summary>
    Public Sub SetBackColor(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal backColor As Color, ByVal row As Integer, ByVal column As Integer)
        Dim table As RenderTable = Nothing
        Try
            table = FindTable(report, tableName)

            If Not IsNothing(table) Then

                table.Cells(row, column).Style.BackColor = backColor
            End If
        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetBackColor" & Environment.NewLine & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Hides the page toolbar, navigation panel, rulers and the open, page setup, reflow and print
    ''' buttons, leaving Save visible, and shows pages at actual size.
    ''' </summary>
    Public Sub SetPreviewControlButtons(ByVal control As C1.Win.C1Preview.C1PrintPreviewControl)
        Try
            control.ToolBars.Page.Visible = False
            control.PreviewNavigationPanel.Visible = False
            control.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
            control.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.ActualSize
            control.ToolBars.File.Open.Visible = False
            control.ToolBars.File.Save.Visible = True
            control.ToolBars.File.PageSetup.Visible = False
            control.ToolBars.File.Reflow.Visible = False
            control.ToolBars.File.Print.Visible = False
        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetPreviewControlButtons" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the preview to the form with fixed pixel insets: an 800 by 600 form gives a 769 by 507
    ''' control at 10, 67.
    ''' </summary>
    Public Sub SetPreviewControlSize(ByVal previewControl As C1.Win.C1Preview.C1PrintPreviewControl, ByVal frm As Form)
        Try
            previewControl.Left = 10
            previewControl.Top = 67
            previewControl.Width = frm.Width - 31
            previewControl.Height = frm.Height - 93
        Catch ex As Exception
            MessageBox.Show("reportFunctions - SetPreviewControlSize" & Environment.NewLine & ex.Message)
        End Try

    End Sub

    Public Sub FillTableRangeJaarOpgaves(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal data As String())
        Dim table As RenderTable = Nothing
        Try

            table = FindTable(report, tableName)
            ' Entries are taken in pairs: label in column 0, value in column 1, one pair a row, so
            ' six entries fill rows 0, 1 and 2. An odd count ends with an index error after the
            ' earlier pairs have been written.
            For i As Integer = 0 To data.Length - 1 Step 2

                ' The table is looked up once before the loop. If it is missing, every pass skips
                ' the writes, so the loop runs without effect.
                If Not IsNothing(table) Then
                    With table
                        .Cells(i \ 2, 0).Text = data(i)
                        .Cells(i \ 2, 1).Text = data(i + 1)
                    End With
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("reportFunctions - FillTableRangeJaarOpgaves" & Environment.NewLine & ex.Message)
        End Try
    End Sub
End Class
