' Computes, for one line of the current employee's calculation, the period bases Grondslag and
' ByzGrSlag and the employee and employer amounts derived from them. All input and output goes
' through shared module state: WG is read at offsets from InhX, Emp holds employee settings, SL
' and AP supply amounts, and the results are left in Grondslag, ByzGrSlag, InhFran,
' InhGrondslagVoor, InhGrondslagNa, EmpDeel, EmpByz, WgDeel and WGByz. The steps run in a fixed
' order: take the bases from SL, apply a surcharge and multiplier, cap Grondslag by a limit
' converted to this period, deduct the amount from WG(ditpi + 3), limit the running total against
' GrPrcum, then compute the shares. InhX must point at the right line before the call.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' When GewoonEnByzSamen is True, ByzGrSlag is added into Grondslag before any cap or
    ''' deduction, so those steps act on the combined amount and ByzGrSlag stays 0.
    ''' </summary>
    Public Sub A70BerekenenPeriode(Optional ByVal GewoonEnByzSamen As Boolean = False)
        Dim ditpi As Integer
        ' These locals start at 0 on each call. If WG(ditpi + 4) has a prefix none of the branches
        ' handle (and not "N"), Dunieuw stays 0 and the cap lowers Grondslag to 0.
        Dim Dunieuw As Double, DByzuiw As Double

        Try

            Fase = 0
            ErBnaam = ""

            Dim Duur As Double = 0

            Dim ptfHulp As Double = PTfactor

            Dim ditr As Integer

            Dim FRprc As Double

            Dim ditiw As Double
            Dim ByzDitiw As Double

            Dim ditit As Double

            Dim ditjw As Double
            Dim ditc As Integer

            ' ditr becomes a whole number of days that is never below LoonDagen: if ConvertToInt32
            ' returns 3 for 3.2, the mismatch raises ditr to 4.
            ditr = ConvertToInt32(LoonDagen)
            If ditr <> LoonDagen Then ditr = ditr + 1
            ditpi = InhX

            ' ptfHulp is overwritten with the factor BepaalTeGebruikenPtfVoorInhouding returns for
            ' this line, so the PTfactor value taken above is not used.
            ptfHulp = BepaalTeGebruikenPtfVoorInhouding(ditpi, False)

            EmpPercDP = Perc1Em
            WgPercDP = Perc1Wg

            ' Duur is only computed for lines whose WG(ditpi + 23) is 29 or whose WG(ditpi + 2)
            ' contains "U0440"; every later branch that multiplies by Duur tests the same
            ' condition.
            If Val(WG(ditpi + 23)) = 29 Or InStr(WG(ditpi + 2), "U0440") > 0 Then
                Dim datTotAan As Date = ConvDatum(PerDatum)
                Dim datVanaf As Date = ConvDatum(PerDatum)
                ' Emp(90) sets datVanaf: 1 goes back one week plus a day, 2 four weeks plus a day,
                ' 3 three months plus a day, 4 one day, and 0 uses the first of the month of
                ' EerstePerdatum in ditJaar.
                If Val(Emp(90)) = 1 Then
                    datVanaf = DateAdd(DateInterval.WeekOfYear, -1, datVanaf)
                    datVanaf = DateAdd(DateInterval.DayOfYear, 1, datVanaf)
                ElseIf Val(Emp(90)) = 2 Then
                    datVanaf = DateAdd(DateInterval.WeekOfYear, -4, datVanaf)
                    datVanaf = DateAdd(DateInterval.DayOfYear, 1, datVanaf)
                ElseIf Val(Emp(90)) = 4 Then
                    datVanaf = DateAdd(DateInterval.DayOfYear, -1, datVanaf)
                ElseIf Val(Emp(90)) = 0 Then
                    datVanaf = ConvDatum("01-" & ConvDatum(EerstePerdatum).Month.ToString & "-" & ditJaar.ToString)
                ElseIf Val(Emp(90)) = 3 Then
                    datVanaf = DateAdd(DateInterval.Month, -3, datTotAan)
                    datVanaf = DateAdd(DateInterval.DayOfYear, 1, datVanaf)
                End If
                Fase = 4
                ' Under Dmid, a valid date in Emp(14) later than datVanaf moves the start forward
                ' to that date.
                If Dmid And IsDatum(Emp(14)) Then
                    If ConvDatum(Emp(14)) > datVanaf Then
                        datVanaf = ConvDatum(Emp(14))
                    End If
                End If
                datTotAan = ConvDatum(PerDatum)
                ' Under Dmud, a valid date in Emp(19) strictly between datVanaf and PerDatum
                ' becomes the end date.
                If Dmud And IsDatum(Emp(19)) Then
                    If ConvDatum(Emp(19)) > datVanaf And ConvDatum(Emp(19)) < datTotAan Then
                        datTotAan = ConvDatum(Emp(19))
                    End If
                End If
                ' The day count runs from PerBeginDd to datTotAan; datVanaf only affects which
                ' Emp(19) dates are accepted above.
                Duur = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDd), datTotAan, 1, 1, 1, 1, 1, 0, 0)
            Else
                Duur = 0
            End If

            EmpPercDP = Perc1Em
            WgPercDP = Perc1Wg

            ' Each limit field has a one- or two-character code first, and Val reads the amount
            ' from position 3 onward; the code selects how the amount is converted to this period.
            ditiw = Val(Mid(WG(ditpi + 4), 3, 10))
            ditjw = Val(Mid(WG(ditpi + 3), 3, 10))
            ' A short field is replaced by a string whose amount reads as 0 and whose code is "N",
            ' so the ByzGrSlag limit below is skipped.
            If Len(WG(ditpi + 16)) < 10 Then WG(ditpi + 16) = "NN00000000000000000000"
            ByzDitiw = Val(Mid(WG(ditpi + 16), 3, 10))

            Fase = 10

            EmpDeel = 0
            EmpByz = 0
            WgDeel = 0
            WGByz = 0

            Fase = 12

            Fase = 18
            ' ditc maps WG(ditpi + 17) onto 1 to 10: 99 becomes 11 and then 1, and 11 to 20 lose
            ' 10, so 17 becomes 7.
            ditc = ConvertToInt32(WG(ditpi + 17))
            If ditc = 99 Then ditc = 11
            If ditc > 10 Then ditc = ditc - 10
            Fase = 24

            ' Codes 1 to 5 read columns 1 to 5 of SL rows 6 and 8; codes 6 to 10 read columns 1 to
            ' 5 of rows 7 and 9, so ditc 7 uses SL(7, 2) and SL(9, 2).
            If ditc < 6 Then
                Grondslag = Val(SL(6, ditc))
                ByzGrSlag = Val(SL(8, ditc))
            Else
                Grondslag = Val(SL(7, ditc - 5))
                ByzGrSlag = Val(SL(9, ditc - 5))
            End If

            Fase = 248

            If GewoonEnByzSamen Then
                Grondslag += ByzGrSlag
                ByzGrSlag = 0
            End If

            Fase = 25

            Dim J1AlsPeriodePercentage As Boolean = False


            Fase = 27
            Fase = 271
            Fase = 29
            ' A flag of 1 raises Grondslag by the percentage in ResStam(1, 10): 1000 with 8
            ' becomes 1080.
            If Val(WG(ditpi + 20)) = 1 Then
                Grondslag = Grondslag + (Grondslag * (Val(ResStam(1, 10)) / 100))
                Grondslag = AfrondXDec(Grondslag, 2)
            End If

            Fase = 3122

            Try
                ' When character 23 of Emp(58) is not "0", Grondslag is scaled by a multiplier and
                ' InhUren by 10/9. If Emp(58) is too short or Nothing, the exception is caught and
                ' both stay unchanged.
                If Emp(58).Substring(22, 1) <> "0" Then
                    If Val(WG(ditpi + 29)) > 0 Then
                        ' The multiplier is built as text: a WG(ditpi + 29) of "25" gives
                        ' Val("1.25") = 1.25. Without that value, codes 54 and 132 use 1.11111.
                        Dim pv As Double = Val("1." & WG(ditpi + 29).Trim)
                        Grondslag *= pv
                        Grondslag = AfrondXDec(Grondslag, 2)
                        InhUren = AfrondXDec(10 / 9 * InhUren, 2)
                    Else
                        Select Case Val(WG(ditpi + 23))
                            Case 54
                                Grondslag *= 1.11111
                                Grondslag = AfrondXDec(Grondslag, 2)
                                InhUren = AfrondXDec(10 / 9 * InhUren, 2)
                            Case 132
                                Grondslag *= 1.11111
                                Grondslag = AfrondXDec(Grondslag, 2)
                                InhUren = AfrondXDec(10 / 9 * InhUren, 2)
                        End Select
                    End If
                End If
            Catch ex As Exception
            End Try

            Fase = 28
            ' Records the combined base before any cap or deduction, and passes it to
            ' GrondslagVOORnaarSL16 with the line index.
            If Not DoeWetAanpakSchijnconstructies Then
                Dim GoudvoorUR As Double = Grondslag + ByzGrSlag
                InhGrondslagVoor = Grondslag + ByzGrSlag
                GrondslagVOORnaarSL16(GoudvoorUR, ditpi)
            End If

            Fase = 3123

            ditr = ConvertToInt32(LoonDagen)
            If ditr <> LoonDagen Then ditr = ditr + 1
            Fase = 40
            ' Converts the limit ditiw into an amount for this period (Dunieuw) and lowers
            ' Grondslag to it. A limit of 0 skips the cap.
            If ditiw > 0 Then
                Fase = 41
                If Val(WG(ditpi + 23)) = 29 Or InStr(WG(ditpi + 2), "U0440") > 0 Then
                    Fase = 42
                    ' With code "J" the amount is divided by 261 (Emp(90) = 0) or 265 and then
                    ' multiplied by Duur: 52200 / 261 = 200, times Duur 10 and ptfHulp 1, gives
                    ' 2000.
                    If UCase(Left(WG(ditpi + 4), 1)) = "J" Then
                        If Val(Emp(90)) = 0 Then
                            ditiw = ditiw / 261
                        Else
                            ditiw = ditiw / 265
                        End If
                    End If
                    Dunieuw = ditiw * Duur * ptfHulp
                Else
                    If UCase(Left(WG(ditpi + 4), 1)) = "D" Then
                        If Val(WG(ditpi + 23)) = 29 Or InStr(WG(ditpi + 2), "U0440") > 0 Then
                            Dunieuw = ditiw * Duur * ptfHulp
                        Else
                            ' With code "D" outside the Duur case, the amount counts per day and
                            ' is multiplied by the rounded-up ditr.
                            Dunieuw = ditr * ditiw
                        End If
                    ElseIf UCase(Left(WG(ditpi + 4), 1)) = "J" Then
                        ' Code "J" is converted by Emp(90): 0 divides by 12, 1 and 2 use 5 or 20
                        ' over DagenFix(3) (or 52 and 13 under SectorKappers), 3 divides by 4, and
                        ' other values multiply by LoonDagen. Example: 60000 / 12 × ptfHulp 0.5 ×
                        ' TVfactDP 1 = 2500.
                        If Val(Emp(90)) = 0 Then
                            Dunieuw = ditiw / 12 * ptfHulp * TVfactDP
                        ElseIf Val(Emp(90)) = 1 Then
                            If SectorKappers Then
                                Dunieuw = ditiw / 52 * ptfHulp * TVfactDP
                            Else
                                Dunieuw = ditiw * 5 / Val(DagenFix(3)) * ptfHulp * TVfactDP
                            End If
                        ElseIf Val(Emp(90)) = 2 Then
                            If SectorKappers Then
                                Dunieuw = ditiw / 13 * ptfHulp * TVfactDP
                            Else
                                Dunieuw = (ditiw * 20) / Val(DagenFix(3)) * ptfHulp * TVfactDP
                            End If
                        ElseIf Val(Emp(90)) = 3 Then
                            Dunieuw = ditiw / 4 * ptfHulp * TVfactDP
                        Else
                            Dunieuw = LoonDagen * ditiw * ptfHulp * TVfactDP
                        End If
                    ElseIf UCase(Left(WG(ditpi + 4), 2)) = "U1" Then
                        ' Codes "U1" and "U2" multiply the amount by SL(15, 2) and SL(5, 4)
                        ' respectively.
                        Dunieuw = Val(SL(15, 2)) * ditiw
                    ElseIf UCase(Left(WG(ditpi + 4), 2)) = "U2" Then
                        Dunieuw = Val(SL(5, 4)) * ditiw
                    ElseIf UCase(Left(WG(ditpi + 4), 1)) = "T" Then
                        Dunieuw = ditiw * ptfHulp * TVfactDP
                    End If
                End If
                ' Code "N" turns the cap off. Otherwise the cap only ever lowers Grondslag, never
                ' raises it.
                If UCase(Left(WG(ditpi + 4), 1)) <> "N" Then
                    If J1AlsPeriodePercentage AndAlso (Val(Emp(90)) = 2 Or Val(Emp(90)) = 1) Then
                        Dunieuw *= AP(7) / 260
                    End If
                    If Grondslag > Dunieuw Then Grondslag = Dunieuw
                End If
            End If

            Fase = 381
            Grondslag = AfrondXDec(Grondslag, 2)

            Fase = 390
            ' Same conversion for the ByzGrSlag limit from WG(ditpi + 16), except the Duur case
            ' tests only code 29, not "U0440", and SectorKappers has no effect.
            If ByzDitiw > 0 And UCase(Left(WG(ditpi + 16), 1)) <> "N" Then
                Fase = 391
                If Val(WG(ditpi + 23)) = 29 Then
                    If UCase(Left(WG(ditpi + 16), 1)) = "J" Then
                        If Val(Emp(90)) = 0 Then
                            ByzDitiw = ByzDitiw / 261
                        Else
                            ByzDitiw = ByzDitiw / 265
                        End If
                    End If
                    DByzuiw = ByzDitiw * Duur * ptfHulp
                Else
                    Fase = 392
                    If UCase(Left(WG(ditpi + 16), 1)) = "D" Then
                        If Val(WG(ditpi + 23)) = 29 Then
                            DByzuiw = ByzDitiw * Duur * ptfHulp
                        Else
                            DByzuiw = ditr * ByzDitiw
                        End If
                    ElseIf UCase(Left(WG(ditpi + 16), 1)) = "J" Then
                        If Val(Emp(90)) = 0 Then
                            DByzuiw = ByzDitiw / 12 * ptfHulp * TVfactDP
                        ElseIf Val(Emp(90)) = 1 Then
                            DByzuiw = ByzDitiw * 5 / Val(DagenFix(3)) * ptfHulp * TVfactDP
                        ElseIf Val(Emp(90)) = 2 Then
                            DByzuiw = ByzDitiw * 20 / Val(DagenFix(3)) * ptfHulp * TVfactDP
                        ElseIf Val(Emp(90)) = 3 Then
                            DByzuiw = ByzDitiw / 4 * ptfHulp * TVfactDP
                        Else
                            DByzuiw = LoonDagen * ByzDitiw * ptfHulp * TVfactDP
                        End If
                    ElseIf UCase(Left(WG(ditpi + 16), 2)) = "U1" Then
                        DByzuiw = Val(SL(15, 2)) * ByzDitiw
                    ElseIf UCase(Left(WG(ditpi + 16), 2)) = "U2" Then
                        DByzuiw = Val(SL(5, 4)) * ByzDitiw
                    ElseIf UCase(Left(WG(ditpi + 16), 1)) = "T" Then
                        DByzuiw = ByzDitiw * ptfHulp * TVfactDP
                    End If
                End If
            End If

            Fase = 393
            If DByzuiw > ByzGrSlag + Grondslag Then Grondslag = DByzuiw - ByzGrSlag

            Fase = 394
            Grondslag = AfrondXDec(Grondslag, 2)
            ByzGrSlag = AfrondXDec(ByzGrSlag, 2)

            Fase = 60
            ' Converts the amount from WG(ditpi + 3) to this period in the same way as the limit,
            ' deducts it from Grondslag, and stores what was deducted in InhFran.
            If ditjw > 0 Then
                ditit = ditjw
                Fase = 61
                Fase = 616
                If Val(WG(ditpi + 23)) = 29 Or InStr(WG(ditpi + 2), "U0440") > 0 Then
                    Fase = 6141
                    If UCase(Left(WG(ditpi + 3), 1)) = "J" Then
                        If Val(Emp(90)) = 0 Then
                            ditit = ditit / 261
                        Else
                            ditit = ditit / 265
                        End If
                    End If
                    ditit = ditit * Duur * ptfHulp
                Else
                    Fase = 6161
                    If Left(WG(ditpi + 3), 1) = "J" Then
                        Fase = 617
                        If Val(Emp(90)) = 0 Then
                            ditit = ditit / 12
                            ditit = ditit * ptfHulp * TVfactDP
                            ' Outside UniekePeriode, a period with LoonDagen 0 gets no deduction.
                            If Not UniekePeriode And LoonDagen = 0 Then ditit = 0
                        ElseIf Val(Emp(90)) = 1 Then
                            Fase = 618
                            ditit = ditit * 5 / Val(DagenFix(3))
                            ditit = ditit * ptfHulp * TVfactDP
                            If Not UniekePeriode And LoonDagen = 0 Then ditit = 0
                        ElseIf Val(Emp(90)) = 2 Then
                            Fase = 619
                            ' For SectorID "053" with Emp(90) = 2, the amount is divided by AP(7)
                            ' and multiplied by VoltijdSVDagen instead of being divided by 13.
                            If SectorID = "053" Then
                                ditit = ditit / AP(7) * VoltijdSVDagen
                            Else
                                ditit = ditit / 13
                            End If
                            ditit = ditit * ptfHulp * TVfactDP
                            If Not UniekePeriode And LoonDagen = 0 Then ditit = 0
                        ElseIf Val(Emp(90)) = 3 Then
                            Fase = 620
                            ditit = ditit / 4
                            ditit = ditit * ptfHulp * TVfactDP
                            If Not UniekePeriode And LoonDagen = 0 Then ditit = 0
                        Else
                            ditit = LoonDagen * ditjw
                        End If
                    ElseIf Left(WG(ditpi + 3), 2) = "U1" Then
                        Fase = 621
                        Dim L15Verhogen As Boolean = False
                        ' For SectorID "056" with Emp(90) = 2, L15Verhogen is set when SL(15, 2)
                        ' exceeds four times WG(18), or, under Dmid, exceeds WG(18) / 20 ×
                        ' LoonDagen. The multiplier then becomes WG(18) × 4, or under Dmid the
                        ' smaller of WG(18) × TVfactDP × 4 and SL(15, 2).
                        If SectorID = "056" Then
                            If Val(Emp(90)) = 2 Then
                                If Val(SL(15, 2)) > Val(WG(18)) * 4 Then
                                    L15Verhogen = True
                                ElseIf Val(SL(15, 2)) > ((Val(WG(18)) / 20) * LoonDagen) And Dmid Then
                                    L15Verhogen = True
                                End If
                            End If
                        End If
                        If L15Verhogen Then
                            If Dmid Then
                                If Val(WG(18)) * TVfactDP * 4 < Val(SL(15, 2)) Then
                                    ditit = ditit * Val(WG(18)) * TVfactDP * 4
                                Else
                                    ditit = ditit * Val(SL(15, 2))
                                End If
                            Else
                                ditit = ditit * Val(WG(18)) * 4
                            End If
                        Else
                            ditit = ditit * Val(SL(15, 2))
                        End If
                    ElseIf Left(WG(ditpi + 3), 2) = "U2" Then
                        Fase = 622
                        ditit = ditit * Val(SL(5, 4))
                    ElseIf Left(WG(ditpi + 3), 1) = "D" Then
                        Fase = 623
                        If Val(WG(ditpi + 23)) = 29 Or InStr(WG(ditpi + 2), "U0440") > 0 Then
                            ditit = ditit * Duur * ptfHulp
                        Else
                            Fase = 627
                            ' A positive WG(ditpi + 11) switches the per-day amount to AP(7) ×
                            ' Fact × ptfHulp × TVfactDP instead of ditr days.
                            If Val(WG(ditpi + 11)) > 0 Then
                                ditit = ditit * AP(7) * Fact * ptfHulp * TVfactDP
                            Else
                                ditit = ditr * ditit
                            End If
                        End If
                    ElseIf Left(WG(ditpi + 3), 1) = "T" Then
                        Fase = 628
                        ditit = ditit * ptfHulp * TVfactDP
                        If Not UniekePeriode And LoonDagen = 0 Then ditit = 0
                    Else
                        ' Any other code gives no deduction.
                        Fase = 629
                        ditit = 0
                    End If
                End If
                Fase = 630
                If Left(WG(ditpi + 3), 1) <> "J" Then
                    If J1AlsPeriodePercentage AndAlso (Val(Emp(90)) = 2 Or Val(Emp(90)) = 1) Then
                        ditit = ditit * AP(7) / 260
                    End If
                End If
                Fase = 631
                ' Lines with code 54 scale the deduction by the same "1." multiplier used for
                ' Grondslag, so both grow together.
                If Val(WG(ditpi + 23)) = 54 Then
                    If Val(WG(ditpi + 29)) > 0 Then
                        Dim pv As Double = Val("1." & WG(ditpi + 29).Trim)
                        ditit *= pv
                    End If
                End If
                Fase = 632
                ditit = AfrondXDec(ditit, 2)
                Fase = 633
                ditit = AfrondXDec(ditit, 2)
                ' The deduction cannot exceed Grondslag: 3000 minus 1200 leaves 1800 with InhFran
                ' 1200, while 3500 against 3000 gives InhFran 3000 and Grondslag 0.
                If Grondslag - ditit < 0 Then
                    InhFran = Grondslag
                    Grondslag = 0
                Else
                    InhFran = ditit
                    Grondslag = Grondslag - ditit
                End If
            End If

            Fase = 69
            ' InhGrondslagNa is taken before a negative Grondslag is absorbed below, and is
            ' overwritten only if the total limit applies.
            InhGrondslagNa = Grondslag + ByzGrSlag
            Fase = 70
            ' A negative Grondslag is taken from ByzGrSlag, which cannot go below 0: Grondslag
            ' −100 with ByzGrSlag 300 leaves ByzGrSlag 200 and Grondslag 0.
            If Grondslag < 0 Then
                If ByzGrSlag > 0 Then
                    ByzGrSlag = ByzGrSlag + Grondslag
                    If ByzGrSlag < 0 Then ByzGrSlag = 0
                End If
                Grondslag = 0
            End If

            Fase = 711
            Grondslag = AfrondXDec(Grondslag, 2)

            ' ditc is reused as the line's position: ditpi 50 gives (50 − 20) / 30 = 1. It indexes
            ' GrPrcum here and picks a character of Emp(95) and Emp(94) below.
            ditc = ConvertToInt32((ditpi - 20) / 30)

            If ditc < 10 Then
                FRprc = AfrondXDec(Grondslag + ByzGrSlag + GrPrcum(ditc), 2)
                ' Maxl is the last ten characters of the limit field minus those of the deduction
                ' field, each divided by 100. The check only applies when Maxl exceeds 1000.
                Dim Maxl As Double = AfrondXDec(Val(Right(WG(ditpi + 4), 10)) / 100 - Val(Right(WG(ditpi + 3), 10)) / 100, 2)
                ' Trims this period so the total with GrPrcum equals Maxl, taking from ByzGrSlag
                ' first. With Maxl 50000, GrPrcum 48000, Grondslag 3000 and ByzGrSlag 500,
                ' ByzGrSlag becomes −1000, so Grondslag ends at 2000 and ByzGrSlag at 0.
                If FRprc > Maxl And Maxl > 1000 Then
                    ByzVerm = "Max Maxl-Fran bereikt"
                    If ByzGrSlag = 0 Then
                        Grondslag = Maxl - GrPrcum(ditc)
                    Else
                        ByzGrSlag = Maxl - GrPrcum(ditc) - Grondslag
                        If ByzGrSlag < 0 Then
                            Grondslag = Grondslag + ByzGrSlag
                            ByzGrSlag = 0
                        End If
                    End If
                    If Grondslag < 0 Then
                        Grondslag = 0
                    End If
                    InhGrondslagNa = Grondslag + ByzGrSlag
                End If
            End If


            Fase = 712
            Grondslag = AfrondXDec(Grondslag, 2)
            InhGrondslagNa = AfrondXDec(InhGrondslagNa, 2)

            Fase = 72
            ' The employee amount is computed when the line's character in Emp(95) is "1" or when
            ' EmpPercDP is 0.
            If Not (Mid(Emp(95), ConvertToInt32((ditpi - 20) / 30), 1) <> "1" And EmpPercDP <> 0) Then
                Fase = 74
                ' The employee amount is stored as a negative number. EmpByz is included only when
                ' WG(ditpi + 21) is 1.
                EmpDeel = EmpPercDP * Grondslag * -1
                Fase = 76
                EmpByz = 0
                If Val(WG(ditpi + 21)) = 1 Then
                    EmpByz = EmpPercDP * ByzGrSlag * -1
                End If

                ' Grondslag and EmpDeel are scaled by DezePeriodeAfwijkendeFactor, but EmpByz is
                ' not. WgDeel below is computed from the already scaled Grondslag.
                If DezePeriodeAfwijkendeDagen Then
                    Grondslag = Math.Round(Grondslag * DezePeriodeAfwijkendeFactor, 2)
                    EmpDeel = Math.Round(EmpDeel * DezePeriodeAfwijkendeFactor, 2)
                End If

            End If

            Fase = 100


            ' The employer amount is computed only when the line's character in Emp(94) is "1".
            ' wgGrondslag and wgByzGrslag keep the bases used, and the ByzGrSlag part follows the
            ' same WG(ditpi + 21) flag.
            If Mid(Emp(94), ConvertToInt32((ditpi - 20) / 30), 1) = "1" Then
                WgDeel = WgPercDP * Grondslag
                wgGrondslag = Grondslag
                Fase = 102
                WGByz = 0
                If Val(WG(ditpi + 21)) = 1 Then
                    WGByz = WgPercDP * ByzGrSlag
                    wgByzGrslag = ByzGrSlag
                End If
                Fase = 103
            End If
        Catch faut As Exception
            ' Fase holds the last stage reached, so it shows how far the calculation got when
            ' ErPres is called.
            ErModule = "JalleToN - ModBereek - A70BerekenenPeriode"
            ErPres()
        End Try
    End Sub
End Module
