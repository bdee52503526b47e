' Stand-in for ComponentOne C1.C1Preview (C1PrintDocument, RenderText, RenderTable, RenderImage,
' RenderRectangle, LineDef, Unit and the style, page-layout and enum members the suite uses).
' A plain stand-in, no layout engine: the document keeps the objects added to its Body and
' Generate lays them out top to bottom on pages of the set size. Print goes through
' System.Drawing.Printing and Export writes the pages as a PDF through PDFsharp.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace C1.C1Preview

    Public Enum UnitTypeEnum
        Inch = 1
        Mm = 3
        Millimeter = 3
        Centimeter = 4
    End Enum

    Public Enum AlignHorzEnum
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertEnum
        Top
        Center
        Bottom
    End Enum

    Public Enum BreakEnum
        None
        Page
        Line
        RowGroup
    End Enum

    Public Enum TableHeaderEnum
        None
        Page
        Top
        Show
        All
    End Enum

    Public Enum TableSizingModeEnum
        Auto
        GrowOnly
        AutoSize
        AutoSizeContent
        GrowToContent
        Expand
        FitChildren
        GrowSelfOnly
        AutoHeight
    End Enum

    ''' <summary>The names the callers pick from; the stand-in prints every page at its own size.</summary>
    Public Enum PageScalingEnum
        None
        ActualSize
        Shrink
        ShrinkOversizedPages
        ShrinkToPrintableArea
        ShrinkLargePages
        ShrinkToCustomArea
        PageBestFit
        FitWidth
        FitPageImageable
        Custom
        ToMargins
        MarginsOnly
        AutomaticPageScaling
        AutoOverflow
        Page
        Page_X
        Printer
        ScaleToPaper
    End Enum

    Public Enum FontHandling
        BalancedApproach
    End Enum

    ''' <summary>A length such as "25mm" or "0.5pt", Auto, or a position such as "prev.bottom + 2mm".</summary>
    Public Structure Unit
        Private ReadOnly _text As String
        Private ReadOnly _value As Double
        Private ReadOnly _factor As Double    ' mm per unit; 0 for a bare number (document unit)
        Private ReadOnly _plain As Boolean

        Public Shared ReadOnly Auto As New Unit("auto")

        Public Sub New(ByVal text As String)
            _text = If(text, "").Trim()
            ' A length is plain only when it is a number with no unit or with mm, cm, in, pt or
            ' px. Any other text, such as "50%", becomes an expression. In ToMm, every term of an
            ' expression that is not a prev. reference or a plain length counts as 0 mm in this
            ' stub. ComponentOne, by contrast, resolves percentages against the parent.
            Dim m As Match = Regex.Match(_text, "^(-?[0-9]*[.,]?[0-9]+)\s*(mm|cm|in|pt|px)?$", RegexOptions.IgnoreCase)
            If m.Success Then
                _plain = True
                _value = Double.Parse(m.Groups(1).Value.Replace(",", "."), CultureInfo.InvariantCulture)
                Select Case m.Groups(2).Value.ToLowerInvariant()
                    Case "mm" : _factor = 1
                    Case "cm" : _factor = 10
                    Case "in" : _factor = 25.4
                    Case "pt" : _factor = 25.4 / 72
                    Case "px" : _factor = 25.4 / 96
                End Select
            End If
        End Sub

        Public ReadOnly Property Value As Double
            Get
                Return _value
            End Get
        End Property

        Friend ReadOnly Property IsAuto As Boolean
            Get
                Return String.IsNullOrEmpty(_text) OrElse String.Equals(_text, "auto", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>Millimetres; a position expression is read against the previous object's box.</summary>
        Friend Function ToMm(ByVal docFactor As Double, Optional ByVal prev As RectangleF = Nothing) As Single
            If IsAuto Then Return 0
            If _plain Then Return CSng(_value * If(_factor = 0, docFactor, _factor))
            Dim total As Double = 0
            For Each t As Match In Regex.Matches(_text, "([+-]?)\s*([^+\-]+)")
                Dim term As String = t.Groups(2).Value.Trim().ToLowerInvariant()
                Dim v As Double
                Select Case term
                    Case "prev.top", "prev.y" : v = prev.Top
                    Case "prev.bottom" : v = prev.Bottom
                    Case "prev.left", "prev.x" : v = prev.Left
                    Case "prev.right" : v = prev.Right
                    Case "prev.height" : v = prev.Height
                    Case "prev.width" : v = prev.Width
                    Case Else
                        Dim deel As New Unit(term)
                        ' A term such as "50%" is not plain here either, so it adds 0 mm. For
                        ' example, "prev.bottom + 50%" gives just prev.bottom. In ComponentOne the
                        ' percentage would be resolved.
                        v = If(deel._plain, deel.ToMm(docFactor, prev), 0)
                End Select
                total += If(t.Groups(1).Value = "-", -v, v)
            Next
            Return CSng(total)
        End Function

        Friend ReadOnly Property RefersToPrev As Boolean
            Get
                Return Not _plain AndAlso Not IsAuto
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return If(String.IsNullOrEmpty(_text), "auto", _text)
        End Function

        ''' <summary>The same length in centimetres, inches or (any other type) millimetres.</summary>
        Public Function ConvertUnit(ByVal unitType As UnitTypeEnum) As Unit
            Dim mm As Double = ToMm(1)
            Select Case unitType
                Case UnitTypeEnum.Centimeter : Return New Unit((mm / 10).ToString(CultureInfo.InvariantCulture) & "cm")
                Case UnitTypeEnum.Inch : Return New Unit((mm / 25.4).ToString(CultureInfo.InvariantCulture) & "in")
                Case Else : Return New Unit(mm.ToString(CultureInfo.InvariantCulture) & "mm")
            End Select
        End Function

        Public Shared Widening Operator CType(ByVal text As String) As Unit
            Return New Unit(text)
        End Operator

        Public Shared Widening Operator CType(ByVal value As Double) As Unit
            Return New Unit(value.ToString(CultureInfo.InvariantCulture))
        End Operator
    End Structure

    Public Structure SizeD
        Public Width As Double
        Public Height As Double

        Public Sub New(ByVal width As Double, ByVal height As Double)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    ''' <summary>Pages from FromPage to ToPage, counted from 1.</summary>
    Public Class OutputRange
        Public ReadOnly FromPage As Integer
        Public ReadOnly ToPage As Integer

        Public Sub New(ByVal fromPage As Integer, ByVal toPage As Integer)
            Me.FromPage = fromPage
            Me.ToPage = toPage
        End Sub
    End Class

    Public Class LineDef
        Public Property Width As Unit
        Public Property Color As Color

        Public Shared ReadOnly Property [Default] As LineDef
            Get
                Return New LineDef("1pt", Color.Black)
            End Get
        End Property

        Public Sub New(ByVal color As Color)
            Me.New("1pt", color)
        End Sub

        Public Sub New(ByVal width As Unit, ByVal color As Color)
            Me.Width = width
            Me.Color = color
        End Sub
    End Class

    Public Class Spacing
        Public Property Left As Unit
        Public Property Top As Unit
        Public Property Right As Unit
        Public Property Bottom As Unit

        Public Property All As Unit
            Get
                Return Left
            End Get
            Set(ByVal value As Unit)
                Left = value : Top = value : Right = value : Bottom = value
            End Set
        End Property
    End Class

    Public Class Borders
        Public Property Left As LineDef
        Public Property Top As LineDef
        Public Property Right As LineDef
        Public Property Bottom As LineDef

        Public Property All As LineDef
            Get
                Return Left
            End Get
            Set(ByVal value As LineDef)
                Left = value : Top = value : Right = value : Bottom = value
            End Set
        End Property
    End Class

    Public Class GridLines
        Inherits Borders
        Public Property Horz As LineDef
        Public Property Vert As LineDef

        Public Shadows Property All As LineDef
            Get
                Return Left
            End Get
            Set(ByVal value As LineDef)
                MyBase.All = value : Horz = value : Vert = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Keeps only what is set on it; font, text colour and alignment are inherited from the
    ''' styles it is looked up with (cell, row, column, table, document).
    ''' </summary>
    Public Class Style
        Private ReadOnly _set As New Dictionary(Of String, Object)
        Friend Parent As Style
        Public ReadOnly Property Borders As New Borders
        Public ReadOnly Property GridLines As New GridLines
        Public ReadOnly Property Padding As New Spacing
        Public ReadOnly Property Spacing As New Spacing
        Public Property ShapeLine As LineDef

        Friend Shared Function Find(ByVal chain As IEnumerable(Of Style), ByVal key As String, ByVal fallback As Object) As Object
            For Each s As Style In chain
                Dim v As Object = Nothing
                If s IsNot Nothing AndAlso s._set.TryGetValue(key, v) Then Return v
            Next
            Return fallback
        End Function

        Private Function Chain() As IEnumerable(Of Style)
            Dim list As New List(Of Style)
            Dim s As Style = Me
            While s IsNot Nothing
                list.Add(s)
                s = s.Parent
            End While
            Return list
        End Function

        Private Function [Get](ByVal key As String, ByVal fallback As Object) As Object
            Return Find(Chain(), key, fallback)
        End Function

        Friend Shared Function FontOf(ByVal chain As IEnumerable(Of Style)) As Font
            Dim fs As FontStyle = If(CBool(Find(chain, "FontBold", False)), FontStyle.Bold, FontStyle.Regular) Or
                                  If(CBool(Find(chain, "FontItalic", False)), FontStyle.Italic, FontStyle.Regular)
            Return New Font(CStr(Find(chain, "FontName", "Arial")), CSng(Find(chain, "FontSize", 10.0F)), fs)
        End Function

        Public Property Font As Font
            Get
                Return FontOf(Chain())
            End Get
            Set(ByVal value As Font)
                ' Only the name, size in points, bold and italic are kept, so the setter drops
                ' underline and strikeout. In ComponentOne, Style.Font keeps the whole font.
                FontName = value.Name : FontSize = value.SizeInPoints : FontBold = value.Bold : FontItalic = value.Italic
            End Set
        End Property

        Public Property FontName As String
            Get
                Return CStr([Get]("FontName", "Arial"))
            End Get
            Set(ByVal value As String)
                _set("FontName") = value
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return CSng([Get]("FontSize", 10.0F))
            End Get
            Set(ByVal value As Single)
                _set("FontSize") = value
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return CBool([Get]("FontBold", False))
            End Get
            Set(ByVal value As Boolean)
                _set("FontBold") = value
            End Set
        End Property

        Public Property FontItalic As Boolean
            Get
                Return CBool([Get]("FontItalic", False))
            End Get
            Set(ByVal value As Boolean)
                _set("FontItalic") = value
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return CType([Get]("TextColor", Color.Black), Color)
            End Get
            Set(ByVal value As Color)
                _set("TextColor") = value
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return CType(Find({Me}, "BackColor", Color.Empty), Color)
            End Get
            Set(ByVal value As Color)
                _set("BackColor") = value
            End Set
        End Property

        Public Property TextAlignHorz As AlignHorzEnum
            Get
                Return CType([Get]("TextAlignHorz", AlignHorzEnum.Left), AlignHorzEnum)
            End Get
            Set(ByVal value As AlignHorzEnum)
                _set("TextAlignHorz") = value
            End Set
        End Property

        Public Property TextAlignVert As AlignVertEnum
            Get
                Return CType([Get]("TextAlignVert", AlignVertEnum.Top), AlignVertEnum)
            End Get
            Set(ByVal value As AlignVertEnum)
                _set("TextAlignVert") = value
            End Set
        End Property
    End Class

    ''' <summary>The base of the objects a document body holds.</summary>
    Public MustInherit Class RenderObject
        Public Property Name As String = ""
        Public Property X As Unit
        Public Property Y As Unit
        Public Property Width As Unit
        Public Property Height As Unit
        Public Property BreakBefore As BreakEnum
        Public Property BreakAfter As BreakEnum
        Public ReadOnly Property Style As New Style

        Private _document As C1PrintDocument
        Public Property Document As C1PrintDocument
            Get
                Return _document
            End Get
            Friend Set(ByVal value As C1PrintDocument)
                _document = value
                If value IsNot Nothing Then Style.Parent = value.Style
            End Set
        End Property

        Protected Sub New(ByVal doc As C1PrintDocument)
            Document = doc
        End Sub

        ''' <summary>Lays the object out at (x, y) on the current page of the layout, width w (mm).</summary>
        Friend MustOverride Sub Render(ByVal lay As PageLayouter, ByVal x As Single, ByVal y As Single, ByVal w As Single)

        ''' <summary>Height in mm at width w, from Height or the content.</summary>
        Friend MustOverride Function ContentHeight(ByVal lay As PageLayouter, ByVal w As Single) As Single
    End Class

    Public Class RenderText
        Inherits RenderObject
        Public Property Text As String = ""

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Sub New(ByVal doc As C1PrintDocument)
            MyBase.New(doc)
        End Sub

        Friend Function Box(ByVal lay As PageLayouter, ByVal w As Single) As PageItem
            Dim chain As Style() = {Style, Style.Parent}
            Dim item As PageItem = lay.TextItem(Text, chain, Style.Padding, New RectangleF(0, 0, w, 0))
            item.Back = Style.BackColor
            item.Lines = {Style.Borders.Left, Style.Borders.Top, Style.Borders.Right, Style.Borders.Bottom}
            If Not Height.IsAuto Then item.Rect.Height = lay.Mm(Height)
            Return item
        End Function

        Friend Overrides Function ContentHeight(ByVal lay As PageLayouter, ByVal w As Single) As Single
            Return Box(lay, w).Rect.Height
        End Function

        Friend Overrides Sub Render(ByVal lay As PageLayouter, ByVal x As Single, ByVal y As Single, ByVal w As Single)
            Dim item As PageItem = Box(lay, w)
            item.Rect.Location = New PointF(x, y)
            lay.Add(item)
        End Sub
    End Class

    Public Class RenderRectangle
        Inherits RenderObject

        Public Sub New(ByVal doc As C1PrintDocument)
            MyBase.New(doc)
        End Sub

        Friend Overrides Function ContentHeight(ByVal lay As PageLayouter, ByVal w As Single) As Single
            Return lay.Mm(Height)
        End Function

        Friend Overrides Sub Render(ByVal lay As PageLayouter, ByVal x As Single, ByVal y As Single, ByVal w As Single)
            Dim line As LineDef = If(Style.ShapeLine, LineDef.Default)
            lay.Add(New PageItem With {.Rect = New RectangleF(x, y, w, lay.Mm(Height)), .Back = Style.BackColor, .Lines = {line, line, line, line}})
        End Sub
    End Class

    Public Class RenderImage
        Inherits RenderObject
        Public Property Image As Image

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        ''' <summary>The set width, or the image's own width in mm.</summary>
        Private Function ImageWidth(ByVal w As Single) As Single
            Return If(Width.IsAuto AndAlso Image IsNot Nothing, Image.Width / Image.HorizontalResolution * 25.4F, w)
        End Function

        Friend Overrides Function ContentHeight(ByVal lay As PageLayouter, ByVal w As Single) As Single
            If Not Height.IsAuto Then Return lay.Mm(Height)
            If Image Is Nothing OrElse Image.Width = 0 Then Return 0
            Return ImageWidth(w) * Image.Height / Image.Width
        End Function

        Friend Overrides Sub Render(ByVal lay As PageLayouter, ByVal x As Single, ByVal y As Single, ByVal w As Single)
            lay.Add(New PageItem With {.Rect = New RectangleF(x, y, ImageWidth(w), ContentHeight(lay, w)), .Image = Image})
        End Sub
    End Class

    Public Class TableCell
        Public Property Text As String = ""
        Public Property SpanCols As Integer = 1
        Public ReadOnly Property Style As New Style

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(ByVal v As Object)
                Text = If(v Is Nothing, "", v.ToString())
            End Set
        End Property

        Public ReadOnly Property CellStyle As Style
            Get
                Return Style
            End Get
        End Property
    End Class

    ''' <summary>A row or column of a table.</summary>
    Public Class TableVector
        Public Property Width As Unit
        Public Property Height As Unit
        ''' <summary>
        ''' Visible is read only for columns, where ColWidths gives a hidden column no width. A row
        ''' whose Visible is False is still laid out and drawn in this stub, unlike ComponentOne,
        ''' which leaves hidden rows out.
        ''' </summary>
        Public Property Visible As Boolean = True
        Public ReadOnly Property Style As New Style
    End Class

    Public Class TableVectorCollection
        Private ReadOnly _items As New List(Of TableVector)

        Default Public ReadOnly Property Item(ByVal index As Integer) As TableVector
            Get
                While _items.Count <= index
                    _items.Add(New TableVector)
                End While
                Return _items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
    End Class

    Public Class TableVectorGroup
        Public Property Header As TableHeaderEnum
        Public Property PageHeader As Boolean
        Public ReadOnly Property Style As New Style
        Friend Start, Count As Integer
    End Class

    Public Class TableCellCollection
        Friend ReadOnly Cells As New Dictionary(Of Point, TableCell)
        Friend Rows, Cols As Integer

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
            Get
                Dim key As New Point(col, row)
                If Not Cells.ContainsKey(key) Then Cells(key) = New TableCell
                Rows = Math.Max(Rows, row + 1)
                Cols = Math.Max(Cols, col + 1)
                Return Cells(key)
            End Get
        End Property
    End Class

    Public Class RenderTable
        Inherits RenderObject
        Public ReadOnly Property Cells As New TableCellCollection
        Public ReadOnly Property Cols As New TableVectorCollection
        Public ReadOnly Property Rows As New TableVectorCollection
        Public ReadOnly Property CellStyle As New Style
        ''' <summary>
        ''' ColumnSizingMode and RowSizingMode are never read in this stub. ColWidths always splits
        ''' the width that fixed columns leave equally over the other columns, with at least 1 mm
        ''' each, whatever the mode. For example, a width of 190 mm with one 40 mm column and three
        ''' auto columns gives the auto columns 50 mm each.
        ''' </summary>
        Public Property ColumnSizingMode As TableSizingModeEnum
        Public Property RowSizingMode As TableSizingModeEnum
        Private ReadOnly _groups As New List(Of TableVectorGroup)

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Sub New(ByVal doc As C1PrintDocument)
            MyBase.New(doc)
        End Sub

        Public ReadOnly Property RowGroups(ByVal start As Integer, ByVal count As Integer) As TableVectorGroup
            Get
                Dim g As TableVectorGroup = _groups.Find(Function(x) x.Start = start AndAlso x.Count = count)
                If g Is Nothing Then
                    g = New TableVectorGroup With {.Start = start, .Count = count}
                    _groups.Add(g)
                End If
                Return g
            End Get
        End Property

        Public Function CalcSize(ByVal width As Unit, ByVal height As Unit) As SizeD
            Dim lay As New PageLayouter(If(Document, New C1PrintDocument()))
            Dim w As Single = If(width.IsAuto, lay.BodyWidth, lay.Mm(width))
            Return New SizeD(w, ContentHeight(lay, w))
        End Function

        Private Function ColWidths(ByVal lay As PageLayouter, ByVal w As Single) As Single()
            Dim n As Integer = Math.Max(Cols.Count, Cells.Cols)
            Dim widths(n - 1) As Single
            Dim free As New List(Of Integer)
            Dim used As Single = 0
            For c As Integer = 0 To n - 1
                If c < Cols.Count AndAlso Not Cols(c).Visible Then Continue For
                If c < Cols.Count AndAlso Not Cols(c).Width.IsAuto Then
                    widths(c) = lay.Mm(Cols(c).Width) : used += widths(c)
                Else
                    free.Add(c)
                End If
            Next
            For Each c As Integer In free
                widths(c) = Math.Max(1, (w - used) / free.Count)
            Next
            Return widths
        End Function

        Private Function IsHeaderRow(ByVal r As Integer) As Boolean
            Return _groups.Exists(Function(g) r >= g.Start AndAlso r < g.Start + g.Count AndAlso (g.PageHeader OrElse g.Header <> TableHeaderEnum.None))
        End Function

        ''' <summary>The boxes of row r, laid at y, with its height.</summary>
        Private Function RowItems(ByVal lay As PageLayouter, ByVal r As Integer, ByVal x As Single, ByVal y As Single, ByVal widths As Single(), ByRef height As Single) As List(Of PageItem)
            Dim items As New List(Of PageItem)
            Dim rowStyle As Style = If(r < Rows.Count, Rows(r).Style, Nothing)
            Dim groupStyles As IEnumerable(Of Style) = _groups.Where(Function(g) r >= g.Start AndAlso r < g.Start + g.Count).Select(Function(g) g.Style)
            ' Every cell edge is drawn with the Left grid line of the table style, or else of
            ' CellStyle. Top, Right, Bottom, Horz and Vert are not used for cells in this stub.
            ' ComponentOne, by contrast, draws inner and outer grid lines from their own settings.
            Dim grid As LineDef = If(Style.GridLines.Left, CellStyle.GridLines.Left)
            Dim cx As Single = x
            Dim c As Integer = 0
            While c < widths.Length
                Dim cell As TableCell = Nothing
                Cells.Cells.TryGetValue(New Point(c, r), cell)
                Dim span As Integer = If(cell Is Nothing, 1, Math.Max(1, Math.Min(cell.SpanCols, widths.Length - c)))
                Dim cw As Single = 0
                For i As Integer = c To c + span - 1
                    cw += widths(i)
                Next
                If cw > 0 Then
                    Dim chain As New List(Of Style)
                    If cell IsNot Nothing Then chain.Add(cell.Style)
                    chain.Add(rowStyle)
                    chain.AddRange(groupStyles)
                    chain.Add(If(c < Cols.Count, Cols(c).Style, Nothing))
                    chain.Add(CellStyle)
                    chain.Add(Style)
                    chain.Add(Style.Parent)
                    Dim pad As Spacing = If(cell IsNot Nothing AndAlso Not cell.Style.Padding.Left.IsAuto, cell.Style.Padding,
                                         If(Not CellStyle.Padding.Left.IsAuto, CellStyle.Padding, CellStyle.Spacing))
                    Dim item As PageItem = lay.TextItem(If(cell Is Nothing, "", cell.Text), chain, pad, New RectangleF(cx, y, cw, 0))
                    item.Back = CType(Style.Find(chain.Take(chain.Count - 2), "BackColor", Color.Empty), Color)
                    item.Lines = {grid, grid, grid, grid}
                    items.Add(item)
                End If
                cx += cw
                c += span
            End While
            height = If(items.Count = 0, 0, items.Max(Function(i) i.Rect.Height))
            If r < Rows.Count AndAlso Not Rows(r).Height.IsAuto Then height = lay.Mm(Rows(r).Height)
            For Each item As PageItem In items
                item.Rect.Height = height
            Next
            Return items
        End Function

        Friend Overrides Function ContentHeight(ByVal lay As PageLayouter, ByVal w As Single) As Single
            Dim widths As Single() = ColWidths(lay, w)
            Dim total As Single = 0
            For r As Integer = 0 To Math.Max(Rows.Count, Cells.Rows) - 1
                Dim h As Single
                RowItems(lay, r, 0, 0, widths, h)
                total += h
            Next
            Return total
        End Function

        Friend Overrides Sub Render(ByVal lay As PageLayouter, ByVal x As Single, ByVal y As Single, ByVal w As Single)
            Dim widths As Single() = ColWidths(lay, w)
            If Width.IsAuto Then w = widths.Sum()
            Dim top As Single = y
            For r As Integer = 0 To Math.Max(Rows.Count, Cells.Rows) - 1
                Dim h As Single
                Dim items As List(Of PageItem) = RowItems(lay, r, x, y, widths, h)
                If y + h > lay.BodyHeight AndAlso y > top Then
                    ' The table goes on at the top of the next page, headed by its header rows.
                    lay.Frame(New RectangleF(x, top, w, y - top), Style)
                    lay.NewPage()
                    y = 0 : top = 0
                    For hr As Integer = 0 To r - 1
                        If IsHeaderRow(hr) Then
                            Dim hh As Single
                            lay.AddRange(RowItems(lay, hr, x, y, widths, hh))
                            y += hh
                        End If
                    Next
                    items = RowItems(lay, r, x, y, widths, h)
                End If
                lay.AddRange(items)
                y += h
            Next
            lay.Frame(New RectangleF(x, top, w, y - top), Style)
            lay.Prev = New RectangleF(x, top, w, y - top)
        End Sub
    End Class

    Public Class RenderObjectCollection
        Inherits ObjectModel.Collection(Of RenderObject)
        Private ReadOnly _owner As C1PrintDocument

        Friend Sub New(ByVal owner As C1PrintDocument)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RenderObject)
            If item.Document Is Nothing Then item.Document = _owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class RenderBody
        Public ReadOnly Property Document As C1PrintDocument
        Public ReadOnly Property Children As RenderObjectCollection

        Friend Sub New(ByVal doc As C1PrintDocument)
            Document = doc
            Children = New RenderObjectCollection(doc)
        End Sub
    End Class

    Public Class PageSettings
        Public Property Landscape As Boolean
        Public Property PaperKind As PaperKind = PaperKind.A4
        Public Property LeftMargin As Unit = "10mm"
        Public Property TopMargin As Unit = "10mm"
        Public Property RightMargin As Unit = "10mm"
        Public Property BottomMargin As Unit = "10mm"
        Private _width, _height As Unit

        Private Function Paper() As SizeF
            Dim s As SizeF
            Select Case PaperKind
                Case PaperKind.Letter : s = New SizeF(215.9, 279.4)
                Case PaperKind.Legal : s = New SizeF(215.9, 355.6)
                Case PaperKind.A3 : s = New SizeF(297, 420)
                Case PaperKind.A5 : s = New SizeF(148, 210)
                ' In this stub, any paper kind other than Letter, Legal, A3 and A5 is laid out at
                ' A4 size (210 by 297 mm). ComponentOne uses the size of the chosen paper.
                Case Else : s = New SizeF(210, 297)
            End Select
            Return If(Landscape, New SizeF(s.Height, s.Width), s)
        End Function

        Public Property Width As Unit
            Get
                Return If(_width.IsAuto, New Unit(Paper().Width.ToString(CultureInfo.InvariantCulture) & "mm"), _width)
            End Get
            Set(ByVal value As Unit)
                _width = value
            End Set
        End Property

        Public Property Height As Unit
            Get
                Return If(_height.IsAuto, New Unit(Paper().Height.ToString(CultureInfo.InvariantCulture) & "mm"), _height)
            End Get
            Set(ByVal value As Unit)
                _height = value
            End Set
        End Property
    End Class

    Public Class PageLayout
        Public ReadOnly Property PageSettings As New PageSettings
        Public Property PageHeader As RenderObject
        Public Property PageFooter As RenderObject
    End Class

    Public Class DocumentInfo
        Public Property Title As String = ""
        Public Property Subject As String = ""
        Public Property Creator As String = ""
    End Class

    ''' <summary>One box on a laid-out page, in mm from the page's top left corner.</summary>
    Friend Class PageItem
        Public Rect As RectangleF
        Public TextLeft, TextTop As Single          ' padding inside Rect
        Public Text As String() = {}
        Public LineHeight As Single
        Public Font As Font
        Public Color As Color
        Public AlignH As AlignHorzEnum
        Public AlignV As AlignVertEnum
        Public Back As Color = Color.Empty
        Public Lines As LineDef()                   ' left, top, right, bottom
        Public Image As Image

        ''' <summary>Where line i of the text goes, aligned vertically in the box.</summary>
        Public Function LineRect(ByVal i As Integer) As RectangleF
            Dim free As Single = Rect.Height - 2 * TextTop - Text.Length * LineHeight
            Dim dy As Single = If(AlignV = AlignVertEnum.Center, free / 2, If(AlignV = AlignVertEnum.Bottom, free, 0))
            Return New RectangleF(Rect.X + TextLeft, Rect.Y + TextTop + Math.Max(0, dy) + i * LineHeight, Math.Max(0, Rect.Width - 2 * TextLeft), LineHeight)
        End Function
    End Class

    Friend Class Page
        Public Size As SizeF
        Public ReadOnly Items As New List(Of PageItem)
    End Class

    ''' <summary>Lays a document's body out top to bottom on pages, with the header and footer on each.</summary>
    Friend Class PageLayouter
        Private ReadOnly _doc As C1PrintDocument
        Private ReadOnly _measure As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Friend ReadOnly Pages As New List(Of Page)
        Friend Prev As RectangleF
        Private _page As Page
        Private _left, _top, _headerHeight As Single
        Friend BodyWidth, BodyHeight As Single

        Friend Sub New(ByVal doc As C1PrintDocument)
            _doc = doc
            Dim ps As PageSettings = doc.PageLayout.PageSettings
            _left = Mm(ps.LeftMargin)
            BodyWidth = Mm(ps.Width) - _left - Mm(ps.RightMargin)
            Dim header As Single = If(doc.PageLayout.PageHeader Is Nothing, 0, Height(doc.PageLayout.PageHeader, BodyWidth))
            Dim footer As Single = If(doc.PageLayout.PageFooter Is Nothing, 0, Height(doc.PageLayout.PageFooter, BodyWidth))
            ' The body starts below the header and ends above the footer.
            _top = Mm(ps.TopMargin) + header
            BodyHeight = Mm(ps.Height) - _top - Mm(ps.BottomMargin) - footer
            _headerHeight = header
        End Sub

        Friend Function Mm(ByVal u As Unit) As Single
            Return u.ToMm(If(_doc.DefaultUnit = UnitTypeEnum.Inch, 25.4, If(_doc.DefaultUnit = UnitTypeEnum.Centimeter, 10, 1)), Prev)
        End Function

        Private Function Height(ByVal o As RenderObject, ByVal w As Single) As Single
            Return If(o.Height.IsAuto, o.ContentHeight(Me, w), Mm(o.Height))
        End Function

        Friend Sub NewPage()
            Dim ps As PageSettings = _doc.PageLayout.PageSettings
            _page = New Page With {.Size = New SizeF(Mm(ps.Width), Mm(ps.Height))}
            Pages.Add(_page)
            With _doc.PageLayout
                If .PageHeader IsNot Nothing Then .PageHeader.Render(Me, 0, -_headerHeight, BodyWidth)
                If .PageFooter IsNot Nothing Then .PageFooter.Render(Me, 0, BodyHeight, BodyWidth)
            End With
            Prev = RectangleF.Empty
        End Sub

        Friend Sub Add(ByVal item As PageItem)
            item.Rect.Offset(_left, _top)
            _page.Items.Add(item)
            Prev = New RectangleF(item.Rect.X - _left, item.Rect.Y - _top, item.Rect.Width, item.Rect.Height)
        End Sub

        Friend Sub AddRange(ByVal items As IEnumerable(Of PageItem))
            For Each i As PageItem In items
                Add(i)
            Next
        End Sub

        ''' <summary>The background and outer grid lines of a table.</summary>
        Friend Sub Frame(ByVal r As RectangleF, ByVal s As Style)
            If r.Height <= 0 Then Return
            Dim g As GridLines = s.GridLines
            Dim item As New PageItem With {.Rect = r, .Lines = {g.Left, g.Top, g.Right, g.Bottom}}
            item.Rect.Offset(_left, _top)
            _page.Items.Add(item)
            If s.BackColor <> Color.Empty Then _page.Items.Insert(0, New PageItem With {.Rect = item.Rect, .Back = s.BackColor})
        End Sub

        ''' <summary>A text box of the given width, its text wrapped into lines and its height measured.</summary>
        Friend Function TextItem(ByVal text As String, ByVal chain As IEnumerable(Of Style), ByVal pad As Spacing, ByVal r As RectangleF) As PageItem
            Dim item As New PageItem With {.Font = Style.FontOf(chain)}
            item.Color = CType(Style.Find(chain, "TextColor", Color.Black), Color)
            item.AlignH = CType(Style.Find(chain, "TextAlignHorz", AlignHorzEnum.Left), AlignHorzEnum)
            item.AlignV = CType(Style.Find(chain, "TextAlignVert", AlignVertEnum.Top), AlignVertEnum)
            item.TextLeft = If(pad.Left.IsAuto, 0.5F, Mm(pad.Left))
            item.TextTop = If(pad.Top.IsAuto, 0.3F, Mm(pad.Top))
            Dim inner As Single = r.Width - item.TextLeft - If(pad.Right.IsAuto, 0.5F, Mm(pad.Right))
            item.LineHeight = item.Font.GetHeight(25.4F)          ' pixels at 25.4 dpi are millimetres
            item.Text = Wrap(If(text, ""), item.Font, inner).ToArray()
            r.Height = item.Text.Length * item.LineHeight + item.TextTop + If(pad.Bottom.IsAuto, 0.3F, Mm(pad.Bottom))
            item.Rect = r
            Return item
        End Function

        Private Function Wrap(ByVal text As String, ByVal font As Font, ByVal width As Single) As List(Of String)
            Dim lines As New List(Of String)
            For Each para As String In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                Dim line As String = ""
                For Each word As String In para.Split(" "c)
                    Dim tryLine As String = If(line = "", word, line & " " & word)
                    If line <> "" AndAlso _measure.MeasureString(tryLine, font).Width * 25.4F / _measure.DpiX > width Then
                        lines.Add(line)
                        line = word
                    Else
                        line = tryLine
                    End If
                Next
                lines.Add(line)
            Next
            Return lines
        End Function

        ''' <summary>Lays out every body object: flow below the previous one, or at X and Y when set.</summary>
        Friend Sub Run()
            NewPage()
            Dim breakNext As Boolean = False
            For Each o As RenderObject In _doc.Body.Children
                If (breakNext OrElse o.BreakBefore = BreakEnum.Page) AndAlso Prev <> RectangleF.Empty Then NewPage()
                breakNext = (o.BreakAfter = BreakEnum.Page)
                Dim onNewPage As Boolean = (Prev = RectangleF.Empty)
                Dim x As Single = If(o.X.IsAuto, 0, Mm(o.X))
                Dim y As Single
                If o.Y.IsAuto Then
                    y = Prev.Bottom
                ElseIf onNewPage AndAlso o.Y.RefersToPrev Then
                    y = 0
                Else
                    y = Math.Max(0, Mm(o.Y))
                End If
                Dim w As Single = If(o.Width.IsAuto, Math.Max(1, BodyWidth - x), Mm(o.Width))
                ' Only an object in the flow goes on to the next page; one at a fixed Y stays.
                If (o.Y.IsAuto OrElse o.Y.RefersToPrev) AndAlso Not TypeOf o Is RenderTable AndAlso y > 0 AndAlso y + Height(o, w) > BodyHeight Then
                    NewPage()
                    y = 0
                End If
                o.Render(Me, x, y, w)
            Next
        End Sub
    End Class

    ''' <summary>Draws a laid-out page on a printer or preview Graphics, at scale pixels per mm from (dx, dy).</summary>
    Friend Module PageRenderer
        Friend Sub Draw(ByVal g As Graphics, ByVal page As Page, ByVal scale As Single, ByVal dx As Single, ByVal dy As Single)
            Dim px As Func(Of RectangleF, RectangleF) = Function(r) New RectangleF(dx + r.X * scale, dy + r.Y * scale, r.Width * scale, r.Height * scale)
            Using white As New SolidBrush(Color.White)
                g.FillRectangle(white, px(New RectangleF(PointF.Empty, page.Size)))
            End Using
            For Each it As PageItem In page.Items
                Dim r As RectangleF = px(it.Rect)
                If it.Back.A > 0 Then
                    Using b As New SolidBrush(it.Back)
                        g.FillRectangle(b, r)
                    End Using
                End If
                If it.Image IsNot Nothing Then g.DrawImage(it.Image, r)
                If it.Text.Length > 0 Then
                    Using b As New SolidBrush(it.Color), f As New StringFormat With {.Alignment = CType(it.AlignH, StringAlignment), .FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip},
                          font As New Font(it.Font.FontFamily, it.Font.SizeInPoints * 25.4F / 72 * scale, it.Font.Style, GraphicsUnit.Pixel)
                        For i As Integer = 0 To it.Text.Length - 1
                            g.DrawString(it.Text(i), font, b, px(it.LineRect(i)), f)
                        Next
                    End Using
                End If
                If it.Lines Is Nothing Then Continue For
                Dim ends As PointF()() = {({New PointF(r.Left, r.Top), New PointF(r.Left, r.Bottom)}), ({New PointF(r.Left, r.Top), New PointF(r.Right, r.Top)}),
                                          ({New PointF(r.Right, r.Top), New PointF(r.Right, r.Bottom)}), ({New PointF(r.Left, r.Bottom), New PointF(r.Right, r.Bottom)})}
                For side As Integer = 0 To 3
                    Dim l As LineDef = it.Lines(side)
                    If l Is Nothing Then Continue For
                    Using p As New Pen(l.Color, Math.Max(1, l.Width.ToMm(1) * scale))
                        g.DrawLine(p, ends(side)(0), ends(side)(1))
                    End Using
                Next
            Next
        End Sub
    End Module

    Public Class C1PrintDocument
        Inherits Component
        Public ReadOnly Property Style As New Style
        Public ReadOnly Property PageLayout As New PageLayout
        Public ReadOnly Property DocumentInfo As New DocumentInfo
        Public ReadOnly Property Body As RenderBody
        Public Property DefaultUnit As UnitTypeEnum = UnitTypeEnum.Mm
        Public Property FontHandling As FontHandling
        Friend Pages As List(Of Page)
        ''' <summary>Raised after each layout, so a preview that shows the document follows it.</summary>
        Friend Event PagesGenerated As EventHandler

        Public Sub New()
            Body = New RenderBody(Me)
        End Sub

        Public Sub Clear()
            Body.Children.Clear()
            Pages = Nothing
        End Sub

        Public Sub Generate()
            Dim lay As New PageLayouter(Me)
            lay.Run()
            Pages = lay.Pages
            RaiseEvent PagesGenerated(Me, EventArgs.Empty)
        End Sub

        Public Sub Reflow()
            Generate()
        End Sub

        ''' <summary>The pages as the body stands now, all or those of the range.</summary>
        Friend Function PagesIn(ByVal range As OutputRange) As List(Of Page)
            Generate()
            If range Is Nothing Then Return Pages
            Return Pages.Skip(range.FromPage - 1).Take(range.ToPage - range.FromPage + 1).ToList()
        End Function

        Private Function PrintJob() As PrintDocument
            Dim pages As List(Of Page) = PagesIn(Nothing)
            Dim job As New PrintDocument With {.DocumentName = DocumentInfo.Title}
            ' Only Landscape is passed to the printer job in this stub. PaperKind is not set on
            ' it, so the printer uses its default paper. Pages are drawn from the corner of the
            ' printable area, and the margins come only from the layout.
            job.DefaultPageSettings.Landscape = PageLayout.PageSettings.Landscape
            Dim n As Integer = 0
            AddHandler job.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                          e.Graphics.PageUnit = GraphicsUnit.Pixel
                                          PageRenderer.Draw(e.Graphics, pages(n), e.Graphics.DpiX / 25.4F, 0, 0)
                                          n += 1
                                          e.HasMorePages = n < pages.Count
                                      End Sub
            Return job
        End Function

        Public Sub Print()
            PrintJob().Print()
        End Sub

        Public Function PrintDialog() As Boolean
            Dim job As PrintDocument = PrintJob()
            Using dlg As New System.Windows.Forms.PrintDialog With {.Document = job, .UseEXDialog = True}
                If dlg.ShowDialog() <> DialogResult.OK Then Return False
            End Using
            job.Print()
            Return True
        End Function

        ''' <summary>Writes the pages as a PDF; showOptions asks nothing in the stand-in.</summary>
        Public Sub Export(ByVal fileName As String, Optional ByVal showOptions As Boolean = False)
            ' Both Export overloads hand the whole call to PdfWriter and ignore showOptions, so no
            ' options dialog is shown even when showOptions is True.
            Global.C1.C1Preview.Export.PdfWriter.Write(Me, fileName, Nothing, Nothing)
        End Sub

        Public Sub Export(ByVal fileName As String, ByVal range As OutputRange, ByVal showOptions As Boolean)
            Global.C1.C1Preview.Export.PdfWriter.Write(Me, fileName, range, Nothing)
        End Sub
    End Class

End Namespace
