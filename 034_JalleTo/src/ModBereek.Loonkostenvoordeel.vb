' Works out up to four per-hour wage-cost-advantage amounts for the current employee and stores
' them in SL(12, 6) to SL(12, 9). Helper functions also decide whether a date-based limit still
' applies in the pay period, total per-weekday values over a date range, and check whether any
' wage line in SL counts as wage for the period. LKV reads the employee fields in Emp, the WG
' table, the rates in AP and the running totals CumLkvO, CumLkvA, CumLkvD and CumLkvH. It calls
' BepaalTijdsduurfactorLKV for each amount it works out.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' The result for one period is hours times a rate, rounded to two decimals, multiplied by the
    ''' time factor, then capped so the running total stays at or below the matching AP maximum.
    ''' </summary>
    Public Sub LKV()
        Try

            Dim Factor As Double = 1
            ' The four outputs are cleared first, so every early exit or skipped branch leaves
            ' them empty instead of keeping a previous employee's values.
            SL(12, 6) = ""
            SL(12, 7) = ""
            SL(12, 8) = ""
            SL(12, 9) = ""
            ' Emp(80) holds one flag character per amount type, and a value of zero means no type
            ' applies.
            If Val(Emp(80)) = 0 Then Exit Sub
            Dim Uren As Double = ConvertToInt32(SL(5, 4))
            ' Whatever fraction the conversion drops is put back as one extra hour when it is at
            ' least 0.5. For example, if 37.6 converts to 37, the remainder 0.6 makes Uren 38.
            If Val(SL(5, 4)) - Uren >= 0.5 Then
                Uren += 1
            End If
            SL(5, 6) = DoubleToString(Uren)

            Dim Telt As Boolean = True
            ' For any Emp(70) code other than 11, 13, 15 and 31, the amounts only count when the
            ' pension checks below all pass.
            If Val(Emp(70)) <> 11 And Val(Emp(70)) <> 13 And Val(Emp(70)) <> 15 And Val(Emp(70)) <> 31 Then

                Dim GevPensOpbouw As Boolean = False
                Dim PosBasis As Integer = 0
                Dim DuBasis As Boolean = False
                Fase = 6062
                ' WG is read in blocks of 30 entries starting at 50. The entry at Regel + 2 holds
                ' the code and the entry at Regel + 1 holds an "N" marker.
                For Regel = 50 To 920 Step 30
                    If WG(Regel + 2) = "WNSWAOBASIS*" Then
                        ' This maps the block to a 1-based position: Regel 50 gives 1, 80 gives 2,
                        ' and 920 gives 30.
                        PosBasis = ConvertToInt32((Regel - 20) / 30)
                        ' A block marked "N" does not end the search, so a later matching block
                        ' can still set DuBasis to True.
                        If WG(Regel + 1) = "N" Then
                            DuBasis = False
                        Else
                            DuBasis = True
                            Exit For
                        End If
                    End If
                Next
                If DuBasis = True Then
                    If PosBasis > 0 Then
                        ' Emp(94) holds one flag per WG block position, and "1" means the employee
                        ' takes part in that item.
                        If Mid(Emp(94), PosBasis, 1) = "1" Then
                            GevPensOpbouw = True
                        End If
                    End If
                End If
                If GevPensOpbouw = True Then
                    Fase = 70
                    GevPensOpbouw = False
                    PosBasis = 0
                    DuBasis = True
                    ' This second check follows the same pattern for "WNSWE*". PosBasis is reset
                    ' to 0, so when no block matches, the PosBasis > 0 guard stops the Mid call.
                    For Regel = 50 To 920 Step 30
                        If WG(Regel + 2) = "WNSWE*" Then
                            PosBasis = ConvertToInt32((Regel - 20) / 30)
                            If WG(Regel + 1) = "N" Then
                                DuBasis = False
                            Else
                                DuBasis = True
                                Exit For
                            End If
                        End If
                    Next
                    If DuBasis = True Then
                        If PosBasis > 0 Then
                            If Mid(Emp(94), PosBasis, 1) = "1" Then
                                GevPensOpbouw = True
                            End If
                        End If
                    End If
                    If GevPensOpbouw = True Then
                        Fase = 6062
                        GevPensOpbouw = False
                        ' All three checks must pass: the WNSWAOBASIS* flag, the WNSWE* flag, and
                        ' character 5 of Emp(58).
                        If Mid(Emp(58), 5, 1) = "1" Then
                            GevPensOpbouw = True
                        End If
                    End If
                End If
                If GevPensOpbouw = False Then
                    Telt = False ' geen OP
                End If
            End If

            If Telt = True Then
                ' If either AowerBijInDienst check returns True, only Fase changes and all four
                ' outputs stay empty.
                If AowerBijInDienst("") = True Then
                    Fase = 5511
                Else
                    If AowerBijInDienst(PerBeginDd) = True Then
                        Fase = 5512
                    Else
                        ' Four spaces are appended so that Mid always has a character to read,
                        ' even when Emp(80) is shorter than four.
                        If Mid((Emp(80) & "    "), 1, 1) = "1" Then
                            Factor = BepaalTijdsduurfactorLKV(3)
                            ' The first amount also needs the age result, worked out from Emp(10)
                            ' and the birth date in Emp(14), to be 56 or more.
                            If LeeftijdOpDatum(Emp(10), Emp(14)) >= 56 Then
                                Getal = AfrondXDec((Uren * AP(120)), 2) * Factor
                                ' Example: Uren 40 and a rate of 2.01 give 80.40. With CumLkvO at
                                ' 5950 and AP(121) at 6000, the amount becomes 50. If the total is
                                ' already over the cap, the amount is 0.
                                If Getal + CumLkvO > AP(121) Then
                                    Getal = AP(121) - CumLkvO
                                    If Getal < 0 Then
                                        Getal = 0
                                    End If
                                End If
                                SL(12, 6) = DoubleToString(Getal)
                            End If
                        End If
                        If Mid((Emp(80) & "    "), 2, 1) = "1" Then
                            Factor = BepaalTijdsduurfactorLKV(3)
                            Getal = AfrondXDec((Uren * AP(122)), 2) * Factor
                            If Getal + CumLkvA > AP(123) Then
                                Getal = AP(123) - CumLkvA
                                If Getal < 0 Then
                                    Getal = 0
                                End If
                            End If
                            SL(12, 7) = DoubleToString(Getal)
                        End If
                        If Mid((Emp(80) & "    "), 3, 1) = "1" Then
                            Factor = BepaalTijdsduurfactorLKV(3)
                            Getal = AfrondXDec((Uren * AP(124)), 2) * Factor
                            If Getal + CumLkvD > AP(125) Then
                                Getal = AP(125) - CumLkvD
                                If Getal < 0 Then
                                    Getal = 0
                                End If
                            End If
                            SL(12, 8) = DoubleToString(Getal)
                        End If
                        If Mid((Emp(80) & "    "), 4, 1) = "1" Then
                            ' The fourth amount uses a one-year window from the birth date, while
                            ' the other three use three years.
                            Factor = BepaalTijdsduurfactorLKV(1)
                            Getal = AfrondXDec((Uren * AP(126)), 2) * Factor
                            If Getal + CumLkvH > AP(127) Then
                                Getal = AP(127) - CumLkvH
                                If Getal < 0 Then
                                    Getal = 0
                                End If
                            End If
                            SL(12, 9) = DoubleToString(Getal)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - Sub LKV"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns 1 while the day before the birth date plus Jaren years falls on or after the period
    ''' start. It returns 0 once the whole period lies after that day. If an error occurs before a
    ''' branch runs, the default of 1 is kept.
    ''' </summary>
    Public Function BepaalTijdsduurfactorLKV(ByVal Jaren As Integer) As Double
        Dim Factor As Double = 1
        Try
            Dim GbDt As String = Emp(14) ' geboortedm
            Dim DtPlus10 As Date = DateAdd(DateInterval.Year, Jaren, CDatum(GbDt, "00/00/0000"))
            DtPlus10 = DateAdd(DateInterval.Day, -1, DtPlus10)
            ' Example: born 15/03/2000 with Jaren 3 gives a limit day of 14/03/2003. A March 2003
            ' period gets 1 because it contains that day, and a period starting 01/04/2003 gets 0.
            If (CDatum(PerBeginDd, "00/00/0000") <= DtPlus10) And (CDatum(PerDatum, "00/00/0000") >= DtPlus10) Then
                Fase = 123
                Factor = 1
            ElseIf CDatum(PerDatum, "00/00/0000") <= DtPlus10 Then
                Factor = 1
            Else
                Factor = 0
            End If
        Catch ex As Exception
            ErModule = "Pelsalix - ModBereek - Sub BepaalTijdsduurfactorLKV"
            ErPres()
        End Try
        BepaalTijdsduurfactorLKV = Factor
    End Function

    ''' <summary>
    ''' Adds up the weekday values for each calendar day from DatumBegin up to and including
    ''' DatumEind, skipping values of zero or less. For example, Monday to Wednesday with Uma 8, Udi
    ''' 8 and Uwo 4 gives 20.
    ''' </summary>
    Public Function BepaalDagenInEenTijdvak(ByVal DatumBegin As Date, ByVal DatumEind As Date,
        ByVal Uma As Double, ByVal Udi As Double, ByVal Uwo As Double, ByVal Udo As Double,
        ByVal Uvr As Double, ByVal Uza As Double, ByVal Uzo As Double) As Double
        Try

            Fase = 0
            ErBnaam = ""
            Dim DatumPeriode As Date
            Dim Aantal As Integer
            Dim Getal As Double
            DatumPeriode = DatumBegin
            Do
                ' With vbSunday as the first day, 1 is Sunday and 7 is Saturday.
                Select Case Weekday(DatumPeriode, vbSunday)
                    Case 1
                        If Uzo > 0 Then
                            Getal += Uzo
                        End If
                    Case 2
                        If Uma > 0 Then
                            Getal += Uma
                        End If
                    Case 3
                        If Udi > 0 Then
                            Getal += Udi
                        End If
                    Case 4
                        If Uwo > 0 Then
                            Getal += Uwo
                        End If
                    Case 5
                        If Udo > 0 Then
                            Getal += Udo
                        End If
                    Case 6
                        If Uvr > 0 Then
                            Getal += Uvr
                        End If
                    Case 7
                        If Uza > 0 Then
                            Getal += Uza
                        End If
                End Select
                DatumPeriode = DateAdd("d", 1, DatumPeriode)
                ' Aantal becomes positive once DatumPeriode passes DatumEind. Because the check
                ' sits at the end of the loop, DatumBegin is always counted, even when DatumEind
                ' comes before it.
                Aantal = ConvertToInt32(DateDiff("d", DatumEind, DatumPeriode))
            Loop While Aantal <= 0
            BepaalDagenInEenTijdvak = Getal
        Catch ex As Exception
            ErModule = "PelsalixW - ModBereek - BepaalDagenInEenTijdvak"
            ErPres()
            ' On failure the function returns 5 instead of a sum.
            BepaalDagenInEenTijdvak = 5
        End Try
    End Function

    ''' <summary>
    ''' Returns True if at least one wage line in SL, from row 20 to SlLaatste, has a code that
    ''' passes the flag checks on its LK(4) entry. Once set, True is never cleared.
    ''' </summary>
    Public Function BepaalTijdvakLoon() As Boolean
        Dim Telt As Boolean = False
        Try

            Telt = False ' standaard geen loon in het tijdvak
            For Tikker = 20 To SlLaatste
                ' Only codes from 100 to 199 are checked. The code minus 100 selects the LK(4)
                ' entry, so code 100 reads LK(4, 0).
                If Val(SL(Tikker, 1)) >= 100 And Val(SL(Tikker, 1)) < 200 Then
                    Oude = SL(Tikker, 1)
                    ' Fase and ErBnaam record the step and the row reached, so their values at an
                    ' error show where the loop stopped.
                    Fase = 501
                    ErBnaam = "BepaalTijdvakloon     " & Tikker.ToString
                    If Mid(LK(4, ConvertToInt32(SL(Tikker, 1)) - 100), 11, 1) = "J" Or Mid(LK(4, ConvertToInt32(SL(Tikker, 1)) - 100), 13, 1) = "J" Then 'een deel in tijdvak of langdurigzieklooninbegrippen
                        Fase = 502
                        ' Character 30 being "2" or "3", or character 31 being "1", excludes the
                        ' line even when character 11 or 13 is "J".
                        If Not (Mid(LK(4, ConvertToInt32(SL(Tikker, 1)) - 100), 30, 1) = "3" Or Mid(LK(4, ConvertToInt32(SL(Tikker, 1)) - 100), 30, 1) = "2") Then
                            Fase = 507
                            If Mid(LK(4, ConvertToInt32(SL(Tikker, 1)) - 100), 31, 1) <> "1" Then
                                Telt = True
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ErModule = "PelsalixW - ModBereek - BepaalTijdvakLoon"
            ErPres()
        End Try
        BepaalTijdvakLoon = Telt
    End Function

End Module
