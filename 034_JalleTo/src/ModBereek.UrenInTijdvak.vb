' Works out the hours that belong to one pay period and, separately, a gross hourly rate, writing
' every result into shared module state rather than returning it. BepaalUrenInTijdvak builds the
' fixed hours UUvast from full-time hours and the period type in Emp(90). A 28-character day
' schedule can replace that figure, and the result is then scaled for an in-service or
' out-of-service date inside the period. BepaalFact supplies the shared factor Fact for that
' scaling and is only called when Fact is still 0. BepaalBterUurloon divides a wage amount by an
' hours amount from SL and stores the rate as text in SL(18,1). Errors in each routine go to
' ErModule and ErPres instead of being rethrown.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' HoudtRekeningMetDmid enables proration for a mid-period start or end. VolTijd swaps the
    ''' employee's full-time hours for the employer's WG(18). tKaldagen chooses the calendar-day
    ''' ratio over summing weekday hours.
    ''' </summary>
    Public Sub BepaalUrenInTijdvak(Optional ByVal HoudtRekeningMetDmid As Boolean = True, Optional ByVal VolTijd As Boolean = False, Optional tKaldagen As Boolean = False)
        'tKaldagen aangepast ivm meenemen van kalenderdagen: in deze functie ; tKalDag in module Berekening is ingesteld op 1 ivm btw eerste en laatste dag in KOW-WF die vergaaid worden met weekuren
        Try
            Fase = 0
            ErBnaam = ""

            Dim UUtmp, jrUren, DagU, wku, PeUur, UUfx As Double
            Dim ok As Boolean

            jrUren = 0
            UUvast = 0
            UUvari = 0
            ' wku defaults to loonDagen and is read only by the per-day case of period type 3.
            wku = loonDagen

            ok = BepaalTijdvakLoon()

            ' These early exits skip the assignment of OorsprUren, so that value keeps whatever it
            ' held before.
            If Not UniekePeriode And Not ok Then UUvast = 0 : Exit Sub
            If OntslagenVoorPeriode And loonDagen = 0 And Not ok Then UUvast = 0 : Exit Sub

            Fase = 612
            ' The fallback chain runs employee hours, then WG(18), then 40, but only for
            ' non-hourly workers. An hourly worker with Emp(93) = 0 keeps 0 and skips the whole
            ' hours block below.
            UUfx = Val(Emp(93)) ' Full Time Fix
            If VolTijd Then
                UUfx = Val(WG(18))
                wku = loonDagenVoorVerandering
            End If
            If Not DitIsEenUurloner Then
                If UUfx = 0 Then UUfx = Val(WG(18))
                If UUfx = 0 Then UUfx = 40
            End If

            Fase = 119
            If UUfx > 0 Then
                Fase = 120
                UUtmp = 0
                ' For period type 0, the hours are daily hours times working days per year,
                ' divided by 12. For example, 40 hours gives 8 × 261 / 12 = 174.
                If Val(Emp(90)) = 0 Then
                    Dim BepPer As String
                    ' The seventh character of WG(43) picks the day basis, and padding turns a
                    ' short WG(43) into a space, which falls into Case Else. The sector checks run
                    ' in order, so SectorID "053" has the last word.
                    BepPer = Mid(WG(43) & "       ", 7, 1)
                    If sectorBouw Then BepPer = "3"
                    If SectorPFZW Then BepPer = "2"
                    If SectorID = "053" Then BepPer = "3"
                    Fase = 128
                    Select Case BepPer
                        Case "0" ' Vroeger opgesplitst in CAO DT en niet CAO DT
                            Fase = 10 '   ; dus in cao's eeuwige dag
                            UUtmp = UUfx / 5 * 261 / 12
                        Case "1" ' per maand
                            Fase = 1281
                            UUtmp = UUfx / 5 * AP(7) / 12
                        Case "2" ' per 4-wekenperiode
                            Fase = 1282
                            UUtmp = UUfx / 5 * 260 / 12
                        Case Else ' Per dag
                            Fase = 1283
                            ' Here Emp(92) only acts as a switch. When it is non-zero, the hours
                            ' are daily hours times the weekdays from PerBeginDd to PerDatum, with
                            ' weight 1 on the first five day arguments and 0 on the last two; when
                            ' it is zero, UUtmp becomes 1.
                            UUtmp = Val(Emp(92))
                            If UUtmp <> 0 Then
                                Dim tmpdag As Double
                                tmpdag = BepaalDagenInEenTijdvak(CDatum(PerBeginDd, "00/00/0000"), CDatum(PerDatum, "00/00/0000"), 1, 1, 1, 1, 1, 0, 0)
                                UUtmp = UUfx / 5 * tmpdag
                            Else
                                UUtmp = 1
                            End If
                    End Select
                    ' The fallback from WG(18) or 40 is cancelled when neither Emp(93) nor
                    ' Emp93orig2 is set. In that case it still feeds OorsprUrenTwee.
                    If Val(Emp(93)) = 0 And Val(Emp93orig2) = 0 And Not VolTijd Then UUtmp = 0
                    ' OorsprUrenTwee always uses the 261-day year, whatever BepPer chose.
                    OorsprUrenTwee = UUfx / 5 * 261 / 12
                    Fase = 654
                ElseIf Val(Emp(90)) = 1 Then
                    UUtmp = UUfx
                ElseIf Val(Emp(90)) = 2 Then
                    UUtmp = UUfx * 4

                ElseIf Val(Emp(90)) = 3 Then
                    Dim BepPer As String
                    BepPer = Mid(WG(43) & "       ", 7, 1)
                    If sectorBouw Then BepPer = "3"
                    If SectorPFZW Then BepPer = "2"
                    If SectorID = "053" Then BepPer = "3"
                    Fase = 1282
                    Select Case BepPer
                        Case "0" ' Vroeger opgesplitst in CAO DT en niet CAO DT
                            Fase = 10 '   ; dus in cao's eeuwige dag
                            ' This mirrors the monthly cases but divides by 4 instead of 12. For
                            ' example, 40 hours gives 8 × 261 / 4 = 522.
                            UUtmp = UUfx / 5 * 261 / 4 'EEN MALIGE DEBILITEIT
                        Case "1" ' per maand
                            Fase = 1281
                            UUtmp = UUfx / 5 * AP(7) / 4
                        Case "2" ' per 4-wekenperiode
                            Fase = 1282
                            UUtmp = UUfx / 5 * 260 / 4
                        Case Else ' Per dag
                            Fase = 1283
                            UUtmp = Val(Emp(92))
                            If UUtmp <> 0 Then
                                ' Unlike the monthly branch, Emp(92) is the divisor here and wku
                                ' is the day count.
                                UUtmp = UUfx / Val(Emp(92)) * wku
                            Else
                                UUtmp = 1
                            End If
                    End Select
                    If Val(Emp(93)) = 0 And Val(Emp93orig2) = 0 And Not VolTijd Then UUtmp = 0
                    OorsprUrenTwee = UUfx / 5 * 261 / 4
                ElseIf Val(Emp(90)) = 4 Then
                    UUtmp = UUfx / 5
                ElseIf Val(Emp(90)) = 5 Then
                    ' The result is one day's hours times the day count in DagenFix(3).
                    UUtmp = UUfx / 5 * Val(DagenFix(3))
                End If
                UUvast = AfrondXDec(UUtmp, 2)
            End If
            ' Emp(86) holds seven 4-digit fields in hundredths, so "0800" becomes 8.00. The
            ' schedule result replaces UUvast outright, without rounding, over a range narrowed to
            ' Emp(14) and Emp(19) when Dmid or Dmud is set.
            If Len(Emp(86)) = 28 And Val(Emp(86)) <> 0 And IsDatum(PerBeginDd) And Not VolTijd Then
                Fase = 112
                Dim bkRooster, ekRooster As Date
                Dim UUrooster As Double
                bkRooster = ConvDatum(PerBeginDd)
                If Dmid And IsDatum(Emp(14)) Then bkRooster = ConvDatum(Emp(14))
                ekRooster = ConvDatum(PerDatum)
                If Dmud And IsDatum(Emp(19)) Then ekRooster = ConvDatum(Emp(19))
                UUrooster = BepaalRoosterUren(bkRooster, ekRooster, Val(Left(Emp(86), 4)) / 100, Val(Mid(Emp(86), 5, 4)) / 100, Val(Mid(Emp(86), 9, 4)) / 100, Val(Mid(Emp(86), 13, 4)) / 100, Val(Mid(Emp(86), 17, 4)) / 100, Val(Mid(Emp(86), 21, 4)) / 100, Val(Mid(Emp(86), 25, 4)) / 100)

                UUvast = UUrooster
            End If
            ' UUvari is 0 throughout, so OorsprUren is the unprorated UUvast.
            OorsprUren = UUvast + UUvari


            If HoudtRekeningMetDmid Then 'DIT MOET DUS TOEGEVOEGD WORDEN VOOR ALLE CORRECTIE-AFLOOP-ONDERDELEN !!!!!
                If (Dmid Or Dmud) And tKaldagen Then
                    ' WIJ WILLEN HIER DMID/DMUD IN MEENEMEN ;dus eerst bepalen dagen in tijdvak; dit voorkomt 5de dag in W2 v2.1KW-WFen
                    'ASSUMPTIE DAT JE BIJ IeH SOORT BUNDELING UITGAAT VAN VOLLEDIGE WEKEN
                    '  EN DUS HELE MAANDEN = DUS DAGEN = VIER WEKEN
                    Fase = 812
                    If Fact = 0 Then BepaalFact()
                    Dim bkTV, ekTv As String
                    bkTV = PerBeginDd
                    If Dmid Then bkTV = Emp(14)
                    ekTv = PerDatum
                    If Dmud Then ekTv = Emp(19)
                    Dim DagenIn, DagenSK As Double
                    ' DagenIn counts all seven weekdays from the actual start to the actual end.
                    ' DagenSK counts from PerBeginDdVoorCorrInDienst to PerDatum, and their ratio
                    ' scales the hours, for example 15 / 30 = 0.5.
                    DagenIn = BepaalDagenInEenTijdvak(ConvDatum(bkTV), ConvDatum(ekTv), 1, 1, 1, 1, 1, 1, 1)
                    DagenSK = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 1, 1)
                    Fase = 813
                    If VolTijd Then
                        'Jan2010van periode tot isc, mag minder kal dagen daarom uurloon; en geen weekuren ivm overeidsraming-werkdagenconcept en meerdere uurl gb
                        UUvast = AfrondXDec(Val(WG(18)) * 52 * Fact * (DagenIn / DagenSK), 2)
                    Else
                        Dim UU As Double
                        UU = Val(Emp(93))
                        If UU = 0 Then
                            UU = 0
                            UUvast = 0
                        ElseIf UUvast > 0 And DagenIn <> 0 And DagenSK <> 0 Then
                            ' An existing UUvast is scaled without rounding. The formula below is
                            ' used when UUvast is 0 or a day count is 0.
                            UUvast = DagenIn / DagenSK * UUvast
                        Else
                            UUvast = AfrondXDec(UU * 52 * Fact * (DagenIn / DagenSK), 2)
                        End If
                    End If
                ElseIf Dmid Or Dmud Or Dmud2 And PerDatum <> Emp(19) Or (Dmud2 And AfwPerBeginDD) Then
                    Fase = 814
                    ' Clearing AfwPerBeginDD means this branch triggers only once for it.
                    AfwPerBeginDD = False
                    Oude = PerBeginDd
                    If Dmid And IsDatum(Emp(14)) Then Oude = Emp(14)
                    Dim ekDM As String = PerDatum
                    If (Dmud Or Dmud2) And IsDatum(Emp(19)) Then ekDM = Emp(19)

                    'DAGEN HIER GEHEEL NA DIT ONDERDEEL IN PERIODE

                    Dim UUtmpEen As Double
                    UUtmpEen = Val(Emp(93)) / 5
                    If VolTijd Then UUtmpEen = Val(WG(18)) / 5
                    'DEBILITEIT VAN KAL DAGEN DMID/DMUD 261 DAGEN CONFLICT ...
                    UUvast = BepaalDagenInEenTijdvak(ConvDatum(Oude), ConvDatum(ekDM), UUtmpEen, UUtmpEen, UUtmpEen, UUtmpEen, UUtmpEen, 0, 0)

                    ' Oude is shared state, so it is emptied after use.
                    Oude = ""
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalUrenInTijdvak"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The value 52 × Fact gives weeks per period: 4.33 for type 0, 1, 4, 13, one fifth and 52. Any
    ''' other Emp(90) leaves Fact as it was.
    ''' </summary>
    Public Sub BepaalFact()
        Dim i As Double
        Try
            i = Val(Emp(90))
            If i = 0 Then
                Fact = 1 / 12
            ElseIf i = 1 Then
                Fact = 1 / 52
            ElseIf i = 2 Then
                Fact = 1 / (52 / 4)
            ElseIf i = 3 Then
                Fact = 1 / (48 / 12)
            ElseIf i = 4 Then
                Fact = 1 / 52 / 5
            ElseIf i = 5 Then
                Fact = 1
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalFact"
            ErPres()
        End Try
    End Sub

    Public Sub BepaalBterUurloon(Optional ByVal InclOU As Boolean = False, Optional ByVal NrGrondslag As Integer = 2) '2=Sl, 4=Sv
        Try
            Fase = 0
            ErBnaam = ""

            Dim pris, pru, prue, wgem As Double

            ' When DoeWetAanpakSchijnconstructies is set, SL(18,1) and ByzVerm are left untouched.
            If DoeWetAanpakSchijnconstructies = True Then Exit Sub
            pris = 0
            ' The hours divisor is SL(15,2), or SL(5,4) when InclOU is set.
            wgem = Val(SL(15, 2))
            If InclOU Then wgem = Val(SL(5, 4))

            Fase = 13
            prue = Val(SL(6, 2))
            pru = Val(SL(8, 2))
            'Levering uren aan derden: Wel bruto uurloon berekenen 
            Fase = 15
            ' SL(15,2) must be positive even when the divisor comes from SL(5,4).
            If Val(SL(15, 2)) > 0 And wgem > 0 Then
                pris = prue / wgem
                pris = AfrondXDec(pris, 2)
                ' A factor strictly between 0 and 1 raises the rate, so 20.00 / 0.8 = 25.00. The
                ' row index is Wlk(1,1) minus 100.
                If Val(LK(7, ConvertToInt32(Wlk(1, 1)) - 100)) > 0 And Val(LK(7, ConvertToInt32(Wlk(1, 1)) - 100)) < 1 Then
                    pris = pris / Val(LK(7, ConvertToInt32(Wlk(1, 1)) - 100))
                    pris = AfrondXDec(pris, 2)
                End If
                If pris <= 0 Then
                    pris = 0
                    ByzVerm += vbCrLf + "PRIS = 0"
                    SL(18, 1) = "0"
                Else
                    Dim afwijkingPteLaten As Boolean = False
                    ' For sector 056 on four-weekly pay, hours above 4 × WG(18), or above the
                    ' daily share times loonDagen with a mid-period start, lead to a scaled rate.
                    ' For example, 25 × 32 / 40 = 20, stored unrounded.
                    If SectorID = "056" AndAlso Val(Emp(90)) = 2 Then
                        If Val(SL(15, 2)) > Val(WG(18)) * 4 Then
                            afwijkingPteLaten = True
                        ElseIf Val(SL(15, 2)) > Val(WG(18)) / 20 * loonDagen And Dmid = True Then
                            afwijkingPteLaten = True
                        End If
                    End If
                    If afwijkingPteLaten Then
                        SL(18, 1) = DoubleToString(pris * Val(Emp(93)) / Val(WG(18)))
                        ByzVerm += vbCrLf + "PRIS AFWIJKEND = " & SL(18, 1)
                    Else
                        SL(18, 1) = DoubleToString(pris)
                        ' The note is skipped when ByzVerm already contains "PRIS =", which
                        ' includes the earlier "PRIS = 0" line.
                        If Not ByzVerm.Contains("PRIS =") Then ByzVerm += vbCrLf + "PRIS = " & Format(pris, "##0.00")
                    End If
                End If
            Else
                ' With no positive hours, the rate is stored as an empty string rather than "0".
                SL(18, 1) = ""
            End If

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalBterUurloon"
            ErPres()
        End Try
    End Sub

End Module
