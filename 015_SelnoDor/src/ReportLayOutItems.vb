' Groups the layout settings for one report element into a plain value type: font, colours, line,
' position, page margins, table options and horizontal alignment from the C1 preview library's
' AlignHorzEnum.
Imports System.Drawing
Imports System.Drawing.Printing
Imports C1.C1Preview

Public Structure ReportLayOutItems
    Public fontName As String
    Public fontSize As Integer
    Public fontBold As Boolean
    Public fontItalic As Boolean
    Public fontColor As Color
    Public backColor As Color
    ''' <summary>
    ''' Line width, and the margins and cell spacings below, are kept as strings; nothing here
    ''' parses or checks them.
    ''' </summary>
    Public lineWidth As String
    Public lineColor As Color
    Public pageBreak As Boolean
    Public positionLeft As Integer
    Public positionTop As Integer
    Public positionRight As Integer
    Public positionBottom As Integer
    Public positionOnSameLine As Boolean
    Public positionToPreviousControl As Boolean
    Public alignToTop As Boolean
    Public alignToRight As Boolean
    Public lineSpacing As Integer
    Public pageMarginLeft As String
    Public pageMarginRight As String
    Public pageMarginTop As String
    Public pageMarginBottom As String
    ''' <summary>
    ''' These arrays and alignment start as Nothing, and copying the structure shares the same
    ''' arrays between copies.
    ''' </summary>
    Public tableColumnWidths As String()
    Public tableColumnHeaders As String()
    Public tableCellSpacingLeft As String
    Public tableCellSpacingTop As String
    Public tableCellSpacingBottom As String
    Public tableCellSpacingRight As String
    Public tableGridLines As Boolean
    Public tableName As String
    Public tableHeaderFontBold As Boolean
    Public alignment() As AlignHorzEnum
End Structure
