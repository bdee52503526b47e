' Computes the period contribution base and the employee and employer shares for two schemes, and
' leaves every result in shared module state (Grondslag, EmpDeel, WgDeel, the SL grid and the Emp
' flag strings). Both routines treat InhX as 20 plus 30 per period, so (InhX - 20) / 30 gives the
' period index used for GrCum, GrIcum and the per-period flag characters in Emp(94) and Emp(95).
' Both work cumulatively: a year-to-date base is built and bounded, then the amounts in GrCum for
' this period index are subtracted to leave this period's base. Fase is updated step by step so
' that ErPres, called from each catch, can report how far the routine got.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

#Region "SPAWW"
    ''' <summary>
    ''' Scales the period wage from SL(19,7) by a time factor tv, caps the year-to-date wage and
    ''' derives only the employee share; the employer share stays at the zero set below.
    ''' </summary>
    Public Sub a760BerekenSpaww()
        Try
            ' tv starts as a full period and is lowered only by the branches below.
            Dim tv As Double = 1, lnf As Double = 0
            Fase = 4
            Dim x As Integer = InhX
            Fase = 5
            EmpPercDP = Perc1Em
            WgPercDP = Perc1Wg

            Fase = 10
            ' The shares are cleared first so that a skipped flag or an exception leaves zeros
            ' rather than the amounts of an earlier call.
            EmpDeel = 0
            EmpByz = 0
            WgDeel = 0
            WGByz = 0

            Fase = 401
            lnf = Val(SL(19, 7))
            ByzGrSlag = 0

            Dim itemp As String = ""
            Fase = 402
            ' The first matching case wins: a zero employee percentage, or a dismissal before the
            ' period with no paid days, gives tv 0 before any date is checked.
            If EmpPercDP = 0 Then
                Fase = 403
                tv = 0
            ElseIf OntslagenVoorPeriode And loonDagen = 0 Then
                tv = 0
            ElseIf WG(x + 26).Length > 5 AndAlso WG(x + 26).Substring(0, 2) <> "00" Then
                'nieuwe instroom of wegens schijnconstructie
                Fase = 404
                itemp = WG(x + 26).Substring(0, 5) & "/" & ditJaar.ToString
                Fase = 406
                ' An entry date strictly inside the period gives tv as workdays from entry to
                ' period end over workdays of the whole period, rounded to 8 decimals; for example
                ' 8 of 20 days gives 0.4, and a wage of 2000 becomes 800.00.
                If ConvDatum(itemp) > ConvDatum(PerBeginDd) And ConvDatum(itemp) < ConvDatum(PerDatum) Then
                    Fase = 408
                    Dim d1, d2 As Double
                    d1 = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDd), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)
                    d2 = BepaalDagenInEenTijdvak(ConvDatum(itemp), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)
                    Fase = 410
                    tv = AfrondXDec(d2 / d1, 8)
                    lnf = AfrondXDec(tv * lnf, 2)
                ElseIf ConvDatum(itemp) = ConvDatum(PerDatum) Then
                    tv = 0
                ElseIf Dmid Or Dmud Then
                    tv = loonDagen / 21.666666666666668
                End If
            ElseIf UniekePeriode = False And lnf = 0 Then
                tv = 0
            ElseIf Dmid Or Dmud Then
                tv = loonDagen / 21.666666666666668
            ElseIf PerDatum = Emp(19) And Not (loonDagen = loonDagenVoorVerandering) And loonDagen = 0 Then
                tv = 0
            End If
            Fase = 430
            ' Under Dmid or Dmud the stored time factor is 1 unless the parsed entry date lies
            ' after Emp(10); the "." replacement keeps the grid value independent of the culture's
            ' decimal comma.
            If (Dmid Or Dmud) And EmpPercDP <> 0 Then
                SL(19, 6) = "1"
                If IsDate(itemp) AndAlso ConvDatum(itemp) > ConvDatum(Emp(10)) Then
                    SL(19, 6) = tv.ToString.Replace(",", ".") 'dan alles uitbetalen op de eerste periode van de maand
                End If
            Else
                SL(19, 6) = tv.ToString.Replace(",", ".")
            End If
            lnf = AfrondXDec(lnf, 2)
            SL(19, 8) = lnf.ToString.Replace(",", ".")
            ' Year-to-date wage: earlier periods from CumLnInGldSpaww plus this period's wage.
            Dim LnfCumVorigeIn = CumLnInGldSpaww + lnf
            'cumulatieve benadering
            If Not DoeWetAanpakSchijnconstructies Then
                InhGrondslagVoor = lnf
                GrondslagVOORnaarSL16(InhGrondslagVoor, InhX)
            End If

            ' The cap is the amount in characters 3 to 12 of WG(InhX + 4) times Fact times the
            ' cumulative time factor including tv; for example 100 × 1 × (2 + 0.5) = 250 cuts a
            ' year-to-date wage of 300 to 250.
            Dim GrondslagCum = AfrondXDec(Val(Mid(WG(InhX + 4), 3, 10)) * Fact * (CumTvSpaww + tv), 2)
            If GrondslagCum < LnfCumVorigeIn Then
                LnfCumVorigeIn = GrondslagCum
            End If

            Fase = 200
            Dim PerIndex As Integer = ConvertToInt32((InhX - 20) / 30)
            ' Subtracting GrCum columns 1 and 3 of this period leaves the increment for this
            ' period; for example 250 - 180 - 0 = 70.
            GrondslagPemp = LnfCumVorigeIn - GrCum(PerIndex, 1) - GrCum(PerIndex, 3)
            GrondslagPemp = AfrondXDec(GrondslagPemp, 2)

            Grondslag = GrondslagPemp

            InhGrondslagNa = GrondslagPemp

            ' Mid is 1-based, so period index 1 is the first character; the employee flag for this
            ' period is made equal to the employer flag in Emp(94).
            If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) <> Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1) Then
                Emp(95) = VervangDeelString(Emp(95), ConvertToInt32((InhX - 20) / 30), Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1))
            End If

            If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                Fase = 284
                ' The employee share is stored as a negative amount.
                EmpDeel = EmpPercDP * GrondslagPemp * -1
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - a760BerekenSpaww"
            ErPres()
        End Try
    End Sub
#End Region

#Region " Berekeningen VCR "

    ''' <summary>
    ''' Builds a sector-specific base, applies the upward corrections, accumulates it, bounds it by
    ''' VcrMinGrsl and VcrMaxGrsl, subtracts VcrFran and then splits the increment into employee and
    ''' employer shares; BerekenMaxMinFranVoorVCR is called in each of the three branches so those
    ''' bounds are set before they are used.
    ''' </summary>
    Public Sub A73dBerekenenVCR()
        'deze routine voert de grondslag naar beneden bij te hoogverdienen Bediend of Bediend met VCR(beide verm Ex65+.WG(17)
        'maxmmum grondslagbedrag = is de grondslag voor de periode waarin de VCR is bepaald, vcr wordt afgetrokken van
        'grondslag in de 1ste periode van het jaar
        Dim GrondslagBasis As Double
        ' GrondslagNoDec holds the shift-allowance part taken from SL8 or SL9; when above zero it
        ' triggers the split into normal and extra (Byz) shares at the end, with GrondslagBasis as
        ' the other part.
        Dim GrondslagNoDec As Double
        Try
            Fase = 0
            ErBnaam = ""
            Dim GrondslagCum As Double
            Dim TvPpVcrDiffLand As Double  'het aantal perioden dat VCR verschilt van PT lopende periode in de rubriek timelapse(voetgangers)

            Dim dagen As Double = BerekenVcrPtfact()  'berekenen dagen voor Vcr-Ptfactor. ook voor schijnconstructies.
            Dim Laatstedagen As Integer = ConvertToInt32(loonDagen)   'deze waarde is belangrijk vanwege onderscheid incl exclZaterdag/Zondag
            If Laatstedagen <> loonDagen Then Laatstedagen += 1

            Fase = 4
            Dim x As Integer = InhX
            Fase = 5
            EmpPercDP = Perc1Em
            WgPercDP = Perc1Wg

            Fase = 10
            EmpDeel = 0
            EmpByz = 0
            WgDeel = 0
            WGByz = 0

            ' A value above 10 in WG(x + 17) marks the VCR case; the general branch subtracts 10
            ' to get the column.
            Dim isVcrBediend As Boolean = Val(WG(x + 17)) > 10
            If isSectorGrafisch And isVcrBediend Then

                Dim TijdSL As Double
                Dim TijdSL20 As Double
                'voor Grafische Sector verschilt tijd niet per maand
                Fase = 171
                ' The time factor from SL(15,9) is capped at 1, so the base never exceeds Emp(57)
                ' × Fact × TVfactDP.
                TijdSL = Val(SL(15, 9))
                If TijdSL > 1 Then TijdSL = 1
                Grondslag =
                    Val(Emp(57)) * Fact * TijdSL * TVfactDP

                'SL20 
                Fase = 172
                TijdSL20 = 0
                ' Adds column 3 of each grid line from 20 to SlLaatste whose code in column 1 is
                ' 100 to 199 and whose LK(4, code - 100) entry has "T" as its 23rd character.
                For y As Integer = 20 To SlLaatste
                    If Val(SL(y, 1)) >= 100 And Val(SL(y, 1)) < 200 Then
                        If LK(4, ConvertToInt32(SL(y, 1)) - 100).Substring(22, 1) = "T" Then
                            TijdSL20 += Val(SL(y, 3))
                        End If
                    End If
                Next
                TijdSL20 = AfrondXDec(TijdSL20, 2)
                Grondslag += TijdSL20

                'wegschrijven naar de rekenstaat sl18
                Fase = 173
                If Not DoeWetAanpakSchijnconstructies Then
                    SL(18, 6) = DoubleToDecs(TijdSL20, 2)
                End If

                Fase = 174
                dagen = BerekenVcrPtfact()

                'nodig voor de berekening van de hoogte van de VCR
                Fase = 175
                BerekenMaxMinFranVoorVCR(InhX, dagen)
            ElseIf SectorMeubel Or SectorHouthandel Then
                Fase = 1791
                'voor meubel- en houthandel verschilt ploegentoeslag per maand
                Grondslag = Val(Emp(57)) / AP(7) * VoltijdSVDagen * Val(SL(15, 3))
                ' When these conditions hold, the full-time days are replaced by the days from the
                ' period start to the end of its month: "01" plus characters 3 to 10 of PerBeginDd
                ' gives the first of the month, one month on minus one day gives its last day, and
                ' a start on day 10 of a 31-day month gives 22 days.
                If Left(WG(21), 1) = "1" And verjaard > 0 And
                    LeeftijdEindVolgendeMaand(Emp(10), PerDatum) = Val(Right(WG(x + 13), 2)) Then
                    Fase = 1792
                    Dim dDt As Date = ConvDatum("01" & PerBeginDd.Substring(2, 8))
                    dDt = dDt.AddMonths(1)
                    dDt = dDt.AddDays(-1)
                    Dim aantaldagen As Long = DateDiff(DateInterval.Day, ConvDatum(PerBeginDd), dDt) + 1
                    Fase = 1793
                    Grondslag = Val(Emp(57)) / AP(7) * aantaldagen * Val(SL(15, 3))
                End If

                BerekenMaxMinFranVoorVCR(InhX, dagen)

                Oude = VcrFran.ToString
            Else
                'generaal
                Fase = 18
                ' Values 1 to 5 pick that column of SL row 6 (shift part from row 8); 6 and up
                ' pick column loon - 5 of row 7 (shift part from row 9); for example 13 gives
                ' SL(6,3) and 17 gives SL(7,2).
                Dim loon As Integer = ConvertToInt32(WG(x + 17))

                If loon > 10 Then loon = loon - 10
                Fase = 20
                If loon < 6 Then
                    Grondslag = Val(SL(6, loon))
                    GrondslagBasis = Val(SL(6, loon))
                    GrondslagNoDec = 0
                    'bediend met ploegentoeslag, dus + VCR + SL8
                    If Val(WG(x + 21)) = 1 Then
                        Grondslag = Grondslag + Val(SL(8, loon))
                        GrondslagNoDec = Val(SL(8, loon))
                    End If
                Else
                    Grondslag = Val(SL(7, loon - 5))
                    GrondslagBasis = Val(SL(7, loon - 5))
                    GrondslagNoDec = 0
                    'bediend met ploegentoeslag, dus + VCR + SL9
                    If Val(WG(x + 21)) = 1 Then
                        Grondslag = Grondslag + Val(SL(9, loon - 5))
                        GrondslagNoDec = Val(SL(9, loon - 5))
                    End If
                End If
                BerekenMaxMinFranVoorVCR(InhX, dagen)
            End If

            Fase = 50
            ' Outside the VCR case, WG(x + 20) = 1 raises the base by the percentage in
            ' ResStam(1,10); 5 gives a factor of 1.05.
            If Val(WG(x + 17)) < 10 AndAlso Val(WG(x + 20)) = 1 Then
                Grondslag = Grondslag * (1.0# + (Val(ResStam(1, 10)) / 100))
                Grondslag = AfrondXDec(Grondslag, 2)
            End If

            'schijnconstructie 13 en 15
            Fase = 3124
            ' The first matching sector or product branch divides the base and PTfactDP by the
            ' same percentage, so both rise in the same proportion; the 23rd character of Emp(58)
            ' is the code each branch checks.
            Try
                'standaardijzer
                If SectorID = "053" Then
                    If Emp(58).Substring(22, 1) <> "0" AndAlso InStr(WG(x + 2), "U0117-1094") > 0 AndAlso RechtAowPerdatumMin5Jaar Then
                        Grondslag = Grondslag * 100# / 90#
                        Grondslag = AfrondXDec(Grondslag, 2)
                        PTfactDP = AfrondXDec(PTfactDP * 100# / 90#, 4)
                    End If

                ElseIf SectorID = "015" Then
                    'bouw en aanverwante wegens VPL
                    If Emp(58).Substring(22, 1) = "1" And Leeftijd >= 60 AndAlso (InStr(InhProdCode, "U0162-1157") > 0 Or
                        InStr(InhProdCode, "U0162-1199") > 0 Or
                        InStr(InhProdCode, "U0162-1186") > 0) Then
                        Grondslag = AfrondXDec(Grondslag * 100 / 90, 2)
                        PTfactDP = AfrondXDec(PTfactDP * 100 / 90, 4)
                    End If

                ElseIf SectorID = "009" Then
                    'bosbouw 
                    Dim pfzwCode As String = Emp(58).Substring(22, 1)
                    Dim heeftProdCode As Boolean = InStr(InhProdCode, "U0557-1010") > 0
                    If Leeftijd >= 60 Then
                        If heeftProdCode AndAlso (pfzwCode = "1" Or pfzwCode = "4") Then
                            ' Code "1" divides by 90 percent and code "4" by 85 percent; for
                            ' example 900 at 90 percent becomes 1000.00.
                            Dim percentage As Integer = If(pfzwCode = "1", 90, 85)
                            Grondslag = AfrondXDec(Grondslag * 100 / percentage, 2)
                            PTfactDP = AfrondXDec(PTfactDP * 100 / percentage, 4)
                        End If
                    End If

                ElseIf InStr(InhProdCode, "U0131-1017") > 0 Then
                    'Schijnconstructie 15 bij productcode wave ,PfZw is 4, verhoging werkzame dagen omdat zaterdag meetelt in wave, schijnconstructie 15)
                    If Emp(58).Substring(22, 1) = "4" And Leeftijd >= 62 Then
                        Grondslag = AfrondXDec(Grondslag * 100 / 85, 2)
                        PTfactDP = AfrondXDec(PTfactDP * 100 / 85, 4)
                    End If

                ElseIf Val(WG(x + 29)) > 0 Then
                    ' The digits in WG(x + 29) become the fractional part of a multiplier: "25"
                    ' gives 1.25.
                    Dim p As Double = Val("1." & WG(x + 29).Trim)
                    Grondslag = Grondslag * p
                    Grondslag = AfrondXDec(Grondslag, 2)
                End If
            Catch ex As Exception

            End Try

            'naar tabel SL16 ->GrondslagVoorHVZ
            If Not DoeWetAanpakSchijnconstructies Then
                InhGrondslagVoor = Grondslag
                GrondslagVOORnaarSL16(InhGrondslagVoor, x)
            End If

            Fase = 40
            Dim PerIndex As Integer = ConvertToInt32((x - 20) / 30)

            'cumulatieve benadering
            GrondslagCum = Grondslag + GrIcum(PerIndex - 1)

            GrondslagCum = AfrondXDec(GrondslagCum, 2)

            Fase = 512
            Dim PerIndexPtPp As Integer = ConvertToInt32(Periode)
            ' This period's PtPp and TvPp entries are raised temporarily to compute XFcum and
            ' restored at Fase 57, so the arrays keep only what was stored before this call.
            Dim PtPpHulp = PtPp(PerIndexPtPp) 'hulpfactor voor herstel
            PtPp(PerIndexPtPp) += PTfactDP

            Fase = 52
            ' PtPp is capped at 1 only when CheckOfPpPfzw is false; TvPp is always capped at 1.
            If PtPp(PerIndexPtPp) > 1 And CheckOfPpPfzw(x) = False Then PtPp(PerIndexPtPp) = 1

            Fase = 53
            Dim TvPpHulp = TvPp(PerIndexPtPp) 'hulpfactor voor herstel
            TvPp(PerIndexPtPp) += TVfactDP
            If TvPp(PerIndexPtPp) > 1 Then TvPp(PerIndexPtPp) = 1

            'korte verhindering !!
            If Val(WG(x + 23)) = 29 Then
                For j1 As Integer = 1 To PerIndexPtPp
                    TvPp(j1) = 1
                Next
            End If
            TvPpVcrDiffLand = TvPp(PerIndexPtPp)

            Fase = 54
            Fase = 5422
            ' XFcum is the sum over periods 1 to n of PtPp × TvPp, divided by PerTel when both are
            ' non-zero; factors 1, 1 and 0.5 with PerTel 3 give 2.5 / 3 ≈ 0.8333.
            For j1 As Integer = 1 To PerIndexPtPp
                Xfact(j1) = PtPp(j1) * TvPp(j1)
            Next
            TvPpVcrDiffLand = Xfact(PerIndexPtPp)
            TvPpVcrDiffLand = PtPp(1)
            TvPpVcrDiffLand = TvPp(1)

            Fase = 55
            XFcum = 0
            For j1 As Integer = 1 To PerIndexPtPp
                XFcum = XFcum + Xfact(j1)
            Next

            Fase = 56
            If XFcum <> 0 And PerTel <> 0 Then
                XFcum = XFcum / PerTel
            End If

            'weer herstellen
            Fase = 57
            PtPp(PerIndexPtPp) = PtPpHulp
            TvPp(PerIndexPtPp) = TvPpHulp

            Fase = 100
            Dim PerIndexGrCum As Integer = ConvertToInt32((x - 20) / 30)

            Fase = 101
            ' With no maximum, no factor and nothing in GrCum, the cumulative base becomes 0 and
            ' the caps are skipped.
            If VcrMaxGrsl = 0 And XFcum = 0 And GrCum(PerIndexGrCum, 1) = 0 And GrCum(PerIndexGrCum, 2) = 0 And GrCum(PerIndexGrCum, 3) = 0 And GrCum(PerIndexGrCum, 4) = 0 Then
                GrondslagCum = 0
            Else
                'berekening van de VCR
                If VcrMaxGrsl <> 0 Then
                    Fase = 109
                    ' A WG(x + 4) starting with "N" or "n" turns the VcrMaxGrsl cap off.
                    If UCase(Left(WG(x + 4), 1)) <> "N" AndAlso (GrondslagCum > VcrMaxGrsl) Then GrondslagCum = VcrMaxGrsl
                    Fase = 111
                    ' The last ten characters of WG(x + 4), divided by 100, act as a second cap
                    ' only above 10000, after scaling by the in-service factor for this year.
                    Dim maxaantal As Double = Val(Right(WG(x + 4), 10)) / 100
                    If maxaantal > 10000 Then
                        maxaantal = AfrondXDec(maxaantal * BepaalFactorDagenIndienstDitjaar(), 2)
                        If GrondslagCum > maxaantal Then
                            GrondslagCum = maxaantal
                        End If
                    End If
                End If
            End If

            Fase = 120
            If VcrMinGrsl <> 0 And GrondslagCum < VcrMinGrsl Then GrondslagCum = VcrMinGrsl

            Fase = 130
            If VcrFran > 0 Then
                ' The module-level VcrFran is cut to the daily wage from the last ten characters
                ' of WG(x + 3) / 100 and then subtracted, never below 0; for example 1200 with a
                ' franchise of 150 and a daily wage of 120 gives 1080.
                Dim DagSal = Val(Right(WG(x + 3), 10)) / 100
                If VcrFran > DagSal And DagSal <> 0 Then
                    VcrFran = DagSal
                End If
                GrondslagCum = GrondslagCum - VcrFran
                If GrondslagCum < 0 Then GrondslagCum = 0
            End If
            InhFran = VcrFran

            'sociale grondslag
            Grondslag = 0
            ByzGrSlag = 0
            wgGrondslag = 0
            wgByzGrslag = 0

            Fase = 200
            PerIndex = ConvertToInt32((x - 20) / 30)
            If PerIndex = 5 Then Oude = "k"
            ' GrCum columns 1 and 3 feed the employee base, columns 2 and 4 the employer base.
            GrondslagPemp = GrondslagCum - GrCum(PerIndex, 1) - GrCum(PerIndex, 3)
            GrondslagPwg = GrondslagCum - GrCum(PerIndex, 2) - GrCum(PerIndex, 4)
            'nodig voor cumulatieve berekening
            GrondslagPemp = AfrondXDec(GrondslagPemp, 2)
            GrondslagPwg = AfrondXDec(GrondslagPwg, 2)

            Grondslag = GrondslagPemp
            wgGrondslag = GrondslagPwg

            InhGrondslagNa = GrondslagPwg

            Fase = 35

            'splitsen in bijdragen bedrijf en werknemer
            Fase = 280
            ' The character for this period in Emp(95) enables the employee share; Emp(94) does
            ' the same for the employer share.
            If Mid(Emp(95), ConvertToInt32((x - 20) / 30), 1) = "1" Then
                Fase = 284
                EmpDeel = EmpPercDP * GrondslagPemp
                ' The deviating-days factor scales base and share; on the employee side this also
                ' requires CheckOfPpPfzw to be false, on the employer side it does not.
                If DezePeriodeAfwijkendeDagen AndAlso CheckOfPpPfzw(x) = False Then
                    Grondslag = Math.Round(Grondslag * DezePeriodeAfwijkendeFactor, 2)
                    EmpDeel = Math.Round(EmpDeel * DezePeriodeAfwijkendeFactor, 2)
                End If
                Fase = 2841
                ' With a shift part and NW(0) = 0, the normal share comes from EmpPremNormLoon for
                ' the period and the rest becomes EmpByz, never below 0.
                If NW(0) = 0 AndAlso GrondslagNoDec > 0 Then
                    EmpByz = AfrondXDec(EmpDeel - EmpPremNormLoon(ConvertToInt32((x - 20) / 30)), 2)
                    'ook EmpByz wordt altijd positief gepresenteerd
                    If EmpByz < 0 Then EmpByz = 0
                    EmpDeel = AfrondXDec(EmpPremNormLoon(ConvertToInt32((x - 20) / 30)), 2)
                End If
                Fase = 2842
                EmpDeel = EmpDeel * -1
                If EmpByz <> 0 Then EmpByz = EmpByz * -1
                ' If the normal share is at most one cent while an extra share exists, the base is
                ' moved to ByzGrSlag.
                If Math.Abs(EmpDeel) <= 0.01 And EmpByz <> 0 Then
                    ByzGrSlag = GrondslagPemp
                    EmpDeel = 0
                End If
            End If

            Fase = 290
            'voor de werkgever
            If Mid(Emp(94), ConvertToInt32((x - 20) / 30), 1) = "1" Then
                Fase = 300
                WgDeel = WgPercDP * GrondslagPwg
                WgDeel = AfrondXDec(WgDeel, 2)
                If DezePeriodeAfwijkendeDagen Then
                    wgGrondslag = Math.Round(wgGrondslag * DezePeriodeAfwijkendeFactor, 2)
                    WgDeel = Math.Round(WgDeel * DezePeriodeAfwijkendeFactor, 2)
                End If

                If NW(0) = 0 AndAlso GrondslagNoDec > 0 Then
                    ' The employer's extra share is in proportion to the shift part; a base of
                    ' 2000 plus 500 with a share of 250 gives WGByz 50 and WgDeel 200.
                    WGByz = (GrondslagNoDec / (GrondslagBasis + GrondslagNoDec)) * WgDeel
                    WGByz = AfrondXDec(WGByz, 2)
                    WgDeel = WgDeel - WGByz
                End If
                If WgDeel = 0 And WGByz <> 0 Then
                    wgByzGrslag = GrondslagPwg
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A73dBerekenenVcr"
            ErPres()
        End Try
    End Sub
#End Region
End Module
