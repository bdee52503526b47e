' Builds four tables for the cumulative report and appends them to the shared C1 print document
' CP: a matrix of paid amounts per declaration and period, period totals, a list of declaration
' specifications, and final-levy amounts per period. Each routine first copies form-level arrays
' and totals into a string grid, with headers in row 0, and then copies that grid cell by cell
' into a RenderTable. Every table is positioned against the previous body object through
' prev.bottom, so the order in which the caller runs these routines fixes their order on the page.
' Errors are caught in each routine, which names itself in ErModule and calls ErPres.
Imports C1.C1Preview
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

#Region " Private Subs "
#Region " Tabel acties Tabel "
#Region "1. CumlA Aangiftes "
#Region "7. Cuml A.6 Tabel MATRIX"
    ''' <summary>
    ''' Renders a 15-row by 14-column grid: row 0 numbers the periods 1 to 13, rows 1 to 13 hold one
    ''' declaration each, and row 14 holds the column totals.
    ''' </summary>
    Private Sub PrintCumlaTabelMatrix()
        ' Cuml A.6 Tabel 
        Try
            ' Fase and ErBnaam are shared form state updated as the routine runs, so their last
            ' values at an exception show how far it got.
            ErBnaam = ""
            Fase = 90
            ' bovenrand matrix
            ' Add Static rendertext
            Dim renText As New RenderText(CP)
            ' prev.bottom is evaluated against the object added just before, so this heading sits
            ' 6mm below whatever the caller rendered last, and the table below then sits 1mm under
            ' this heading.
            renText.Y = "prev.bottom + 6mm"
            With renText
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Verticaal de aangiften en horizontaal de tijdvakken waarover."
            End With
            CP.Body.Children.Add(renText)

            ' Create a RenderTable object.
            Dim ra6matrix As New RenderTable(CP)
            Dim col As Integer
            Dim rijen As Integer = 15
            Dim kols As Integer = 13
            Dim tel As Integer = 0
            ' Upper bounds of 15 and 13 give a 16 by 14 array, but the fill loop further down
            ' copies only rows 0 to 14.
            Dim strMatrix(rijen, kols) As String

            'Print The Array strMatrix
            strMatrix(0, 0) = "P"
            strMatrix(0, 1) = "1"
            strMatrix(0, 2) = "2"
            strMatrix(0, 3) = "3"
            strMatrix(0, 4) = "4"
            strMatrix(0, 5) = "5"
            strMatrix(0, 6) = "6"
            strMatrix(0, 7) = "7"
            strMatrix(0, 8) = "8"
            strMatrix(0, 9) = "9"
            strMatrix(0, 10) = "10"
            strMatrix(0, 11) = "11"
            strMatrix(0, 12) = "12"
            strMatrix(0, 13) = "13"

            Fase = 76  ' ART.    
            Dim i As Integer = 0
            ' Row i of BetaaldPP becomes output row i+1, and its first cell shows the 1-based
            ' declaration number.
            Do
                tel = tel + 1
                strMatrix(tel, 0) = (i + 1).ToString 'Tijdvak
                For j As Integer = 0 To 12
                    strMatrix(tel, j + 1) = FormatNumber(BetaaldPP(i, j), 0)
                Next j
                i += 1
            Loop Until i = 13

            Fase = 791
            Getal = 0
            ' Advances to row 14, where each period column gets the sum of its 13 declarations.
            ' For example, BetaaldPP(0,2)=100 and BetaaldPP(5,2)=50 with the rest of that column
            ' zero puts "150" in cell (14,3). The first cell of this row is never set.
            tel = tel + 1
            For j As Integer = 0 To 12
                Fase = 792
                Fase = 793
                ' Reset for every column so each total starts from zero rather than carrying the
                ' previous column's sum.
                Getal = 0
                For i = 0 To 12
                    Getal = Getal + BetaaldPP(i, j)
                Next
                Fase = 794
                ErBnaam = CStr(tel)
                ' FormatNumber with 0 decimals rounds to whole units and applies the current
                ' culture's digit grouping.
                strMatrix(tel, j + 1) = FormatNumber(Getal, 0)
            Next j

            'Vul RenderTable
            Fase = 803
            With ra6matrix
                .BreakAfter = BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right

                'Als P1 = 0 dan grijze balk kop 
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = Unit.Auto
                ' 6mm for the label column plus 13 × 13mm gives a 175mm table starting 20mm from
                ' the left.
                .Cols(0).Width = "6mm"
                For usercol = 1 To kols
                    .Cols(usercol).Width = "13mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Expand

                ' Specify a grid will be drawn for the table
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Fill RenderTable Vullen RenderTable met waarden
                For row As Integer = 0 To (rijen - 1)
                    For col = 0 To kols

                        .Cells(row, col).Text = strMatrix(row, col)
                    Next
                Next
            End With
            ' Add the Table to the document.
            CP.Body.Children.Add(ra6matrix)
        Catch ex As Exception
            ' The exception is not rethrown, so whatever was already added to CP, such as the
            ' heading text, stays in the document.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelMatrix"
            ErPres()
        End Try
    End Sub

#End Region
#Region "8. Cuml A.7 Tabel totalen"
    ''' <summary>
    ''' Renders 15 rows of 4 columns: a header, then one row per period taken from ATotTeBet, Acorr
    ''' and ATotGen at 0-based index i, labelled with tijdVak at 1-based index i+1, and a
    ''' grand-total row.
    ''' </summary>
    Private Sub PrintCumlaTabelTotalen()
        ' Cuml A.7 Tabel Totalen
        Try
            ErBnaam = ""
            Fase = 90
            ' bovenrand totalen
            ' Add Static rendertext
            Dim renText As New RenderText(CP)
            renText.Y = "prev.bottom + 6mm"
            With renText
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Totalen (excl Jaarcorrecties)."
            End With
            CP.Body.Children.Add(renText)

            ' Create a RenderTable object.
            Dim ra7totalen As New RenderTable(CP)
            Dim col As Integer
            Dim rijen As Integer = 14
            Dim kols As Integer = 3
            Dim tel As Integer = 0
            Dim strTotalen(rijen, kols) As String

            'Print The Array strTotalen
            strTotalen(0, 0) = "Totalen"
            strTotalen(0, 1) = "TotTeBet"
            strTotalen(0, 2) = "Correcties"
            strTotalen(0, 3) = "TotGeneraal"

            Fase = 76  ' ART.    
            Dim i As Integer = 0
            Do
                tel = tel + 1
                strTotalen(tel, 0) = tijdVak(i + 1) 'Tijdvak
                strTotalen(tel, 1) = FormatNumber(ATotTeBet(i), 0)
                strTotalen(tel, 2) = FormatNumber(Acorr(i), 0)
                strTotalen(tel, 3) = FormatNumber(ATotGen(i), 0)
                i += 1
            Loop Until i = 13

            ' Row 14 takes the grand totals from the TA fields; its label cell is never set.
            tel = tel + 1
            strTotalen(tel, 1) = FormatNumber(TATotTeBet, 0)
            strTotalen(tel, 2) = FormatNumber(TAcorr, 0)
            strTotalen(tel, 3) = FormatNumber(TATotGen, 0)

            'Vul RenderTable
            Fase = 803
            With ra7totalen
                .BreakAfter = BreakEnum.Line
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right

                'Als P1 = 0 dan grijze balk kop 
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = Unit.Auto
                ' 30mm for labels plus 3 × 22mm gives a 96mm table.
                .Cols(0).Width = "30mm"
                For usercol = 1 To kols
                    .Cols(usercol).Width = "22mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Expand

                ' Specify a grid will be drawn for the table
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Fill RenderTable Vullen RenderTable met waarden
                For row As Integer = 0 To rijen
                    For col = 0 To kols

                        .Cells(row, col).Text = strTotalen(row, col)
                    Next
                Next
            End With
            ' Add the Table to the document.
            CP.Body.Children.Add(ra7totalen)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabeltotalen"
            ErPres()
        End Try
    End Sub

#End Region
#Region "9. Cuml A.8 Tabel Specificatie LA"
    Private Sub PrintCumlaTabelSpecLa()
        ' Cuml A.8 Tabel totalen Specificatie van LA
        Try
            ErBnaam = ""
            Fase = 90

            ' Create a RenderTable object.
            Dim ra8Aangifte As New RenderTable(CP)
            Dim col As Integer
            ' The row count follows XLHlaatste: XLHs is read from index 1 upward, so output row n
            ' shows XLHs(n). When XLHlaatste is 0, only the header row is drawn.
            Dim rijen As Integer = XLHlaatste
            ' A single column, so the array is (XLHlaatste + 1) by 1.
            Dim kols As Integer = 0
            Dim tel As Integer = 0
            Dim strAangiftes(rijen, kols) As String
            'Print The Array strAangiftes
            strAangiftes(0, 0) = "Specificatie van de aangiften"

            Fase = 76  ' ART.    
            For typeReg As Integer = 1 To XLHlaatste
                tel = tel + 1
                strAangiftes(tel, 0) = XLHs(typeReg)
            Next

            'Vul RenderTable
            Fase = 803
            With ra8Aangifte
                .BreakAfter = BreakEnum.Line
                .X = "20mm"
                ' No heading text comes before this table, so the 10mm gap is measured from
                ' whatever was added last.
                .Y = "prev.bottom + 10mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                ' Left-aligned, because these cells hold descriptions rather than amounts.
                .Style.TextAlignHorz = AlignHorzEnum.Left

                'Als P1 = 0 dan grijze balk kop 
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = Unit.Auto
                .Cols(0).Width = "80mm"
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Expand

                ' Specify a grid will be drawn for the table
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Fill RenderTable Vullen RenderTable met waarden
                For row As Integer = 0 To rijen
                    For col = 0 To kols
                        .Cells(row, col).Text = strAangiftes(row, col)
                    Next
                Next
            End With
            ' Add the Table to the document.
            CP.Body.Children.Add(ra8Aangifte)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelSpecLA"
            ErPres()
        End Try
    End Sub

#End Region
#Region "10. Cuml A.9 Tabel Eindheffing"
    ''' <summary>
    ''' Renders one row per period with four levy amounts, then a total row. Only first index 0 of
    ''' each EH array is read, so other entries in that dimension are ignored here.
    ''' </summary>
    Private Sub PrintCumlaTabelEindheffing()
        ' Cuml A.9 Tabel eindheffing
        Try
            ErBnaam = ""
            Fase = 90

            ' Create a RenderTable object.
            Dim ra9Heff As New RenderTable(CP)
            Dim col As Integer
            Dim rijen As Integer = 14
            Dim kols As Integer = 4
            Dim tel As Integer = 0
            Dim strAangiftes(rijen, kols) As String
            'Print The Array strAangiftes
            strAangiftes(0, 0) = "Eindheffing"
            strAangiftes(0, 1) = "Wkr"
            strAangiftes(0, 2) = "BestelA"
            strAangiftes(0, 3) = "Vut"
            strAangiftes(0, 4) = "PublUitk"

            Fase = 76  ' ART.    
            Dim i As Integer = 0
            Do
                tel = tel + 1
                strAangiftes(tel, 0) = tijdVak(i + 1)
                ' Output row i+1 shows period i of each array, labelled by tijdVak(i+1).
                strAangiftes(tel, 1) = FormatNumber(EHwerk(0, i), 0)
                strAangiftes(tel, 2) = FormatNumber(EHGebrAuto(0, i), 0)
                strAangiftes(tel, 3) = FormatNumber(EHVUT(0, i), 0)
                strAangiftes(tel, 4) = FormatNumber(EHPublUitk(0, i), 0)
                i += 1
            Loop Until i = 13
            ' Row 14 holds the ta totals; its label cell is never set.
            tel = tel + 1
            strAangiftes(tel, 1) = FormatNumber(taEHwerk, 0)
            strAangiftes(tel, 2) = FormatNumber(taEHGebrAuto, 0)
            strAangiftes(tel, 3) = FormatNumber(taEHVUT, 0)
            strAangiftes(tel, 4) = FormatNumber(taEHPublUitk, 0)

            'Vul RenderTable
            With ra9Heff
                .BreakAfter = BreakEnum.Line
                .X = "20mm"
                ' No heading precedes this table, so it starts 6mm below the last object added.
                .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right

                'Als P1 = 0 dan grijze balk kop 
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = Unit.Auto
                ' Five 20mm columns give a 100mm table.
                .Cols(0).Width = "20mm"
                For usercol = 1 To kols
                    .Cols(usercol).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Expand

                ' Specify a grid will be drawn for the table
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Fill RenderTable Vullen RenderTable met waarden
                For row As Integer = 0 To rijen
                    For col = 0 To kols

                        .Cells(row, col).Text = strAangiftes(row, col)
                    Next
                Next
            End With
            ' Add the Table to the document.
            CP.Body.Children.Add(ra9Heff)
        Catch ex As Exception
            ' As in the other routines, the failure is handed to ErPres and nothing is rethrown,
            ' so the caller carries on with the next table.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelEindheffing"
            ErPres()
        End Try
    End Sub

#End Region
#End Region
#End Region
#End Region

End Class
