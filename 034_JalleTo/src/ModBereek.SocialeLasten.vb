' Works out one contribution slot's social-insurance base and the employee and employer shares,
' using the contribution code at WG(InhX + 2) and shared module state. Uninsured slots leave
' early. For "WNSWE*" the code first picks a HOOG or LAAG employer rate. Then the current and
' earlier bases are added to the running total in Cum, capped, reduced by the amount already
' counted in GrWnsCum, and stored in a per-code variable. EmpDeel and WgDeel then come from rate
' times base, with any part from an earlier base moved to EmpByz and WGByz. Fase marks each step
' for the error report.
Option Strict Off
Option Explicit On

Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

	Sub A80BerekenenSocialeLasten()

		'hier worden de sociale lasten berekend
		'Laatste Wijziging: 12-10-2004
		' 26-05-2009 thans asd
        ' 18-12-2015 Awf bij begin verzekering of bis baan jonger dan 20 jr altijd hooggd volgens lijn lgr-2015-275

        Dim AwfHerzien As Boolean

        Try

            ' Fase is overwritten step by step, so when an exception reaches the outer Catch,
            ' ErPres can show the last step reached.
            Fase = 0
            ErBnaam = ""

            Fase = 500

            Dim ParkerenOnderGrens As Double
            ParkerenOnderGrens = 0

            'Positionering InhX
            ' sl(5,1) en Emp(46,1) geld alleen voor GN-factuurvolume
            ' en wordt steeds voor het eerst ingevoerd
            '5,1 10-06-2011
            '5,1 Aangepast 20-12-2011

            '5,1 20-11-2015
            '5,2 21-06-2016
            '5,1 31-12-2016
            '5,2 8-7-2020

            Fase = 35
            ' Both shares are cleared before any early exit, so a skipped slot never keeps a value
            ' from a previous call.
            EmpDeel = 0
            WgDeel = 0

            Fase = 39
            If RechtAowWelVerzekerd = False Then
                ' Only checked when RechtAowWelVerzekerd is False. For codes that do not begin
                ' with WNSZVW, a "0" as the second character of SL(19, 2) ends the calculation.
                ' For WNSZVW codes, the third character decides.
                If Left(WG(InhX + 2) & "   ", 8&) <> "WNSZVWV*" And Left(WG(InhX + 2) & "   ", 6&) <> "WNSZVW" Then
                    'WNSZVW
                    If Mid(SL(19, 2), 2, 1) = "0" Then Exit Sub
                End If
                If Left(WG(InhX + 2) & "   ", 6&) = "WNSZVW" Then
                    'WNSZVW
                    If Mid(SL(19, 2), 3, 1) = "0" Then Exit Sub
                End If

            End If

            Fase = 502

            Dim Inh As Integer
            Inh = InhX
            Fase = 392

            ' The slot's flag is character (Inh - 20) / 30 of EMP(94). For Inh = 80 that is the
            ' second character. A "0" there, or "N" in WG(Inh + 1), ends these two codes before
            ' any base is stored.
            If WG(Inh + 2) = "WNSZVWV*" AndAlso (WG(Inh + 1) = "N" Or Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "0") Then
                Fase = 3921
                Exit Sub
            End If
            If WG(Inh + 2) = "WNSZVW*" AndAlso (WG(Inh + 1) = "N" Or Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "0") Then
                Fase = 3922
                Exit Sub
            End If
            ' These are the default rates. For "WNSWE*" they are replaced after Doorgaan when
            ' SL(5, 15) ends as HOOG.
            WgPercDP = Perc1Wg
            EmpPercDP = Perc1Em

            Fase = 5051
            AwfJongOnderGrens = False
            Dim Grens As Double
            Grens = 0
            ' The hour limit comes from EMP(90). For example, EMP(90) = "2" gives 48, and SL(5, 4)
            ' = "40" then sets AwfJongOnderGrens, since 40 <= 48. Any other EMP(90) value leaves
            ' Grens at 0, so the flag stays False. EMP(58) must be at least 27 characters long, or
            ' Substring raises into the outer Catch.
            If AwfJongere Then
                Select Case Val(EMP(90))
                    Case 0
                        Grens = 52
                    Case 2
                        Grens = 48
                    Case 3
                        Grens = 156
                    Case 5
                        Grens = 624
                    Case Else
                        ' Er is niets ingevuld dan gelden de voorwaarden op volle werktijd
                End Select
                If EMP(58).Substring(26, 1) <> "1" Then
                    If Grens <> 0 Then
                        If Val(SL(5, 4)) <= Grens Then
                            AwfJongOnderGrens = True
                        End If
                    End If
                End If
            End If

            Fase = 505
            ' SL(5, 12) is reset here and is only set to "1" by the under-the-limit cases in the
            ' younger-worker branch below.
            SL(5, 12) = "0"
            Dim werkgeverlasten_betalen_werknemer As Boolean
            werkgeverlasten_betalen_werknemer = Methods.GetEmployeeSetting(EMP, 27)

            ' The rules are tested in a fixed order, and the first match jumps to Doorgaan:
            ' WasAwfHerzien, then SL(4, 13) = "1", then the "83 BBL" contract, then the SL(5,
            ' 8..10) pattern 0/1/0, then the younger-worker hour test. If none applies, the result
            ' is HOOG. SL(4, 14) keeps the text of the rule that decided.
            If WG(Inh + 2) = "WNSWE*" Then
                '5,1 1-1-2013
                '5,1 31-12-2016
                '5,1 19-8-2021
                SL(5, 15) = "HOOG"
                SL(4, 14) = "BeginInstelling"

                If WasAwfHerzien Then
                    SL(5, 15) = "HOOG"
                    SL(4, 14) = "Was Herzien"
                    GoTo Doorgaan
                End If
                If SL(4, 13) = "1" Then
                    '4,5 15-3-2007
                    '4,5 12-4-2007 tekst toegevoegd
                    SL(5, 15) = "LAAG"
                    SL(4, 14) = "Wg Betaling"
                    GoTo Doorgaan
                End If


                '                5,1 01-01-2014
                '5,1 17-01-2022

                If EMP(40) = "83 BBL" Then
                    '5,1 23-1-2017
                    '5,3 1-1-2021
                    '5,1 4-8-2021
                    SL(5, 15) = If(werkgeverlasten_betalen_werknemer, "HOOG", "LAAG")
                    SL(4, 14) = "BBL"
                    GoTo Doorgaan
                End If
                If SL(5, 8) = "0" And SL(5, 9) = "1" And SL(5, 10) = "0" Then
                    '5,1 1-1-2013
                    '5,1 31-12-2016
                    Fase = 531
                    SL(5, 15) = "LAAG"
                    SL(4, 14) = "Vast/Schr/Geen oproep"
                    GoTo Doorgaan
                End If

                '5,1 21-01-2023
                If AwfJongere Then

                    '                 5,1 1-1-2013
                    '5,1 31-12-2016
                    Fase = 522
                    Grens = 0
                    Select Case Val(EMP(90))
                        Case 0
                            Grens = 52
                        Case 2
                            Grens = 48
                        Case 3
                            Grens = 156
                        Case 5
                            Grens = 624
                    End Select
                    Fase = 525
                    ' A "1" at index 26 of EMP(58) always gives MEER. Without a limit (Grens = 0),
                    ' index 6 decides. Otherwise the hours are compared: for example, EMP(90) =
                    ' "3" gives 156, and SL(5, 4) = "160" gives MEER and so HOOG.
                    If EMP(58).Substring(26, 1) = "1" Then
                        SL(5, 14) = "MEER"
                        SL(5, 12) = "0"
                        SL(4, 14) = "<21 Altijd hoog"
                    Else
                        If Grens = 0 And EMP(58).Substring(6, 1) = "1" Then
                            SL(5, 14) = "MINDER"
                            SL(5, 12) = "1"
                            SL(4, 14) = "<21 Week/Dag instelling <uren"
                        ElseIf Grens = 0 And EMP(58).Substring(6, 1) = "0" Then
                            SL(5, 14) = "MEER"
                            SL(5, 12) = "0"
                            SL(4, 14) = "<21 Week/Dag instelling >uren"
                        Else
                            If Val(SL(5, 4)) > Grens Then
                                SL(5, 14) = "MEER"
                                SL(5, 12) = "0"
                                SL(4, 14) = "<21 boven urengrens"
                            Else
                                SL(5, 14) = "MINDER"
                                SL(5, 12) = "1"
                                SL(4, 14) = "<21 onder urengrens"
                            End If
                        End If
                    End If
                    '5,1 20-1-2017
                    '5,1 4-5-2022
                    If SL(5, 12) = "1" Then
                        SL(5, 15) = "LAAG"
                    Else
                        SL(5, 15) = "HOOG"
                    End If

                Else

                    Fase = 533
                    SL(5, 15) = "HOOG"
                    SL(4, 14) = "Geen categorie"

                End If
Doorgaan:
                ' Only HOOG changes the employer rate. AP(29) is a percentage, so "5" becomes
                ' 0.05. LAAG keeps Perc1Wg.
                If SL(5, 15) = "HOOG" Then
                    WgPercDP = Val(AP(29)) / 100
                End If
            End If



            ' The local Try swallows a failing Substring on a short EMP(58). In that case the
            ' employer rate for "WNSZVW*" simply stays as it was.
            Try
                If WG(Inh + 2) = "WNSZVW*" AndAlso EMP(58).Substring(21, 1) = "1" Then
                    ' Arbeidstechnisch uitgezondenen
                    WgPercDP = 0
                End If
            Catch ex As Exception
                Err.Clear()
            End Try

Fatsoen:

            Fase = 512
            ' A WNSZFW code is treated as fatal: after the message, DoeEindePelsalix is called.
            If WG(Inh + 2) = "WNSZFW" Or WG(Inh + 2) = "WNSZFW*" Then
                MessageBox.Show("FATAAL: ER STAAT NOG EEN CODE WNSZFW.")
                DoeEindePelsalix()
            End If


            '6,2 9-6-2021
            ' Valt niet buiten grens, is afgedekt door grens plafond

            'is negatief als het ziekte in mindering
            'mogelijk is omdat oudste was aangegeven.

            Dim vrijejaren As Integer


            Dim SLNum As Double
            Dim SLStr As String
            vrijejaren = 0


            ' This period's amount is the current base SL(6, 5) plus the earlier base SL(8, 5).
            ' SLStr is the same sum as a two-decimal string for the SL report cells.
            SLNum = Val(SL(6, 5)) + Val(SL(8, 5))
            SLStr = DoubleToDecs(Val(SL(6, 5)) + Val(SL(8, 5)), 2)

            If vrijejaren Then
                SLNum = Val(SL(7, 2)) + Val(SL(9, 2))
                SLStr = DoubleToDecs(Val(SL(7, 2)) + Val(SL(9, 2)), 2)
            End If

            Dim Spaar As Double


            ' The running total is read from Cum and the text is written to SL per code. "WNSUFO*"
            ' uses Cum(35, 6) and SL(16, 2), not row 36 and row 13. An unlisted code leaves Spaar
            ' at 0. Example: Cum(36, 1) = 1000, SL(6, 5) = "300" and SL(8, 5) = "50" give Spaar =
            ' 1350.
            If WG(Inh + 2) = "WNSWE*" Then
                Spaar = Cum(36, 1) + SLNum
                SL(13, 1) = SLStr
            ElseIf WG(Inh + 2) = "WNSWA*" Then
                Spaar = Cum(36, 2) + SLNum
                SL(13, 2) = SLStr
            ElseIf WG(Inh + 2) = "WNSZVW*" Then
                Spaar = Cum(36, 3) + SLNum
                SL(13, 3) = SLStr
            ElseIf WG(Inh + 2) = "WNSWAOBASIS*" Then
                Spaar = Cum(36, 4) + SLNum
                SL(13, 4) = SLStr
            ElseIf WG(Inh + 2) = "WNSWHK*" Then
                Spaar = Cum(36, 5) + SLNum
                SL(13, 5) = SLStr
            ElseIf WG(Inh + 2) = "WNSUFO*" Then
                Spaar = Cum(35, 6) + SLNum
                SL(16, 2) = SLStr
            ElseIf WG(Inh + 2) = "WNSZVWV*" Then
                Spaar = Cum(36, 6) + SLNum
                SL(14, 4) = SLStr
            End If

            Fase = 514
            Dim EerGrSlag, NuGrSlag As Double

            NuGrSlag = Val(SL(6, 5))
            EerGrSlag = Val(SL(8, 5))

            Fase = 516

            ' The caps and franchises are cleared before VcrFrMaxHalen(Inh). A "1" at position 12
            ' or 15 of SL(2, 7) then overrides both caps with 999999.99 and both franchises with
            ' 0.
            MaxGrSl = 0
            Fran = 0
            MaxGrSlVT = 0
            FranVT = 0

            VcrFrMaxHalen(Inh)
            '4,5 6-4-2008

            If Mid(SL(2, 7), 12, 1) = "1" Or Mid(SL(2, 7), 15, 1) = "1" Then
                ' 4,4    11-05-2007
                MaxGrSl = 999999.99
                Fran = 0

                MaxGrSlVT = 999999.99
                FranVT = 0
            End If

            ' The running total is capped at MaxGrSl + MaxGrSlVT. With a cap of 60000 and Spaar =
            ' 61000, Spaar becomes 60000. A negative total is raised to 0 and Oude is cleared.
            If Spaar > MaxGrSl + MaxGrSlVT Then
                Spaar = MaxGrSl + MaxGrSlVT
            ElseIf Spaar < 0 Then
                'is al negatief, een rest, ziekte in mind X-aan in tegenov opj

                Oude = ""

                Spaar = 0
            End If

            Fase = 520

            ' The period base is the capped running total minus what earlier periods already
            ' counted in GrWnsCum. Example: 60000 - 59000 = 1000. The GrWnsCum index order differs
            ' from the Cum columns: "WNSZVWV*" uses 6 and "WNSUFO*" uses 7.
            Grondslag = Spaar
            wgGrondslag = Grondslag

            If WG(Inh + 2) = "WNSWE*" Then
                Grondslag = Grondslag - GrWnsCum(1)
                wgGrondslag = wgGrondslag - GrWnsCum(1)
            ElseIf WG(Inh + 2) = "WNSWA*" Then
                Grondslag = Grondslag - GrWnsCum(2)
                wgGrondslag = wgGrondslag - GrWnsCum(2)
            ElseIf WG(Inh + 2) = "WNSZVW*" Then
                Grondslag = Grondslag - GrWnsCum(3)
                wgGrondslag = wgGrondslag - GrWnsCum(3)
            ElseIf WG(Inh + 2) = "WNSWAOBASIS*" Then
                Grondslag = Grondslag - GrWnsCum(4)
                wgGrondslag = wgGrondslag - GrWnsCum(4)
            ElseIf WG(Inh + 2) = "WNSWHK*" Then
                Grondslag = Grondslag - GrWnsCum(5)
                wgGrondslag = wgGrondslag - GrWnsCum(5)
            ElseIf WG(Inh + 2) = "WNSZVWV*" Then
                Grondslag = Grondslag - GrWnsCum(6)
                wgGrondslag = wgGrondslag - GrWnsCum(6)
            ElseIf WG(Inh + 2) = "WNSUFO*" Then
                Grondslag = Grondslag - GrWnsCum(7)
                wgGrondslag = wgGrondslag - GrWnsCum(7)
            End If
            ' Rounding to cents here means the per-code totals and the shares below all start from
            ' the same two-decimal value.
            Grondslag = AfrondXDec(Grondslag, 2)
            wgGrondslag = AfrondXDec(wgGrondslag, 2)

            InhGrondslagVoor = wgGrondslag

            InhGrondslagNa = wgGrondslag
            Fase = 522

            ' The base is stored in the code's own module variable. For WE, WA, WAOBASIS and WHK
            ' this is skipped when EMP(40) starts with "07" and the slot is not insured. EMP(40)
            ' must then have at least two characters.
            If WG(Inh + 2) = "WNSWE*" Then
                ' Maart 2023
                If EMP(40).Substring(0, 2) = "07" And (WG(Inh + 1) = "N" Or Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "0") Then
                Else
                    TmWe = wgGrondslag
                End If

            ElseIf WG(Inh + 2) = "WNSWA*" Then
                If EMP(40).Substring(0, 2) = "07" And (WG(Inh + 1) = "N" Or Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "0") Then
                Else
                    TmWa = wgGrondslag
                End If

            ElseIf WG(Inh + 2) = "WNSZVW*" Then

                TmZvw = wgGrondslag

            ElseIf WG(Inh + 2) = "WNSWAOBASIS*" Then

                If AwfHerzien Then
                    ' Maart 2023
                Else
                    If EMP(40).Substring(0, 2) = "07" And (WG(Inh + 1) = "N" Or Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "0") Then
                    Else
                        TmAof = wgGrondslag
                    End If
                End If
            ElseIf WG(Inh + 2) = "WNSWHK*" Then
                If EMP(40).Substring(0, 2) = "07" And (WG(Inh + 1) = "N" Or Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "0") Then
                Else
                    TmAok = wgGrondslag
                End If
            ElseIf WG(Inh + 2) = "WNSZVWV*" Then

                TmZvwV = wgGrondslag
                TmZvwV = Grondslag
            ElseIf WG(Inh + 2) = "WNSUFO*" Then

                TmUfo = wgGrondslag

            End If


Pensioenpremie:

            ' From here on only the shares are calculated. Bases already stored above are kept
            ' even when this exits.
            If WG(InhX + 1) = "N" Then
                Exit Sub
            End If

            '1,0 31-5-1996 Loze voorziening
            '4,5 7-11-2007
            If RechtAowWelVerzekerd And Left(WG(InhX + 2) & "   ", 6&) <> "WNSZVW" Then
                '1,1 1-7-1996
                Fase = 100
                ' With RechtAowWelVerzekerd set, every code not beginning with WNSZVW gets a
                ' stored base but no shares.
                Exit Sub
            End If

            Fase = 530
            '4,4 4-4-2008
            If WG(Inh + 2) = "WNSWAOBASIS*" And AwfHerzien Then
                EmpDeel = 0
                WgDeel = 0
                SL(13, 4) = "0"
                GoTo Zonpremie
            End If
Voorkoren:
            Fase = 536
            ' The employee share is worked out only when the slot flag in EMP(94) is "1".
            If Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "1" Then
                'EmpDeel berekenen



                Fase = 5361

                If EmpPercDP <> 0 Then
                    Oude = ""
                    ' The employee share is negative, being a deduction, and is cut to cents.
                    ' Example: rate 0.1 and Grondslag 1000 give -100.
                    EmpDeel = Afkap(EmpPercDP * Grondslag * -1, 2)


                    Fase = 5362
                    ' When there is an earlier base, only rate times the current base stays in
                    ' EmpDeel and the rest goes to EmpByz. With NuGrSlag = 800, TijlOud = -80,
                    ' EmpByz = -20 and EmpDeel = -80. This split part is not cut to cents.
                    If EerGrSlag <> 0 And EmpDeel <> 0 Then
                        Fase = 538
                        Dim TijlOud As Double
                        TijlOud = EmpPercDP * NuGrSlag * (-1)
                        EmpByz = EmpDeel - TijlOud
                        EmpDeel = TijlOud
                        TijlOud = 0
                        ' If everything came from the earlier base, ByzGrSlag records the base
                        ' used for it.
                        If EmpDeel = 0 And EmpByz <> 0 Then
                            ByzGrSlag = Grondslag
                        End If
                    End If

                End If
            End If

            Fase = 540
            If Mid(EMP(94), ConvertToInt32((Inh - 20) / 30), 1) = "1" Then
                'WgDeel berekenen
                Fase = 102
                ' The employer share is positive. Example: 0.05 × 1000 = 50.
                WgDeel = Afkap(WgPercDP * wgGrondslag, 2)
                If EerGrSlag <> 0 And WgDeel <> 0 Then
                    Fase = 538

                    Dim OudGr As Double
                    OudGr = 0
                    OudGr = NuGrSlag
                    ' For the employer split, the current base is capped at MaxGrSl only, without
                    ' MaxGrSlVT. With NuGrSlag = 800, WgDeel becomes 40 and WGByz becomes 10.
                    If NuGrSlag > MaxGrSl Then
                        OudGr = MaxGrSl
                    End If
                    Dim TijlOud As Double
                    TijlOud = WgPercDP * OudGr
                    WGByz = WgDeel - TijlOud
                    WgDeel = TijlOud
                    TijlOud = 0
                    If WgDeel = 0 And WGByz <> 0 Then
                        wgByzGrslag = wgGrondslag
                    End If
                End If
            End If

Zonpremie:

            ' This is the normal end. Jumps to Zonpremie also arrive here, with both shares at 0.
            Exit Sub

        Catch ex As Exception
            ' ErModule names this method for ErPres, and Fase gives the last step reached.
            ErModule = "JalleToN - ModBereek - A80BerekenenSocialeLasten"
            ErPres()
        End Try

	End Sub
	
End Module
