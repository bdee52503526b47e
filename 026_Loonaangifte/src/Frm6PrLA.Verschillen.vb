' Adds difference, error-message and correction tables to the print document CP, using RenderTable
' and RenderText objects. Each object is placed with a "prev.bottom" offset, so the order in which
' the routines add objects sets the layout. PrintTabelVerschillen compares the employer totals
' (Wg…) with the summed employee totals (ET…); on a mismatch it prints a comparison table,
' disables the form's buttons except CmdEinde and shows an error box. PrintTabelCorrectieTotalen
' scans the lines of Ber from Z1 to Z2 with ZoekInX, first to count correction blocks and then to
' fill them, and prints the total-excluding-corrections table before them. On an exception, each
' routine sets ErModule and calls ErPres.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports C1.C1Preview
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

#Region "  "

    Private Sub PrintTabelVerschillen()
        Try
            ' Stops without comparing when the 19th character of WG(40) (padded with spaces so a
            ' short value still yields a character) is "2" and neither FataalFout nor VermoedFout
            ' is set.
            If Mid(WG(40) & "          ", 19, 1) = "2" And Not FataalFout And Not VermoedFout Then Exit Sub
            ' Tweedekeer makes the truncation and comparison run only on the first call; later
            ' calls reuse the VerschilTell result from that call.
            If Not Tweedekeer Then
                Tweedekeer = True
                VerschilTell = False
                ' Int rounds down and overwrites the shared ET fields in place, so later users see
                ' whole numbers: 1234.99 becomes 1234 and -5.5 becomes -6. The Wg values are not
                ' truncated.
                ETIngLbPh = Int(ETIngLbPh)
                ETPrWaoAof = Int(ETPrWaoAof)
                ETPrWgaWhk = Int(ETPrWgaWhk)
                ETPrAwfV = Int(ETPrAwfV)
                ETPrAwfFl = Int(ETPrAwfFl)
                ETPrAwfHz = Int(ETPrAwfHz)
                ETPrAwfUit = Int(ETPrAwfUit)
                ETBijdrZvw = Int(ETBijdrZvw)
                ETWghZvw = Int(ETWghZvw)
                ETPrWko = Int(ETPrWko)
                ' A tolerance of 1 is allowed. With Wg 1000, an ET of 1001.7 truncates to 1001,
                ' gives a difference of 1 and is accepted, while an ET of 1002 gives 2 and sets
                ' VerschilTell.
                If Math.Abs(ETIngLbPh - WgIngLbPh) > 1 Then VerschilTell = True
                If Math.Abs(ETPrWaoAof - WgPrWaoAof) > 1 Then VerschilTell = True
                If Math.Abs(ETPrWgaWhk - WgPrWgaWhk) > 1 Then VerschilTell = True
                If Math.Abs(ETPrAwfV - WgPrAwfV) > 1 Then VerschilTell = True
                If Math.Abs(ETPrAwfFl - WgPrAwfFl) > 1 Then VerschilTell = True
                If Math.Abs(ETPrAwfHz - WgPrAwfHz) > 1 Then VerschilTell = True
                If Math.Abs(ETPrAwfUit - WgPrAwfUit) > 1 Then VerschilTell = True
                If Math.Abs(ETBijdrZvw - WgBijdrZvw) > 1 Then VerschilTell = True
                If Math.Abs(ETWghZvw - WgWghZvw) > 1 Then VerschilTell = True
                If Math.Abs(ETPrWko - WgPrWko) > 1 Then VerschilTell = True
            End If
            ' JopBel suppresses the whole report even when the totals differ; otherwise
            ' TellingFout records the mismatch for the caller.
            If VerschilTell And Not JopBel Then
                TellingFout = True
                ' VB upper bounds are inclusive, so this is 4 rows (header, employer, employees,
                ' difference) by 11 columns (label plus ten amounts). Wko sits in column 3 here,
                ' although it is compared last.
                Dim m(3, 10) As String
                m(0, 0) = "Omschrijving"
                m(0, 1) = "IngLbPh"
                m(0, 2) = "PrAof"
                m(0, 3) = "Wko"
                m(0, 4) = "PrWhk"
                m(0, 5) = "PrAWfV"
                m(0, 6) = "PrAWfFl"
                m(0, 7) = "PrAWfHz"
                m(0, 8) = "PrAWfUit"
                m(0, 9) = "BijdrZvw"
                m(0, 10) = "WghZvw"

                m(1, 0) = "Werkgever"
                m(1, 1) = SelnoDor.GeneralFunctions.DoubleToString(WgIngLbPh)
                m(1, 2) = SelnoDor.GeneralFunctions.DoubleToString(WgPrWaoAof)
                m(1, 3) = SelnoDor.GeneralFunctions.DoubleToString(WgPrWko)
                m(1, 4) = SelnoDor.GeneralFunctions.DoubleToString(WgPrWgaWhk)
                m(1, 5) = SelnoDor.GeneralFunctions.DoubleToString(WgPrAwfV)
                m(1, 6) = SelnoDor.GeneralFunctions.DoubleToString(WgPrAwfFl)
                m(1, 7) = SelnoDor.GeneralFunctions.DoubleToString(WgPrAwfHz)
                m(1, 8) = SelnoDor.GeneralFunctions.DoubleToString(WgPrAwfUit)
                m(1, 9) = SelnoDor.GeneralFunctions.DoubleToString(WgBijdrZvw)
                m(1, 10) = SelnoDor.GeneralFunctions.DoubleToString(WgWghZvw)
                m(2, 0) = "Werknemers"
                m(2, 1) = SelnoDor.GeneralFunctions.DoubleToString(ETIngLbPh)
                m(2, 2) = SelnoDor.GeneralFunctions.DoubleToString(ETPrWaoAof)
                m(2, 3) = SelnoDor.GeneralFunctions.DoubleToString(ETPrWko)
                m(2, 4) = SelnoDor.GeneralFunctions.DoubleToString(ETPrWgaWhk)
                m(2, 5) = SelnoDor.GeneralFunctions.DoubleToString(ETPrAwfV)
                m(2, 6) = SelnoDor.GeneralFunctions.DoubleToString(ETPrAwfFl)
                m(2, 7) = SelnoDor.GeneralFunctions.DoubleToString(ETPrAwfHz)
                m(2, 8) = SelnoDor.GeneralFunctions.DoubleToString(ETPrAwfUit)
                m(2, 9) = SelnoDor.GeneralFunctions.DoubleToString(ETBijdrZvw)
                m(2, 10) = SelnoDor.GeneralFunctions.DoubleToString(ETWghZvw)
                m(3, 0) = "Verschil"
                ' The difference row is absolute, so the direction is lost: Wg 500 and ET 498 show
                ' 2, the same as Wg 498 and ET 500.
                m(3, 1) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgIngLbPh - ETIngLbPh))
                m(3, 2) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrWaoAof - ETPrWaoAof))
                m(3, 3) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrWko - ETPrWko))
                m(3, 4) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrWgaWhk - ETPrWgaWhk))
                m(3, 5) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrAwfV - ETPrAwfV))
                m(3, 6) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrAwfFl - ETPrAwfFl))
                m(3, 7) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrAwfHz - ETPrAwfHz))
                m(3, 8) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgPrAwfUit - ETPrAwfUit))
                m(3, 9) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgBijdrZvw - ETBijdrZvw))
                m(3, 10) = SelnoDor.GeneralFunctions.DoubleToString(Math.Abs(WgWghZvw - ETWghZvw))
                ' Tabel printen
                Dim tT = New RenderTable(CP)
                ' Copies the whole string matrix into the table; the RenderTable gets its rows and
                ' columns from the cells that are addressed.
                For i = 0 To 3
                    For j = 0 To 10
                        tT.Cells(i, j).Text = m(i, j)
                    Next
                Next
                Dim e = New RenderText(CP)
                ' Places the heading 10 mm below whatever was last added to CP.Body.
                e.Y = "prev.bottom + 10mm"
                With e
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7.0F)
                    .X = "20mm"
                    .Style.FontBold = True
                    .Text = "FOUT: Totaal van de werknemers wijkt af van Werkgever:"
                End With
                CP.Body.Children.Add(e)
                With tT
                    ' Forces a page break after the table, so later content starts on a new page.
                    .BreakAfter = BreakEnum.Page 'nieuwe pagina anders even door 
                    .CellStyle.Padding.All = "1mm"
                    .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                    .Cols(0).Width = "25mm"
                    ' Marks row 0 as a header group, so the column titles repeat if the table
                    ' spans pages.
                    .RowGroups(0, 1).Header = TableHeaderEnum.All 'headers
                    .RowSizingMode = TableSizingModeEnum.GrowToContent
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7.0F)
                    .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                    .Style.TextAlignHorz = AlignHorzEnum.Right
                    .Style.TextAlignVert = AlignVertEnum.Center
                    .Width = Unit.Auto
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    ' The header row is shaded gray unless the 17th character of WG(40) is "1";
                    ' the other tables use the same test.
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                    For j = 1 To 10
                        .Cols(j).Width = "17mm"
                        Dim te As String = m(3, j)
                        ' Any non-zero difference is shown in red. This includes a difference of
                        ' exactly 1, which is within the tolerance and did not set VerschilTell.
                        If IsNumeric(te) Then
                            If Convert.ToDouble(te) <> 0 Then
                                .Cells(3, j).Style.TextColor = Color.Red
                            End If
                        End If
                    Next
                End With
                CP.Body.Children.Add(tT)

                ' Controls holds only the form's direct children, so buttons inside panels or
                ' group boxes are not disabled here.
                For Each ctrl As Control In Controls
                    If TypeOf ctrl Is Button AndAlso ctrl.Name <> "CmdEinde" Then ctrl.Enabled = False
                Next

                ' Passing the last argument as a help path makes the box show a Help button that
                ' opens it. The options argument is 0.
                MessageBox.Show("De totalen van de werknemers komen niet overeen met de totalen van de werkgever. Hierdoor kunt u de aangifte niet versturen. Onderin het overzicht ziet u wat de verschillen zijn." & vbNewLine & vbNewLine & "Stuur een kopie van de administratie naar helpdesk@support.example. Via de helpknop leest u hoe dat werkt.", "LogiSal Loonaangifte",
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, "https://support.example/kennisbank/kopie-naar-de-helpdesk-sturen-per-e-mail")
            End If
        Catch ex As Exception
            ' ErModule names this routine for ErPres.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelVerschillen"
            ErPres()
        End Try
    End Sub

    Private Sub PrintTabelFoutmeldingen()
        Try
            Fase = 3
            ' Pft is the number of collected messages. When it is 0, nothing is added, not even
            ' the header row.
            If Pft = 0 Then Exit Sub
            Fase = 5
            Dim tT = New RenderTable(CP)
            Fase = 7
            Dim t1 As Integer = Pft
            Fase = 9
            With tT
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7.0F)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                ' The shading applies to row 0, which holds the caption.
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.GrowToContent
                .Width = Unit.Auto
                .Cols(0).Width = "180mm"
                ' The 0pt grid lines print the list without visible borders.
                .Style.GridLines.All = New LineDef("0pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.All 'headers ster
                Fase = 124
                .Cells(0, 0).Text = "Foutmeldingen (het nummer links is het werknemernummer):"
                ' Caps the row count at Mprf, so PrFouten is read only from index 1 to Mprf. With
                ' Pft 250 and Mprf 200, 200 rows are printed below the caption row.
                If t1 > Mprf Then t1 = Mprf
                For t = 1 To t1
                    .Cells(t, 0).Text = PrFouten(t)
                Next t
                Fase = 125
            End With
            Fase = 135
            CP.Body.Children.Add(tT)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelFoutmeldingen"
            ErPres()
        End Try
    End Sub

    Private Sub PrintTabelCorrectieTotalen()
        Try
            '.........................................................................
            Dim AantCor As Integer  ' Aantal correcties
            Dim j As Integer        ' Ontkommen uit While .. end While
            '.........................................................................
            Fase = 0
            ' Clears ErBnaam before the search passes.
            ErBnaam = ""
            j = Z1
            Fase = 6
            Do
                Z3 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", j, Z2)
                If Z3 > 0 Then AantCor += 1
                j = Z3 + 1
            Loop While Z3 > 0
            Fase = 11
            ' Tables are added only when at least one correction block exists, and the total
            ' excluding corrections is printed first.
            If AantCor > 0 Then
                Fase = 15
                PrintTabelTotaalExclCorr()
                Fase = 19
                Dim t = New RenderText(CP)
                t.Y = "prev.bottom + 10mm"
                With t
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7.0F)
                    .X = "20mm"
                    .Style.FontBold = True
                    .Text = "Totaalbedragen van de in deze aangifte opgenomen correcties:"
                End With
                CP.Body.Children.Add(t)
                Fase = 21
                Dim tTT = New RenderTable(CP)
                ' One row per block plus a header row: with AantCor 2, m has rows 0 to 2 and
                ' columns 0 to 2.
                Dim CMKIS As Integer = AantCor
                Fase = 27
                Dim RMKIS As Integer = 2 : Dim i As Integer
                Dim m(CMKIS, RMKIS) As String
                Fase = 30
                m(0, 0) = "Tijdvak van" : m(0, 1) = "Tijdvak t/m" : m(0, 2) = "Euro"
                i = 0
                ' The fill pass starts at Z1, like the count pass.
                j = Z1
                Do
                    Fase = 41
                    ' The fill pass repeats the counting search, so row i matches the i-th block
                    ' only while both passes find the same blocks.
                    Z3 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", j, Z2)
                    If Z3 > 0 Then
                        ' The start date, end date and Saldo are each searched from the block's
                        ' own line up to Z2. The value is cut from line Ber(Z4) between P1 and P2
                        ' as they stand right after that search.
                        Z4 = ZoekInX("<DatAanvTv>", Z3, Z2)
                        If Z3 > 0 Then
                            i += 1
                            ' i rises once per block, so block 1 fills row 1 and row 0 keeps the
                            ' titles.
                            m(i, 0) = Mid(Ber(Z4), P1, P2 - P1)
                        End If
                        Z4 = ZoekInX("<DatEindTv>", Z3, Z2)
                        If Z3 > 0 Then m(i, 1) = Mid(Ber(Z4), P1, P2 - P1)
                        Z4 = ZoekInX("<Saldo>", Z3, Z2)
                        If Z3 > 0 Then m(i, 2) = Mid(Ber(Z4), P1, P2 - P1)
                    End If
                    j = Z3 + 1
                Loop While Z3 > 0
                Fase = 63
                With tTT
                    .BreakAfter = BreakEnum.Page
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7.0F)
                    .Style.TextAlignVert = AlignVertEnum.Center
                    .Style.TextAlignHorz = AlignHorzEnum.Left
                    ' The euro column is right-aligned, and the two date columns stay
                    ' left-aligned.
                    .Cols(2).Style.TextAlignHorz = AlignHorzEnum.Right
                    .CellStyle.Padding.All = "1mm"
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                    .RowSizingMode = TableSizingModeEnum.GrowToContent
                    .Width = Unit.Auto
                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "30mm"
                    .Cols(2).Width = "20mm"
                    .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                    .RowGroups(0, 1).Header = TableHeaderEnum.All 'headers
                    ' Copies every row, including the header, into the table.
                    For i = 0 To CMKIS
                        For j = 0 To RMKIS
                            .Cells(i, j).Text = m(i, j)
                        Next
                    Next
                End With
                CP.Body.Children.Add(tTT)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelCorrectieTotalen"
            ErPres()
        End Try
    End Sub

    Private Sub PrintTabelTotaalExclCorr()
        Try
            '.........................................................................
            Dim j As Integer        ' Ontkommen uit While .. end While
            Dim K As Integer        ' Subscript voor matrix
            '.........................................................................
            ErBnaam = ""
            Fase = 0
            Dim tT = New RenderTable(CP)
            Fase = 3
            ' The table is 2 by 2: a title row and one amount row.
            Dim CMKIS As Integer = 1 : Dim RMKIS As Integer = 1
            Fase = 7
            Dim m(CMKIS, RMKIS) As String
            m(0, 0) = "Totalen dit tijdvak" : m(0, 1) = "Euro"
            m(1, 0) = "Totaal exclusief correcties"
            Fase = 12
            ' The <TotTeBet> search covers all of Z1 to Z2. When the tag is absent, m(1,1) stays
            ' unset and the amount cell prints empty.
            Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
            If Z3 > 0 Then
                ' Val reads the leading number of the cut text, and FormatNumber is called with 0
                ' as the decimal count, so "1234.56" enters as 1234.56 and prints with no
                ' decimals.
                m(1, 1) = SelnoDor.GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            End If
            Fase = 16
            With tT
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                ' Sits 7 mm below the previously added object, which is whatever the caller added
                ' before calling this routine.
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7.0F)
                .Style.TextAlignVert = AlignVertEnum.Center
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.GrowToContent
                .Width = Unit.Auto
                .Cols(0).Width = "60mm"
                .Cols(1).Width = "20mm"
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.All 'headers ster
                For j = 0 To CMKIS
                    For K = 0 To RMKIS
                        .Cells(j, K).Text = m(j, K)
                    Next K
                Next j
            End With
            CP.Body.Children.Add(tT)
        Catch ex As Exception
            ' ErModule names this routine for ErPres.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelTotaalExclCorr"
            ErPres()
        End Try
    End Sub

#End Region
End Class
