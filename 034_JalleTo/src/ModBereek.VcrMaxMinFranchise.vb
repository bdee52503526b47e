' Turns three configured amounts of one scheme block (a maximum, a minimum and a franchise) into
' amounts for the current pay period. The block sits in the shared WG array at base index X. Each
' amount is scaled according to the part-time system in Deeltijdsysteem and to the unit letter in
' front of the amount. The results go into the shared VcrMaxGrsl, VcrMinGrsl and VcrFran, with
' MaxGrsl, Fran and Getal as intermediates. The calculation reads module state (Fact, CumTvFact,
' Jaardagen, Jaaruren, PsHUpt, verjaard, Leeftijd, QxCum, Cum, SL, AP), so that state must already
' be filled for the current employee and period before this is called.
Imports LogiSal.CustomControls.LsGrid
Imports SelnoDor.GeneralFunctions
Imports JalleTo.JalleToBas
Imports JalleTo.Lonen
Imports System.Data.OleDb

Partial Module ModBereek

    ''' <summary>
    ''' Reads WG(X+4) for the maximum, WG(X+16) for the minimum, WG(X+3) for the franchise, WG(X+13)
    ''' for the age that triggers the VerjaardF override, and WG(X+11) and WG(X+26) in the fallback
    ''' system. cvPtFact is multiplied into most of the normal, non-override formulas. Fase is a
    ''' shared progress marker that is updated before each block, so it holds the last stage reached
    ''' if an exception is caught.
    ''' </summary>
    Public Sub BerekenMaxMinFranVoorVCR(ByVal X As Integer,
                                           ByVal cvPtFact As Double)
        Try
            Fase = 512
            Dim WerkbareSVDagenHuidig As Double
            ' WerkbareSVDagenHuidig is only filled here; otherwise it stays 0. Only the "C"
            ' branches and the furniture and wood-trade "J" branches under "D" use it, and those
            ' conditions are all covered by this test.
            If Deeltijdsysteem = "C" Or SectorMeubel Or SectorHouthandel Or SectorID = "053" Then
                WerkbareSVDagenHuidig = BepaalWerkbareSVdagenVanafEersteWerkdag(X)
            End If

            Fase = 1
            Dim LFTW As Double
            ' The fourth character of WG(43) (zero-based index 3) picks the cap. "2" gives 260,
            ' "1" takes AP(7), and anything else gives 261. If WG(43) is shorter than four
            ' characters, Substring throws and control passes to the Catch.
            If WG(43).Substring(3, 1) = "2" Then
                LFTW = 260
            ElseIf WG(43).Substring(3, 1) = "1" Then
                LFTW = AP(7)
            Else
                LFTW = 261
            End If

            'Bepalen gemiddeld loon en normaal werkbare sv dagen
            Fase = 2
            ' The divisor is the cumulative Cum(33, 2) plus the numeric value of SL(3, 3). Val
            ' turns non-numeric text into 0, so a blank SL entry adds nothing.
            Dim VerdelerVoorGemLoon As Double = Cum(33, 2) + Val(SL(3, 3))
            'Tellers naar beneden beperken tot 260 tijdens de correctie periode
            If VerdelerVoorGemLoon > LFTW And LFTW <> 0 Then
                VerdelerVoorGemLoon = LFTW
            End If

            Fase = 3

            Dim MinGrsl As Double

            ' Mid(…, 3, 10) skips the two-character prefix, whose first letter is the unit code,
            ' and parses up to ten characters. For example, "J 0000012345" yields 12345.
            Dim MaxVcr As Double = Val(Mid(WG(X + 4), 3, 10))
            Dim FraVcr As Double = Val(Mid(WG(X + 3), 3, 10))
            ' A short minimum field is overwritten in the shared WG array with a default "NN…"
            ' value. This keeps the Mid and Left calls below from working on too little text, and
            ' its leading "N" switches the minimum off at the check further down.
            If Len(WG(X + 16)) < 10 Then
                WG(X + 16) = "NN00000000000000000000"
            End If
            Dim MinVcr As Double = Val(Mid(WG(X + 16), 3, 10))

            'MAXIMUM deel
            Fase = 5

            ' The maximum is only computed for a positive amount, whereas the minimum and
            ' franchise test for non-zero. The first letter of each amount field chooses the
            ' scaling: "D" multiplies by a day count, "U" by an hour count, and "J" uses the
            ' amount directly or divides it by Jaardagen. Any other letter assigns nothing, so
            ' MaxGrsl keeps the value it already had.
            If MaxVcr > 0 Then
                If Deeltijdsysteem = "P" Then
                    Fase = 103
                    '*** MAXIMUM DAGLOON DEELTIJD "P" ***
                    If UCase(Left(WG(X + 4), 1)) = "D" Then
                        'MAXIMUM VOOR MAAND
                        MaxGrsl = AfrondXDec(MaxVcr * Jaardagen * Fact * cvPtFact * CumTvFact, 2)
                        ' When verjaard is positive and Leeftijd equals the first two digits of
                        ' WG(X+13), VerjaardF(X, "Periode") × QxCum replaces cvPtFact × CumTvFact.
                        ' This override result is not passed through AfrondXDec.
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * Jaardagen * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "J" Then
                        ' A "J" amount is used as is, without a day or hour factor. For example,
                        ' 12000 × Fact 0.0833 × 1 × 1 gives 999.60 after rounding to two decimals.
                        MaxGrsl = AfrondXDec(MaxVcr * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "U" Then
                        ' "U" converts via Jaaruren. For example, 15 × 2080 × 0.0833 = 2598.96
                        ' when both factors are 1.
                        MaxGrsl = AfrondXDec(MaxVcr * Jaaruren * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * Jaaruren * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    End If

                ElseIf Deeltijdsysteem = "D" Then
                    Fase = 104
                    ' Under "D", per-day amounts are scaled by the capped divisor. For example, a
                    ' daily maximum of 50 × 260 gives 13000.00.
                    Fase = 105
                    'MAXIMUM VOOR DAG

                    If UCase(Left(WG(X + 4), 1)) = "D" Then
                        'MAXIMUM VOOR MAAND
                        MaxGrsl = AfrondXDec(MaxVcr * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            ' The override uses VerjaardF(X, "LD") in place of the divisor.
                            MaxGrsl = MaxVcr * VerjaardF(X, "LD")
                        End If

                    ElseIf UCase(Left(WG(X + 4), 1)) = "J" Then
                        ' Furniture and wood trade scale a yearly amount by the workable SV days
                        ' and cvPtFact. Other sectors use the capped divisor, for example 26000 /
                        ' 260 × 250 = 25000.00.
                        If SectorMeubel Or SectorHouthandel Then
                            MaxGrsl = AfrondXDec(MaxVcr / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        Else
                            MaxGrsl = AfrondXDec(MaxVcr / Jaardagen * VerdelerVoorGemLoon, 2)
                        End If
                        If verjaard > 0 And
                       Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr / Jaardagen * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "U" Then
                        ' An hourly amount is first turned into a daily amount as × Jaaruren /
                        ' Jaardagen, then multiplied by the divisor.
                        MaxGrsl = AfrondXDec(MaxVcr * Jaaruren / Jaardagen * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * Jaaruren / Jaardagen * VerjaardF(X, "LD")
                        End If
                    End If

                ElseIf Deeltijdsysteem = "U" Then
                    ' Under "U", every unit is brought to an hourly rate and multiplied by PsHUpt.
                    ' For example, a daily 100 with Jaardagen 260 and Jaaruren 2080 gives 12.5 per
                    ' hour, and × 160 gives 2000.00.
                    Fase = 106
                    '*** MAXIMUM URENLOON DEELTIJDS SYSTEEM "U" ***
                    If UCase(Left(WG(X + 4), 1)) = "D" Then
                        'MAXIMUM VOOR MAAND
                        MaxGrsl = AfrondXDec(MaxVcr * Jaardagen / Jaaruren * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            ' The hourly override replaces PsHUpt with VerjaardF(X, "U2").
                            MaxGrsl = MaxVcr * Jaardagen / Jaaruren * VerjaardF(X, "U2")
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "J" Then
                        MaxGrsl = AfrondXDec(MaxVcr / Jaaruren * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr / Jaaruren * VerjaardF(X, "U2")
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "U" Then
                        MaxGrsl = AfrondXDec(MaxVcr * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * VerjaardF(X, "U2")
                        End If

                    End If

                ElseIf Deeltijdsysteem = "C" Then
                    ' Under "C", the current workable SV days and cvPtFact take the place of the
                    ' divisor used under "D".
                    Fase = 107
                    '*** MAXIMUM CONTINU ***
                    If UCase(Left(WG(X + 4), 1)) = "D" Then
                        'MAXIMUM VOOR MAAND
                        MaxGrsl = AfrondXDec(MaxVcr * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "J" Then
                        MaxGrsl = AfrondXDec(MaxVcr / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr / Jaardagen * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "U" Then
                        MaxGrsl = AfrondXDec(MaxVcr * Jaaruren / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * Jaaruren / Jaardagen * VerjaardF(X, "LD")
                        End If
                    End If
                Else
                    ' This fallback covers every other Deeltijdsysteem value. Its "D" override
                    ' depends on WG(X+26), not on verjaard.
                    Fase = 108

                    '*** MAXIMUM LOON DEELTIJDSYSTEEM "A" ***

                    If UCase(Left(WG(X + 4), 1)) = "D" Then

                        'Maximum voor maand op basis van verzekerbaar dagloon

                        MaxGrsl = AfrondXDec(MaxVcr * VerdelerVoorGemLoon, 2)
                        ' A WG(X+26) value longer than five characters that does not start with
                        ' "00" triggers the VerjaardF(X, "LD") amount, unrounded.
                        If WG(X + 26).Length > 5 AndAlso WG(X + 26).Substring(0, 2) <> "00" Then
                            MaxGrsl = MaxVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 4), 1)) = "J" Then

                        ' cvPtFact is only applied when WG(X+11) holds a non-zero number. With a
                        ' blank or zero WG(X+11), the yearly maximum is taken at full factor.
                        If Val(WG(X + 11)) = 0 Then
                            MaxGrsl = AfrondXDec(MaxVcr * Fact * CumTvFact, 2)
                        Else
                            MaxGrsl = AfrondXDec(MaxVcr * Fact * CumTvFact * cvPtFact, 2)
                        End If
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                        ' A start date in WG(X+26) prorates the yearly maximum. This runs after
                        ' the verjaard override and replaces whatever that produced.
                        If WG(X + 26).Length > 5 AndAlso WG(X + 26).Substring(0, 2) <> "00" Then
                            ' The first five characters are read as day/month and combined with
                            ' the current year.
                            Dim BeginDatum As String = WG(X + 26).Substring(0, 5) & "/" & ditJaar.ToString
                            Dim EindeJaar As String = "31/12/" & ditJaar.ToString
                            ' Both day counts use the same seven weekday flags, so their ratio is
                            ' consistent. For example, if the calls return 31 and 365, a maximum
                            ' of 36500 becomes 3100.
                            Dim DagenVanafBegin As Double = BepaalDagenInEenTijdvak(ConvDatum(BeginDatum), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 1, 1)
                            Dim DagenInJaar As Double = BepaalDagenInEenTijdvak(ConvDatum("01/01/" & ditJaar.ToString), ConvDatum(EindeJaar), 1, 1, 1, 1, 1, 1, 1)
                            MaxGrsl = MaxVcr * (DagenVanafBegin / DagenInJaar)
                        End If


                    ElseIf UCase(Left(WG(X + 4), 1)) = "U" Then
                        ' This has the same hourly form as the "U" system: the amount × PsHUpt.
                        MaxGrsl = AfrondXDec(MaxVcr * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MaxGrsl = MaxVcr * VerjaardF(X, "U2")
                        End If

                    End If

                End If
                ' MaxGrsl is copied out here. With no positive maximum, the result is forced to 0
                ' and MaxGrsl is left untouched.
                VcrMaxGrsl = MaxGrsl
            Else
                VcrMaxGrsl = 0
            End If

            'MINIMUM DEEL

            Fase = 160
            ' Unlike MaxGrsl, the minimum starts from 0 on each call, so an unmatched unit letter
            ' yields a minimum of 0.
            MinGrsl = 0

            ' A minimum needs a non-zero amount and a unit letter other than "N". This includes
            ' the default written above for short fields.
            If MinVcr <> 0 And Not UCase(Left(WG(X + 16), 1)) = "N" Then
                Fase = 161
                ' The minimum branches mirror the maximum formulas per system and unit, with
                ' MinVcr in place of MaxVcr.
                If Deeltijdsysteem = "P" Then
                    'MINIMUM VOOR MAAND
                    If UCase(Left(WG(X + 16), 1)) = "D" Then
                        ' For example, 40 × 260 × 0.0833 × 1 × 1 gives 866.32.
                        MinGrsl = AfrondXDec(MinVcr * Jaardagen * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Jaardagen * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "J" Then
                        MinGrsl = AfrondXDec(MinVcr * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "U" Then
                        MinGrsl = AfrondXDec(MinVcr * Jaaruren * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Jaaruren * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    End If

                ElseIf Deeltijdsysteem = "D" Then
                    Fase = 165
                    'MINIMUM VOOR DAG
                    If UCase(Left(WG(X + 16), 1)) = "D" Then
                        ' This matches the "D"-system maximum: the daily minimum times the capped
                        ' divisor.
                        MinGrsl = AfrondXDec(MinVcr * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "J" Then
                        ' Unlike the maximum, the yearly minimum under "D" has no furniture or
                        ' wood-trade exception and always uses the divisor.
                        MinGrsl = AfrondXDec(MinVcr / Jaardagen * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr / Jaardagen * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "U" Then
                        MinGrsl = AfrondXDec(MinVcr * Jaaruren / Jaardagen * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Jaaruren / Jaardagen * VerjaardF(X, "LD")
                        End If
                    End If

                ElseIf Deeltijdsysteem = "U" Then
                    ' The hourly conversions for the minimum are the same as for the maximum under
                    ' "U".
                    Fase = 163
                    '*** MINIMUM URENLOON DEELTIJDS SYSTEEM "U" ***
                    If UCase(Left(WG(X + 16), 1)) = "D" Then
                        'MINIMUM VOOR MAAND
                        MinGrsl = AfrondXDec(MinVcr * Jaardagen / Jaaruren * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Jaardagen / Jaaruren * VerjaardF(X, "U2")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "J" Then
                        MinGrsl = AfrondXDec(MinVcr / Jaaruren * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr / Jaaruren * VerjaardF(X, "U2")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "U" Then
                        MinGrsl = AfrondXDec(MinVcr * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * VerjaardF(X, "U2")
                        End If
                    End If


                ElseIf Deeltijdsysteem = "C" Then
                    ' Under "C", the minimum follows the continuous formulas, using the workable
                    ' SV days and cvPtFact.
                    Fase = 107
                    '*** MINIMUM CONTINU ###
                    If UCase(Left(WG(X + 16), 1)) = "D" Then
                        'MINIMUM VOOR MAAND
                        MinGrsl = AfrondXDec(MinVcr * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "J" Then
                        MinGrsl = AfrondXDec(MinVcr / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr / Jaardagen * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "U" Then
                        MinGrsl = AfrondXDec(MinVcr * Jaaruren / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Jaaruren / Jaardagen * VerjaardF(X, "LD")
                        End If
                    End If
                Else
                    ' The fallback minimum differs from the fallback maximum. "J" always applies
                    ' cvPtFact, and there is no WG(X+26) override or proration.
                    Fase = 164
                    'Beresyst KLOSD Weekloon
                    '*** MINIMUM GARANTIELOON ###
                    If UCase(Left(WG(X + 16), 1)) = "D" Then

                        'Minimum voor maand op basis van verzekerbaar dagloon

                        MinGrsl = AfrondXDec(MinVcr * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 16), 1)) = "J" Then

                        ' Unconditional part-time scaling: for example, 12000 × 0.0833 × 1 × 0.5 =
                        ' 499.80.
                        MinGrsl = AfrondXDec(MinVcr * Fact * CumTvFact * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * Fact * VerjaardF(X, "Periode") * QxCum
                        End If

                    ElseIf UCase(Left(WG(X + 16), 1)) = "U" Then
                        MinGrsl = AfrondXDec(MinVcr * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            MinGrsl = MinVcr * VerjaardF(X, "U2")
                        End If
                    End If
                End If
                ' The minimum is published here, or 0 when it is disabled.
                VcrMinGrsl = MinGrsl
            Else
                VcrMinGrsl = 0
            End If

            Fase = 130

            ' The franchise follows the same system and unit structure, with FraVcr and the unit
            ' letter from WG(X+3). Fran is shared and is not reset, so an unmatched letter leaves
            ' the previous value.
            If FraVcr <> 0 Then
                Fase = 169
                If Deeltijdsysteem = "P" Then
                    Fase = 171
                    '*** FRANCHISE DAGLOON DEELTIJD "P" ***
                    If UCase(Left(WG(X + 3), 1)) = "D" Then
                        'FRANCHISE VOOR MAAND
                        Fran = AfrondXDec(FraVcr * Jaardagen * Fact * cvPtFact * CumTvFact, 2)

                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * Jaardagen * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                    ElseIf UCase(Left(WG(X + 3), 1)) = "J" Then
                        ' In the "P"/"J" case, Getal receives the final franchise after the
                        ' override check, whether or not the override applied.
                        Fran = AfrondXDec(FraVcr * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            VerjaardF(X, "Periode")
                            Fran = FraVcr * Fact * VerjaardF(X, "Periode") * QxCum
                        End If
                        Getal = Fran
                    ElseIf UCase(Left(WG(X + 3), 1)) = "U" Then
                        Fran = AfrondXDec(FraVcr * Jaaruren * Fact * cvPtFact * CumTvFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * Jaaruren * Fact * VerjaardF(X, "Periode") * QxCum
                            ' In the "P"/"U" case, Getal is only set when the override applies.
                            Getal = Fran
                        End If
                    End If

                ElseIf Deeltijdsysteem = "D" Then
                    Fase = 175
                    'FRANCHISE VOOR DAG
                    If UCase(Left(WG(X + 3), 1)) = "D" Then
                        Fran = AfrondXDec(FraVcr * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 3), 1)) = "J" Then
                        ' The sector exception for yearly amounts matches the one in the maximum
                        ' part.
                        If SectorMeubel Or SectorHouthandel Then
                            Fran = AfrondXDec(FraVcr / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        Else
                            Fran = AfrondXDec(FraVcr / Jaardagen * VerdelerVoorGemLoon, 2)
                        End If
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr / Jaardagen * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 3), 1)) = "U" Then
                        Fran = AfrondXDec(FraVcr * Jaaruren / Jaardagen * VerdelerVoorGemLoon, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * Jaaruren / Jaardagen * VerjaardF(X, "LD")
                        End If
                    End If

                ElseIf Deeltijdsysteem = "U" Then
                    Fase = 173
                    '*** FRANCHISE DEELTIJDS SYSTEEM "U" ***
                    If UCase(Left(WG(X + 3), 1)) = "D" Then
                        'FRANCHISE VOOR MAAND
                        Fran = AfrondXDec(FraVcr * Jaardagen / Jaaruren * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * Jaardagen / Jaaruren * VerjaardF(X, "U2")
                        End If
                    ElseIf UCase(Left(WG(X + 3), 1)) = "J" Then
                        Fran = AfrondXDec(FraVcr / Jaaruren * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr / Jaaruren * VerjaardF(X, "U2")
                        End If
                    ElseIf UCase(Left(WG(X + 3), 1)) = "U" Then
                        ' The hourly franchise under "U" has an extra condition: the override is
                        ' skipped when Emp(90) equals 2.
                        Fran = AfrondXDec(FraVcr * PsHUpt, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) And Val(Emp(90)) <> 2 Then
                            Fran = FraVcr * VerjaardF(X, "U2")
                        End If
                    End If

                ElseIf Deeltijdsysteem = "C" Then
                    Fase = 174
                    '*** FRANCHISE CONTINU ###
                    If UCase(Left(WG(X + 3), 1)) = "D" Then
                        'FRANCHISE VOOR MAAND
                        Fran = AfrondXDec(FraVcr * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * VerjaardF(X, "LD")
                        End If
                    ElseIf UCase(Left(WG(X + 3), 1)) = "J" Then
                        Fran = AfrondXDec(FraVcr / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr / Jaardagen * VerjaardF(X, "LD")
                        End If

                    ElseIf UCase(Left(WG(X + 3), 1)) = "U" Then
                        Fran = AfrondXDec(FraVcr * Jaaruren / Jaardagen * WerkbareSVDagenHuidig * cvPtFact, 2)
                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * Jaaruren / Jaardagen * VerjaardF(X, "LD")
                        End If
                    End If
                Else
                    Fase = 176
                    'Beresyst KLOSD Weekloon
                    '*** FRANCHISE GARANTIELOON ###
                    If UCase(Left(WG(X + 3), 1)) = "D" Then

                        ' The fallback franchise has no WG(X+26) proration, unlike the fallback
                        ' maximum.
                        Fran = AfrondXDec(FraVcr * VerdelerVoorGemLoon, 2)

                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * VerjaardF(X, "LD")
                        End If
                        '*** JAARBEDRAG OMZETTEN IN 1 MAAND BEDRAG ***

                    ElseIf UCase(Left(WG(X + 3), 1)) = "J" Then
                        ' The yearly fallback franchise always includes cvPtFact, as the fallback
                        ' minimum does.
                        Fran = AfrondXDec(FraVcr * Fact * CumTvFact * cvPtFact, 2)

                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * Fact * VerjaardF(X, "Periode") * QxCum
                        End If

                    ElseIf UCase(Left(WG(X + 3), 1)) = "U" Then

                        Fran = AfrondXDec(FraVcr * PsHUpt, 2)

                        If verjaard > 0 And
                        Leeftijd = Val(Left(WG(X + 13), 2)) Then
                            Fran = FraVcr * VerjaardF(X, "U2")
                        End If
                    End If
                End If
                ' The franchise is published here, or 0 when FraVcr is 0.
                VcrFran = Fran
            Else
                VcrFran = 0
            End If

        Catch myException As Exception
            ' Any exception is caught here and is not rethrown. ErModule names this routine before
            ' ErPres runs. Outputs assigned before the failure keep their new values, and the
            ' remaining ones keep their old ones.
            ErModule = "JalleToN - ModBereek - BerekenMaxMinFranVoorVCR"
            ErPres()
        End Try
    End Sub

End Module
