' Computes, for one employer entry of the current employee, the contribution base for this period
' on a year-to-date basis, and the employee and employer shares that follow from it. The employer
' block starts at index InhX in WG, and it is read together with the employee record Emp and the
' pay lines in SL/LK. A gross base is built from the full wage, plus fixed and variable pay when
' CheckOfPpPfzw holds. It is then added to the earlier cumulative base, capped by a prorated
' maximum, reduced by a prorated franchise and, for some codes, capped again. Earlier cumulative
' bases from GrCum are subtracted to get this period's part. The per-period arrays PtPp and TvPp
' get the current period's factors only while the averages are taken, and are restored before the
' shares are computed.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' Results are left in module state: Grondslag and wgGrondslag, EmpDeel (stored negative),
    ''' WgDeel and InhGrondslagNa.
    ''' </summary>
    Public Sub A73BerekenenCumPfzw()

        Try

            ' Fase is updated at each stage, so its value when an exception reaches the outer
            ' Catch marks the last stage entered.
            Fase = 0
            ErBnaam = ""

            Dim WgWoonWerk As Boolean = False
            Dim ditn As String = "" ' jaar_periode
            Dim AugPP As Integer = 0
            Dim WgInh As Integer
            Dim Idm, VPik, CalcGrondslag, MaxIdmP, MaxVPik, NieuwVKrech, ptPp23, TvPpCel As Double
            Dim sPP As String = ""
            Dim eindeNoodvHulp, WgNummer As Integer
            ' Day divisor used by the period types 1 and 2 below; it is replaced by 260 when
            ' CheckOfPpPfzw holds for this employer.
            Dim Ptdag As Double = Val(DagenFix(3))
            Dim VastLoon As Double = 0
            Dim VarLoon As Double = 0
            Dim RegelingloonWg As Double = 0
            Dim MaxVpToen As Double = 0
            Dim PtPcum As Double = 0
            Dim PtPPcum As Double = 0
            Dim PerNr As Integer
            Dim TvPpFcum As Double
            Dim ptcel, iv, Pp As Integer
            Dim fact2 As Double

            VOLloon = Val(Emp(57)) ' VolledigLoon is een param per Emp

            eindeNoodvHulp = ConvertToInt32(loonDagen)
            If eindeNoodvHulp <> loonDagen Then eindeNoodvHulp = eindeNoodvHulp + 1

            Fase = 2
            ' WgInh is the start index of this employer's block in WG; fields are read at fixed
            ' offsets from it (3, 4, 13, 16, 17, 23, 29).
            WgInh = InhX

            If CheckOfPpPfzw(WgInh) Then
                Ptdag = 260
            End If

            ' Arc werkitem 4594 - 2023
            Fase = 614
            WgWoonWerk = False
            ' Five codes in field 23 switch on the WgWoonWerk handling. With it, Xfact uses only
            ' TvPp, PtPcum divides by the count of non-zero periods, and the franchise comes from
            ' an age-dependent AP entry.
            If Val(WG(WgInh + 23)) = 405 Then WgWoonWerk = True ' UFC-nr = 405
            If Val(WG(WgInh + 23)) = 104 Then WgWoonWerk = True
            If Val(WG(WgInh + 23)) = 230 Then WgWoonWerk = True
            If Val(WG(WgInh + 23)) = 298 Then WgWoonWerk = True
            If Val(WG(WgInh + 23)) = 403 Then WgWoonWerk = True


            ' The full wage is scaled only for a percentage other than 0 and 100. For example, 70
            ' with VOLloon 3000 gives 2100.00, which is written to sl(18,10) and described in
            ' ByzVerm.
            If PfzwZiekProc <> 100 And PfzwZiekProc <> 0 Then
                ' Corrigeren van regelingloon
                VOLloon = AfrondXDec(VOLloon * PfzwZiekProc / 100, 2)
                sl(18, 10) = DoubleToString(VOLloon)
                ByzVerm = "Regelingloon " + PfzwZiekProc.ToString + "% = " + sl(18, 10)
            End If
            '------------------------------------------------------------------------------------------

            MaxIdmP = Val(Mid(WG(WgInh + 4), 3, 10))
            ' Both maxima are read from characters 3 to 12 of their fields; the first character of
            ' field 4 is checked later to decide whether the cap applies.
            MaxVPik = Val(Mid(WG(WgInh + 3), 3, 10))

            ' Makes sure field 16 holds at least 10 characters, filling it with a default pattern.
            If Len(WG(WgInh + 16)) < 10 Then
                WG(WgInh + 16) = "NN00000000000000000000"
            End If

            EmpPercDP = Perc1Em : WgPercDP = Perc1Wg
            EmpDeel = 0 : EmpByz = 0
            WgDeel = 0 : WGByz = 0

            WgNummer = ConvertToInt32(WG(WgInh + 17))
            If WgNummer > 10 Then WgNummer = WgNummer - 10

            ' Default base for every employer; the CheckOfPpPfzw branch below replaces it.
            Grondslag = VOLloon * Fact

            If CheckOfPpPfzw(WgInh) Then
                Fase = 42
                VastLoon = 0
                ' Fixed pay sums the amounts (column 3) of pay lines whose code is 100 to 199 and
                ' whose LK(4) entry has "T" at index 22. A line with code 112 is looked up in
                ' LK(4, 12).
                For iv = 20 To SlLaatste
                    If Val(SL(iv, 1)) >= 100 And Val(SL(iv, 1)) < 200 AndAlso LK(4, ConvertToInt32(SL(iv, 1)) - 100).Substring(22, 1) = "T" Then
                        VastLoon = VastLoon + Val(SL(iv, 3))
                    End If
                Next iv
                VastLoon = AfrondXDec(VastLoon, 2)
                If DoeWetAanpakSchijnconstructies = False Then
                    sl(18, 6) = DoubleToDecs(VastLoon, 2)
                End If
                Fase = 44
                VarLoon = 0
                For iv = 20 To SlLaatste
                    ' Variable pay takes lines flagged "J" at index 14 or 15, with an LK(7) factor
                    ' that is positive and not 1, and no "3" at position 30.
                    If Val(SL(iv, 1)) >= 100 And Val(SL(iv, 1)) < 200 AndAlso (LK(4, ConvertToInt32(SL(iv, 1)) - 100).Substring(14, 1) = "J" Or LK(4, ConvertToInt32(SL(iv, 1)) - 100).Substring(15, 1) = "J") AndAlso Val(LK(7, ConvertToInt32(SL(iv, 1)) - 100)) > 0 And Val(LK(7, ConvertToInt32(SL(iv, 1)) - 100)) <> 1 AndAlso Mid(LK(4, ConvertToInt32(SL(iv, 1)) - 100), 30, 1) <> "3" Then
                        ' For a factor above 1, only the surplus share counts. A factor of 1.5
                        ' gives fact2 0.5, so 0.5/1.5 of an amount of 300 adds 100. A factor below
                        ' 1 adds the full amount.
                        If Val(LK(7, ConvertToInt32(SL(iv, 1)) - 100)) > 1 Then
                            fact2 = Val(LK(7, ConvertToInt32(SL(iv, 1)) - 100)) - 1
                            VarLoon = VarLoon + fact2 / (fact2 + 1) * Val(SL(iv, 3))
                        ElseIf Val(LK(7, ConvertToInt32(SL(iv, 1)) - 100)) > 0 And Val(LK(7, ConvertToInt32(SL(iv, 1)) - 100)) < 1 Then
                            VarLoon = VarLoon + Val(SL(iv, 3))
                        End If
                    End If
                Next iv
                If DoeWetAanpakSchijnconstructies = False Then
                    sl(18, 7) = DoubleToDecs(VarLoon, 2)
                End If
                Fase = 461
                RegelingloonWg = VOLloon + (VastLoon + VarLoon) / Fact
                Fase = 46
                ' The full wage is scaled by Fact and the part-time factors, while fixed and
                ' variable pay are added unscaled. VOLloon 3000, Fact 1, PTfactDP 0.8, TVfactDP 1,
                ' VastLoon 200 and VarLoon 100 give 2700.00.
                Grondslag = VOLloon * Fact * PTfactDP * TVfactDP + VastLoon + VarLoon
                Grondslag = AfrondXDec(Grondslag, 2) ' hier !
            End If


            Fase = 3124

            Try
                ' The digits of field 29 are appended to "1." to form the multiplier, so "25"
                ' gives 1.25 and "5" gives 1.5. An exception in this block leaves Grondslag as it
                ' was, and processing goes on.
                If Val(WG(WgInh + 29)) > 0 Then
                    Dim ToeslagFact As Double = Val("1." + WG(WgInh + 29).Trim)
                    Grondslag = Grondslag * ToeslagFact
                    Grondslag = AfrondXDec(Grondslag, 2)
                End If

            Catch ex As Exception
            End Try


            Fase = 35

            ' The rounded base before capping is stored and passed to GrondslagVOORnaarSL16 only
            ' while DoeWetAanpakSchijnconstructies is False.
            If DoeWetAanpakSchijnconstructies = False Then
                InhGrondslagVoor = AfrondXDec(Grondslag, 2)
                GrondslagVOORnaarSL16(Grondslag, WgInh)
            End If

            Fase = 40


            ' Blocks are 30 entries wide starting at 20, so WgInh 80 gives employer 2.
            WgNummer = ConvertToInt32((WgInh - 20) / 30)


            ' The cumulative base adds this period's base to the earlier total in GrIcum, which is
            ' indexed from zero, hence WgNummer - 1.
            CalcGrondslag = Grondslag + GrIcum(WgNummer - 1)

            CalcGrondslag = AfrondXDec(CalcGrondslag, 2)


            RegelingloonWg = RegelingloonWg + GrIcum(WgNummer - 1)


            Fase = 512
            PerNr = ConvertToInt32(Periode)

            ' The current period's part-time factor is saved here and restored after the averages.
            ' PTfactDP is added only when UniekePeriode holds, so a repeated run for the same
            ' period adds nothing.
            ptPp23 = PtPp(PerNr) ' Voor geval besloten wordt om de periode toch te verlagen
            If UniekePeriode Then
                PtPp(PerNr) = PtPp(PerNr) + PTfactDP
            End If
            Fase = 52

            Fase = 53


            TvPpCel = TvPp(PerNr)

            ' TVfactDP is accumulated the same way, but the period value is capped at 1.
            If UniekePeriode Then
                TvPp(PerNr) = TvPp(PerNr) + TVfactDP
                If TvPp(PerNr) > 1 Then TvPp(PerNr) = 1
            End If

            TvPpFcum = TvPp(PerNr)


            ' Per-period weights for the caps: only TvPp for the WgWoonWerk codes in SectorPFZW,
            ' otherwise the product of PtPp and TvPp.
            If SectorPFZW = True And WgWoonWerk Then
                For Pp = 1 To PerNr
                    Xfact(Pp) = TvPp(Pp)
                Next Pp

            Else
                For Pp = 1 To PerNr
                    Xfact(Pp) = PtPp(Pp) * TvPp(Pp)
                Next Pp
            End If


            ptcel = 0 : PtPcum = 0
            ' PtPcum averages TvPp over the year so far. It divides by PerTel when the start year
            ' in Emp(14) (characters 7 to 10 of a dd/mm/yyyy date) is ditJaar, by the count of
            ' non-zero periods for WgWoonWerk, and otherwise by PerNr. TvPp 1, 1, 0.5 over PerNr 3
            ' gives 0.833.
            For Pp = 1 To PerNr
                PtPcum = PtPcum + TvPp(Pp)
                If TvPp(Pp) > 0 Then
                    ptcel = ptcel + 1
                End If
            Next Pp
            If Emp(14).Substring(6, 4) = ditJaar.ToString Then
                PtPcum = PtPcum / PerTel
            ElseIf WgWoonWerk Then
                PtPcum = PtPcum / ptcel
            Else
                PtPcum = PtPcum / PerNr
            End If


            ' PtPPcum is the same average taken over PtPp, without the non-zero count case.
            PtPPcum = 0
            For Pp = 1 To PerNr
                PtPPcum = PtPPcum + PtPp(Pp)
            Next Pp
            If Emp(14).Substring(6, 4) = ditJaar.ToString Then
                PtPPcum = PtPPcum / PerTel
            Else
                PtPPcum = PtPPcum / PerNr
            End If

            Fase = 55

            ' XFcum is the sum of the weights divided by PerTel; the guard skips the division when
            ' PerTel is zero.
            XFcum = 0
            For Pp = 1 To PerNr
                XFcum = XFcum + Xfact(Pp)
            Next Pp
            Fase = 56
            If XFcum <> 0 And PerTel <> 0 Then
                XFcum = XFcum / PerTel
            End If
            Fase = 57
            ' Restoring both arrays keeps the increments of this run from being stored in the
            ' period tables.
            PtPp(PerNr) = ptPp23
            TvPp(PerNr) = TvPpCel


            Fase = 100
            ' The maximum is prorated by the period type in Emp(90), using the formulas below. For
            ' type 0, MaxIdmP 60000, PerTel 3 and XFcum 0.9 give 60000/12*3*0.9 = 13500. A zero
            ' maximum skips capping.
            If MaxIdmP <> 0 Then
                Fase = 1020
                If Val(Emp(90)) = 0 Then
                    Fase = 1021
                    Idm = MaxIdmP / 12 * PerTel * XFcum

                    If Idm = 0 Then
                        Oude = ""
                    End If


                    ' When verjaard is set and Leeftijd equals the first two characters of field
                    ' 13, the proration uses VerjaardF with unit "Periode" times QxCum instead of
                    ' PerTel * XFcum.
                    If verjaard > 0 Then
                        If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                            Effe = WgInh
                            sPP = "Periode"
                            Idm = MaxIdmP / 12 * VerjaardF(Effe, sPP) * QxCum
                        End If
                    End If

                ElseIf Val(Emp(90)) = 1 Then
                    Fase = 1022           ' 5 dagweek
                    Idm = MaxIdmP * 5 / Ptdag * PerTel * XFcum
                    If verjaard > 0 Then
                        If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                            Effe = WgInh
                            sPP = "Periode"
                            Idm = MaxIdmP * 5 / Ptdag * VerjaardF(Effe, sPP) * QxCum
                        End If
                    End If

                ElseIf Val(Emp(90)) = 2 Then
                    Fase = 1023

                    Idm = MaxIdmP * 20 / Ptdag * PerTel * XFcum
                    If verjaard > 0 Then
                        If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                            Effe = WgInh
                            sPP = "Periode"

                            Idm = MaxIdmP * 20 / Ptdag * VerjaardF(Effe, sPP) * QxCum
                        End If
                    End If

                ElseIf Val(Emp(90)) = 3 Then
                    Fase = 1024
                    Idm = MaxIdmP / 4 * PerTel * XFcum
                    If verjaard > 0 Then
                        If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                            Effe = WgInh
                            sPP = "Periode"
                            Idm = MaxIdmP / 4 * VerjaardF(Effe, sPP) * QxCum
                        End If
                    End If

                Else
                    ' For any other type the maximum is divided by AP(7) and multiplied by the
                    ' cumulative days Cum(33,2) plus loonDagen, without XFcum.
                    Fase = 1025 ' Dag-weektabel
                    Idm = MaxIdmP / AP(7) * (Cum(33, 2) + loonDagen)
                    If verjaard > 0 Then
                        If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                            Effe = WgInh
                            sPP = "LD"
                            Idm = MaxIdmP / AP(7) * VerjaardF(Effe, sPP)
                        End If
                    End If

                End If


                Fase = 110
                Idm = AfrondXDec(Idm, 2)
                Fase = 120

                ' The cap is skipped when field 4 starts with "N" or "n", and a zero or negative
                ' maximum never lowers the base.
                If UCase(Left(WG(WgInh + 4), 1)) <> "N" Then
                    If CalcGrondslag > Idm And Idm > 0 Then
                        CalcGrondslag = Idm
                    End If
                End If
            End If


            Fase = 130
            ' The franchise is prorated with the same period-type formulas as the maximum and
            ' subtracted from the cumulative base.
            If MaxVPik <> 0 Then

                VPik = MaxVPik
                MaxVpToen = VPik

                Fase = 150
                If WgWoonWerk Then
                    ' The reference date is 1 January of ditJaar, or the start date in Emp(14)
                    ' when that falls in ditJaar after 2 January.
                    ditn = ("01/01/" + ditJaar.ToString)
                    If Val(Right(Emp(14), 4)) = ditJaar AndAlso (Left(Emp(14), 5) <> "01/01" And Left(Emp(14), 5) <> "02/01") Then
                        ditn = Emp(14)
                    End If
                    Dim nRoos As Date = ConvDatum(Emp(10))
                    Dim vRoos As Date = ConvDatum(ditn)
                    ' AugPP counts whole years between Emp(10) and the reference date. The yyyy
                    ' difference is lowered when fewer months have passed, or when the months are
                    ' equal but the day is earlier. 15/06/2005 to 01/01/2023 gives 18 years and
                    ' 211 months, so AugPP is 17.
                    Dim AantalDiff As Integer = ConvertToInt32(DateDiff("yyyy", nRoos, vRoos, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                    Dim MaandVerschil As Integer = ConvertToInt32(DateDiff("m", nRoos, vRoos, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                    AugPP = AantalDiff
                    If AugPP * 12 > MaandVerschil Then
                        AugPP = AugPP - 1
                    ElseIf AugPP * 12 = MaandVerschil AndAlso DateAndTime.Day(vRoos) < DateAndTime.Day(nRoos) Then
                        AugPP -= 1
                    End If

                    ' Ages 15 to 20 take the franchise from AP(70 - AugPP), so 17 reads AP(53).
                    If AugPP > 14 And AugPP < 21 Then
                        MaxVPik = AP(70 - AugPP)
                    End If

                    Getal = MaxVPik * PtPcum
                    ' The franchise is scaled by PtPcum, and XFcum ends at 1, so the proration
                    ' below multiplies only by PerTel.
                    XFcum = TvPpFcum : MaxVPik = MaxVPik * PtPcum : XFcum = 1
                End If

                Select Case Val(Emp(90))
                    Case 0
                        VPik = MaxVPik / 12 * PerTel * XFcum
                        If verjaard > 0 Then
                            If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                                Effe = WgInh
                                sPP = "Periode"
                                VPik = MaxVPik / 12 * VerjaardF(Effe, sPP) * QxCum
                            End If
                        End If

                    Case 1
                        Fase = 1122
                        VPik = MaxVPik * 5 / Ptdag * PerTel * XFcum
                        If verjaard > 0 Then
                            If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                                Effe = WgInh
                                sPP = "Periode"
                                VPik = MaxVPik * 5 / Ptdag * VerjaardF(Effe, sPP) * QxCum
                            End If
                        End If

                    Case 2
                        Fase = 1123
                        VPik = MaxVPik * 20 / Ptdag * PerTel * XFcum
                        If verjaard > 0 Then
                            If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                                Effe = WgInh
                                sPP = "Periode"
                                VPik = MaxVPik * 20 / Ptdag * VerjaardF(Effe, sPP) * QxCum
                            End If
                        End If

                    Case 3
                        Fase = 1124
                        VPik = MaxVPik / 4 * PerTel * XFcum
                        If verjaard > 0 Then
                            If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                                Effe = WgInh
                                sPP = "Periode"
                                VPik = MaxVPik / 4 * VerjaardF(Effe, sPP) * QxCum
                            End If
                        End If


                    ' Here MaxVPik is a per-day amount times the cumulative days. If VerjaardF
                    ' returns 0, only the days of this period (loonDagen) are used.
                    Case Else
                        Fase = 1125
                        VPik = (Cum(33, 2) + loonDagen) * MaxVPik * XFcum
                        If verjaard > 0 Then
                            If Leeftijd = Val(Left(WG(WgInh + 13), 2)) Then
                                Effe = WgInh
                                sPP = "LD"
                                NieuwVKrech = VerjaardF(Effe, sPP)
                                If NieuwVKrech <> 0 Then
                                    VPik = MaxVPik * NieuwVKrech * QxCum
                                Else
                                    VPik = MaxVPik * loonDagen * XFcum
                                End If
                            End If
                        End If
                End Select

                Fase = 632
                ' For code 54 the franchise gets the same field-29 multiplier as the base at the
                ' surcharge step.
                If Val(WG(WgInh + 23)) = 54 AndAlso Val(WG(WgInh + 29)) > 0 Then
                    VPik = VPik * Val("1." + WG(WgInh + 29).Trim)
                End If

                VPik = AfrondXDec(VPik, 2)
                Fase = 170
                ' The base never goes below zero after the franchise.
                CalcGrondslag = CalcGrondslag - VPik
                If CalcGrondslag < 0 Then CalcGrondslag = 0
                CalcGrondslag = AfrondXDec(CalcGrondslag, 2)
            End If

            Fase = 1111
            ' For these codes a further ceiling applies only when ditHalfjaar stays True. Each
            ' check below can switch it off: a start in ditJaar after January, insurance-duty code
            ' 4 or 5, Dmid or Dmud2, a non-empty sl(16,1), or a zero sl(15,2).
            Select Case ConvertToInt32(WG(WgInh + 23))
                Case 404, 402, 103, 226, 228, 297
                    Fase = 1112
                    Dim ditHalfjaar As Boolean = True
                    If Emp(14).Substring(6, 4) = ditJaar.ToString AndAlso Val(Emp(14).Substring(3, 2)) > 1 Then
                        ditHalfjaar = False
                    End If
                    Fase = 1113
                    If Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Or Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5 Then
                        ditHalfjaar = False
                    End If

                    Fase = 1114
                    If Dmid Then ditHalfjaar = False
                    Fase = 1115
                    If sl(16, 1).Trim <> "" Then    'Verzuimgeval?
                        ditHalfjaar = False
                    End If
                    If Dmud2 Then ditHalfjaar = False
                    If Val(sl(15, 2)) = 0 Then ditHalfjaar = False

                    Fase = 1116
                    If ditHalfjaar Then
                        Fase = 1117
                        ' r1 uses the TvPp average and r2 the weighted XFcum. MaxIdmP 60000,
                        ' MaxVPik 15000, PtPcum 1, Fact 1 and PerTel 3 give 135000 for r1.
                        Dim r1 As Double = AfrondXDec(((MaxIdmP - MaxVPik) * PtPcum * Fact * PerTel), 2)
                        Dim r2 As Double = AfrondXDec((MaxIdmP - MaxVPik) * XFcum * Fact * PerTel, 2)
                        Dim r3 As Double = AfrondXDec(((VOLloon * PtPPcum + (VastLoon + Cum(39, 5) + VarLoon + Cum(39, 6)) / Fact - MaxVpToen * PtPPcum) * PtPcum * Fact * PerTel), 2)
                        Fase = 1121
                        ' Whichever of r1 and r2 is lower ends as the base, floored at zero, and a
                        ' marker string naming that case is written to sl(18,11).
                        If r1 < CalcGrondslag Then
                            CalcGrondslag = r1
                            If CalcGrondslag < 0 Then CalcGrondslag = 0
                            ByzVerm = "WitteveenA" : sl(18, 11) = ByzVerm
                        End If

                        Fase = 1124
                        If r2 < CalcGrondslag Then
                            CalcGrondslag = r2
                            If CalcGrondslag < 0 Then CalcGrondslag = 0
                            ByzVerm = "WitteveenB" : sl(18, 11) = ByzVerm
                        End If

                        Oude = EmpNr.ToString

                    End If

            End Select


            Fase = 1131
            ' Outputs are cleared first, so a failure below leaves them at zero instead of at
            ' values from an earlier call.
            Grondslag = 0 : ByzGrSlag = 0 : wgGrondslag = 0 : wgByzGrslag = 0
            Fase = 200
            WgNummer = ConvertToInt32((WgInh - 20) / 30)
            If WgNummer = 5 Then
                Oude = "k"
            End If

            ' Subtracting what earlier periods already settled gives this period's part. A
            ' cumulative 9000 with GrCum(n,1) 6000 and GrCum(n,3) 0 leaves 3000. The employee uses
            ' columns 1 and 3, the employer columns 2 and 4.
            GrondslagPemp = CalcGrondslag - GrCum(WgNummer, 1) - GrCum(WgNummer, 3)
            GrondslagPwg = CalcGrondslag - GrCum(WgNummer, 2) - GrCum(WgNummer, 4)
            GrondslagPemp = AfrondXDec(GrondslagPemp, 2)
            GrondslagPwg = AfrondXDec(GrondslagPwg, 2)

            Grondslag = GrondslagPemp : wgGrondslag = GrondslagPwg : InhGrondslagNa = GrondslagPwg
            Fase = 280
            ' The employee share is computed only when Emp(95) has "1" at the position of this
            ' employer's number.
            If Mid(Emp(95), ConvertToInt32((WgInh - 20) / 30), 1) = "1" Then
                Fase = 284                  ' Percentage berekeningswijze
                EmpDeel = EmpPercDP * GrondslagPemp

                ' The period-specific day factor scales the employee figures only when
                ' CheckOfPpPfzw does not hold.
                If DezePeriodeAfwijkendeDagen AndAlso Not CheckOfPpPfzw(WgInh) Then
                    Grondslag = Math.Round(Grondslag * DezePeriodeAfwijkendeFactor, 2)
                    EmpDeel = Math.Round(EmpDeel * DezePeriodeAfwijkendeFactor, 2)
                End If

                Fase = 2841
                Fase = 2842
                ' The employee share is stored as a negative amount, while the employer share
                ' below keeps its sign.
                EmpDeel *= -1
                If EmpByz <> 0 Then EmpByz *= -1
                If Math.Abs(EmpDeel) <= 0.01 And EmpByz <> 0 Then
                    ' Grens voor afrondingsverschillen
                    ByzGrSlag = GrondslagPemp
                    EmpDeel = 0
                End If
            End If

            Fase = 290
            ' The employer share follows the same per-employer flag, taken from Emp(94).
            If Mid(Emp(94), ConvertToInt32((WgInh - 20) / 30), 1) = "1" Then
                Fase = 300                                ' Percentage berekeningswijze
                WgDeel = WgPercDP * GrondslagPwg
                WgDeel = AfrondXDec(WgDeel, 2)

                ' For the employer, the day factor applies whenever DezePeriodeAfwijkendeDagen
                ' holds, regardless of CheckOfPpPfzw.
                If DezePeriodeAfwijkendeDagen Then
                    wgGrondslag = Math.Round(wgGrondslag * DezePeriodeAfwijkendeFactor, 2)
                    WgDeel = Math.Round(WgDeel * DezePeriodeAfwijkendeFactor, 2)
                End If

                If WgDeel = 0 And WGByz <> 0 Then
                    ' Grens voor afrondingsverschillen
                    wgByzGrslag = GrondslagPwg
                End If
            End If


        Catch ex As Exception


            ' The module and method name are set before ErPres runs, alongside the Fase value
            ' reached.
            ErModule = "JalleToN - ModBereek - A73BerekenenCumPFZW"
            ErPres()
        End Try
    End Sub

End Module
