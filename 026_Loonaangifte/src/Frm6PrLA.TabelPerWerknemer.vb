' Adds to the print document CP a table with one row per employee (each Inkomstenverhouding
' element found in the line array Ber) showing amounts, hours and indicator codes, and adds those
' amounts to the form's ET running totals. A first pass counts the employments to size the string
' grid Nms. A second pass walks each element from its opening to its closing tag, reading values
' through ZoekInX with the shared P1/P2 value span and through Methods.GetXmlElementValue, and
' records contract-data warnings in PrFouten. The grid is then copied into a RenderTable and
' appended to CP.Body.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports LogiSal.CustomControls
Imports LogiSal.DataClasses
Imports C1.C1Excel
Imports LogiSal.WinForms
Imports System.Data.SqlClient
Imports C1.BarCode

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' XrB and XrE bound only the searches for CollectieveAangifte and the withdrawal section;
    ''' employment scanning starts at TA1. Any exception is reported through ErPres under this
    ''' routine's ErModule label and is not rethrown, so the caller carries on.
    ''' </summary>
    Private Sub PrintTabelPerWerknemer(ByVal XrB As Integer, ByVal XrE As Integer)

        Dim Werknemers As Integer
        Dim iL As Integer
        Dim iR As Integer
        Dim iE As Integer
        Dim Rend As RenderTable

        Try
        ErBnaam = ""
        Rend = New RenderTable(CP)

        Dim Start As Integer
        Dim ZoekVanaf As Integer

        Start = TA1

        Dim gg As String

        Fase = 111
        ' The ten spaces of padding make Mid return a space rather than an empty string when
        ' WG(40) is shorter than 19 characters. If that character is "2" and no fatal or suspected
        ' error has been flagged, the table is skipped.
        gg = Mid(WG(40) & "          ", 19, 1)
        If gg = "2" And (Not FataalFout) And (Not VermoedFout) Then Exit Sub

        Z1 = ZoekInX("<CollectieveAangifte>", XrB, XrE)
        Z2 = ZoekInX("</CollectieveAangifte>", XrB, XrE)

        IntrekkingenInAangiftetijdvak = False
        Dim SE As Integer
        ' If a withdrawal section exists, SE stops the employment search on the line before it, so
        ' withdrawn employments are neither counted nor printed; otherwise the search runs to TA2.
        SE = ZoekInX("<InkomstenverhoudingIntrekking>", XrB, XrE)
        If SE = 0 Then
            SE = TA2
        Else
            SE = SE - 1
            IntrekkingenInAangiftetijdvak = True
        End If


        Dim Cols As Integer 'Aantal kolommen

        Fase = 120
        ' Counts employments by moving Start one line past each hit until ZoekInX returns 0. This
        ' count sizes Nms and must match the rows the second loop fills.
        Do
            Z3 = ZoekInX("<Inkomstenverhouding", Start, SE)
            If Z3 > 0 Then Werknemers = Werknemers + 1
            Start = Z3 + 1
        Loop While Z3 > 0

        Fase = 131
        Cols = 12

        ' VB upper bounds are inclusive, so row 0 holds the headers and rows 1..Werknemers hold
        ' employees across 13 columns (0..12); for 3 employees the grid is 4 by 13.
        Dim Nms(Werknemers, Cols) As String
        'Namen vullen.

        Nms(0, 0) = "Werknemer"
        Nms(0, 1) = "IngLbPh"
        Nms(0, 2) = "PrAof"

        Nms(0, 3) = "Wko"
        Nms(0, 4) = "PrWhk"

        Nms(0, 5) = "PrAwf"
        Nms(0, 6) = "Srt"
        Nms(0, 7) = "PrZvw"

        Nms(0, 8) = "CUren"
        Nms(0, 9) = "VUren"

        Nms(0, 10) = "Verz"

        Nms(0, 11) = "Vak"
        Nms(0, 12) = "Lkv"

        Fase = 143
        Dim col As Integer
        ErBnaam = ""
        Dim Bed1 As Double
        Dim Bed2 As Double

        Fase = 157
        ' The header row is filled before this check, but with no employees nothing is added to
        ' CP.
        If Werknemers = 0 Then Exit Sub

        Fase = 98
        iR = 0
        Z4 = TA1

        Dim Per As String
        Dim deel As Double
        Dim gezbij As Double
        Dim sht As Double
        Do
            Fase = 161
            ' Each pass finds the next opening tag from Z4 and its closing tag. Z1 is used as a
            ' Boolean, so a zero result ends the loop.
            Z1 = ZoekInX("<Inkomstenverhouding", Z4, SE)
            Z2 = ZoekInX("</Inkomstenverhouding", Z1 + 1, SE)
            Fase = 163
            Per = ""
            If Z1 Then
                iR = iR + 1
                Oude = ""
                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                If Z3 > 0 Then
                    ' The Per prefix shown on warnings is the PersNr value from its sixth
                    ' character on, e.g. "123450050" gives "0050".
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    ' Gives an empty string if the value has 5 characters or fewer.
                    Per = Mid(Oude, 6)
                End If
                If Per = "0050" Then Fase = 123

                Z3 = ZoekInX("<SignNm>", Z1, Z2)
                ' The signature name is padded or cut to exactly 13 characters, e.g. "Jansen" plus
                ' seven spaces, so names line up in the first column.
                If Z3 > 0 Then Oude = Oude & "  " & Strings.Left(Mid(Ber(Z3), P1, P2 - P1) & Space(13), 13)

                ' Only the first entity is removed, and it is deleted rather than replaced: "A
                ' &amp; B" becomes "A  B". A match at position 1 is kept.
                iE = InStr(Oude, "&amp;")
                If iE > 1 Then Oude = Strings.Left(Oude, iE - 1) & Strings.Right(Oude, Len(Oude) - (iE + 4))
                ' Same removal for the six-character &apos; entity, e.g. "O&apos;Brien": iE = 2,
                ' giving "O" & Right(…, 12 - 7) = "OBrien".
                iE = InStr(Oude, "&apos;")
                If iE > 1 Then Oude = Strings.Left(Oude, iE - 1) & Strings.Right(Oude, Len(Oude) - (iE + 5))

                Nms(iR, 0) = Oude

                Bed1 = Methods.GetXmlElementValue(Ber, "IngLbPh", Z1, Z2, False)

                Nms(iR, 1) = FormatNumber(Bed1, 2, , , , 0)
                ' Totals grow only when neither Tweedekeer nor JeBentInPrintCorr is set, so
                ' filling the table again with either flag set does not count the amounts twice.
                If Not Tweedekeer And Not JeBentInPrintCorr Then ETIngLbPh = ETIngLbPh + Bed1

                Dim vb As Double
                Dim hg As Double
                Dim uit As Double

                vb = Methods.GetXmlElementValue(Ber, "PrAofLg", Z1, Z2, False)
                hg = Methods.GetXmlElementValue(Ber, "PrAofHg", Z1, Z2, False)
                uit = Methods.GetXmlElementValue(Ber, "PrAofUit", Z1, Z2, False)
                ' The PrAof column is the sum of the three parts, e.g. 10 + 5 + 0 prints 15.00.
                Bed2 = vb + hg + uit

                Nms(iR, 2) = FormatNumber(Bed2, 2, , , , 0)
                If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrWaoAof = ETPrWaoAof + Bed2

                Dim BijdrZvw As Double
                Dim WghZvw As Double


                Bed1 = Methods.GetXmlElementValue(Ber, "OpslWko", Z1, Z2, False)
                Nms(iR, 3) = FormatNumber(Bed1, 2, , , , 0)
                If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrWko = ETPrWko + Bed1

                Bed1 = Methods.GetXmlElementValue(Ber, "PrGediffWhk", Z1, Z2, False)
                Nms(iR, 4) = FormatNumber(Bed1, 2, , , , 0)
                If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrWgaWhk = ETPrWgaWhk + Bed1

                'PrAwfLg+PrAwfHg+PrAwfHz 
                Dim Srt As String
                Dim wao As Double
                Dim ww As Double
                Dim zw As Double
                Dim grp As String
                Dim ahrz As String

                ' For the PrAwf column each non-zero part overwrites the amount and the Srt code,
                ' so the last non-zero one in the order Lg, Hg, Hz, Uit is shown. Each part still
                ' goes into its own total; with Lg 100 and Hz 20 the row shows 20.00 and "Hzn".
                ' With all parts zero or absent it shows 0.00 and Srt stays empty.
                wao = 0
                Z3 = ZoekInX("<PrAwfLg>", Z1, Z2)
                Nms(iR, 5) = "0.00"
                If Z3 > 0 Then
                    Getal = Val(Mid(Ber(Z3), P1, P2 - P1))
                    If Getal <> 0 Then
                        Nms(iR, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, , , , 0)
                        Nms(iR, 6) = "Lg"
                        wao = wao + Val(Mid(Ber(Z3), P1, P2 - P1))
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrAwfV = ETPrAwfV + Val(Mid(Ber(Z3), P1, P2 - P1))

                    End If
                End If

                Z3 = ZoekInX("<PrAwfHg>", Z1, Z2)
                If Z3 > 0 Then
                    Getal = Val(Mid(Ber(Z3), P1, P2 - P1))
                    If Getal <> 0 Then
                        Nms(iR, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, , , , 0)
                        Nms(iR, 6) = "Hg"
                        wao = wao + Val(Mid(Ber(Z3), P1, P2 - P1))
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrAwfFl = ETPrAwfFl + Val(Mid(Ber(Z3), P1, P2 - P1))

                    End If
                End If

                Z3 = ZoekInX("<PrAwfHz>", Z1, Z2)
                If Z3 > 0 Then
                    Getal = Val(Mid(Ber(Z3), P1, P2 - P1))
                    If Getal <> 0 Then
                        Nms(iR, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, , , , 0)
                        Nms(iR, 6) = "Hzn"
                        wao = wao + Val(Mid(Ber(Z3), P1, P2 - P1))
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrAwfHz = ETPrAwfHz + Val(Mid(Ber(Z3), P1, P2 - P1))

                    End If
                End If

                Z3 = ZoekInX("<PrAwfUit>", Z1, Z2)
                If Z3 > 0 Then
                    Getal = Val(Mid(Ber(Z3), P1, P2 - P1))
                    If Getal <> 0 Then
                        Nms(iR, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, , , , 0)
                        Nms(iR, 6) = "Uit"
                        wao = wao + Val(Mid(Ber(Z3), P1, P2 - P1))
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrAwfUit = ETPrAwfUit + Val(Mid(Ber(Z3), P1, P2 - P1))

                    End If
                End If

                BijdrZvw = Methods.GetXmlElementValue(Ber, "BijdrZvw", Z1, Z2, False)
                WghZvw = Methods.GetXmlElementValue(Ber, "WghZvw", Z1, Z2, False)
                ' One column shows BijdrZvw + WghZvw together, while the two totals are kept
                ' apart.
                Nms(iR, 7) = FormatNumber(BijdrZvw + WghZvw, 2, , , , 0)
                If Not Tweedekeer And Not JeBentInPrintCorr Then ETBijdrZvw = ETBijdrZvw + BijdrZvw
                If Not Tweedekeer And Not JeBentInPrintCorr Then ETWghZvw = ETWghZvw + WghZvw

                Bed1 = Methods.GetXmlElementValue(Ber, "AantCtrcturenPWk", Z1, Z2, False)
                Nms(iR, 8) = FormatNumber(Bed1, 2, , , , 0)

                Bed1 = Methods.GetXmlElementValue(Ber, "AantVerlU", Z1, Z2, False)
                Nms(iR, 9) = FormatNumber(Bed1, 2, , , , 0)

                Dim str As String

                str = ""
                ' The Verz column joins the IndWAO, IndWW, IndZW and CdZvw values in that order,
                ' e.g. "J", "N", "J", "K" gives "JNJK".
                Z3 = ZoekInX("<IndWAO>", Z1, Z2)
                str = Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<IndWW>", Z1, Z2)
                str = str & Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<IndZW>", Z1, Z2)
                str = str & Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<CdZvw>", Z1, Z2)
                str = str & Mid(Ber(Z3), P1, P2 - P1)
                Nms(iR, 10) = str

                Bed1 = Methods.GetXmlElementValue(Ber, "OpgRchtVakBsl", Z1, Z2, False)
                Nms(iR, 11) = FormatNumber(Bed1, 2, , , , 0)

                str = ""
                ' An absent Lkv indicator adds "N", so the column always has one entry for each of
                ' the four; with only IndAvrLkvAgWn present as "J" it reads "NJNN".
                Z3 = ZoekInX("<IndAvrLkvOudrWn>", Z1, Z2)
                If Z3 > 0 Then
                    str = str & Mid(Ber(Z3), P1, P2 - P1)
                Else
                    str = str & "N"
                End If
                Z3 = ZoekInX("<IndAvrLkvAgWn>", Z1, Z2)
                If Z3 > 0 Then
                    str = str & Mid(Ber(Z3), P1, P2 - P1)
                Else
                    str = str & "N"
                End If
                Z3 = ZoekInX("<IndAvrLkvDgBafSb>", Z1, Z2)
                If Z3 > 0 Then
                    str = str & Mid(Ber(Z3), P1, P2 - P1)
                Else
                    str = str & "N"
                End If
                Z3 = ZoekInX("<IndAvrLkvHpAgWn>", Z1, Z2)
                If Z3 > 0 Then
                    str = str & Mid(Ber(Z3), P1, P2 - P1)
                Else
                    str = str & "N"
                End If

                Nms(iR, 12) = str


                'Soort inkomstenverhouding
                Dim fnc As String
                fnc = ""
                ' Income-relationship codes 11, 13, 15 and 17 require both Ctrctln and
                ' AantCtrcturenPWk. A missing one sets VermoedFout and counts a warning in Pft.
                ' The text is stored, prefixed with Per, only while Pft is within Mprf, so the
                ' count can exceed what is kept.
                If Not VanHist Then
                    Z3 = ZoekInX("<SrtIV>", Z1, Z2)
                    If Z3 > 0 Then
                        fnc = Mid(Ber(Z3), P1, P2 - P1)
                        If fnc = "11" Or fnc = "13" Or fnc = "15" Or fnc = "17" Then
                            ' Z4 is borrowed here as a scratch search result; its loop position is
                            ' restored below.
                            Z4 = ZoekInX("<Ctrctln>", Z1, Z2)
                            If Z4 <= 0 Then

                                LTe = "L1615 Er is geen rubriek ContractLoon terwijl de code IKV gelijk is aan 11 of 13 of 15 of 17. Dit wordt binnenkort afgekeurd."
                                VermoedFout = True
                                Pft = Pft + 1
                                If Pft <= Mprf Then PrFouten(Pft) = Per & "  " & LTe
                                Refresh()

                            End If
                            Z4 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
                            If Z4 <= 0 Then

                                LTe = "L1614 Er is geen rubriek AantalUrenContractPerWeek terwijl de code IKV gelijk is aan 11 of 13 of 15 of 17. Dit wordt binnenkort afgekeurd."
                                VermoedFout = True
                                Pft = Pft + 1
                                If Pft <= Mprf Then PrFouten(Pft) = Per & "  " & LTe
                                Refresh()

                            End If

                        End If
                    End If
                End If

                ' Resuming one line past the closing tag must come after the checks above have
                ' used Z4, or the next search would start from a scratch value.
                Z4 = Z2 + 1
            End If
        Loop While Z1

        Fase = 364
        With Rend
            ' iR is reused as the column index. Employee rows get a 5-point first cell so the
            ' longer number-plus-name label fits.
            For iL = 0 To Werknemers
                For iR = 0 To Cols
                    If iL > 0 Then
                        .Cells(iL, 0).Style.FontSize = 5
                    End If
                    .Cells(iL, iR).Text = Nms(iL, iR)
                Next
            Next

            ' A page break follows the table, and row 0 repeats as the page header when the table
            ' spans pages.
            .BreakAfter = BreakEnum.Page
            .CellStyle.Padding.All = "1mm"
            .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left

            .RowGroups(0, 1).Header = TableHeaderEnum.Page
            .RowSizingMode = TableSizingModeEnum.Auto
            .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
            .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
            .Style.TextAlignHorz = AlignHorzEnum.Right
            .Style.TextAlignVert = AlignVertEnum.Center

            .Width = Unit.Auto
            .X = "20mm"
            .Y = "prev.bottom + 2mm"
            ' The header row is grey unless character 17 of WG(40) is "1"; a shorter WG(40) also
            ' gives grey.
            If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
            ' Widths total 30 mm + 12 × 12 mm = 174 mm, starting 20 mm from the left.
            .Cols(0).Width = "30mm"
            For iR = 1 To .Cols.Count - 1
                .Cols(iR).Width = "12mm"
            Next
        End With
        Fase = 399
        ' The table goes at the end of the body, and its Y of "prev.bottom + 2mm" places it 2 mm
        ' below the preceding element.
        Call CP.Body.Children.Add(Rend)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelPerWerknemer"
            ErPres()
        End Try
    End Sub


End Class
