' Works out the LH amount for one pay period and appends it, plus the separate LHbyz amount, as
' result rows to the shared SL grid. LHWijzigTabel picks one of three LP tables by the date in
' SL(1,3) and then runs LHberekenen. That routine either applies a flat percentage, or annualises
' the period base TABL into JL, takes a bracket amount from BerekenLBPHzonderKort, subtracts the
' Ahk, Ouk and Ark credits and scales the result back to the period with Fact. The module-level
' fields carry these intermediate values between routines, so LHberekenen must set Inwoner, Lgrens
' and JL before the helpers run. It must also reset the credits itself, because
' BerekenAlgHefKorting and BerekenOuderenkorting return without touching them when LHkorting is 0.
' LeesByzPerc2019 loads a semicolon file into BpBp, and BepaalTabelBB copies one block of it into
' TabelBB.
Option Explicit On
Option Strict On
#Region "Imports"
Imports SelnoDor.GeneralFunctions

#End Region

Module Module1
    ''' <summary>
    ''' Keeps the real Fact while the per-day recalculation in LHberekenen replaces it with 1/260;
    ''' the second Fout block copies it back.
    ''' </summary>
    Dim TempFact As Double
    Dim LH As Double
    Dim LBPH As Double
    Dim TABL As Double
    ''' <summary>
    ''' Annualised base: TABL times the AP entry for the period, or the student or per-day variant.
    ''' BerekenLBPHzonderKort and all three credit routines read it, so LHberekenen must set it
    ''' before calling them.
    ''' </summary>
    Dim JL As Double
    ''' <summary>
    ''' Copied from LP(7) in LHberekenen before any credit routine runs; BerekenAlgHefKorting grants
    ''' Ahk only while JL is below this value.
    ''' </summary>
    Dim Lgrens As Double
    ''' <summary>
    ''' A, B and c hold the chosen tier's values for the formula (JL - A) * (B / 100) + c. A1 to A3
    ''' are also compared with JL to pick the tier, and B3 is the rate applied above AP(72).
    ''' </summary>
    Dim A As Double
    Dim A1 As Double
    Dim A2 As Double
    Dim A3 As Double
    Dim B As Double
    Dim B1 As Double
    Dim B2 As Double
    Dim B3 As Double
    Dim c As Double
    Dim C1 As Double
    Dim C2 As Double
    Dim C3 As Double
    ''' <summary>
    ''' Amount for the separate "411" row: ByzP percent of SL(8,5). ByzCatMaxCheck and the
    ''' levensloop step can reduce it, and it is truncated to cents and negated before it is
    ''' written.
    ''' </summary>
    Dim LHbyz As Double
    ''' <summary>
    ''' Cap set by ByzCatMaxCheck for the herleiding codes "ag", "ek" and "fl"; a value of 0 means
    ''' no cap is applied.
    ''' </summary>
    Dim MaxLHB As Double
    ''' <summary>
    ''' Percentage written to column 4 of the "410" row. It stays 0 on the bracket path, so that
    ''' column is left empty there.
    ''' </summary>
    Dim SavePerc As Double
    ''' <summary>
    ''' Residence code. It comes from Emp(69) and is overridden to 3 when Emp(7) starts with "BE"
    ''' and to 4 for "SR" or "AW". The credit routines test the values 0 to 4, and any other value
    ''' falls through their tables.
    ''' </summary>
    Dim Inwoner As Integer = 0

    ''' <summary>
    ''' Ahk, Ark and Ouk hold yearly credit amounts. LHberekenen resets them to 0, and each credit
    ''' routine may overwrite its own one. When LHberekenen subtracts them it lowers each one to
    ''' whatever LH remained, so the stored values are the amounts actually used. Aok is only ever
    ''' reset to 0.
    ''' </summary>
    Dim Ahk As Double          '   Ver 8.3, 2014
    Dim Ark As Double          '   Ver 8.3, 2014
    Dim Ouk As Double          '   Ver 8.3, 2014
    Dim Aok As Double          '   Ver 8.3, 2014
    ''' <summary>
    ''' Picks the active LP table. DateDiff("d", BegMnd, SL(1,3)) is negative when SL(1,3) lies
    ''' before BegMnd. A date before the "01/04/" date of ditJaar gives TabTV 0 (lpA), one before
    ''' the "01/07/" date gives 1 (lpB), and any later date gives 2 (lpC). Only entries 1 to 100 are
    ''' copied, so other indexes of LP keep their earlier contents.
    ''' </summary>
    Sub LHWijzigTabel()

        Try
            Fase = 0
            ErBnaam = ""
            Dim BegMnd As String = ""
            Fase = 2
            BegMnd = "01/04/" + ditJaar.ToString
            If DateDiff("d", BegMnd, SL(1, 3)) < 0 Then
                TabTV = 0
            Else
                BegMnd = "01/07/" + ditJaar.ToString
                If DateDiff("d", BegMnd, SL(1, 3)) < 0 Then
                    TabTV = 1
                Else
                    TabTV = 2
                End If
            End If
            Fase = 4
            Dim i As Integer
            If TabTV = 0 Then
                For i = 1 To 100
                    LP(i) = lpA(i)
                Next
            ElseIf TabTV = 1 Then
                For i = 1 To 100
                    LP(i) = lpB(i)
                Next
            Else
                For i = 1 To 100
                    LP(i) = lpC(i)
                Next
            End If
            Fase = 5
            ' Recomputes with the newly copied LP, so the bracket bounds, rates and Lgrens come
            ' from the chosen table.
            LHberekenen()

            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - Sub LHWijzigTabel"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Main routine. It derives the period code LH1 and Fact, then leaves early for the two
    ''' exemption flags. Otherwise it takes one of four paths: the flat "220"/"221" path, which
    ''' writes its own row and exits; the flat AP(16..19) path; the flat AP(15) path; or the bracket
    ''' path with credits and the LHbyz cap. All paths except the first then run the levensloop
    ''' deduction, write the "410" row, optionally write the "411" row, and set the period label in
    ''' SL(2,3).
    ''' </summary>
    Sub LHberekenen()
        Try
            ErBnaam = ""
            Fase = 0
            Dim JHlpA As Double = 0
            Fase = 1
            LHbyz = 0
            MaxLHB = 0
            SavePerc = 0
            Ark = 0             '   Ver 8.3, 2014
            Aok = 0             '   Ver 8.3, 2014
            Ouk = 0             '   Ver 8.3, 2014
            Ahk = 0             '   Ver 8.3, 2014
            ' Same Inwoner derivation as in BepaalTabelBB. It is stored in SL(3,9) and read later
            ' by the credit routines, so it must be set before they run.
            Inwoner = ConvertToInt32(Emp(69))
            If Emp(7).Length >= 2 Then
                If Emp(7).Substring(0, 2) = "BE" Then
                    Inwoner = 3
                ElseIf Emp(7).Substring(0, 2) = "SR" Then
                    Inwoner = 4
                ElseIf Emp(7).Substring(0, 2) = "AW" Then
                    Inwoner = 4
                End If
            End If
            SL(3, 9) = Inwoner.ToString
            ErBnaam = "LHA module"
            Fase = 7

            ' The period code is the fifth character of SL(2,1). If that string is too short or
            ' the character is not numeric, the empty Catch leaves LH1 at 0, which the fallback
            ' below then replaces.
            Dim LH1 As Integer = 0
            Try
                LH1 = ConvertToInt32(SL(2, 1).Substring(4, 1))
            Catch ex As Exception
            End Try
            ' Emp(90) = 5 forces the yearly code 6 whatever SL(2,1) says.
            If Val(Emp(90)) = 5 Then
                LH1 = 6
            End If
            Fase = 9

            ' Fallback when the code from SL(2,1) is 0, 1 or above 5: Emp(90) values 0 to 5 map to
            ' codes 2, 3, 4, 1, 5 and 6. A code of 1 read from SL(2,1) is also replaced here when
            ' Emp(90) is 0 to 5. Any other Emp(90) leaves LH1 as it was, and it then reaches Case
            ' Else.
            If LH1 <= 1 Or LH1 > 5 Then
                If Val(Emp(90)) = 0 Then
                    LH1 = 2
                End If
                If Val(Emp(90)) = 1 Then
                    LH1 = 3
                End If
                If Val(Emp(90)) = 2 Then
                    LH1 = 4
                End If
                If Val(Emp(90)) = 3 Then
                    LH1 = 1
                End If
                If Val(Emp(90)) = 4 Then
                    LH1 = 5
                End If
                If Val(Emp(90)) = 5 Then
                    LH1 = 6
                End If
            End If
            Fase = 11

            ' Fact is the reciprocal of the AP entry for the period, so a yearly amount times Fact
            ' becomes the period amount. With an entry of 13, for example, Fact is 1/13. Yearly
            ' code 6 uses 1.
            Select Case LH1
                Case 1 ' kwartaal
                    Fact = 1 / AP(100)
                Case 2 ' maand
                    Fact = 1 / AP(101)
                Case 3 ' week
                    Fact = 1 / AP(103)
                Case 4 ' 4wekelijks
                    Fact = 1 / AP(102)
                Case 5 ' Dag
                    Fact = 1 / AP(104)
                Case 6 ' Jaar
                    Fact = 1
                Case Else
                    ' Only a message is shown. Fact keeps whatever value it had from before, and
                    ' the calculation carries on with it.
                    MsgBox("Ongeoorloofde waarde. Zoek op Periodiciteit")
            End Select

            Fase = 2
            ' The empty Then branch means the routine exits when either Emp(56) is 1 or, with TWK
            ' set, BW(14,3) already says "Geen loonheffing". No "410" row is written in that case.
            If Not Val(Emp(56)) = 1 And Not (TWK And BW(14, 3) = "Geen loonheffing") Then
            Else
                ByzVerm = "Geen loonheffing"
                SL(14, 3) = "Geen loonheffing"
                Exit Sub
            End If
            Fase = 3
            ' Same pattern for the sixteenth character of SL(2,7). The routine stops before any
            ' row is written.
            If Not Mid(SL(2, 7), 16, 1) = "1" And Not (TWK And BW(14, 3) = "Doorbetaald loon regeling") Then
            Else
                ByzVerm = "Doorbetaald loon regeling"
                SL(14, 3) = "Doorbetaald loon regeling"
                Exit Sub
            End If
            Fase = 4
            SavePerc = 0
            ' Lgrens must be set here, because BerekenAlgHefKorting compares JL against it later
            ' on the bracket path.
            Lgrens = LP(7)
            Fase = 6
            ' Mid is 1-based, so characters 3 to 5 of SL(2,1) are tested here. These are the same
            ' characters that Substring(2, 3) reads further down.
            If Mid(SL(2, 1), 3, 3) = "220" Or Mid(SL(2, 1), 3, 3) = "221" Then
                '
                ' Berekenen grondslagen
                '
                Fase = 8
                A60BerekenenGrondslagen()
                '
                TABL = Val(SL(6, 5)) + Val(SL(8, 5))
                TABL = AfrondXDec(TABL, 2)
                SL(6, 5) = DoubleToString(TABL)
                SL(8, 5) = ""

                Fase = 10
                '
                '   Berekenen LH B 6 1 2
                '
                SavePerc = AP(20)
                ' AP(20) is the default rate, and code "220" switches to AP(21). A negative base
                ' is clamped to 0 so that LH cannot turn positive.
                If SL(2, 1).Substring(2, 3) = "220" Then SavePerc = AP(21)
                If TABL < 0 Then TABL = 0

                Fase = 12
                ' The percentage is truncated to whole cents, not rounded, and then made negative.
                ' With SavePerc 10.5 and TABL 123.45, the product 12.96225 becomes 1296.225, then
                ' Int gives 1296, then 12.96, and finally -12.96.
                LH = SavePerc / 100 * TABL
                LH = LH * 100
                LH = Int(LH)
                LH = LH / 100
                LH = LH * -1
                LH = AfrondXDec(LH, 2)
                TABL = AfrondXDec(TABL, 2)

                Fase = 13
                ' SlLaatste is the index of the last used SL row; each result row stores code,
                ' base, amount, percentage and tag in columns 1 to 5.
                SlLaatste += 1
                SL(SlLaatste, 1) = "410"
                SL(SlLaatste, 2) = DoubleToString(TABL)
                SL(SlLaatste, 3) = DoubleToString(LH)
                SL(SlLaatste, 4) = DoubleToString(SavePerc)
                SL(SlLaatste, 5) = "LH"

                Fase = 14

                ' Clears SL(9,1), labels the period "Dag" and exits. The levensloop deduction, the
                ' "411" row and the period label logic below never run for "220"/"221".
                SL(9, 1) = ""
                SL(2, 3) = "Dag"
                Exit Sub
            End If
            Fase = 16
            '
            ' Berekenen grondslagen
            '
            A60BerekenenGrondslagen()
            '
            Fase = 18

            JHlpA = 0
            ' Flat-rate path, taken when Emp(75) is 1 or the fourteenth flag of SL(2,7) is set (or
            ' of BW(2,7) when TWK is set). AP(16) to AP(19) are chosen by RechtAowEindMnd and
            ' LHkorting. A LHkorting other than 0 or 1 leaves the rate at 0, so LH becomes 0.
            ' Because SL(8,5) has just been cleared, Val of it is 0 and LH is the rate times TABL.
            If Val(Emp(75)) = 1 Or Mid(SL(2, 7), 14, 1) = "1" Or
                (TWK And Mid(BW(2, 7), 14, 1) = "1") Then
                TABL = Val(SL(6, 5)) + Val(SL(8, 5))
                TABL = AfrondXDec(TABL, 2)
                SL(6, 5) = DoubleToString(TABL)
                SL(8, 5) = ""
                If Not RechtAowEindMnd Then
                    If LHkorting = 0 Then JHlpA = AP(16)
                    If LHkorting = 1 Then JHlpA = AP(17)
                Else
                    If LHkorting = 0 Then JHlpA = AP(18)
                    If LHkorting = 1 Then JHlpA = AP(19)
                End If
                LH = (JHlpA / 100) * (Val(SL(6, 5)) + Val(SL(8, 5)))
                SavePerc = JHlpA
            Else
                Fase = 100
                ' SL(8,5) is folded into TABL only when DezePerGeenByzLoon is set and SL(6,5) is
                ' non-zero. Otherwise TABL is SL(6,5) alone, and SL(8,5) is left to be charged
                ' separately as LHbyz at ByzP.
                If DezePerGeenByzLoon And Not (Val(SL(6, 5)) = 0) Then
                    TABL = Val(SL(6, 5)) + Val(SL(8, 5))
                    TABL = AfrondXDec(TABL, 2)
                    SL(8, 5) = "0"
                    SL(6, 5) = DoubleToString(TABL)
                Else
                    TABL = Val(SL(6, 5))
                End If

                Fase = 102
                ' The twelfth or fifteenth flag of SL(2,7) selects a flat AP(15) rate on the
                ' merged base instead of the brackets.
                If Mid(SL(2, 7), 12, 1) = "1" Or Mid(SL(2, 7), 15, 1) = "1" Then
                    TABL = Val(SL(6, 5)) + Val(SL(8, 5))
                    TABL = AfrondXDec(TABL, 2)
                    SL(6, 5) = DoubleToString(TABL)
                    SL(8, 5) = ""
                    LH = (AP(15) / 100) * TABL
                    SavePerc = AP(15)
                Else
                    TempFact = 0
                    Fase = 110
                    ' Annualises the period base with the same AP entries that Fact inverts. For
                    ' example, TABL 2000 with an entry of 13 gives JL 26000. Case Else leaves JL
                    ' at its previous module value.
                    Select Case LH1
                        Case 1 ' kwartaal                 '   Ver 8.3, 2014
                            JL = AP(100) * TABL
                        Case 2 ' maand
                            JL = AP(101) * TABL
                        Case 3 ' week
                            JL = AP(103) * TABL
                        Case 4 ' 4wekelijks               '   Ver 8.3, 2014
                            JL = AP(102) * TABL
                        Case 5 ' Dag
                            JL = AP(104) * TABL
                        Case 6 ' Jaar
                            JL = TABL
                        Case Else
                            MsgBox("Ongeoorloofde waarde. Zoek op Periodiciteit")
                    End Select

                    ' For "Student", JL is replaced by four times the sum of TABL and a cumulative
                    ' Cum(38, q). Here q is the quarter index taken from characters 4 and 5 of
                    ' SL(1,3): values up to 3 give 0, 4 to 6 give 1, 7 to 9 give 2, and 10 or more
                    ' give 3. A value of 8 therefore uses Cum(38, 2).
                    If SL(2, 8) = "Student" Then
                        If (Val(Mid(SL(1, 3), 4, 2)) < 4) Then
                            JL = TABL + Cum(38, 0)
                        ElseIf (Val(Mid(SL(1, 3), 4, 2)) > 3) And (Val(Mid(SL(1, 3), 4, 2)) < 7) Then
                            JL = TABL + Cum(38, 1)
                        ElseIf (Val(Mid(SL(1, 3), 4, 2)) > 6) And (Val(Mid(SL(1, 3), 4, 2)) < 10) Then
                            JL = TABL + Cum(38, 2)
                        ElseIf (Val(Mid(SL(1, 3), 4, 2)) > 9) Then
                            JL = TABL + Cum(38, 3)
                        End If
                        JL = JL * 4
                    End If

                    Fase = 1111
                    ' Daily periods over more than one day switch to the per-day table.
                    ' TabelChange is not cleared anywhere in this module.
                    If LH1 = 5 And loonDagen > 1 Then
                        TabelChange = True
                    End If

                    Fase = 112
                    Fout = 0
                    ' Fout is 1 when the day count changed, LdWasNul or RoosterDMUID is set, or
                    ' TabelChange holds. In that case Fact is saved in TempFact. With TabelChange,
                    ' JL becomes the per-day base times AP(104) and Fact becomes 1/260. For
                    ' example, TABL 500 over 5 days gives a per-day base of 100. The same test is
                    ' repeated after the credits to undo this.
                    If loonDagenVoorVerandering <> loonDagen And loonDagen <> 0 Then Fout = 1
                    If LdWasNul Then Fout = 1
                    If RoosterDMUID Then Fout = 1
                    If TabelChange Then Fout = 1
                    If Fout = 1 Then
                        TempFact = Fact
                        If TabelChange = True Then
                            If loonDagen = 0 Then
                                JL = TABL * AP(104)
                                Fact = 1 / 260s
                            Else
                                JL = (TABL / loonDagen) * AP(104)
                                Fact = 1 / 260s
                            End If
                        End If
                    End If
                    Fase = 114
                    ' Up to AP(72), JL is rounded down to a multiple of 54: JL 25000 gives
                    ' Int(25000 / 54) = 462, and 462 * 54 = 24948. Above AP(72) it is only rounded
                    ' to cents.
                    If JL <= AP(72) Then
                        JL = Int(JL / 54)
                        JL = JL * 54
                        JL = Math.Floor(JL)
                    Else
                        JL = AfrondXDec(JL, 2)
                    End If
                    ' Order matters. LBPH is computed first, then the three credit routines, which
                    ' read JL, Inwoner, Lgrens and LHkorting. The routines leave LH alone, so each
                    ' Hlp copy simply receives the unchanged LH.
                    Dim Hlp As Double = LH
                    BerekenLBPHzonderKort()
                    Hlp = LH
                    BerekenAlgHefKorting()                            '   Ver 8.3, 2014
                    Hlp = LH
                    '   Ver 8.3, 2014
                    BerekenArbeidskorting2020enlater()                          '   Ver 8.3, 2014
                    Hlp = LH
                    BerekenOuderenkorting()                          '   Ver 8.3, 2014
                    Hlp = LH
                    ' Credits are taken off LBPH in the order Ahk, Ouk, Ark. Each one is reduced
                    ' to the LH still left, so LH never goes below 0. For example, LBPH 1000, Ahk
                    ' 600 and Ark 700 give LH 400 after Ahk; Ark is then cut to 400 and LH becomes
                    ' 0.
                    If (Ark + Ahk + Ouk) > 0 Then
                        LH = LBPH
                        If Ahk > 0 Then
                            If LH - Ahk < 0 Then
                                Ahk = LH
                                LH = 0
                            Else
                                LH = LH - Ahk
                            End If
                        End If
                        If Ouk > 0 Then
                            If LH - Ouk < 0 Then
                                Ouk = LH
                                LH = 0
                            Else
                                LH = LH - Ouk
                            End If
                        End If
                        If Aok <> 0 Then
                            Fase = 123
                        End If
                        If Ark > 0 Then
                            If LH - Ark < 0 Then
                                Ark = LH
                                LH = 0
                            Else
                                LH = LH - Ark
                            End If
                        End If
                        LH = AfrondXDec(LH, 2)
                    Else
                        ' No positive credit: LH is the bracket amount, floored at 0.
                        LH = LBPH
                        If LH <= 0 Then LH = 0
                    End If
                    ' Emp(74) "JGK" subtracts LP(49) from the yearly LH, floored at 0. The
                    ' subtraction happens before scaling to the period.
                    If Emp(74) = "JGK" Then
                        Fase = 184
                        LH = LH - LP(49)
                        If LH < 0 Then LH = 0
                        ByzVerm = "Jonggehand.korting LH"
                        ' Sets the fourth character of SL(17,4) to "1" and keeps its first 3 and
                        ' last 6 characters. For example, "0000000000" becomes "0001000000".
                        SL(17, 4) = Left(SL(17, 4), 3) + "1" + Right(SL(17, 4), 6)
                    End If
                    Dim zv As Double = 0
                    Dim av As Double = 0
                    Dim bv As Double = 0
                    ' Normal case: LH and each non-zero credit are scaled from yearly to period
                    ' amounts with Fact and rounded to cents. zv, av and bv carry Ark, Ouk and
                    ' Ahk.
                    If Val(Emp(77)) <> 1 Then
                        LH = AfrondXDec(LH * Fact, 2)
                        If Not (Ark = 0) Then zv = AfrondXDec(Ark * Fact, 2)
                        If Not (Ouk = 0) Then av = AfrondXDec(Ouk * Fact, 2)
                        If Not (Ahk = 0) Then bv = AfrondXDec(Ahk * Fact, 2)
                    Else
                        ' When Emp(77) is 1, a quarter of the yearly amounts is used instead.
                        ' Cumulative corrections are then added from Cum(37, q) and subtracted
                        ' from Cum(39, q) and Cum(40, q), with the same quarter index as the
                        ' student step. The Ouk amount av is always 0 on this branch.
                        LH = AfrondXDec(LH * 0.25, 2)
                        zv = AfrondXDec(Ark * 0.25, 2)
                        bv = AfrondXDec(Ahk * 0.25, 2)
                        av = 0
                        If (Val(Mid(SL(1, 3), 4, 2)) < 4) Then
                            LH = LH + Cum(37, 0)
                            zv = zv - Cum(39, 0)
                            bv = bv - Cum(40, 0)
                        ElseIf (Val(Mid(SL(1, 3), 4, 2)) > 3) And (Val(Mid(SL(1, 3), 4, 2)) < 7) Then
                            LH = LH + Cum(37, 1)
                            zv = zv - Cum(39, 1)
                            bv = bv - Cum(40, 1)
                        ElseIf (Val(Mid(SL(1, 3), 4, 2)) > 6) And (Val(Mid(SL(1, 3), 4, 2)) < 10) Then
                            LH = LH + Cum(37, 2)
                            zv = zv - Cum(39, 2)
                            bv = bv - Cum(40, 2)
                        ElseIf (Val(Mid(SL(1, 3), 4, 2)) > 9) Then
                            LH = LH + Cum(37, 3)
                            zv = zv - Cum(39, 3)
                            bv = bv - Cum(40, 3)
                        End If

                    End If
                    '   ver 6.0.4
                    If LH < 0 Then LH = 0
                    '   ver 6.0.4
                    Fase = 190
                    ' Same Fout test as before the brackets. Fact is restored from TempFact. With
                    ' TabelChange, the per-day LH (rounded to cents first) and the credits are
                    ' multiplied by loonDagen: a daily LH of 3.456 over 5 days gives 3.46 * 5 =
                    ' 17.30.
                    Fout = 0
                    If loonDagenVoorVerandering <> loonDagen And loonDagen <> 0 Then Fout = 1
                    If LdWasNul Then Fout = 1
                    If RoosterDMUID Then Fout = 1
                    If TabelChange Then Fout = 1
                    If Fout = 1 Then
                        LH = Math.Round(LH, 2)
                        Fact = TempFact
                        If TabelChange = True Then
                            LH = LH * loonDagen
                            zv = zv * loonDagen
                            bv = bv * loonDagen
                            av = av * loonDagen
                        End If
                    End If
                    ' Period credit amounts used: zv (from Ark) goes to SL(5,1), bv (from Ahk) to
                    ' SL(12,3) and av (from Ouk) to SL(12,10).
                    SL(5, 1) = DoubleToString(zv)               '   Ver 8.3, 2014
                    SL(12, 3) = DoubleToString(bv)              '   Ver 8.3, 2014
                    SL(12, 10) = DoubleToString(av)             '   Ver 8.3, 2014
                    Fase = 192
                    ' LHbyz is ByzP percent of whatever SL(8,5) still holds. It stays 0 when
                    ' SL(8,5) was merged into the base above.
                    If Not Val(SL(8, 5)) = 0 Then
                        LHbyz = (ByzP / 100) * Val(SL(8, 5))
                    End If
                    Fase = 194
                    ' The cap check must run after LH and LHbyz are period amounts, because it
                    ' compares them with the cumulative Cum(33, 0).
                    ByzCatMaxCheck()
                End If
            End If

            Fase = 6231
            Dim LLkorting As Double
            ' Scans result rows from 20 up to SlLaatste for codes 100 to 199 whose LK(3, code -
            ' 100) entry is "19". Only the first such row, while LHkorting is 1 or LLVKgroen is
            ' set, gets the deduction, and LLVKgroen is cleared when it does. Every row in that
            ' range must hold a number in column 1 for ConvertToInt32.
            For i = 20 To SlLaatste
                If ConvertToInt32(SL(i, 1)) >= 100 And ConvertToInt32(SL(i, 1)) < 200 Then
                    If LK(3, ConvertToInt32(SL(i, 1)) - 100) = "19" Then                                  'Toevoeging ivm Levensloopverlof
                        If LHkorting = 1 Or LLVKgroen = True Then
                            LLVKgroen = False
                            Fase = 6233
                            ' The deduction is Emp(162) times AP(23), minus the cumulative Cum(35,
                            ' 4) and minus Emp(161), floored at 0. It is then capped at the row's
                            ' column 3 amount when that amount is positive.
                            Dim LL As Double = Val(Emp(162))
                            LL = LL * AP(23)
                            Fase = 6235
                            LLkorting = LL - Cum(35, 4) - Val(Emp(161))
                            Fase = 6237
                            If LLkorting < 0 Then LLkorting = 0
                            If LLkorting > Val(SL(i, 3)) And Val(SL(i, 3)) > 0 Then LLkorting = Val(SL(i, 3))
                            Fase = 6243
                            Fase = 6241
                            ' The deduction is absorbed by LHbyz first, and only the remainder
                            ' comes off LH. For example, a deduction of 300 against LHbyz 200
                            ' leaves LHbyz at 0 and takes 100 from LH. Whenever LHbyz was
                            ' positive, the deduction is cleared before this check, so only a
                            ' negative remaining LHbyz carries any amount on to LH.
                            JHlpA = LLkorting
                            If LHbyz > 0 Then
                                LHbyz = LHbyz - LLkorting
                                LLkorting = 0
                                JHlpA = 0
                                If LHbyz < 0 Then
                                    JHlpA = -LHbyz
                                    LHbyz = 0
                                End If
                            End If
                            LLkorting = JHlpA
                            ' The part taken off LH cannot exceed LH, and that amount is reported
                            ' in SL(14,5), ByzVerm and SL(18,5).
                            If LLkorting > LH Then LLkorting = LH
                            LH = LH - LLkorting
                            If LH < 0 Then LH = 0
                            SL(14, 5) = DoubleToDecs(LLkorting, 2)
                            ByzVerm = "LLkort = " + SL(14, 5)
                            Fase = 6245
                            SL(18, 5) = "Van loonheffing afgetrokken levensloopverlofkorting = " + SL(14, 5)
                            LLkorting = 0
                            Exit For
                        End If
                    End If
                End If
            Next
            Fase = 200
            ' LH is kept positive during the calculation and only here becomes negative for
            ' storage.
            If LH <> 0 Then
                LH = LH * -1
                LH = AfrondXDec(LH, 2)
            Else : LH = 0
            End If
            If TABL <> 0 Then
                TABL = AfrondXDec(TABL, 2)
            Else
                TABL = 0
            End If
            ' When NW(0) is set and SL(6,5) differs from it by exactly one cent, the reported base
            ' is snapped to NW(0). For example, 1000.01 against 1000 gives TABL 1000.
            If Not (NW(0) = 0) Then
                Dim TestHulp As Double = Math.Round(Val(SL(6, 5)) - NW(0), 2)
                If TestHulp = 0.01 Or TestHulp = -0.01 Then
                    TABL = NW(0)
                End If
            End If
            Fase = 210
            ' The "410" row always ends up as the last row unless a "411" row follows. Column 4
            ' stays empty when no flat percentage was used.
            SlLaatste += 1
            SL(SlLaatste, 1) = "410"
            SL(SlLaatste, 2) = DoubleToString(TABL)
            SL(SlLaatste, 3) = DoubleToString(LH)
            SL(SlLaatste, 4) = ""
            If Not SavePerc = 0 Then
                SL(SlLaatste, 4) = DoubleToString(SavePerc)
            End If
            SL(SlLaatste, 5) = "LH"

            Fase = 220

            ' LHbyz is truncated to cents and negated, just like the flat LH above.
            If Val(SL(8, 5)) <> 0 Then
                LHbyz = LHbyz * 100
                LHbyz = Int(LHbyz)
                LHbyz = LHbyz / 100
                LHbyz = LHbyz * -1
                LHbyz = AfrondXDec(LHbyz, 2)
                ' The row is skipped, and LHbyz set to 0, when the negated LHbyz is positive, LH +
                ' LHbyz is positive and the eighth character of WG(43) is "0". Padding with
                ' "00000000" guarantees that eighth character exists even for a short WG(43): "1"
                ' becomes "100000000".
                If LHbyz > 0 And LH + LHbyz > 0 And Mid(WG(43) + "00000000", 8, 1) = "0" Then
                    LHbyz = 0
                Else

                    Fase = 222
                    SlLaatste += 1
                    SL(SlLaatste, 1) = "411"
                    SL(SlLaatste, 2) = SL(8, 5)
                    SL(SlLaatste, 3) = DoubleToString(LHbyz)
                    SL(SlLaatste, 4) = DoubleToString(ByzP)
                    SL(SlLaatste, 5) = "LHbyz"
                    ' Oude is set just before it is tested, so the check below runs every time a
                    ' "411" row is written.
                    Oude = "aap"

                    If Oude = "aap" Then
                        If LHbyz > 0 Then
                            ' When the positive LHbyz exceeds the negated sum of Cum(33, 0) and
                            ' LH, LHbyz becomes the negated Cum(33, 0). LH is set to 0, and the
                            ' "410" row written just before (at SlLaatste - 1) gets amount "0".
                            If Not LHbyz <= (Cum(33, 0) * -1 + LH * -1) Then
                                LHbyz = Cum(33, 0) * -1
                                LH = 0
                                SL(SlLaatste - 1, 3) = "0"
                                SL(SlLaatste, 3) = DoubleToDecs(LHbyz, 2)
                            End If
                        End If
                    End If
                End If
            End If
            Fase = 230

            ' Writes the period label into SL(2,3). Per-day recalculation always reports "Dag". An
            ' LH1 outside 1 to 6 leaves Oude unchanged.
            If TabelChange Then
                Oude = "Dag"
            Else
                Select Case LH1
                    Case 1
                        Oude = "Kwartaal"
                    Case 2
                        Oude = "Maand"
                    Case 3
                        Oude = "Week"
                    Case 4
                        Oude = "4 weken"
                    Case 5
                        Oude = "Dag"
                    Case 6
                        Oude = "Jaar"
                End Select
            End If

            SL(2, 3) = Oude
            Oude = ""

            'Bepaling Codetabel LHbasis bij volledige verrekening
            If LHbyz <> 0 And LH = 0 Then
                BepaalCodeTabel(True)
            End If

            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - Sub LHberekenen"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Computes the yearly bracket amount LBPH from JL into the module fields. It picks tier
    ''' bounds, rates and fixed amounts from LP, lets ByzCatSchijvenTarief override the rates and
    ''' fixed amounts, selects one of three tiers, and applies a separate rule above AP(72). The
    ''' result is also copied to Getal.
    ''' </summary>
    Sub BerekenLBPHzonderKort()
        Try
            Fase = 170 ' ver 6.2
            '
            A1 = LP(5)
            A2 = LP(6)
            A3 = LP(7)
            Fase = 172
            ' Without RechtAowEindMnd, rates and fixed amounts come from LP(10..12) and
            ' LP(15..17). With it, the birth year in the last four characters of SL(18,2) decides:
            ' 1946 or later uses LP(30..32) and LP(35..37) and keeps A from LP(5..7), while
            ' earlier years replace all nine values from LP(71..83).
            If Not RechtAowEindMnd Then
                B1 = LP(10)
                B2 = LP(11)
                B3 = LP(12)
                C1 = LP(15)
                C2 = LP(16)
                C3 = LP(17)
            Else
                If Val(Right(SL(18, 2), 4)) >= 1946 Then
                    B1 = LP(30)
                    B2 = LP(31)
                    B3 = LP(32)
                    C1 = LP(35)
                    C2 = LP(36)
                    C3 = LP(37)
                Else
                    A1 = LP(71)
                    A2 = LP(72)
                    A3 = LP(73)
                    B1 = LP(76)
                    B2 = LP(77)
                    B3 = LP(78)
                    C1 = LP(81)
                    C2 = LP(82)
                    C3 = LP(83)
                End If
            End If
            Fase = 174
            '
            If Val(Emp(71)) <> 0 Then ByzCatSchijvenTarief()
            '
            If JL < A2 + 1 Then
                A = A1
                B = B1
                c = C1
            ElseIf JL < A3 + 1 Then
                A = A2
                B = B2
                c = C2
            Else
                A = A3
                B = B3
                c = C3
            End If
            Fase = 180
            ' Example: JL 30000, A 20000, B 37 and c 3000 give 10000 * 0.37 + 3000 = 6700. Results
            ' are floored to whole units, and negatives become 0.
            If JL <= AP(72) Then
                LBPH = (JL - A) * (B / 100) + c
                If LBPH <= 0 Then LBPH = 0 Else LBPH = Math.Floor(LBPH)
            Else
                ' Above AP(72), LBPH is the tier amount at AP(72) plus B3 percent of the excess.
                ' Both parts are taken to period terms with Fact, truncated to cents and divided
                ' back by Fact. The yearly figure therefore matches a period amount in whole
                ' cents.
                Dim Hlp As Double
                Hlp = AfrondXDec((JL - AP(72)) * Fact, 5) * (B3 / 100)
                Hlp = Afkap(Hlp, 2)         '   Ver 8.3, 2014
                Hlp = AfrondXDec(Hlp / Fact, 5)
                Dim Hlp1 As Double
                Hlp1 = Afkap(((AP(72) - A) * (B / 100) + c), 0) * Fact    '   Ver 8.3, 2014
                Hlp1 = AfrondXDec(Hlp1, 2)
                Hlp1 = AfrondXDec(Hlp1 / Fact, 5)
                LBPH = AfrondXDec(Hlp + Hlp1, 5)
            End If
            Getal = LBPH

            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - Sub BerekenLBPHzonderKort"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the rates and fixed amounts with constants chosen by the herleiding code from
    ''' GetHerleiding, by RechtAowEindMnd and, for some codes, by a birth year of 1945 or earlier.
    ''' The birth year comes from SL(18,2), the same source as in BerekenLBPHzonderKort. An empty
    ''' code (Emp(71) outside 1 to 12) changes nothing.
    ''' </summary>
    Sub ByzCatSchijvenTarief()
        Try
            Fase = 320
            Dim herl As String = GetHerleiding(Emp(71))
            Dim jaar As Double = Val(Right(SL(18, 2), 4))     ' jaar Geboortedatum

            If herl = "ag" Then
                If Not RechtAowEindMnd Then
                    B1 = 27.65
                    B2 = 0
                    B3 = 0
                    C1 = 0
                    C2 = 10534
                    C3 = 10534
                Else
                    B1 = 9.75
                    B2 = 0
                    B3 = 0
                    C1 = 0
                    If jaar <= 1945 Then
                        C2 = 3902
                        C3 = 3902
                    Else
                        C2 = 3714
                        C3 = 3714
                    End If
                End If
            ElseIf herl = "bh" Then
                B1 = 9.32
                B2 = 36.97
                B3 = 49.5
                C1 = 0
                If Not RechtAowEindMnd Then
                    C2 = 3550
                    C3 = 17384
                Else
                    If jaar <= 1945 Then
                        C2 = 3729
                        C3 = 16852
                    Else
                        C2 = 3550
                        C3 = 17384
                    End If
                End If
            ElseIf herl = "ci" Then
                If Not RechtAowEindMnd Then
                    B1 = 27.32
                    B2 = 36.97
                    B3 = 49.5
                    C1 = 0
                    C2 = 10408
                    C3 = 24242
                Else
                    B1 = 9.42
                    B2 = 36.97
                    B3 = 49.5
                    C1 = 0
                    If jaar <= 1945 Then
                        C2 = 3769
                        C3 = 16892
                    Else
                        C2 = 3588
                        C3 = 17422
                    End If

                End If
            ElseIf herl = "dj" Then
                B1 = 18.97
                B2 = 36.97
                B3 = 49.5
                C1 = 0
                If Not RechtAowEindMnd Then
                    C2 = 7227
                    C3 = 21061
                Else
                    If jaar <= 1945 Then
                        C2 = 7591
                        C3 = 20714
                    Else
                        C2 = 7227
                        C3 = 21061
                    End If
                End If
            ElseIf herl = "ek" Then
                If Not RechtAowEindMnd Then
                    B1 = 18
                    B2 = 0
                    B3 = 0
                    C1 = 0
                    C2 = 6857
                    C3 = 6857
                Else
                    B1 = 0.1
                    B2 = 0
                    B3 = 0
                    C1 = 0
                    If jaar <= 1945 Then
                        C2 = 40
                        C3 = 40
                    Else
                        C2 = 38
                        C3 = 38
                    End If
                End If
            ElseIf herl = "fl" Then
                B1 = 9.65
                B2 = 0
                B3 = 0
                C1 = 0
                If Not RechtAowEindMnd Then
                    C2 = 3676
                    C3 = 3676
                Else
                    If jaar <= 1945 Then
                        C2 = 3862
                        C3 = 3862
                    Else
                        C2 = 3676
                        C3 = 3676
                    End If
                End If

            End If
            '
            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - ByzCatSchijvenTarief"
            ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Caps the total for the period. It computes MaxLHB from the herleiding code, RechtAowEindMnd,
    ''' LHkorting and the birth year in Emp(10), then limits LH and LHbyz so that together with the
    ''' amount already recorded in Cum(33, 0) they stay within that cap. Codes other than "ag", "ek"
    ''' and "fl" leave MaxLHB 0, and the routine returns without a cap.
    ''' </summary>
    Sub ByzCatMaxCheck()

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 400
            MaxLHB = 0
            Dim herl As String = GetHerleiding(Emp(71))
            Dim jaar As Double = Val(Right(Emp(10), 4))     ' jaar Geboortedatum
            ' In the "ag" branch with RechtAowEindMnd, all four LHkorting and groepkolom
            ' combinations give the same amount by birth year. A LHkorting other than 0 or 1
            ' matches none of them and leaves no cap.
            Dim groepkolom As String = If(Val(Emp(68)) = 0, "wit", "groen")

            If herl = "ag" Then
                If Not RechtAowEindMnd Then
                    MaxLHB = 10534 ' Versie 6.4, 2018

                Else
                    If LHkorting = 0 And groepkolom = "wit" Then
                        If jaar <= 1945 Then
                            MaxLHB = 3902
                        Else
                            MaxLHB = 3714
                        End If
                    ElseIf LHkorting = 1 And groepkolom = "wit" Then
                        If jaar <= 1945 Then
                            MaxLHB = 3902
                        Else
                            MaxLHB = 3714
                        End If
                    ElseIf LHkorting = 0 And groepkolom = "groen" Then
                        If jaar <= 1945 Then
                            MaxLHB = 3902
                        Else
                            MaxLHB = 3714
                        End If
                    ElseIf LHkorting = 1 And groepkolom = "groen" Then
                        If jaar <= 1945 Then
                            MaxLHB = 3902
                        Else
                            MaxLHB = 3714
                        End If
                    End If
                End If
            ElseIf herl = "ek" Then
                If Not RechtAowEindMnd Then
                    MaxLHB = 6857
                Else
                    If LHkorting = 0 Then
                        MaxLHB = 40
                    ElseIf jaar <= 1945 Then
                        MaxLHB = 40
                    Else
                        MaxLHB = 38
                    End If
                End If
            ElseIf herl = "fl" Then
                If Not RechtAowEindMnd Then
                    MaxLHB = 3676 ' Versielog 6.1, 2015
                Else
                    If LHkorting = 0 Then
                        MaxLHB = 3862 ' Versielog 6.1, 2015
                    ElseIf jaar <= 1945 Then
                        MaxLHB = 3862 ' Versielog 6.1, 2015
                    Else
                        MaxLHB = 3676 ' Versielog 6.1, 2015
                    End If
                End If
            End If
            If MaxLHB = 0 Then Exit Sub
            Fase = 410
            ' LHcel is the negated cumulative amount. If it already reaches the cap, both amounts
            ' become 0. Otherwise LH is trimmed first, and only then LHbyz. For example, cap 3714,
            ' LHcel 3000, LH 500 and LHbyz 400 total 3900; LHcel + LH is 3500, so LHbyz becomes
            ' 214.
            Dim LHcel As Double = Cum(33, 0) * -1
            Dim LHtotal As Double = LHcel + LH + LHbyz
            If LHcel >= MaxLHB Then
                LH = 0
                LHbyz = 0
                Exit Sub
            End If
            If LHtotal > MaxLHB Then
                If (LHcel + LH) > MaxLHB Then
                    LH = MaxLHB - LHcel
                    LHbyz = 0
                    Exit Sub
                Else
                    LHbyz = MaxLHB - LH - LHcel
                End If
            End If

            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - ByzCatMaxCheck"
            ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Computes the yearly credit Ahk. It skips when LHkorting is 0 and relies on LHberekenen
    ''' having reset Ahk. A default amount and percentage come from the residence group and
    ''' RechtAowEindMnd, and the herleiding code can override them. The amount is then phased out
    ''' above 24812 and granted only while JL is below Lgrens.
    ''' </summary>
    Sub BerekenAlgHefKorting() ' toegevoegd aan versie 6.7.0
        If LHkorting = 0 Then Exit Sub
        Try
            Dim Grens As Double = 0                                 '   Ver 8.3, 2014
            Dim Perc As Double = 0
            Dim herl As String = GetHerleiding(Emp(71))
            Dim jaar As Double = Val(Right(Emp(10), 4))     ' jaar Geboortedatum
            ' Inwoner 0, 3 and 4 count as oud, and 1 and 2 as jong. Any other value falls in
            ' neither group and takes the not-oud defaults.
            Dim oud As Boolean = If(Inwoner = 0 Or Inwoner = 3 Or Inwoner = 4, True, False)
            Dim jong As Boolean = If(Inwoner = 1 Or Inwoner = 2, True, False)
            Fase = 237
            If oud Then
                If Not RechtAowEindMnd Then
                    Grens = 3362
                    Perc = 0.0663 ' 6,63%
                Else
                    Grens = 1735
                    Perc = 0.0342 ' 3,42%
                End If
            Else
                If Not RechtAowEindMnd Then
                    Grens = 2515
                    Perc = 0.04959 ' 4,959%

                Else
                    Grens = 887
                    Perc = 0.01749 ' 1,749%
                End If
            End If
            ' For "bh" outside the oud group the credit is 0 and the routine exits. For "ci" and
            ' "dj", an Inwoner in neither group keeps the defaults set above.
            If herl = "ag" Then
                If Not RechtAowEindMnd Then
                    Grens = 2515
                    Perc = 0.04959 ' 4,959%
                Else
                    Grens = 887
                    Perc = 0.01749 ' 1,749%
                End If
            ElseIf herl = "bh" Then
                If oud Then
                    Grens = 848
                    Perc = 0.01671 ' 1,671%
                Else
                    Ahk = 0
                    Exit Sub
                End If
            ElseIf herl = "ci" Then
                If oud Then
                    If Not RechtAowEindMnd Then
                        Grens = 2485
                        Perc = 0.04899 ' 4,899%
                    Else
                        Grens = 858
                        Perc = 0.01689 ' 1,689%
                    End If
                ElseIf jong Then
                    If Not RechtAowEindMnd Then
                        Grens = 1637
                        Perc = 0.03228 ' 3,228%
                    Else
                        Grens = 10
                        Perc = 0.00018 ' 0,018%
                    End If
                End If
            ElseIf herl = "dj" Then
                If oud Then
                    Grens = 1726
                    Perc = 0.03402 ' 3,402%
                ElseIf jong Then
                    Grens = 1726
                    Perc = 0.03402 ' 3,402%
                End If
            ElseIf herl = "ek" Then
                If Not RechtAowEindMnd Then
                    Grens = 1637
                    Perc = 0.03228 ' 3,228%
                Else
                    Grens = 10
                    Perc = 0.00018 ' 0,018%
                End If
            ElseIf herl = "fl" Then
                Grens = 878
                Perc = 0.01731 ' 1,731%
            End If

            ' Example: Grens 3362, Perc 0.0663 and JL 30000 give a Diff of 5188. Then 3362 - 5188
            ' * 0.0663 = 3018.04, which Math.Ceiling raises to 3019. A negative result becomes 0.
            If JL < Lgrens Then
                Dim Diff As Double = JL - 24812
                If Diff < 0 Then Diff = 0
                If Diff > 0 Then
                    Ahk = Diff * Perc
                    Ahk = Grens - Ahk
                Else
                    Ahk = Grens
                End If
                If Ahk < 0 Then Ahk = 0
            Else
                Ahk = 0
            End If

            Fase = 298
            Ahk = Math.Ceiling(Ahk)                                 '   Ver 8.3, 2014
            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - BerekenAlgHefKorting"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' True only when LHkorting is non-zero and either the fourth character of SL(2,1) is 1 or
    ''' characters 3 to 5 are "226", "227" or "228". Otherwise it reaches End Function and returns
    ''' the default False. A SL(2,1) shorter than five characters makes Substring throw, which the
    ''' caller's Catch handles.
    ''' </summary>
    Function GetIsArbKort() As Boolean
        If Val(SL(2, 1).Substring(3, 1)) = 1 And LHkorting <> 0 Then
            Return True
        ElseIf SL(2, 1).Substring(2, 3) = "226" And LHkorting <> 0 Then  '    Ver 8.3, 2014
            Return True
        ElseIf SL(2, 1).Substring(2, 3) = "227" And LHkorting <> 0 Then  '    Ver 8.3, 2014
            Return True
        ElseIf SL(2, 1).Substring(2, 3) = "228" And LHkorting <> 0 Then  '    Ver 8.3, 2014
            Return True
        End If
    End Function            '   Ver 8.3, 2014


    ''' <summary>
    ''' Computes the yearly credit Ark with a three-stage build-up and one phase-out. Base
    ''' parameters come from Inwoner and RechtAowEindMnd, and the herleiding code can override them.
    ''' An Inwoner outside 0 to 4 with no override leaves every parameter 0, which yields Ark 0.
    ''' </summary>
    Sub BerekenArbeidskorting2020enlater()                          '   Ver 8.3, 2014

        Try
            If GetIsArbKort() = False Then
                Ark = 0
                Exit Sub
            End If
            Dim perc1 As Double = 0
            Dim Grens1 As Double = 0
            Dim perc2 As Double = 0
            Dim Grens2 As Double = 0
            Dim perc3 As Double = 0
            Dim kortingPerc As Double = 0
            Dim maxKort As Double = 0
            '    Ver 8.3, 2014
            If Inwoner = 0 Or Inwoner = 1 Then
                If Not RechtAowEindMnd Then
                    '    Ver 8.3, 2014
                    perc1 = 8.425 / 100 ' 0,08425
                    Grens1 = 968
                    perc2 = 31.433 / 100 ' 0,31433
                    Grens2 = 5158
                    perc3 = 2.471 / 100  ' 0,02471
                    kortingPerc = 6.51 / 100
                    maxKort = 5532
                Else
                    perc1 = 4.346 / 100 ' 0,04346
                    Grens1 = 501
                    perc2 = 16.214 / 100 ' 0,16214
                    Grens2 = 2662
                    perc3 = 1.275 / 100  ' 0,01275
                    kortingPerc = 3.358 / 100
                    maxKort = 2854
                End If
            ElseIf Inwoner = 2 Then
                If Not RechtAowEindMnd Then
                    perc1 = 6.301 / 100 ' 0,06301
                    Grens1 = 724
                    perc2 = 23.509 / 100 ' 0,23509
                    Grens2 = 3858
                    perc3 = 1.848 / 100  ' 0,01848
                    kortingPerc = 4.869 / 100
                    maxKort = 4138
                Else
                    perc1 = 2.222 / 100 ' 0,02222
                    Grens1 = 256
                    perc2 = 8.29 / 100 ' 0,0829
                    Grens2 = 1361
                    perc3 = 0.652 / 100  ' 0,00652
                    kortingPerc = 1.717 / 100
                    maxKort = 1459
                End If
            ElseIf Inwoner = 3 Then
                If Not RechtAowEindMnd Then
                    perc1 = 8.425 / 100 ' 0,08425
                    Grens1 = 968
                    perc2 = 31.433 / 100 ' 0,31433
                    Grens2 = 5158
                    perc3 = 2.471 / 100  ' 0,02471
                    kortingPerc = 6.51 / 100
                    maxKort = 5532
                Else
                    perc1 = 4.346 / 100 ' 0,04346
                    Grens1 = 501
                    perc2 = 16.214 / 100 ' 0,16214
                    Grens2 = 2662
                    perc3 = 1.275 / 100  ' 0,01275
                    kortingPerc = 3.358 / 100
                    maxKort = 2854
                End If
            ElseIf Inwoner = 4 Then
                If Not RechtAowEindMnd Then
                    perc1 = 6.301 / 100 ' 0,06301
                    Grens1 = 724
                    perc2 = 23.509 / 100 ' 0,23509
                    Grens2 = 3858
                    perc3 = 1.848 / 100  ' 0,01848
                    kortingPerc = 4.869 / 100
                    maxKort = 4138
                Else
                    perc1 = 2.222 / 100 ' 0,02222
                    Grens1 = 256
                    perc2 = 8.29 / 100 ' 0,0829
                    Grens2 = 1361
                    perc3 = 0.652 / 100  ' 0,00652
                    kortingPerc = 1.717 / 100
                    maxKort = 1459
                End If

            End If
            ' Herleiding overrides. "bh" with Inwoner 2 or 4 sets Ark to 0 and exits. "ci" with
            ' Inwoner 0, or "dj" with RechtAowEindMnd and Inwoner other than 2 or 4, keeps the
            ' Inwoner parameters.
            Dim herl As String = GetHerleiding(Emp(71))
            Fase = 124
            If herl = "ag" Then
                If Not RechtAowEindMnd Then
                    perc1 = 6.301 / 100 ' 0,06301   '    Ver 8.3, 2014
                    Grens1 = 724
                    perc2 = 23.509 / 100 ' 0,23509
                    Grens2 = 3858            '    Ver 8.3, 2014
                    perc3 = 1.848 / 100  ' 0,01848
                    kortingPerc = 4.869 / 100
                    maxKort = 4138
                Else
                    perc1 = 2.222 / 100 ' 0,02222
                    Grens1 = 256
                    perc2 = 8.29 / 100 ' 0,0829
                    Grens2 = 1361
                    perc3 = 0.652 / 100  ' 0,00652
                    kortingPerc = 1.717 / 100
                    maxKort = 1459
                End If
            ElseIf herl = "bh" Then
                If Inwoner = 0 Or Inwoner = 1 Or Inwoner = 3 Then
                    perc1 = 0.02124              '    Ver 8.3, 2014
                    Grens1 = 245
                    perc2 = 0.07924
                    Grens2 = 1301
                    perc3 = 0.00623
                    kortingPerc = 0.01641
                    maxKort = 1395
                Else
                    Ark = 0
                    Exit Sub                        '    Ver 8.3, 2014
                End If
            ElseIf herl = "ci" Then
                If Inwoner = 1 Or Inwoner = 2 Or Inwoner = 4 Then
                    If Not RechtAowEindMnd Then
                        perc1 = 6.226 / 100 ' 0,06226                       '    Ver 8.3, 2014
                        Grens1 = 717
                        perc2 = 23.228 / 100 ' 0,23228
                        Grens2 = 3813
                        perc3 = 1.826 / 100  ' 0,01826
                        kortingPerc = 4.811 / 100
                        maxKort = 4089
                    Else                                  '    Ver 8.3, 2014

                        perc1 = 2.147 / 100 ' 0,02147
                        Grens1 = 248
                        perc2 = 8.009 / 100 ' 0,08009
                        Grens2 = 1315
                        perc3 = 0.63 / 100  ' 0,00630
                        kortingPerc = 1.659 / 100
                        maxKort = 1410
                    End If

                ElseIf Inwoner = 3 Then
                    If Not RechtAowEindMnd Then
                        perc1 = 6.226 / 100 ' 0,06226                       '    Ver 8.3, 2014
                        Grens1 = 717
                        perc2 = 23.228 / 100 ' 0,23228
                        Grens2 = 3813              '    Ver 8.3, 2014
                        perc3 = 1.826 / 100  ' 0,01826
                        kortingPerc = 4.811 / 100
                        maxKort = 4089
                    Else
                        perc1 = 2.147 / 100 ' 0,02147
                        Grens1 = 248
                        perc2 = 8.009 / 100 ' 0,08009
                        Grens2 = 1315
                        perc3 = 0.63 / 100  ' 0,00630
                        kortingPerc = 1.659 / 100
                        maxKort = 1410
                    End If
                End If
            ElseIf herl = "dj" Then
                If Not RechtAowEindMnd Then
                    '    Ver 8.3, 2014
                    perc1 = 4.323 / 100 ' 0,04323
                    Grens1 = 498
                    perc2 = 16.129 / 100 ' 0,16129
                    Grens2 = 2648
                    perc3 = 1.268 / 100  ' 0,01268
                    kortingPerc = 3.34 / 100
                    maxKort = 2839
                Else                           '    Ver 8.3, 2014

                    If Inwoner = 2 Or Inwoner = 4 Then
                        perc1 = 2.199 / 100 ' 0,02199
                        Grens1 = 253
                        perc2 = 8.205 / 100 ' 0,08205
                        Grens2 = 1347
                        perc3 = 0.645 / 100  ' 0,00645
                        kortingPerc = 1.699 / 100
                        maxKort = 1444
                    End If
                End If
            ElseIf herl = "ek" Then
                If Not RechtAowEindMnd Then
                    '    Ver 8.3, 2014
                    perc1 = 4.102 / 100 ' 0,04102
                    Grens1 = 472
                    perc2 = 15.304 / 100 ' 0,15304
                    Grens2 = 2512
                    perc3 = 1.203 / 100  ' 0,01203
                    kortingPerc = 3.17 / 100
                    maxKort = 2694
                Else
                    perc1 = 0.023 / 100 ' 0,00023
                    Grens1 = 3
                    perc2 = 0.085 / 100 ' 0,00085
                    Grens2 = 14
                    perc3 = 0.007 / 100  ' 0,00007
                    kortingPerc = 0.018 / 100
                    maxKort = 15
                End If
            ElseIf herl = "fl" Then
                perc1 = 2.199 / 100 ' 0,02199
                Grens1 = 253
                perc2 = 8.205 / 100 ' 0,08205
                Grens2 = 1347
                perc3 = 0.645 / 100  ' 0,00645
                kortingPerc = 1.699 / 100
                maxKort = 1444
            End If

            ' Example with the first Inwoner table: JL 20000 gives perc1 * JL = 1685, capped at
            ' Grens1 968. Adding 0.31433 * 8510 gives 3642.95, which is below Grens2. diff2 and
            ' diff3 are 0, so Ark is Math.Ceiling(3642.95) = 3643.
            Dim diff1 = JL - 11490
            ' diff ar1
            If diff1 < 0 Then diff1 = 0
            Dim diff2 = JL - 24820
            ' diff ar2
            If diff2 < 0 Then diff2 = 0
            Dim diff3 = JL - 39957
            ' diff ar3
            If diff3 < 0 Then diff3 = 0

            Dim Hulp1 As Double = AfrondXDec(perc1 * JL, 5)         '    Ver 8.3, 2014
            If Hulp1 > Grens1 Then Hulp1 = Grens1
            Dim Hulp2 As Double = AfrondXDec(((Hulp1 + perc2 * diff1)), 5)      '    Ver 8.3, 2014
            If Hulp2 > Grens2 Then Hulp2 = Grens2                       '    Ver 8.3, 2014
            Dim Hulp3 As Double = AfrondXDec(((Hulp2 + perc3 * diff2)), 5)
            If Hulp3 > maxKort Then Hulp3 = maxKort
            Ark = Hulp3 - kortingPerc * diff3
            ' Above 124934 no credit is given at all, whatever the phase-out produced.
            If JL > 124934 Then Ark = 0
            Ark = Math.Ceiling(Ark)                                     '   Ver 8.3, 2014

            Exit Sub
        Catch eex As Exception
            ErModule = "JalleToN - ModLoonheffigen - BerekenArbeidskorting2020"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Computes the yearly credit Ouk. It skips when LHkorting is 0 (Ouk stays at the reset value)
    ''' and is 0 without RechtAowEindMnd. Otherwise an amount and percentage come from Inwoner, with
    ''' 0 separate from all other values, and the herleiding code can override them. The amount then
    ''' phases out above 44770.
    ''' </summary>
    Sub BerekenOuderenkorting()                                 '   Ver 8.3, 2014
        If LHkorting = 0 Then Exit Sub
        If Not RechtAowEindMnd Then     '   Ver 8.3, 2014
            Ouk = 0
            Exit Sub
            '    Ver 8.3, 2014
        Else
            '    Ver 8.3, 2014
            Aok = 0                                                 '   Ver 8.3, 2014
            Try
                Dim Grens As Double = 0
                Dim Perc As Double = 0.15
                Fase = 201                                          '   Ver 8.3, 2014

                If Inwoner = 0 Then
                    Grens = 3570 - 1560
                    Perc = 15 / 100
                Else
                    Grens = 2263 - 1235
                    Perc = 7.669 / 100
                End If

                Dim herl As String = GetHerleiding(Emp(71))
                Fase = 124                                          '   Ver 8.3, 2014
                If herl = "ag" Then
                    Grens = 2324 - 1296
                    Perc = 7.669 / 100
                ElseIf herl = "bh" Then
                    If Inwoner = 0 Then
                        Grens = 2275 - 1292
                        Perc = 7.331 / 100
                    Else
                        Ouk = 0
                        Exit Sub
                    End If
                ElseIf herl = "ci" Then
                    If Inwoner = 0 Then
                        Grens = 2461 - 1467
                        Perc = 7.41 / 100
                    Else
                        Grens = 1504 - 1493
                        Perc = 0.079 / 100
                    End If
                ElseIf herl = "dj" Then
                    If Inwoner = 0 Then
                        Grens = 3570 - 1569
                        Perc = 14.921 / 100
                    Else
                        Grens = 2420 - 1402
                        Perc = 7.59 / 100
                    End If
                ElseIf herl = "ek" Then
                    Grens = 11
                    Perc = 0.079 / 100
                ElseIf herl = "fl" Then
                    Grens = 2420 - 1402
                    Perc = 7.59 / 100
                End If

                Fase = 205
                ' Example with Inwoner 0 and no herleiding: Grens is 3570 - 1560 = 2010 and JL is
                ' 50000. That gives 2010 - 5230 * 0.15 = 1225.5, rounded up to 1226. A result of 0
                ' or less becomes 0.
                Dim Diff As Double = JL - 44770
                If Diff <= 0 Then Diff = 0
                Fase = 207
                Ouk = Grens - Diff * Perc
                If Ouk <= 0 Then
                    Ouk = 0
                Else
                    Ouk = Math.Ceiling(Ouk)
                End If
                Fase = 299
                Aok = 0
                Exit Sub
            Catch eex As Exception
                ErModule = "JalleToN - ModLoonheffigen - BerekenOuderenkorting"
                ErPres()
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads Pad + "byzperc.fix" as semicolon-separated records into BpBp, storing record i at row
    ''' i (from 1) with fields 1 to 7 converted by Val. The Using block closes the parser even when
    ''' reading throws.
    ''' </summary>
    Sub LeesByzPerc2019()
        Try
            Fase = 0
            ErBnaam = Pad + "byzperc.fix"
            Fase = 3
            Dim i As Integer
            Dim j As Integer
            Dim Delimitted() As String
            Using fStream2 As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                With fStream2
                    .TextFieldType = FileIO.FieldType.Delimited
                    .SetDelimiters(";")
                    Dim EleBA As String

                    Do While Not .EndOfData
                        Delimitted = .ReadFields()
                        ' A record without exactly seven fields is replaced by seven empty fields,
                        ' which Val turns into 0. The row counter still advances, so later records
                        ' keep their positions.
                        If UBound(Delimitted) <> 6 Then Delimitted = ";;;;;;".Split(";"c)
                        i = i + 1
                        j = 0
                        For Each EleBA In Delimitted
                            j = j + 1
                            BpBp(i, j) = Val(EleBA)
                        Next EleBA
                    Loop
                End With
            End Using

            Fase = 99

            Exit Sub

        Catch eex As Exception
            ErModule = "Pelsalix - LeesByzPerc2019"
            ErPres()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Copies one block of the BpBp rows loaded by LeesByzPerc2019 into TabelBB, for later lookup.
    ''' The block is selected by the group in Emp(68), the herleiding number in Emp(71) and the
    ''' residence code. It derives Inwoner again, the same way as LHberekenen does.
    ''' </summary>
    Sub BepaalTabelBB()
        Try
            '
            ' W: als wit, G: als groen
            ' LHT,LHG bedoeld voor LH percentages en OUV percentages voor de graad Inw als Inw.
            '
            Fase = 15
            Dim JdPTH As Integer = 0
            Inwoner = ConvertToInt32(Emp(69))
            If Emp(7).Length >= 2 Then
                If Emp(7).Substring(0, 2) = "BE" Then
                    Inwoner = 3
                ElseIf Emp(7).Substring(0, 2) = "SR" Then
                    Inwoner = 4
                ElseIf Emp(7).Substring(0, 2) = "AW" Then
                    Inwoner = 4
                End If
            End If

            ' Quotes and spaces are removed, and "0" is prefixed so that an empty field parses as
            ' 0: "" becomes "0" and "3" becomes "03". Non-numeric text makes CInt throw, which
            ' ends in the Catch.
            Dim hlp As String = Emp(68).Replace("""", "").Trim
            Dim groep As Integer = CInt("0" + hlp)
            Dim GroepW As Boolean = If(groep = 0, True, False)
            Dim GroepG As Boolean = If(groep = 1, True, False)
            hlp = Emp(71).Replace("""", "").Trim
            Dim herl As Integer = CInt("0" + hlp)
            Dim Herla As Boolean = If(herl = 0, True, False)
            Dim Herlb As Boolean = If(herl = 1 Or herl = 7, True, False)
            Dim Herlc As Boolean = If(herl = 2 Or herl = 8, True, False)
            Dim Herld As Boolean = If(herl = 3 Or herl = 9, True, False)
            Dim Herle As Boolean = If(herl = 4 Or herl = 10, True, False)
            Dim Herlf As Boolean = If(herl = 5 Or herl = 11, True, False)
            Dim Herlg As Boolean = If(herl = 6 Or herl = 12, True, False)
            Dim JGWRW As Boolean = If(Inwoner = 0, True, False)
            Dim JGWRC As Boolean = If(Inwoner = 1, True, False)
            Dim JGWRE As Boolean = If(Inwoner = 2, True, False)
            Dim JGWRB As Boolean = If(Inwoner = 3, True, False)
            Dim JGWRD As Boolean = If(Inwoner = 4, True, False)
            ' The start row follows 200 * h + 20 * (2 * Inwoner + groep) + 1. Here h is 0 for
            ' herleiding 0 and 1 to 6 for the pairs 1/7 through 6/12. For example, herleiding 2
            ' with groep 1 and Inwoner 3 gives 200 + 140 + 1 = 341. Group 0 or 1 and Inwoner 0 to
            ' 4 match a branch; any other combination leaves JdPTH at 0.
            If Herla Then
                Fase = 300
                If GroepW And JGWRW Then
                    JdPTH = 1
                ElseIf GroepG And JGWRW Then
                    JdPTH = 21
                ElseIf GroepW And JGWRC Then
                    JdPTH = 41
                ElseIf GroepG And JGWRC Then
                    JdPTH = 61
                ElseIf GroepW And JGWRE Then
                    JdPTH = 81
                ElseIf GroepG And JGWRE Then
                    JdPTH = 101
                ElseIf GroepW And JGWRB Then
                    JdPTH = 121
                ElseIf GroepG And JGWRB Then
                    JdPTH = 141
                ElseIf GroepW And JGWRD Then
                    JdPTH = 161
                ElseIf GroepG And JGWRD Then
                    JdPTH = 181
                End If
            Else
                Fase = 100
                If Herlb And GroepW And JGWRW Then
                    JdPTH = 201
                ElseIf Herlb And GroepG And JGWRW Then
                    JdPTH = 221
                ElseIf Herlb And GroepW And JGWRC Then
                    JdPTH = 241
                ElseIf Herlb And GroepG And JGWRC Then
                    JdPTH = 261
                ElseIf Herlb And GroepW And JGWRE Then
                    JdPTH = 281
                ElseIf Herlb And GroepG And JGWRE Then
                    JdPTH = 301
                ElseIf Herlb And GroepW And JGWRB Then
                    JdPTH = 321
                ElseIf Herlb And GroepG And JGWRB Then
                    JdPTH = 341
                ElseIf Herlb And GroepW And JGWRD Then
                    JdPTH = 361
                ElseIf Herlb And GroepG And JGWRD Then
                    JdPTH = 381
                ElseIf Herlc And GroepW And JGWRW Then
                    JdPTH = 401
                ElseIf Herlc And GroepG And JGWRW Then
                    JdPTH = 421
                ElseIf Herlc And GroepW And JGWRC Then
                    JdPTH = 441
                ElseIf Herlc And GroepG And JGWRC Then
                    JdPTH = 461
                ElseIf Herlc And GroepW And JGWRE Then
                    JdPTH = 481
                ElseIf Herlc And GroepG And JGWRE Then
                    JdPTH = 501
                ElseIf Herlc And GroepW And JGWRB Then
                    JdPTH = 521
                ElseIf Herlc And GroepG And JGWRB Then
                    JdPTH = 541
                ElseIf Herlc And GroepW And JGWRD Then
                    JdPTH = 561
                ElseIf Herlc And GroepG And JGWRD Then
                    JdPTH = 581
                ElseIf Herld And GroepW And JGWRW Then
                    JdPTH = 601
                ElseIf Herld And GroepG And JGWRW Then
                    JdPTH = 621
                ElseIf Herld And GroepW And JGWRC Then
                    JdPTH = 641
                ElseIf Herld And GroepG And JGWRC Then
                    JdPTH = 661
                ElseIf Herld And GroepW And JGWRE Then
                    JdPTH = 681
                ElseIf Herld And GroepG And JGWRE Then
                    JdPTH = 701
                ElseIf Herld And GroepW And JGWRB Then
                    JdPTH = 721
                ElseIf Herld And GroepG And JGWRB Then
                    JdPTH = 741
                ElseIf Herld And GroepW And JGWRD Then
                    JdPTH = 761
                ElseIf Herld And GroepG And JGWRD Then
                    JdPTH = 781
                ElseIf Herle And GroepW And JGWRW Then
                    JdPTH = 801
                ElseIf Herle And GroepG And JGWRW Then
                    JdPTH = 821
                ElseIf Herle And GroepW And JGWRC Then
                    JdPTH = 841
                ElseIf Herle And GroepG And JGWRC Then
                    JdPTH = 861
                ElseIf Herle And GroepW And JGWRE Then
                    JdPTH = 881
                ElseIf Herle And GroepG And JGWRE Then
                    JdPTH = 901
                ElseIf Herle And GroepW And JGWRB Then
                    JdPTH = 921
                ElseIf Herle And GroepG And JGWRB Then
                    JdPTH = 941
                ElseIf Herle And GroepW And JGWRD Then
                    JdPTH = 961
                ElseIf Herle And GroepG And JGWRD Then
                    JdPTH = 981
                ElseIf Herlf And GroepW And JGWRW Then
                    JdPTH = 1001
                ElseIf Herlf And GroepG And JGWRW Then
                    JdPTH = 1021
                ElseIf Herlf And GroepW And JGWRC Then
                    JdPTH = 1041
                ElseIf Herlf And GroepG And JGWRC Then
                    JdPTH = 1061
                ElseIf Herlf And GroepW And JGWRE Then
                    JdPTH = 1081
                ElseIf Herlf And GroepG And JGWRE Then
                    JdPTH = 1101
                ElseIf Herlf And GroepW And JGWRB Then
                    JdPTH = 1121
                ElseIf Herlf And GroepG And JGWRB Then
                    JdPTH = 1141
                ElseIf Herlf And GroepW And JGWRD Then
                    JdPTH = 1161
                ElseIf Herlf And GroepG And JGWRD Then
                    JdPTH = 1181
                ElseIf Herlg And GroepW And JGWRW Then
                    JdPTH = 1201
                ElseIf Herlg And GroepG And JGWRW Then
                    JdPTH = 1221
                ElseIf Herlg And GroepW And JGWRC Then
                    JdPTH = 1241
                ElseIf Herlg And GroepG And JGWRC Then
                    JdPTH = 1261
                ElseIf Herlg And GroepW And JGWRE Then
                    JdPTH = 1281
                ElseIf Herlg And GroepG And JGWRE Then
                    JdPTH = 1301
                ElseIf Herlg And GroepW And JGWRB Then
                    JdPTH = 1321
                ElseIf Herlg And GroepG And JGWRB Then
                    JdPTH = 1341
                ElseIf Herlg And GroepW And JGWRD Then
                    JdPTH = 1361
                ElseIf Herlg And GroepG And JGWRD Then
                    JdPTH = 1381
                End If
            End If

            Fase = 900
            Dim k As Integer = 0
            Dim i As Integer = 0
            ' Copies the 18 rows from JdPTH + 2 to JdPTH + 19 into TabelBB rows 1 to 18, with
            ' columns 1 to 7. The first two rows of each block are skipped. The highest row read
            ' is 1400, and an unmatched combination copies rows 2 to 19.
            For i = JdPTH + 2 To (JdPTH + 19)
                k += 1
                For j = 1 To 7
                    TabelBB(k, j) = BpBp(i, j)
                Next
            Next i

            Exit Sub

        Catch eex As Exception
            ErModule = "GeneralFunctions - BepaalTabelBB"
            ErPres()
            Exit Sub

        End Try

    End Sub
    ''' <summary>
    ''' Maps the Val of Emp(71) to a two-letter code: 1 or 7 give "ag", 2 or 8 "bh", 3 or 9 "ci", 4
    ''' or 10 "dj", 5 or 11 "ek", and 6 or 12 "fl". Zero and every other value give "", which all
    ''' callers treat as no override. Val reads a leading number, so "7x" maps like 7.
    ''' </summary>
    Function GetHerleiding(emp71 As String) As String
        Dim Bepaling As Double = Val(emp71)
        Dim herl As String
        If Bepaling = 1 Or Bepaling = 7 Then
            herl = "ag"
        ElseIf Bepaling = 2 Or Bepaling = 8 Then
            herl = "bh"
        ElseIf Bepaling = 3 Or Bepaling = 9 Then
            herl = "ci"
        ElseIf Bepaling = 4 Or Bepaling = 10 Then
            herl = "dj"
        ElseIf Bepaling = 5 Or Bepaling = 11 Then
            herl = "ek"
        ElseIf Bepaling = 6 Or Bepaling = 12 Then
            herl = "fl"
        Else
            herl = ""
        End If
        Return herl
    End Function

End Module
