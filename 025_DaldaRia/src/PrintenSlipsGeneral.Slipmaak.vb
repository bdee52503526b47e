' Turns the loaded payslip lines in SL, with the lookup tables LK and WG, into the print matrix PR
' that a report is filled from, plus a period caption and a tax-table caption. Slipmaak clears PR
' and walks the slip rows from index 20 to SlLaatste. It hands each row, by its code range, to a
' builder that writes columns 1 and 3 to 6 of the next PR row. printTeller is shared by reference
' with those builders. InhoudingenForReport and BijzondereInhoudingenForReport share inhNr, so a
' 3xx row can be merged into the 2xx row just written. Each shown method catches its own errors,
' sets ErModule and calls ErPres, so a failure leaves PR partly filled or a caption empty rather
' than throwing.
Option Strict Off
Option Explicit On

Imports C1.C1Report
Imports LogiSalDataClasses
Imports Newtonsoft.Json
Imports LogiSalCustomControls
Imports SelnoDor

Partial Module PrintenSlipsGeneral
    ''' <summary>
    ''' Builds the period caption from SL(1,2). When the flag at position 7 of the padded WG(40),
    ''' the first character of WG(21) and Emp(90) are all zero and the period is below 13, the
    ''' number is followed by a month name: "3" becomes "3 = Maart", or "3 = March" when Engels is
    ''' True. Otherwise the period text is returned as it is.
    ''' </summary>
    Private Function MaakPeriodeString() As String
        ' Index 0 is left unused so that months 1 to 12 index the array directly.
        Dim Maandnaam(12) As String
        Try
            Fase = 0 : ErBnaam = ""
            Maandnaam(1) = "Januari" : Maandnaam(2) = "Februari" : Maandnaam(3) = "Maart"
            Maandnaam(4) = "April" : Maandnaam(5) = "Mei" : Maandnaam(6) = "Juni" : Maandnaam(7) = "Juli"
            Maandnaam(8) = "Augustus" : Maandnaam(9) = "September" : Maandnaam(10) = "Oktober" : Maandnaam(11) = "November"
            Maandnaam(12) = "December"
            ' Only the names that differ are overwritten; April, September, November and December
            ' are the same in both languages.
            If Engels = True Then
                Maandnaam(1) = "January" : Maandnaam(2) = "February" : Maandnaam(3) = "March"
                Maandnaam(5) = "May" : Maandnaam(6) = "June"
                Maandnaam(7) = "July"
                Maandnaam(8) = "August" : Maandnaam(10) = "October"

            End If
            If Val(AddCharToString(WG(40), " ", WG(40).Length + 8, StartPosition.Right, 0).Substring(7, 1)) = 0 And WG(21).Substring(0, 1) = "0" And Emp(90) = "0" And Val(SL(1, 2)) < 13 Then
                Return SL(1, 2) & " = " & Maandnaam(ConvertToInt32(SL(1, 2)))
            Else
                Return SL(1, 2)
            End If
        Catch ex As Exception
            ' On any error the caller gets an empty caption.
            ErModule = "PrintenSlips - PrintenSlipsGeneral - MaakPeriodeString"
            ErPres()
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the tax table caption from four parts joined in order: slip kind, period suffix,
    ''' work-card flag and a paid-out code. Example in Dutch, with SL(2,1) "10023", SL(3,9) "2" and
    ''' no "TD=" in SL(19,4): characters 2-4 "023" match no kind, character 3 is "2" so the kind is
    ''' "Groen", character 4 "3" gives "-week", the first character "1" gives "/Ja" and 2 gives
    ''' "/DL". The result is "Groen-week/Ja/DL".
    ''' </summary>
    Private Function MaakTabelLoonHeffingString() As String
        Dim Slipsoort, LW As String
        LW = ""
        Try
            ' ErBnaam is set to EmpNr and Fase is moved on before each part, so both still hold
            ' the step reached when ErPres runs.
            Fase = 0 : ErBnaam = EmpNr
            ' Any error here, such as SL(2,1) being shorter than five characters, falls back to
            ' the white kind instead of aborting the caption.
            Try
                If SL(2, 1).Substring(2, 3) = "220" Then
                    Slipsoort = "Art"
                ElseIf SL(2, 1).Substring(2, 3) = "221" Then
                    Slipsoort = "ArB"
                ElseIf SL(2, 1).Substring(2, 3) = "940" Then
                    Slipsoort = "Ano"
                ElseIf SL(2, 1).Substring(2, 3) = "210" Then
                    Slipsoort = "Aan"
                ElseIf SL(2, 1).Substring(2, 3) = "226" Then
                    Slipsoort = "Byz"
                ElseIf SL(2, 1).Substring(2, 3) = "227" Then
                    Slipsoort = "Byz"
                ElseIf SL(2, 1).Substring(2, 3) = "228" Then
                    Slipsoort = "Byz"
                ElseIf SL(2, 1).Substring(3, 1) = "2" Then
                    Slipsoort = If(Engels = True, "Green", "Groen")
                Else
                    Slipsoort = If(Engels = True, "White", "Wit")
                End If
            Catch ex As Exception
                Err.Clear()
                Slipsoort = If(Engels = True, "White", "Wit")
            End Try
            '***********************************
            'loonheffingstabel opzoeken
            '***********************************
            Fase = 4
            ' A "TD=" marker in SL(19,4) takes priority over the period digit, and Student gives
            ' the quarter suffix only when character 4 is not 1 to 5. On error the Student check
            ' is still made; otherwise LW stays empty and the caption has no period part.
            Try
                If SL(19, 4).IndexOf("TD=") <> -1 Then
                    LW = If(Engels = True, "-day", "-dag")
                ElseIf SL(2, 1).Substring(4, 1) = "1" Then
                    LW = If(Engels = True, "-Q", "-kw")
                ElseIf SL(2, 1).Substring(4, 1) = "2" Then
                    LW = If(Engels = True, "-month", "-maand")
                ElseIf SL(2, 1).Substring(4, 1) = "3" Then
                    LW = "-week"
                ElseIf SL(2, 1).Substring(4, 1) = "4" Then
                    LW = "-4week"
                ElseIf SL(2, 1).Substring(4, 1) = "5" Then
                    LW = If(Engels = True, "-day", "-dag")
                ElseIf SL(2, 8) = "Student" Then
                    LW = If(Engels = True, "-Q", "-kw")
                End If

            Catch ex As Exception
                Err.Clear()
                If SL(2, 8) = "Student" Then
                    LW = If(Engels = True, "-Q", "-kw")
                End If
            End Try
            Fase = 8
            '***********************************
            'WerkKaartindicatie
            '***********************************
            Dim WerkKaartJaNee As String
            Fase = 12
            ' This check is outside the inner Try blocks, so an empty SL(2,1) raises here and the
            ' outer handler returns an empty caption.
            If SL(2, 1).Substring(0, 1) = "1" Then
                WerkKaartJaNee = If(Engels = True, "/Yes", "/Ja")
            Else
                WerkKaartJaNee = If(Engels = True, "/No", "/Nee")
            End If
            '***********************************
            'Losbetaald kader
            '***********************************
            Fase = 17
            Dim Losbetaald As String
            ' Any SL(3,9) value outside 1 to 4, including text that Val reads as 0, keeps "/NL".
            Losbetaald = "/NL"
            Select Case Val(SL(3, 9))
                Case 1 : Losbetaald = "/LK"
                Case 2 : Losbetaald = "/DL"
                Case 3 : Losbetaald = "/BE"
                Case 4 : Losbetaald = "/SA"
            End Select
            Fase = 74
            Return Slipsoort & LW & WerkKaartJaNee & Losbetaald
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - MaakTabelLoonHeffingString"
            ErPres()
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Fills PR for one slip. It writes the wage, deduction, tax and employer rows in the order
    ''' they appear in SL, then leaves gaps, then writes the 180-199 allowance rows, then calls the
    ''' net, savings, cost and exemption blocks, and only after those sets Regels.
    ''' </summary>
    Private Sub Slipmaak()
        Dim printTeller As Integer = 1
        Dim slipTeller, inhNr As Integer
        Dim belnLeeg As Boolean = False
        Try
            Fase = 0 : ErBnaam = ""
            ' Clears the first 408 elements of PR so that rows left from a previous slip do not
            ' print.
            Array.Clear(PR, 0, 408)
            ' Codes 180 to 199 are skipped here and handled by the second pass below; codes 500 to
            ' 699 and 900 and up are printed by neither loop.
            For slipTeller = 20 To SlLaatste
                If Val(SL(slipTeller, 1)) >= 100 And Val(SL(slipTeller, 1)) < 180 Then
                    ' The Boolean returned by LoongegevensForReport is not used here.
                    LoongegevensForReport(printTeller, slipTeller)
                ElseIf Val(SL(slipTeller, 1)) >= 200 And Val(SL(slipTeller, 1)) < 300 Then
                    ' inhNr carries the code of the last ordinary deduction to the
                    ' special-deduction builder, so that a matching 3xx row can be merged.
                    InhoudingenForReport(printTeller, slipTeller, inhNr)
                ElseIf Val(SL(slipTeller, 1)) >= 300 And Val(SL(slipTeller, 1)) < 400 Then
                    BijzondereInhoudingenForReport(printTeller, slipTeller, inhNr)
                ElseIf Val(SL(slipTeller, 1)) >= 400 And Val(SL(slipTeller, 1)) < 500 Then
                    LoonheffingsGegevensForReport(printTeller, slipTeller)
                ElseIf Val(SL(slipTeller, 1)) >= 700 And Val(SL(slipTeller, 1)) < 800 Then
                    WerkgeversDelenVoorSvwLoonForReport(printTeller, slipTeller, inhNr)
                ElseIf Val(SL(slipTeller, 1)) >= 800 And Val(SL(slipTeller, 1)) < 900 Then
                    WerkgeversDelenBijzonderForReport(printTeller, slipTeller, inhNr)
                End If
            Next
            ' Skips two row numbers, leaving a gap between the item rows and the blocks that
            ' follow.
            printTeller += 2
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If WG(40).Length >= 39 Then
                ' Character 38 of WG(40) switches on the net-benefit row, which is followed by
                ' another two-row gap; the length check keeps Substring from throwing on a shorter
                ' WG(40).
                If WG(40).Substring(38, 1) = "1" Then OfficieelNettForReport(printTeller) : printTeller += 2 'Netto uitkering
            End If
            For slipTeller = 20 To SlLaatste
                ' belnLeeg is overwritten on every matching row, so only the result of the last
                ' 180-199 row decides whether the extra gap below is added.
                If Val(SL(slipTeller, 1)) >= 180 And Val(SL(slipTeller, 1)) < 200 Then belnLeeg = BijzondereVergoedingenForReport(printTeller, slipTeller)
            Next slipTeller
            If belnLeeg = True Then printTeller += 1 'Ruimte laten voor bijzondere uitkeringen
            ' Netto ************************
            NettoGegevensForReport(printTeller)
            NettogegevensBouwForReport(printTeller)
            NettoGegevensTweedeDerdeForReport(printTeller)
            'Bank sparen ************************
            BankSparenForReport(printTeller)
            SnipBlok = SnipperUrenNaarPrintMatrix()
            'Kosten ************************
            KostenBeschikkingArtiestForReport(printTeller)
            'Nedeco vrijstelling ************************
            GartenixVrijstellingForReport(printTeller)
            ' Regels is taken from printTeller after the net, savings, cost and exemption builders
            ' have been called, one past that row number.
            Regels = printTeller + 1
            'NAT nummers ************************
            ReserveringPerStukNaarPrintmatrix()
            'Opm werkgever jaaropgaaf ************************
            TvtGegevensForReport()
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - Slipmaak"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a row was added. A hidden row with a cumulative amount still gets a
    ''' row, with only the cumulative column filled.
    ''' </summary>
    Private Function LoongegevensForReport(ByRef printTeller As Integer, slipTeller As Integer) As Boolean
        Dim belnLeeg As Boolean = False
        Dim tmp As String
        Try
            Fase = 0 : ErBnaam = ""
            '**********************************************************<
            If Val(SL(slipTeller, 1)) >= 100 And Val(SL(slipTeller, 1)) < 180 Then
                ' Padding the LK(4, ...) entry to 28 characters keeps Substring at 23 and 27 from
                ' throwing on a short entry; a "J" at 23 or a "T" at 27 hides the row.
                tmp = LK(4, ConvertToInt32(SL(slipTeller, 1)) - 100).PadRight(28)
                If tmp.Substring(23, 1) <> "J" And tmp.Substring(27, 1) <> "T" Then
                    belnLeeg = True
                    Fase = 20
                    printTeller += 1
                    PR(printTeller, 1) = LK(2, ConvertToInt32(SL(slipTeller, 1)) - 100)
                    ' Characters after the first ten of SL(row,5) can replace the label.
                    ' "0000100000Overwerk" gives "Overwerk", since it is longer than three
                    ' characters. "905", or a number from 1 to 19, keeps the LK name. Any other
                    ' short text, such as "25", is printed as the label.
                    If Len(SL(slipTeller, 5)) > 10 Then
                        Oude = Right(SL(slipTeller, 5), Len(SL(slipTeller, 5)) - 10) 'Eventuele precies xxx aantal
                        If Oude.Length = 3 And Oude.Substring(0, 1) = "9" Then 'Eventuele Toeslag Naam Indien ingevuld
                            PR(printTeller, 1) = LK(2, ConvertToInt32(SL(slipTeller, 1)) - 100)
                        ElseIf Oude.Length > 3 Then
                            Fase = 216
                            PR(printTeller, 1) = Oude
                        ElseIf Val(Oude) > 0 And Val(Oude) < 20 Then
                            PR(printTeller, 1) = LK(2, ConvertToInt32(SL(slipTeller, 1)) - 100)
                        Else
                            PR(printTeller, 1) = Oude
                        End If
                    End If

                    Fase = 21
                    ' A zero quantity leaves column 4 blank; the Replace is needed because Val
                    ' reads only a period as the decimal separator.
                    If Val(SL(slipTeller, 2)) <> 0 Then
                        PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False, 0)
                    End If
                    Fase = 22
                    If Val(SL(slipTeller, 4)) <> 0 Then
                        ' The value gets three decimals, then one trailing zero is dropped, so
                        ' 1.25 prints with two decimals and 1.125 keeps three.
                        PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 3, False, False, False, 0)
                        If PR(printTeller, 5).Substring(PR(printTeller, 5).Length - 1) = "0" Then
                            PR(printTeller, 5) = PR(printTeller, 5).Substring(0, PR(printTeller, 5).Length - 1)
                        End If
                    End If

                    Fase = 23
                    ' A "1" as the tenth character of SL(row,5) puts the amount in column 6; the
                    ' length check keeps Substring from throwing.
                    If SL(slipTeller, 5).Length >= 10 AndAlso SL(slipTeller, 5).Substring(9, 1) = "1" Then
                        'bedrag in de 5e kolom
                        PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False, 0)
                    End If
                End If
                Fase = 25
                ' Mid returns an empty string when SL(row,5) is shorter than five characters, so
                ' no cumulative amount is printed in that case.
                If Mid(SL(slipTeller, 5), 5, 1) = "1" Then 'Cumulatief
                    ' A hidden row gets a row of its own for its cumulative amount.
                    If Not belnLeeg Then printTeller += 1 : belnLeeg = True
                    PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False, 0)
                End If
            End If
            '*********************************************************>
            Return belnLeeg
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - LoongegevensForReport"
            ErPres()
            Return belnLeeg
        End Try
    End Function
    ''' <summary>
    ''' Adds one row for every 200-299 code; unlike wage rows, column 4 is printed even when it is
    ''' zero. The label comes from the WG slot (code - 200) * 30 + 20, so code 203 reads WG(110).
    ''' </summary>
    Private Sub InhoudingenForReport(ByRef printTeller As Integer, slipTeller As Integer, ByRef inhNr As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 20
            printTeller += 1
            PR(printTeller, 1) = WG((ConvertToInt32(SL(slipTeller, 1)) - 200) * 30 + 20)
            PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False, 0)

            Fase = 21
            If Val(SL(slipTeller, 4)) <> 0 Then
                PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 3, False, False, False, 0)
                If PR(printTeller, 5).Substring(PR(printTeller, 5).Length - 1) = "0" Then
                    PR(printTeller, 5) = PR(printTeller, 5).Substring(0, PR(printTeller, 5).Length - 1)
                End If
            End If
            Fase = 22
            ' Mid returns "" past the end of the flags, so a short flag string just leaves column
            ' 6 empty.
            If Mid(SL(slipTeller, 5), 10, 1) = "1" Then
                'bedrag in de 5e kolom
                PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False, 0)
            End If
            Fase = 24
            ' Flag "1" in the fifth position prints the full amount in the cumulative column, and
            ' "5" prints half of it rounded to two decimals, so 80.30 gives 40.15. Any other value
            ' leaves the column blank.
            If Mid(SL(slipTeller, 5), 5, 1) = "1" Then
                PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False, 0)
            ElseIf Mid(SL(slipTeller, 5), 5, 1) = "5" Then
                Getal = Val(SL(slipTeller, 3).Replace(",", "."))
                Getal = Math.Round(Getal * 0.5, 2)
                PR(printTeller, 3) = FormatNumber(Getal, 2, False, False, False, 0)
            End If
            Fase = 25
            ' Stored for BijzondereInhoudingenForReport, which merges a following 3xx row with the
            ' same last two digits into this row.
            inhNr = ConvertToInt32(SL(slipTeller, 1))
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - InhoudingenForReport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes a 300-399 row. With SamenVoegen on and a code 100 above inhNr, such as 305 after 205,
    ''' no row is added. Instead, columns 4 and 6 of the row just written are replaced by the sum of
    ''' this SL row and the one before it. Column 3 is replaced when this row's flag is "1" or "5";
    ''' otherwise the earlier value stays.
    ''' </summary>
    Private Sub BijzondereInhoudingenForReport(ByRef printTeller As Integer, slipTeller As Integer, ByRef inhNr As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            'bepaalde inhoudingen samenvoegen
            If SamenVoegen = True And Val(SL(slipTeller, 1)) - 100 = inhNr Then
                'alleen van toepassing op een gelijk nummer
                'inhNr wordt bij normale inhoudingen naarprintmatrix bewaard
                Fase = 21
                Getal = Val(SL(slipTeller - 1, 2)) + Val(SL(slipTeller, 2))
                Getal = Math.Round(Getal, 2)
                PR(printTeller, 4) = FormatNumber(Getal, 2, False, False, False, 0)
                Getal = Val(SL(slipTeller - 1, 3)) + Val(SL(slipTeller, 3))
                Getal = Math.Round(Getal, 2)
                PR(printTeller, 6) = FormatNumber(Getal, 2, False, False, False, 0)
                Fase = 23
                If Mid(SL(slipTeller, 5), 5, 1) = "1" Then
                    Getal = Val(SL(slipTeller - 1, 3)) + Val(SL(slipTeller, 3))
                    Getal = Math.Round(Getal, 2)
                    PR(printTeller, 3) = FormatNumber(Getal, 2, False, False, False, 0)
                ElseIf Mid(SL(slipTeller, 5), 5, 1) = "5" Then
                    Getal = Val(SL(slipTeller - 1, 3)) + Val(SL(slipTeller, 3))
                    Getal = Math.Round(Getal * 0.5, 2)
                    PR(printTeller, 3) = FormatNumber(Getal, 2, False, False, False, 0)
                End If
            Else
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                Fase = 24
                printTeller += 1
                ' This reads the same WG slot as the matching 2xx code, so 305 and 205 both read
                ' WG(170).
                PR(printTeller, 1) = WG((ConvertToInt32(SL(slipTeller, 1)) - 300) * 30 + 20)
                PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False, 0)
                If Val(SL(slipTeller, 4)) <> 0 Then
                    PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 3, False, False, False, 0)
                    If PR(printTeller, 5).Substring(PR(printTeller, 5).Length - 1) = "0" Then
                        PR(printTeller, 5) = PR(printTeller, 5).Substring(0, PR(printTeller, 5).Length - 1)
                    End If
                End If

                ' Column 6 is always printed here, unlike on ordinary deduction rows.
                PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False, 0)
                Fase = 26
                If Mid(SL(slipTeller, 5), 5, 1) = "1" Then
                    PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False, 0)
                ElseIf Mid(SL(slipTeller, 5), 5, 1) = "5" Then
                    Getal = Val(SL(slipTeller, 3))
                    Getal = Math.Round(Getal * 0.5, 2)
                    PR(printTeller, 3) = FormatNumber(Getal, 2, False, False, False, 0)
                End If
            End If
            ' inhNr is reset after either branch, so only the first 3xx row after a 2xx row is
            ' merged; a second 305 gets its own row.
            inhNr = 0
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - BijzondereInhoudingenForReport"
            ErPres()
        End Try
    End Sub
End Module
