' Works out, per employee and pay period, how many pay days count, along with related flags that
' are kept in module-level state shared with the rest of ModBereek. BepaalLoondagen first decides
' whether the entry date Emp(14) or the exit date Emp(19) falls inside the period. It then counts
' days with BepaalDagenInEenTijdvak, either from a weekly roster in Emp(86) or from fixed tables
' chosen by Emp(90), scaled by Emp(92). BepaalFactorDagenIndienstDitjaar gives the share of this
' year's counted days that falls within the employment dates, and BepaalUurloonAdhvLK finds the
' hourly wage from the wage-component list. Each routine catches its own exceptions, sets ErModule
' and calls ErPres instead of rethrowing.
Option Strict Off
Option Explicit On

Imports LogiSal.Controls
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' Reads PerBeginDd and PerDatum, which must be set before the call. Sets Dmid, Dmud, Dmud2,
    ''' VoltijdSVDagen, loonDagen, loonDagenVoorVerandering, RoosterDMUID and Emp92wasnul, may set
    ''' LdWasNul, and may overwrite Emp(92) and TabelChange. Fase is advanced step by step, so it
    ''' holds the last step reached when the Catch runs.
    ''' </summary>
    Public Sub BepaalLoondagen()
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 280
            Dmid = False
            Dim Vv, Xx As Integer
            Dim ook As String

            Xx = 0

            ' Entry checks are skipped entirely when Emp(72) or Emp(78) is 1, which leaves Dmid
            ' False.
            If Not (Val(Emp(72)) = 1 Or Val(Emp(78)) = 1) Then
                Fase = 285
                'm-i
                If IsDate(PerBeginDd) And (PerBeginDd <> "00/00/0000") And IsDatum(PerDatum) And PerDatum <> "00/00/0000" Then
                    Fase = 286
                    'begin en einddatum periode gevuld
                    If ConvDatum(Emp(14)) >= ConvDatum(PerBeginDd) And ConvDatum(Emp(14)) <= ConvDatum(PerDatum) Then
                        Fase = 287
                        Dmid = True
                        If ConvDatum(Emp(14)) = ConvDatum(PerBeginDdVoorCorrInDienst) Then Dmid = False
                    End If
                Else
                    'dit kan als 'ie een auto correctie krijgt; als de datum in de V-balie verandert
                    Fase = 300
                    ' Vv is the number of days from the period end to the entry date, so an entry
                    ' before the period end gives a negative value.
                    Vv = ConvertToInt32(DateDiff("d", ConvDatum(PerDatum), ConvDatum(Emp(14))))
                    If Vv <= 0 Then
                        Fase = 288
                        'minus dagen zijn gelijk aan als 'ie per 1ste van de maand in periode moet staan
                        Dim periodeEindeVorigeMaand As Integer = 0
                        ' For Emp(90) = 0 the limit is minus the length of the period's month. For
                        ' PerDatum 15/03/2024, periodeBegin is 01/03/2024, the next month starts
                        ' 01/04/2024, and DateDiff gives -31. The substrings read PerDatum as
                        ' dd/mm/yyyy.
                        If Val(Emp(90)) = 0 Then
                            Dim periodeBegin As String = "01" & PerDatum.Substring(2)

                            Dim periodeMaand As Integer = ConvertToInt32(PerDatum.Substring(3, 2))
                            Dim periodeEindeVorigeMaandString As String = ""
                            If periodeMaand = 12 Then
                                ' December rolls over to January of ditJaar + 1, so the year comes
                                ' from ditJaar rather than from PerDatum.
                                periodeEindeVorigeMaandString = "01/01/" & (ditJaar + 1).ToString
                            Else
                                Dim eenMaandString As String = (periodeMaand + 1).ToString
                                If eenMaandString.Length = 1 Then eenMaandString = "0" & eenMaandString
                                periodeEindeVorigeMaandString = "01/" & eenMaandString & "/" & PerDatum.Substring(6)
                            End If

                            periodeEindeVorigeMaand = ConvertToInt32(DateDiff("d", ConvDatum(periodeEindeVorigeMaandString), ConvDatum(periodeBegin)))

                        End If

                        Fase = 289
                        ' Entry counts as mid-period only within a window before the period end.
                        ' In the March example this means Vv > -30, and codes 1, 2 and 3 use the
                        ' fixed limits -6, -27 and -80. Any other code leaves Dmid False.
                        If Val(Emp(90)) = 0 And Vv > periodeEindeVorigeMaand + 1 Then
                            Xx = 1
                        ElseIf Val(Emp(90)) = 1 And Vv > -6 Then
                            Xx = 1
                        ElseIf Val(Emp(90)) = 2 And Vv > -27 Then
                            Xx = 1
                        ElseIf Val(Emp(90)) = 3 And Vv > -80 Then
                            Xx = 1
                        Else
                            Xx = 0
                        End If
                        If Xx = 1 Then Dmid = True
                    End If
                End If
            End If

            ' Exit logic mirrors the entry logic on Emp(19). Dmud means an exit strictly before
            ' the period end, while Dmud2 also includes an exit on the last day.
            Fase = 310
            'm-uit
            Dmud = False
            Xx = 0
            Dmud2 = False
            If Not (Val(Emp(72)) = 1 Or Val(Emp(78)) = 1) Then
                ' An exit date starting with "00" is treated as not set.
                If IsDatum(Emp(19)) And Left(Emp(19), 2) <> "00" Then
                    If IsDate(PerBeginDd) And (PerBeginDd <> "00/00/0000") And IsDatum(PerDatum) And PerDatum <> "00/00/0000" Then
                        Fase = 311
                        ' An exit on the end date itself sets only Dmud2, and an exit before
                        ' PerBeginDd sets neither flag.
                        If ConvDatum(Emp(19)) >= ConvDatum(PerBeginDd) And ConvDatum(Emp(19)) < ConvDatum(PerDatum) Then
                            Dmud = True
                            Dmud2 = True
                        ElseIf ConvDatum(Emp(19)) >= ConvDatum(PerBeginDd) And ConvDatum(Emp(19)) = ConvDatum(PerDatum) Then
                            Dmud2 = True
                        End If

                    ElseIf IsDatum(Emp(19)) And Left(Emp(19), 2) <> "00" Then
                        Fase = 311
                        Vv = ConvertToInt32(DateDiff("d", ConvDatum(PerDatum), ConvDatum(Emp(19))))
                        If Vv < 0 Then
                            ' When PerBeginDd is a valid date, the window starts at the period
                            ' start: Xx becomes 1 for an exit on or after it, while a negative Xx
                            ' stays below 1 and sets nothing. Otherwise monthly code 0 allows 25
                            ' days back in February and 28 days in other months.
                            If IsDatum(PerBeginDd) Then
                                Xx = ConvertToInt32(DateDiff("d", ConvDatum(PerBeginDd), ConvDatum(Emp(19))))
                                If Xx >= 0 Then Xx = 1
                            ElseIf Val(Emp(90)) = 0 And PerDatum.Substring(3, 2) = "02" And Vv > -26 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 0 And PerDatum.Substring(3, 2) <> "02" And Vv > -29 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 1 And Vv > -6 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 2 And Vv > -27 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 3 And Vv > -80 Then
                                Xx = 1
                            Else
                                Xx = 0
                            End If
                            If Xx = 1 Then Dmud = True
                        End If
                        ' This second pass repeats the window test with Vv <= 0. An exit exactly
                        ' on PerDatum (Vv = 0) therefore sets Dmud2 but not Dmud.
                        If Vv <= 0 Then
                            If IsDatum(PerBeginDd) Then
                                Xx = ConvertToInt32(DateDiff("d", ConvDatum(PerBeginDd), ConvDatum(Emp(19))))
                                If Xx >= 0 Then Xx = 1
                            ElseIf Val(Emp(90)) = 0 And PerDatum.Substring(3, 2) = "02" And Vv > -26 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 0 And PerDatum.Substring(3, 2) <> "02" And Vv > -29 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 1 And Vv > -6 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 2 And Vv > -27 Then
                                Xx = 1
                            ElseIf Val(Emp(90)) = 3 And Vv > -80 Then
                                Xx = 1
                            Else
                                Xx = 0
                            End If
                            If Xx = 1 Then Dmud2 = True
                        End If
                    End If
                End If
            End If
            ook = ""
            ' The span defaults to the period bounds and narrows to the entry or exit date only
            ' when the matching flag is set. For example, an entry on 10/03 with Dmid gives a span
            ' from 10/03 to PerDatum.
            Dim kinderTabelDatumVan As String = PerBeginDd
            If Dmid And IsDatum(Emp(14)) Then kinderTabelDatumVan = Emp(14)
            ook = PerDatum
            If Dmud And IsDatum(Emp(19)) Then ook = Emp(19)
            ' The seven trailing arguments are per-day flags in the same order as ma..zo below.
            ' Here the first five are set, so VoltijdSVDagen counts five days a week over the
            ' span.
            VoltijdSVDagen = BepaalDagenInEenTijdvak(ConvDatum(kinderTabelDatumVan), ConvDatum(ook), 1, 1, 1, 1, 1, 0, 0)


            Fase = 401
            RoosterDMUID = False
            Dim PeriodeDatumTotOokString As String = ""
            ' The roster path needs Emp(86) to be exactly 28 characters, nonzero, and paired with
            ' a valid period begin. It holds seven 4-digit fields, one per day in ma..zo order.
            If Len(Emp(86)) = 28 And Val(Emp(86)) <> 0 And IsDatum(PerBeginDd) Then
                Fase = 6166
                Dim PeriodeDatumVanString As String = PerBeginDd
                If Dmid And IsDatum(Emp(14)) Then PeriodeDatumVanString = Emp(14)
                PeriodeDatumTotOokString = PerDatum
                If Dmud And IsDatum(Emp(19)) Then PeriodeDatumTotOokString = Emp(19)
                Dim ma, di, wo, dd, vr, za, zo As Double
                ma = 0
                di = 0
                wo = 0
                dd = 0
                vr = 0
                za = 0
                zo = 0
                ' A day counts when its field is above zero, and dividing by 100 does not change
                ' that test. For example, 0800080008000800080000000000 gives 1 for ma through vr
                ' and 0 for za and zo.
                If Val(Left(Emp(86), 4)) / 100 > 0 Then ma = 1
                If Val(Mid(Emp(86), 5, 4)) / 100 > 0 Then di = 1
                If Val(Mid(Emp(86), 9, 4)) / 100 > 0 Then wo = 1
                If Val(Mid(Emp(86), 13, 4)) / 100 > 0 Then dd = 1
                If Val(Mid(Emp(86), 17, 4)) / 100 > 0 Then vr = 1
                If Val(Mid(Emp(86), 21, 4)) / 100 > 0 Then za = 1
                If Val(Mid(Emp(86), 25, 4)) / 100 > 0 Then zo = 1
                loonDagen = BepaalDagenInEenTijdvak(ConvDatum(PeriodeDatumVanString), ConvDatum(PeriodeDatumTotOokString), ma, di, wo, dd, vr, za, zo)
                ' RoosterDMUID records that the roster count covered only part of the period.
                If Dmid Or Dmud Then RoosterDMUID = True
            Else
                Fase = 3133
                ' Without a roster, Emp(90) selects the base. Code 0 reads the two-character entry
                ' for the period month from DagenFix(1), so month 03 reads characters 5-6. Any
                ' code not listed leaves loonDagen as it was.
                If Val(Emp(90)) = 0 Then
                    Oude = Mid(PerDatum, 4, 2)
                    loonDagen = AfrondXDec(Val(Mid(DagenFix(1), ConvertToInt32(Oude) * 2 - 1, 2)), 2)
                    Oude = ""
                ElseIf Val(Emp(90)) = 1 Then
                    loonDagen = 5
                ElseIf Val(Emp(90)) = 2 Then
                    loonDagen = 20
                ElseIf Val(Emp(90)) = 3 Then
                    Oude = Mid(PerDatum, 4, 2)
                    ' Code 3 picks a two-character entry by quarter: months 1-3, 4-6, 7-9 and
                    ' 10-12 read characters 1-2, 3-4, 5-6 and the last two.
                    If Val(Oude) < 4 Then
                        loonDagen = AfrondXDec(Val(Left(DagenFix(2), 2)), 2)
                    ElseIf Val(Oude) < 7 Then
                        loonDagen = AfrondXDec(Val(Mid(DagenFix(2), 3, 2)), 2)
                    ElseIf Val(Oude) < 10 Then
                        loonDagen = AfrondXDec(Val(Mid(DagenFix(2), 5, 2)), 2)
                    Else
                        loonDagen = AfrondXDec(Val(Right(DagenFix(2), 2)), 2)
                    End If
                ElseIf Val(Emp(90)) = 4 Then
                    loonDagen = 1
                ElseIf Val(Emp(90)) = 5 Then
                    loonDagen = Val(DagenFix(3))
                End If
            End If
            Fase = 1007
            Emp92wasnul = False
            ' Scaling by Emp(92) applies only when the roster path was not taken, so roster counts
            ' are not scaled.
            If Not (Len(Emp(86)) = 28 And Val(Emp(86)) <> 0 And IsDatum(PerBeginDd)) Then
                ' A zero Emp(92) is replaced by "1" in the shared Emp array and forces one pay
                ' day; Emp92wasnul and LdWasNul record that this happened.
                If Val(Emp(92)) = 0 Then
                    Emp92wasnul = True
                    Emp(92) = "1"
                    loonDagen = 1
                    LdWasNul = True
                Else
                    LdWasNul = False
                    ' Base days are scaled by Emp(92)/5. With Emp(92) = 4 and 21.67 base days the
                    ' product is 17.336, which rounds to 17.34 and is then set to 17.33.
                    loonDagen = Val(Emp(92)) / 5 * loonDagen
                    loonDagen = AfrondXDec(loonDagen, 2)
                    If loonDagen = 17.34 Then loonDagen = 17.33
                End If
            End If

            Fase = 8
            ' Every path ends with at least one pay day, and loonDagenVoorVerandering keeps a copy
            ' of that value.
            If loonDagen < 1 Then loonDagen = 1
            Fase = 59
            loonDagenVoorVerandering = loonDagen


            ' For an hours import, an invloedVerzekeringsPlicht of 4 sets TabelChange and
            ' LdWasNul, and 5 clears TabelChange. Any other value leaves both as they were.
            If UrenImport Then
                If Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Then
                    TabelChange = True
                    LdWasNul = True
                ElseIf Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5 Then
                    TabelChange = False
                End If
            End If


        Catch myException As Exception
            ErModule = "JalleToN - ModBereek - BepaalLoondagen"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Returns the fraction of this year's counted days (first five day flags set) that falls
    ''' within the employment dates. Returns 1 for sectorHoreca and 0 if an exception occurs.
    ''' </summary>
    Public Function BepaalFactorDagenIndienstDitjaar() As Double
        BepaalFactorDagenIndienstDitjaar = 0
        Try
            If sectorHoreca Then
                BepaalFactorDagenIndienstDitjaar = 1
                Exit Function
            End If

            Dim jStart, jEind As String
            Dim dits1 As Double = 1.0#
            Dim dagenOpJaar, dagenInzetDezeJaar, factorDIDJ As Double
            jStart = "01-01-" & ditJaar.ToString
            jEind = "31-12-" & ditJaar.ToString
            dagenOpJaar = BepaalDagenInEenTijdvak(ConvDatum(jStart), ConvDatum(jEind), dits1, dits1, dits1, dits1, dits1, 0, 0)

            ' The start moves to the entry date, and the end to the exit date, only when that date
            ' lies strictly inside the year. A date outside the year leaves the full-year bound in
            ' place.
            If ConvDatum(Emp(14)) > ConvDatum(jStart) And ConvDatum(Emp(14)) < ConvDatum(jEind) Then jStart = Emp(14)
            If IsDatum(Emp(19)) And Emp(19) <> "00-00-0000" Then
                If ConvDatum(Emp(19)) > ConvDatum(jStart) And ConvDatum(Emp(19)) < ConvDatum(jEind) Then jEind = Emp(19)
            End If
            dagenInzetDezeJaar = BepaalDagenInEenTijdvak(ConvDatum(jStart), ConvDatum(jEind), dits1, dits1, dits1, dits1, dits1, 0, 0)
            If dagenInzetDezeJaar < 0 Then
                dagenInzetDezeJaar = 0
                factorDIDJ = 0
            Else
                ' The ratio is rounded to five decimals, and anything above 0.99 becomes 1. For
                ' example, 200 of 261 days gives 0.76628.
                factorDIDJ = AfrondXDec(dagenInzetDezeJaar / dagenOpJaar, 5)
                If factorDIDJ > 0.99 Then factorDIDJ = 1
            End If

            BepaalFactorDagenIndienstDitjaar = factorDIDJ

            'bedrijfsspecifieke afronding
            If dagenOpJaar = 261 Then
                ' In a year of 261 counted days, exact quarter, half and three-quarter counts are
                ' pinned to round values. For example, 130 days would give 0.49808 but returns
                ' 0.5.
                If dagenInzetDezeJaar = 65 Then
                    BepaalFactorDagenIndienstDitjaar = 0.25
                ElseIf dagenInzetDezeJaar = 130 Then
                    BepaalFactorDagenIndienstDitjaar = 0.5
                ElseIf dagenInzetDezeJaar = 196 Then
                    BepaalFactorDagenIndienstDitjaar = 0.75
                End If
            End If


        Catch myException As Exception
            ErModule = "JalleToN - ModBereek - BepaalFactorDagenIndienstDitjaar"
            ErPres()
        End Try
    End Function


    ''' <summary>
    ''' Sets DitIsEenUurloner and EmpUurL for the current employee.
    ''' </summary>
    Public Sub BepaalUurloonAdhvLK()
        Try
            Fase = 0
            ErBnaam = ""

            EmpUurL = 0
            DitIsEenUurloner = False
            Dim aa As Integer
            For aa = 1 To WlkLaatste
                ' Each component code in Wlk(1, aa), minus 100, indexes a column of LK row 4, so
                ' code 105 reads LK(4, 5). A "J" at character 12 or 14 marks the component as
                ' hourly, and Exit For keeps aa pointing at the first match.
                If Mid(LK(4, ConvertToInt32(Wlk(1, aa)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, aa)) - 100), 14, 1) = "J" Then
                    DitIsEenUurloner = True
                    Exit For
                End If
            Next aa

            If DitIsEenUurloner Then
                ' This takes the amount of the wage component that matched.
                EmpUurL = Val(Wlk(2, aa))
            Else
                ' When no hourly component matches, BepaalUurLoon(False) runs and whatever EmpUurL
                ' holds afterwards is rounded to two decimals.
                BepaalUurLoon(False)
                EmpUurL = AfrondXDec(EmpUurL, 2)
            End If


        Catch myException As Exception
            ErModule = "JalleToN - ModBereek - BepaalUurloonAdhvLk"
            ErPres()
        End Try
    End Sub


End Module
