' Computes per-period maximum (MaxGrSl) and Fran amounts, and counts the workable days in a window
' ending at the period date. VcrFrMaxHalen derives day, week, four-week, month and quarter amounts
' from yearly values in AP. It picks the amounts that match the period type in Emp(90) and writes
' a period code into SL(19, 4). It then caps the accumulated amount MaxGrSlVT so that it and
' MaxGrSl together stay within the yearly maximum. BepaalWerkbareSVdagenVanafEersteWerkdag builds
' a start and end date from the same period type and from the entry and exit dates in Emp, then
' hands them to BepaalDagenInEenTijdvak. Both routines work on module-level state and report
' failures through ErModule and ErPres.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek
    '--------------------------------------------------------------------------------------------------------------------------------
    Public Sub VcrFrMaxHalen(ByVal X As Integer)
        '--------------------------------------------------------------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""
            ' VcrMaxJaar is the yearly maximum from AP(80). The yearly Fran amount, and so every
            ' per-period Fran amount, stays 0 unless WG(X + 2) is exactly "WNSWE*", in which case
            ' AP(82) is used.
            VcrMaxJaar = AP(80)
            VcrFrJaar = 0
            VcrFrDg = 0 : VcrFrWk = 0 : VcrFrVier = 0 : VcrFrMnd = 0 : VcrFrKw = 0
            If WG(X + 2) = "WNSWE*" Then VcrFrJaar = AP(82)
            ' Each per-period amount is the yearly value divided by a count from AP and truncated
            ' down to two decimals. With VcrMaxJaar 1000 and AP(101) = 12, 1000 * 100 / 12 =
            ' 8333.33 is floored to 8333, giving 83.33 per month.
            VcrMaxDg = Math.Floor(VcrMaxJaar * 100 / AP(104)) / 100
            VcrMaxWk = Math.Floor(VcrMaxJaar * 100 / AP(103)) / 100
            VcrMaxVier = Math.Floor(VcrMaxJaar * 100 / AP(102)) / 100
            VcrMaxMnd = Math.Floor(VcrMaxJaar * 100 / AP(101)) / 100
            VcrMaxKw = Math.Floor(VcrMaxJaar * 100 / AP(100)) / 100
            If VcrFrJaar > 0 Then
                VcrFrDg = Math.Floor(VcrFrJaar * 100 / AP(104)) / 100
                VcrFrWk = Math.Floor(VcrFrJaar * 100 / AP(103)) / 100
                VcrFrVier = Math.Floor(VcrFrJaar * 100 / AP(102)) / 100
                VcrFrMnd = Math.Floor(VcrFrJaar * 100 / AP(101)) / 100
                VcrFrKw = Math.Floor(VcrFrJaar * 100 / AP(100)) / 100
            End If
            ' When Emp(67) is "19", the amounts are recomputed with divisors AP(105) to AP(109) in
            ' the same day-to-quarter order, replacing the defaults.
            If Emp(67) = "19" Then
                VcrMaxDg = Math.Floor(VcrMaxJaar * 100 / AP(109)) / 100
                VcrMaxWk = Math.Floor(VcrMaxJaar * 100 / AP(108)) / 100
                VcrMaxVier = Math.Floor(VcrMaxJaar * 100 / AP(107)) / 100
                VcrMaxMnd = Math.Floor(VcrMaxJaar * 100 / AP(106)) / 100
                VcrMaxKw = Math.Floor(VcrMaxJaar * 100 / AP(105)) / 100
                If VcrFrJaar > 0 Then
                    VcrFrDg = Math.Floor(VcrFrJaar * 100 / AP(109)) / 100
                    VcrFrWk = Math.Floor(VcrFrJaar * 100 / AP(108)) / 100
                    VcrFrVier = Math.Floor(VcrFrJaar * 100 / AP(107)) / 100
                    VcrFrMnd = Math.Floor(VcrFrJaar * 100 / AP(106)) / 100
                    VcrFrKw = Math.Floor(VcrFrJaar * 100 / AP(105)) / 100
                End If
            End If
            ' When Emp(67) is "20", divisors AP(110) to AP(114) are used instead. The two codes
            ' exclude each other, so at most one override applies.
            If Emp(67) = "20" Then
                VcrMaxDg = Math.Floor(VcrMaxJaar * 100 / AP(114)) / 100
                VcrMaxWk = Math.Floor(VcrMaxJaar * 100 / AP(113)) / 100
                VcrMaxVier = Math.Floor(VcrMaxJaar * 100 / AP(112)) / 100
                VcrMaxMnd = Math.Floor(VcrMaxJaar * 100 / AP(111)) / 100
                VcrMaxKw = Math.Floor(VcrMaxJaar * 100 / AP(110)) / 100
                If VcrFrJaar > 0 Then
                    VcrFrDg = Math.Floor(VcrFrJaar * 100 / AP(114)) / 100
                    VcrFrWk = Math.Floor(VcrFrJaar * 100 / AP(113)) / 100
                    VcrFrVier = Math.Floor(VcrFrJaar * 100 / AP(112)) / 100
                    VcrFrMnd = Math.Floor(VcrFrJaar * 100 / AP(111)) / 100
                    VcrFrKw = Math.Floor(VcrFrJaar * 100 / AP(110)) / 100
                End If
            End If
            '-------------------------------------
            '"TM","TW","T4","TK","TJ","TD" via var VcrReeds1DezePeriode
            Dim AanpassingNodig As Boolean = False
            ' These two lines only ever raise UniekePeriode. A table change, or no earlier Vcr in
            ' this period, forces it to True.
            If Not UniekePeriode And TabelChange Then UniekePeriode = True
            If Not UniekePeriode And Not DezePerAlEenVcrTv Then UniekePeriode = True
            Dim TeksDagInt As Double
            Dim DagenTrwInt As Integer
            Dim nuVcrDagen As Boolean = False ' we werken met de vcr in dagen tv
            Dim NuVcrTD As Integer = 0 ' we werken met de vcr in dagen tv, begin Vcr wordt 0
            ' nuVcrDagen becomes True only when the stored code matches the current period type,
            ' e.g. type 1 with "TW=1". In that case the block that sets SL(19, 4), MaxGrSl and
            ' Fran is skipped, and their current values are kept.
            If DezePerAlEenVcrTv Then
                'anders bevat het veld bv TD=3
                If Val(Emp(90)) = 0 And VcrReeds1DezePeriode = "TM=1" Then
                    nuVcrDagen = True
                ElseIf Val(Emp(90)) = 1 And VcrReeds1DezePeriode = "TW=1" Then
                    nuVcrDagen = True
                ElseIf Val(Emp(90)) = 2 And VcrReeds1DezePeriode = "T4=1" Then
                    nuVcrDagen = True
                ElseIf Val(Emp(90)) = 3 And VcrReeds1DezePeriode = "TK=1" Then
                    nuVcrDagen = True
                ElseIf Val(Emp(90)) = 5 And VcrReeds1DezePeriode = "TJ=1" Then
                    nuVcrDagen = True
                ElseIf Left(VcrReeds1DezePeriode, 3) = "TD=" Then
                    If VcrReeds1DezePeriode.Length = 4 Then
                        NuVcrTD = Right(VcrReeds1DezePeriode, 1)
                    ElseIf VcrReeds1DezePeriode.Length = 5 Then
                        NuVcrTD = Right(VcrReeds1DezePeriode, 2)
                    End If
                End If
            End If
            If Not nuVcrDagen Then
                If RoosterDMUID And Not Ptimer Then AanpassingNodig = True 'Ptimer : lopende rit naar verwerking P (loon en of tijd) true, indien verwerking na de rit false
                'Bepalen of aanpassing maxvcr nodig is:
                If Not loonDagenVoorVerandering = loonDagen Or LdWasNul Then
                    If TabelChange Then AanpassingNodig = True
                End If
                ' loonDagen is tested as a number. Any nonzero value selects one of three ways to
                ' set the code and amounts, and zero clears MaxGrSl and Fran.
                If loonDagen Then
                    'Bij student zit loondagen in standaardsalber. Dit wordt verwerkt in een vast (kw) bedrag
                    If SL(2, 8) = "Student" Then
                        ByzVerm = "Student"
                        SL(19, 4) = "TK=1"
                        MaxGrSl = VcrMaxKw
                        Fran = VcrFrKw
                    ElseIf AanpassingNodig Then 'de vanuit pelsalix doorgegeven lopende rit 
                        ' loonDagen is rounded up to whole days. If the conversion gives 2 for
                        ' 2.3, the comparison adds one and VcrDagen becomes 3.
                        VcrDagen = ConvertToInt32(loonDagen)
                        If loonDagen > VcrDagen Then VcrDagen += 1
                        ' Below five days, the amounts are days times the daily amount, e.g. 3
                        ' days at VcrMaxDg 4.10 gives 12.30. NuVcrTD is subtracted afterwards, so
                        ' it lowers the TD count but not MaxGrSl or Fran.
                        If VcrDagen < 5 Then
                            MaxGrSl = VcrDagen * VcrMaxDg
                            Fran = VcrDagen * VcrFrDg
                            VcrDagen -= NuVcrTD ' vakantiedag(en) moeten uit vt van vcr weg getrokken worden
                            SL(19, 4) = "TD=" + IntegerToString(VcrDagen)
                        Else ' vanaf 5 dagen tarief uit maand.
                            ' From five days on, the daily amounts are added to whatever MaxGrSl
                            ' and Fran already hold, and a monthly type caps the day count at
                            ' 21.75. The code is built from TeksDagInt, so the NuVcrTD subtraction
                            ' on VcrDagen does not show in it.
                            TeksDagInt = VcrDagen
                            If TeksDagInt > 21.75 And Emp(90) = "0" Then TeksDagInt = 21.75
                            MaxGrSl = MaxGrSl + TeksDagInt * VcrMaxDg
                            Fran = Fran + TeksDagInt * VcrFrDg
                            VcrDagen -= NuVcrTD ' vakantiedag(en) moeten uit vt van vcr weg getrokken worden
                            'Achter de komma laten vervallen indien geheel getal
                            If Int(TeksDagInt) = TeksDagInt Then
                                SL(19, 4) = "TD=" + DoubleToString(Int(TeksDagInt))
                            Else
                                Oude = DoubleToString(TeksDagInt)
                                Dim Pointerhul As Integer = InStr(Oude, ",")
                                If Pointerhul > 0 Then Oude = VervangDeelString(Oude, Pointerhul, ".")
                                SL(19, 4) = "TD=" + Oude
                            End If
                        End If
                    Else
                        ' MaxVcrVtTelling is the number of days in one full period of each type:
                        ' 21.75 per month, 5 per week, 20 per four weeks, 65 per quarter, 1 per
                        ' day and 260 per year. An Emp(90) value outside 0 to 5 leaves it at 0 and
                        ' sets no code or amounts.
                        Dim MaxVcrVtTelling As Double = 0
                        If Val(Emp(90)) = 0 Then 'Maand Vcr-tv
                            SL(19, 4) = "TM=1"
                            MaxGrSl = VcrMaxMnd
                            Fran = VcrFrMnd
                            MaxVcrVtTelling = 21.75
                        ElseIf Val(Emp(90)) = 1 Then 'Week Vcr-tv 
                            SL(19, 4) = "TW=1"
                            MaxGrSl = VcrMaxWk
                            Fran = VcrFrWk
                            MaxVcrVtTelling = 5
                        ElseIf Val(Emp(90)) = 2 Then 'Vier weken 
                            SL(19, 4) = "T4=1"
                            MaxGrSl = VcrMaxVier
                            Fran = VcrFrVier
                            MaxVcrVtTelling = 20
                        ElseIf Val(Emp(90)) = 3 Then 'Kwartaal 
                            SL(19, 4) = "TK=1"
                            MaxGrSl = VcrMaxKw
                            Fran = VcrFrKw
                            MaxVcrVtTelling = 65
                        ElseIf Val(Emp(90)) = 4 Then 'dag 
                            SL(19, 4) = "TD=1"
                            MaxGrSl = VcrMaxDg
                            Fran = VcrFrDg
                            MaxVcrVtTelling = 1
                        ElseIf Val(Emp(90)) = 5 Then 'jaar 
                            SL(19, 4) = "TJ=1"
                            ' The yearly type is twelve truncated monthly amounts, not the yearly
                            ' values themselves.
                            MaxGrSl = VcrMaxMnd * 12
                            Fran = VcrFrMnd * 12
                            MaxVcrVtTelling = 20 * 13
                        End If
                        ' When days were already taken, the remaining days replace the code. For a
                        ' month with NuVcrTD 3, 21.75 - 3 = 18.75 rounds up to 19, giving "TD=19".
                        ' Only the monthly type also lowers the amounts, to VcrMaxMnd - 3 *
                        ' VcrMaxDg.
                        If NuVcrTD > 0 And MaxVcrVtTelling > 0 Then
                            ' er wordt NuVcrTD afgetrokken uit de vt
                            Dim UitberPeriode As Double = MaxVcrVtTelling - Val(NuVcrTD)
                            ' If more days were taken than the period holds, VcrDagen becomes 0
                            ' and the code and amounts set above stay as they are.
                            If UitberPeriode < 0 Then
                                VcrDagen = 0 ' er is minstens één vt-dag opgevraagd voor de overbrugging. 
                            Else
                                If Val(Emp(90)) = 0 Then
                                    MaxGrSl = VcrMaxMnd - NuVcrTD * VcrMaxDg
                                    Fran = VcrFrMnd - NuVcrTD * VcrFrDg
                                End If
                                VcrDagen = Math.Ceiling(UitberPeriode) 'er kan een dagtv aanwezig zijn: in- en uitstap tijdens de (vcr)vt. 
                                SL(19, 4) = "TD=" + VcrDagen.ToString
                            End If
                        End If

                    End If
                Else
                    MaxGrSl = 0
                    Fran = 0
                End If
            End If
            '-------------------- Afdracht bij maandloon, wenweek, vtgestuurd loon
            If Val(Emp(77)) <> 1 Then
                MaxGrSlVT = VcrCumTtD * VcrMaxDg + VcrCumTtW * VcrMaxWk + VcrCumTt4 * VcrMaxVier + VcrCumTtM * VcrMaxMnd + VcrCumTtK * VcrMaxKw
                If MaxGrSlVT > VcrMaxJaar Then
                    MaxGrSlVT = VcrMaxJaar
                End If
                FranVT = VcrCumTtD * VcrFrDg + VcrCumTtW * VcrFrWk + VcrCumTt4 * VcrFrVier + VcrCumTtM * VcrFrMnd + VcrCumTtK * VcrFrKw
            Else    ' opgebouwde kwartalen 
                ' With Emp(77) = 1, only cumulative quarters count, rounded up to whole quarters
                ' (1.2 becomes 2 if the conversion gives 1).
                TeksDagInt = VcrCumTtK
                DagenTrwInt = ConvertToInt32(TeksDagInt)
                If TeksDagInt > DagenTrwInt Then DagenTrwInt += 1
                MaxGrSlVT = DagenTrwInt * VcrMaxKw
                FranVT = DagenTrwInt * VcrFrKw
            End If
            ' For VertraagdUitbetaaldLoon, the period count comes from the fifth character of
            ' SL(1, 3) and overrides the code and amounts, but only for monthly and four-week
            ' types. For example, 2 on a monthly type gives "TM=2" and twice VcrMaxMnd.
            If VertraagdUitbetaaldLoon Then
                DagenTrwInt = ConvertToInt32(Mid(SL(1, 3), 5, 1))
                If Val(Emp(90)) = 0 Then
                    SL(19, 4) = "TM=" + IntegerToString(DagenTrwInt)
                    MaxGrSl = VcrMaxMnd * DagenTrwInt
                    Fran = VcrFrMnd * DagenTrwInt
                ElseIf Val(Emp(90)) = 2 Then 'vier weken 
                    SL(19, 4) = "T4=" + IntegerToString(DagenTrwInt)
                    MaxGrSl = VcrMaxVier * DagenTrwInt
                    Fran = VcrFrVier * DagenTrwInt
                End If
            End If
            ' MaxGrSlVT is trimmed so both amounts fit in the year. With VcrMaxJaar 1000, MaxGrSl
            ' 300 and MaxGrSlVT 800, MaxGrSlVT becomes 700.
            If MaxGrSl + MaxGrSlVT > VcrMaxJaar Then
                MaxGrSlVT = AfrondXDec(VcrMaxJaar - MaxGrSl, 2)
            End If
            ' With BoekWyz2 set, BW(11, 3) alone decides UniekePeriode, overriding the earlier
            ' steps.
            If BoekWyz2 Then
                If BW(11, 3) = "Uniek" Then UniekePeriode = True Else UniekePeriode = False
            End If
            ' Exit Sub skips the handler. An exception earlier leaves all globals assigned so far
            ' in place and goes to the Catch, which names this routine in ErModule.
            Exit Sub
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - VcrFrMaxHalen"
            ErPres()
        End Try
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------
    Public Function BepaalWerkbareSVdagenVanafEersteWerkdag(Optional ByVal fX As Integer = 1) As Double
        '--------------------------------------------------------------------------------------------------------------------------------

        Dim EersteWerkdag As Date
        Dim LaatsteWerkdag As Date

        ' If an exception reaches the outer Catch, the function ends without Return and so yields
        ' 0.
        Try
            Fase = 3
            ErBnaam = EerstePerdatum
            'Bepalen van een beginperiode obv de vtp
            If Val(Emp(90)) = 1 Then
                Try
                    EersteWerkdag = DateAdd(DateInterval.WeekOfYear, -1, ConvDatum(EerstePerdatum))
                    EersteWerkdag = DateAdd(DateInterval.DayOfYear, 1, EersteWerkdag)
                Catch ex As Exception
                    EersteWerkdag = ConvDatum("01-01-" & ditJaar.ToString)
                End Try
            ElseIf Val(Emp(90)) = 2 Then
                Try
                    ' Four weeks back plus one day covers 28 days. When SectorMeubel or
                    ' SectorHouthandel is set, the start is not allowed before the first of
                    ' January of ditJaar.
                    EersteWerkdag = DateAdd(DateInterval.WeekOfYear, -4, ConvDatum(EerstePerdatum))
                    EersteWerkdag = DateAdd(DateInterval.DayOfYear, 1, EersteWerkdag)
                    If (SectorMeubel Or SectorHouthandel) And EersteWerkdag < ConvDatum("01-01-" & ditJaar.ToString) Then
                        EersteWerkdag = ConvDatum("01-01-" & ditJaar.ToString)
                    End If
                Catch ex As Exception
                    EersteWerkdag = ConvDatum("01-01-" & ditJaar.ToString)
                End Try
            ElseIf Val(Emp(90)) = 4 Then 'Dagen vtp
                ' The day type starts one day before EerstePerdatum. The month type starts on the
                ' first of that date's month, taken in ditJaar rather than in the date's own year.
                EersteWerkdag = DateAdd(DateInterval.DayOfYear, -1, ConvDatum(EerstePerdatum))
            ElseIf Val(Emp(90)) = 0 Then 'vtp per maand 
                'eerste dag van de teruggevraagde maand
                EersteWerkdag = ConvDatum("01" & "-" & ConvDatum(EerstePerdatum).Month.ToString & "-" & ditJaar.ToString)
            ElseIf Val(Emp(90)) = 3 Then 'vtp per kwartaal
                ' The quarter type goes three months back, then one day forward.
                EersteWerkdag = DateAdd(DateInterval.Month, -3, ConvDatum(EerstePerdatum))
                EersteWerkdag = DateAdd(DateInterval.DayOfYear, 1, EersteWerkdag)
            End If
            'Niet vóór de instroomdatum beginnen
            Fase = 4
            ' A valid entry date in Emp(14) later than the computed start moves the start forward
            ' to it.
            If IsDatum(Emp(14)) Then
                If ConvDatum(Emp(14)) > EersteWerkdag Then
                    EersteWerkdag = ConvDatum(Emp(14))
                End If
            End If

            Fase = 5
            LaatsteWerkdag = ConvDatum(PerDatum)
            ' A valid exit date in Emp(19) replaces the end only when it lies strictly between the
            ' start and PerDatum.
            If IsDatum(Emp(19)) Then
                If ConvDatum(Emp(19)) > EersteWerkdag And ConvDatum(Emp(19)) < LaatsteWerkdag Then
                    LaatsteWerkdag = ConvDatum(Emp(19))
                End If
            End If
            'Conditie of de verjaardag in het maximaal te berekenen tijdvak ligt.
            Fase = 6
            ' If the age at the end of next month matches the last two digits of WG(fX + 13), the
            ' end moves to the last day of PerBeginDd's month. The day part is replaced by "01",
            ' then one month is added and one day subtracted. This can move the end past PerDatum
            ' or an exit date.
            If Left(WG(21), 1) = "1" And verjaard > 0 And LeeftijdEindVolgendeMaand(Emp(10), PerDatum) = Val(Right(WG(fX + 13), 2)) Then
                Fase = 1792
                Dim EindeMaand As Date = ConvDatum("01" & PerBeginDd.Substring(2, 8))
                EindeMaand = EindeMaand.AddMonths(1)
                EindeMaand = EindeMaand.AddDays(-1)
                LaatsteWerkdag = EindeMaand
            End If
            Fase = 51
            Fase = 6
            ' Start and end are passed without checking their order.
            Return BepaalDagenInEenTijdvak(EersteWerkdag, LaatsteWerkdag, 1, 1, 1, 1, 1, 0, 0)
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalWerkbareSVdagenVanafEersteWerkdag"
            ErPres()
        End Try
    End Function
    '--------------------------------------------------------------------------------------------------------------------------------
End Module
