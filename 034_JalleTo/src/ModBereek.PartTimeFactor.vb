' Computes two sets of period factors and keeps them in shared module state:
' TVfactDP/echteTVfactDP, the fraction of the period's days that fall inside the span running from
' Emp(14) and/or to Emp(19), and PTfactor/PTfactorOU, the booked hours in SL(15,2) and SL(15,4)
' divided by a basis built from WG(18) and Emp(90). The time factor comes from the first sector or
' setting branch that matches, and it is written as four-decimal text to SL(19,1). The part-time
' section runs afterwards because, when Dmid/Dmud hold, it divides by the time factor to scale the
' partial-period hours up to a full period. The results are rounded, snapped to 1 when close to 1,
' and optionally capped at 1. They are stored in SL(15,3), SL(15,6), SL(15,7), SL(15,9) and
' SL(15,10), and PTfactDP and Ptimer are set last.
Option Strict Off
Option Explicit On

Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' RekentVoorVakGeld forces the basis selector to "2" (outside PFZW) and turns off the cap at
    ''' 1; RekentVoorSubs is not read in the body shown.
    ''' </summary>
    Public Sub BerekenenPartTimeFactDezePeriode(Optional ByVal RekentVoorSubs As Boolean = False, Optional ByVal RekentVoorVakGeld As Boolean = False)
        Dim berekeningGrondSalaris As Double
        Try
            ' Fase records the step reached; on any exception the catch block sets ErModule and
            ' calls ErPres instead of rethrowing.
            Fase = 0
            ErBnaam = ""
            Dim LoonDagenTijdvak As Double = loonDagen

            ' The span starts at the period start, or at Emp(14) when Dmid holds; it ends at the
            ' period date, or at Emp(19) when Dmud holds and Emp(19) is a valid date.
            Dim IndBegDd As String = PerBeginDd
            Dim IndEndD As String = PerDatum
            If Dmid Then IndBegDd = Emp(14)
            If Dmud And IsDatum(Emp(19)) Then IndEndD = Emp(19)
            LoonDagenTijdvak = BepaalDagenInEenTijdvak(ConvDatum(IndBegDd), ConvDatum(IndEndD), 1, 1, 1, 1, 1, 0, 0)
            ' Clamped to 1 so the span never counts as zero days, even when the dates are reversed
            ' or empty.
            If LoonDagenTijdvak < 1 Then LoonDagenTijdvak = 1

            ' Day count over the whole period from PerBeginDdVoorCorrInDienst; it is reused as the
            ' divisor of the fallback ratio and as the day count for Emp(90)=2 in some sectors.
            VoltijdDagen = BepaalDagenInEenTijdvak(CDatum(PerBeginDdVoorCorrInDienst, "00/00/0000"), CDatum(PerDatum, "00/00/0000"), 1, 1, 1, 1, 1, 0, 0)

            Fase = 3
            TVfactDP = 1
            echteTVfactDP = 1
            Fase = 30
            ' For a non-unique period the factor drops to 0 unless SL(6,5) is positive, loonDagen
            ' is nonzero and UUvast+UUvari is nonzero. Because this uses And, BepaalTijdvakLoon is
            ' evaluated in every case.
            If Not UniekePeriode And Not BepaalTijdvakLoon() And Not SectorPFZW Then
                TVfactDP = 0
                If Val(SL(6, 5)) > 0 And loonDagen <> 0 And (UUvast + UUvari <> 0) Then
                    TVfactDP = 1

                End If

            End If

            Fase = 90
            If (Dmid Or Dmud) And LoonDagenTijdvak > 0 Then
                Dim VollePeriodeDagen As Double
                VollePeriodeDagen = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)
                ' Example: 11 days in the span out of 22 in the full period gives 0.5; the result
                ' is capped at 1 and rounded to 6 decimals.
                echteTVfactDP = LoonDagenTijdvak / VollePeriodeDagen
                If echteTVfactDP > 1 Then echteTVfactDP = 1
                echteTVfactDP = AfrondXDec(echteTVfactDP, 6)
            End If

            Fase = 100
            ' The branches below are tried in order and only the first match sets TVfactDP, so
            ' moving a branch changes which sectors reach it.
            If Dmid Or Dmud Or (SectorSchoonmaak And Dmud2) Or (SectorPFZW And Dmud2) Then
                ' TVfactDP  : Hulpvariabelen voor de periode

                ' TVfactor berekenen
                Fase = 102
                If Val(Emp(90)) = 0 And SysteemBreukIU = "D" Then
                    ' standaardteller
                    Fase = 91
                    TVfactDP = Methode30360() ' Factor voor één volle maand
                ElseIf isSectorGrafisch And (Dmid Or Dmud) Then
                    Fase = 1032
                    Dim DatumIn As String = PerBeginDdVoorCorrInDienst
                    Dim DatumUit As String = PerDatum
                    If (Dmid) Then DatumIn = Emp(14)
                    If (Dmud) Then DatumUit = Emp(19)
                    Dim VollePeriodeDagen As Double = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 1, 1)
                    ' Same ratio as echteTVfactDP, but all seven trailing flags are 1 and the
                    ' result is rounded to 4 decimals.
                    TVfactDP = System.Math.Round(BepaalDagenInEenTijdvak(ConvDatum(DatumIn), ConvDatum(DatumUit), 1, 1, 1, 1, 1, 1, 1) / VollePeriodeDagen, 4)
                    Fase = 111
                ElseIf Val(Emp(90)) = 0 And (SectorZorg Or (sectorDetailhandel And Not SectorReis And Not SectorSchoenDetail And Not SectorKappers And Not SectorWonen) Or SysteemBreukIU = "K") Then
                    Fase = 103
                    'default is: 
                    Oude = "312831303130313130313031"
                    ' Oude is read two characters per month, and the month number taken from
                    ' SL(1,3) selects the pair that becomes DagenInMaand.
                    If DateTime.IsLeapYear(ditJaar) Then Oude = "312931303130313130313031"
                    If ditJaar = 2024 Then Oude = "312931303130313130313031"
                    Dim MaandNummer As Integer = ConvertToInt32(Mid(SL(1, 3), 4, 2))
                    Dim DagenInMaand As Integer = ConvertToInt32(Mid(Oude, MaandNummer * 2 - 1, 2))
                    Dim DagenToVoorVerandering As Integer = 0
                    If Dmud And Dmid And loonDagen > 0 Then
                        ' Both in and out: counts inclusive days between SL(10,1) and SL(10,2),
                        ' e.g. 10th to 20th gives 11. The out-only cases take the day of month of
                        ' SL(10,2), and in-only takes DagenInMaand minus the entry day plus 1
                        ' (entry on the 10th of a 31-day month gives 22).
                        DagenToVoorVerandering = ConvertToInt32(DateDiff("d", SL(10, 1), SL(10, 2)) + 1)
                    ElseIf Dmud And loonDagen > 0 Then
                        DagenToVoorVerandering = ConvertToInt32(Left(SL(10, 2), 2))
                    ElseIf Dmud2 And loonDagen > 0 Then
                        DagenToVoorVerandering = ConvertToInt32(Left(SL(10, 2), 2))
                    ElseIf Dmid And loonDagen > 0 Then
                        DagenToVoorVerandering = DagenInMaand - ConvertToInt32(Left(SL(10, 1), 2)) + 1
                    End If
                    If DagenToVoorVerandering > DagenInMaand Then DagenToVoorVerandering = DagenInMaand
                    If SectorPFZW Then   ' andere berekening
                        If (Dmid Or (Emp(14) = PerBeginDd)) And Dmud Then
                            ' For PFZW, days*(30/DagenInMaand)/30 equals days/DagenInMaand, left
                            ' unrounded. With both in and out set, it uses the day-of-month
                            ' difference plus 1.
                            TVfactDP = (ConvertToInt32(Left(SL(10, 2), 2)) + 1 - ConvertToInt32(Left(SL(10, 1), 2))) * (30 / DagenInMaand) / 30
                        Else
                            TVfactDP = DagenToVoorVerandering * (30 / DagenInMaand) / 30
                        End If
                        Getal = TVfactDP
                    Else
                        ' Example: 22/31 rounds to 0.7097.
                        TVfactDP = System.Math.Round(DagenToVoorVerandering / DagenInMaand, 4)
                    End If
                    echteTVfactDP = TVfactDP
                ElseIf sectorDetailhandel Then
                    Fase = 1031
                    ' Inclusive calendar days of the full period; the entry and exit counts below
                    ' are measured against the same period bounds, then capped at this total.
                    Dim DagenInJaar As Integer = ConvertToInt32(DateDiff("d", PerBeginDdVoorCorrInDienst, PerDatum)) + 1
                    Dim DagenToVoorVerandering As Integer = 0
                    If Dmud And Dmid And loonDagen > 0 Then
                        DagenToVoorVerandering = ConvertToInt32(DateDiff("d", SL(10, 1), SL(10, 2)) + 1)
                    ElseIf Dmud And loonDagen > 0 Then
                        DagenToVoorVerandering = ConvertToInt32(DateDiff("d", PerBeginDd, SL(10, 2))) + 1
                    ElseIf Dmid And loonDagen > 0 Then
                        DagenToVoorVerandering = ConvertToInt32(DateDiff("d", SL(10, 1), PerDatum)) + 1
                    End If
                    If DagenToVoorVerandering > DagenInJaar Then DagenToVoorVerandering = DagenInJaar
                    TVfactDP = System.Math.Round(DagenToVoorVerandering / DagenInJaar, 4)

                ElseIf Dmid Or Dmud Then
                    Fase = 1032
                    Dim loondagen1 As Double = 0
                    Dim DagenInJaar As Double = 0
                    Dim DatumIn As String = PerBeginDdVoorCorrInDienst
                    Dim DatumUit As String = PerDatum
                    If (Dmid) Then DatumIn = Emp(14)
                    If (Dmud) Then DatumUit = Emp(19)
                    If SysteemBreukIU = "K" Or SysteemBreukIU = "D" Then
                        loondagen1 = BepaalDagenInEenTijdvak(ConvDatum(DatumIn), ConvDatum(DatumUit), 1, 1, 1, 1, 1, 1, 1)
                    Else
                        loondagen1 = BepaalDagenInEenTijdvak(ConvDatum(DatumIn), ConvDatum(DatumUit), 1, 1, 1, 1, 1, 0, 0)
                    End If

                    ' The fourth character of WG(43) chooses the divisor; the padding with spaces
                    ' keeps Mid from returning an empty string when WG(43) is short.
                    Select Case Mid(WG(43) & "       ", 4, 1)
                        Case "0"
                            DagenInJaar = 261 * Fact
                            If SysteemBreukIU = "K" Then DagenInJaar = 365
                        Case "1"
                            DagenInJaar = AP(7) * Fact
                            If SysteemBreukIU = "K" Then DagenInJaar = 365
                        Case "2"
                            DagenInJaar = 260 * Fact
                            If SysteemBreukIU = "K" Or SysteemBreukIU = "D" Then
                                DagenInJaar = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 1, 1)
                            End If
                        Case "3"
                            If SysteemBreukIU = "K" Or SysteemBreukIU = "D" Then
                                DagenInJaar = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 1, 1)
                            Else
                                DagenInJaar = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)
                                If instellingen.naamKantoor.ToUpper = "RENVOFEN" And ditJaar = 2020 And Val(Periode) = 1 And Val(Emp(90)) = 2 Then
                                    DagenInJaar = 20
                                End If
                                If SectorMeubel Or SectorHouthandel Then
                                    DagenInJaar = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)

                                End If
                            End If
                    End Select

                    ' The computed factor is capped at 1. echteTVfactDP takes this value only if
                    ' it is still 1 from its initial setting.
                    TVfactDP = System.Math.Round(loondagen1 / DagenInJaar, 4)
                    If TVfactDP > 1 Then TVfactDP = 1
                    If echteTVfactDP = 1 And (Dmud Or Dmid) Then echteTVfactDP = TVfactDP
                ElseIf LoonDagenTijdvak <> 0 And Not loonDagenVoorVerandering = 0 And (Val(Emp(92)) <> 0 And Not loonDagenVoorVerandering = 1) And Not LoonDagenTijdvak = loonDagenVoorVerandering Then 'Quasi parttimers
                    Fase = 104
                    Dim GeldDagen As Double
                    ' Example: 20 days before the change with Emp(92)=4 gives 25 GeldDagen; 10
                    ' days in the span then gives 0.4.
                    GeldDagen = loonDagenVoorVerandering * 5 / Val(Emp(92))
                    If LoonDagenTijdvak = loonDagenVoorVerandering Then ' We komen in deze If-poort alleen als er aantoonbaar parttime wordt gewerkt
                        ' de situatie bestaat dat beide de dezelfde ploegendienst hebben, maar in verschillend aantal weken
                    Else
                        Fase = 110
                        TVfactDP = LoonDagenTijdvak / GeldDagen
                        If TVfactDP > 1 Then TVfactDP = 1
                        Fase = 120
                        TVfactDP = AfrondXDec(TVfactDP, 4)
                    End If
                ElseIf Not LoonDagenTijdvak = 0 And Not VoltijdDagen = 0 Then
                    ' 17/01/2012 weer in gebruik genomen omdat in december benoeming tijdens lezen en brutoloon soms geen loon is, maar wel loondagen
                    Fase = 1681
                    ' Fallback ratio of span days to full-period days, capped at 1 and rounded to
                    ' 4 decimals.
                    TVfactDP = LoonDagenTijdvak / VoltijdDagen
                    If TVfactDP > 1 Then TVfactDP = 1
                    TVfactDP = AfrondXDec(TVfactDP, 4)
                ElseIf loonDagen = 0 Then
                    Fase = 130
                    TVfactDP = 0 ' Truc bij het oefenbestand
                    SL(19, 1) = "0"
                End If
                If loonDagen <> 0 Then
                    ' Int truncates instead of rounding: 0.70975 becomes 7097, and left-padding
                    ' turns 0.05 into "0500", so the text is "0.0500".
                    Oude = DoubleToString(Int(TVfactDP * 10000))
                    While Oude.Length < 4
                        Oude = "0" & Oude
                    End While
                    Fase = 122
                    SL(19, 1) = "0." & Right(Oude, 4)
                End If

            ElseIf loonDagen = 0 And OntslagenVoorPeriode And Not BepaalTijdvakLoon() Then
                ' Employees dismissed before the period, with no pay days and BepaalTijdvakLoon
                ' false, get a zero factor.
                TVfactDP = 0

            End If

            Fase = 1991

            Fase = 1212
            ' Rewrites SL(19,1) on every path, including paths that skipped the block above:
            ' exactly 0 gives "0" and exactly 1 gives "1". A value above 1 leaves whatever text
            ' SL(19,1) already held.
            If TVfactDP < 1 And TVfactDP > 0 Then
                Oude = DoubleToString(Int(TVfactDP * 10000))
                While Oude.Length < 4
                    Oude = "0" & Oude
                End While
                Fase = 122
                SL(19, 1) = "0." & Right(Oude, 4)

            ElseIf TVfactDP = 0 Then
                SL(19, 1) = "0"

            ElseIf TVfactDP = 1 Then
                SL(19, 1) = "1"
            End If

            Fase = 200
            Ptimer = False
            ' The defaults of 1 remain when the basis computed below is not positive.
            PTFactor8dec = 1
            PTfactor = 1

            Fase = 208
            If Val(Emp(90)) = 0 Then ' 30/30
                ' The seventh character of WG(43) picks how many units WG(18)/5 is multiplied by;
                ' sectorBouw and the PFZW/VakGeld overrides replace it.
                Dim GeldwaardeC As String = Mid(WG(43) & "       ", 7, 1)

                If sectorBouw Then GeldwaardeC = "3"

                If SectorPFZW And Not RekentVoorVakGeld Then GeldwaardeC = "2"
                If Not SectorPFZW And RekentVoorVakGeld Then GeldwaardeC = "2"
                Fase = 211

                Select Case GeldwaardeC
                    Case "0"
                        Fase = 10
                        ' Example: WG(18)=40 gives 8*261/12 = 174, so 87 hours in SL(15,2) would
                        ' yield a PTfactor of 0.5.
                        berekeningGrondSalaris = Val(WG(18)) / 5 * 261 / 12
                    Case "1"
                        Fase = 12
                        berekeningGrondSalaris = Val(WG(18)) / 5 * AP(7) / 12
                    Case "2"
                        Fase = 14
                        berekeningGrondSalaris = Val(WG(18)) / 5 * 260 / 12
                        If SectorVervoer Then
                            berekeningGrondSalaris = AfrondXDec(berekeningGrondSalaris, 1)
                        End If
                    Case Else
                        Fase = 16
                        Oude = Mid(JalleToBas.PerDatum, 4, 2)
                        ' The Case Else basis multiplies WG(18)/5 by a two-character value from
                        ' DagenFix(1), selected by the month in PerDatum.
                        berekeningGrondSalaris = Val(WG(18)) / 5 * AfrondXDec(Val(Mid(DagenFix(1), ConvertToInt32(Oude) * 2 - 1, 2)), 2)
                        Fase = 123
                End Select

            ElseIf Val(Emp(90)) = 1 Then
                berekeningGrondSalaris = Val(WG(18))
            ElseIf Val(Emp(90)) = 2 Then
                If SectorMeubel Or SectorHouthandel Or sectorID = "053" Then
                    berekeningGrondSalaris = Val(WG(18)) / 5 * VoltijdDagen
                Else 'Keer 20
                    berekeningGrondSalaris = Val(WG(18)) / 5 * 20
                End If
            ElseIf Val(Emp(90)) = 3 Then
                berekeningGrondSalaris = Val(WG(18)) / 5 * 261 / 4
            ElseIf Val(Emp(90)) = 4 Then
                berekeningGrondSalaris = Val(WG(18)) / 5
            ElseIf Val(Emp(90)) = 5 Then
                berekeningGrondSalaris = Val(WG(18)) / 5 * 261
            End If

            Dim Eindverrekening As Boolean = False

            Fase = 221

            Dim BeginTijdvak As String = PerBeginDd
            Dim EindTijdvak As String = PerDatum
            If (sectorBouw Or SectorSchoonmaak Or sectorRecreatie Or SectorAgra) _
                                                 AndAlso (Dmid Or Dmud) Then
                If Dmid Then BeginTijdvak = Emp(14)
                If (Dmud Or (SectorSchoonmaak And Dmud2)) And IsDatum(Emp(19)) Then EindTijdvak = Emp(19)
                ' For these sectors with entry or exit, the basis becomes span working days times
                ' WG(18)/5. Eindverrekening is then set, so the later division by the time factor
                ' is skipped because the basis already covers only the span.
                berekeningGrondSalaris = BepaalDagenInEenTijdvak(ConvDatum(BeginTijdvak), ConvDatum(EindTijdvak), 1, 1, 1, 1, 1, 0, 0) * Val(WG(18)) / 5

                If (Val(Periode) = 1 Or Val(Periode) = 13) AndAlso (Val(Emp(90)) = 1 Or Val(Emp(90)) = 2) AndAlso Not (Dmid Or Dmud Or (SectorSchoonmaak And Dmud2)) AndAlso loonDagenVoorVerandering = loonDagen Then
                    If Val(Emp(90)) = 1 Then
                        berekeningGrondSalaris = 5 * Val(WG(18)) / 5
                    Else
                        berekeningGrondSalaris = 20 * Val(WG(18)) / 5
                    End If
                End If
                Eindverrekening = True

            End If
            Fase = 223

            Fase = 2242
            ' 28/01/2011 hier worden eerder de berekeningenen gedaan, de juiste uren worden ingevuld
            Dim Uren As Double = Val(SL(15, 4))
            Dim UrenMetOU As Double = Val(SL(15, 2))

            Fase = 225
            ' With a zero or negative basis no division happens, and PTfactor stays at its default
            ' of 1.
            If berekeningGrondSalaris > 0 Then
                PTfactor = UrenMetOU / berekeningGrondSalaris
                PTfactorOU = (Uren + UrenMetOU) / berekeningGrondSalaris
            End If
            Fase = 227


            If Not Eindverrekening Then
                If Dmid Or Dmud Or (SectorSchoonmaak And Dmud2) Then
                    If sectorDetailhandel And Not TVfactDP = 0 Then
                        ' Dividing by the time factor scales partial-period hours to a full
                        ' period: a ratio of 0.25 over half a period becomes 0.5.
                        PTfactor = PTfactor / TVfactDP
                        PTfactorOU = PTfactorOU / TVfactDP
                    ElseIf sectorID = "048" And Not (Right(InhProdCode, 2) = "NT") Then
                        PTfactor = PTfactor / TVfactDP
                        ' When Emp(93)/WG(18) lies within 1 of the scaled factor, that ratio
                        ' replaces it.
                        If Math.Abs(Val(Emp(93)) / Val(WG(18)) - PTfactor) < 1 Then
                            PTfactor = Val(Emp(93)) / Val(WG(18))
                        End If
                        Fase = 123

                    ElseIf Val(Emp(90)) = 0 And SysteemBreukIU = "D" Then
                        PTfactor = PTfactor / TVfactDP
                    ElseIf Not ((echteTVfactDP = 0) Or (PTfactor = 0)) Then
                        PTfactor = PTfactor / echteTVfactDP
                        PTfactorOU = PTfactorOU / echteTVfactDP
                        ' The value snaps to 1 when it is within 0.01 below 1, and also whenever
                        ' it exceeds 1, because the difference is then negative.
                        If (1 - PTfactorOU < 0.01) Then PTfactorOU = 1
                        If (1 - PTfactor < 0.01) Then PTfactor = 1
                    End If
                ElseIf SectorPFZW And Dmud2 And TVfactDP <> 1 Then
                    Fase = 2271
                    If Not UrenChanged Then
                        ' If the hours were not changed, PFZW uses Emp(93)/WG(18) directly instead
                        ' of scaling by TVfactDP.
                        PTfactor = Val(Emp(93)) / Val(WG(18))
                    Else
                        PTfactor = PTfactor / TVfactDP
                    End If
                    PTfactorOU = PTfactor
                    Fase = 2272
                End If
            End If

            Fase = 228
            Fase = 229
            ' The 8-decimal values are snapped to 1 within 0.9999..1.007 and stored before the
            ' 4-decimal rounding. The later ±0.01 snap and the cap at 1 therefore do not reach
            ' SL(15,9) and SL(15,10).
            PTFactor8dec = AfrondXDec(PTfactorOU, 8)
            If PTFactor8dec >= 0.9999 And PTFactor8dec <= 1.007 Then PTFactor8dec = 1
            SL(15, 9) = DoubleToString(PTFactor8dec)
            Dim PTfact8decNauwkeurig As Double = AfrondXDec(PTfactor, 8)
            If PTfact8decNauwkeurig >= 0.9999 And PTfact8decNauwkeurig <= 1.007 Then ' Verwijdert onterecht SL(15,7)= 0.99999999 en SL(15,6)= 1.0000001
                PTfact8decNauwkeurig = 1
            End If
            SL(15, 10) = DoubleToString(PTfact8decNauwkeurig)
            PTfactor = AfrondXDec(PTfactor, 4)
            PTfactorOU = AfrondXDec(PTfactorOU, 4)
            Fase = 230
            ' SL(15,6) and SL(15,7) receive the 4-decimal values before the ±0.01 snap below, so
            ' they can hold 0.995 while PTfactor becomes 1.
            SL(15, 6) = DoubleToString(PTfactorOU)
            SL(15, 7) = DoubleToString(PTfactor)

            Fase = 231
            ' PTfactNauwkeurig keeps the 4-decimal factor before any snapping or capping.
            PTfactNauwkeurig = PTfactor
            Dim PTfvh As Integer
            PTfvh = 0
            ' The ±0.01 snap is skipped when the office name contains a specific text, or for
            ' PFZW.
            PTfvh = InStr(instellingen.naamKantoor, "BRIMERO")
            If SectorPFZW Then PTfvh = 1
            If PTfvh = 0 Then
                If PTfactor >= 0.99 And PTfactor <= 1.01 Then PTfactor = 1
                If PTfactorOU >= 0.99 And PTfactorOU <= 1.01 Then PTfactorOU = 1
            End If

            Fase = 244

            Fase = 501
            Dim PTFYN As Boolean
            PTFYN = True
            If SectorAgra AndAlso (Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 _
                Or Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5) Then
                Dim VerzekeringsPlichtNa As Boolean = True
                ' For Agra with insurance setting 4 or 5, the cap at 1 is dropped unless the
                ' period ends on 31/12 (dd/mm prefix of PerDatum) or CheckOfLaatstePeriode returns
                ' true.
                If PerDatum.Substring(0, 5) = "31/12" Then
                    VerzekeringsPlichtNa = False
                End If
                Fase = 502
                If CheckOfLaatstePeriode() Then
                    VerzekeringsPlichtNa = False
                End If

                Fase = 502
                If VerzekeringsPlichtNa Then
                    PTFYN = False
                End If
            End If
            Fase = 503
            If SectorZorg Or SectorPFZW Or SectorVervoer Or Left(Emp(45), 3) = "214" _
                 Or RekentVoorVakGeld Then PTFYN = False
            Fase = 5031
            If WG(62) = "C" Then PTFYN = False

            Fase = 5032
            If SysteemPt012 = 1 Then PTFYN = False

            Fase = 504
            ' The cap at 1 applies only when no sector, Emp(45) prefix, WG(62), SysteemPt012 or
            ' VakGeld exception cleared PTFYN.
            If PTFYN Then
                If PTfactor > 1 Then PTfactor = 1
                If PTfactorOU > 1 Then PTfactorOU = 1
            End If

            Fase = 505
            ' PTFactor8dec is always capped, whatever PTFYN holds, but SL(15,9) already holds its
            ' uncapped value.
            If PTFactor8dec > 1 Then PTFactor8dec = 1

            Fase = 252
            ' And binds tighter than Or, so this reads (WG(61)=11 And Not sectorBouw) Or
            ' SectorPFZW; in that case the factor including the SL(15,4) hours becomes the one
            ' used.
            If Val(WG(61)) = 11 And Not sectorBouw Or SectorPFZW Then ' userdefined PT-factor
                PTfactDP = PTfactorOU
                'Hier wordt dus PTfactor bepaald.
                PTfactor = PTfactorOU
                SL(15, 3) = DoubleToString(PTfactorOU)
            Else
                PTfactDP = PTfactor
                SL(15, 3) = DoubleToString(PTfactor)
            End If
            ' Ptimer is true whenever the final factor is anything other than exactly 1, including
            ' values below 1 that escaped the snap.
            If PTfactDP <> 1 Then Ptimer = True
            Fase = 899
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenenPartTimeFactDezePeriode"
            ErPres()
        End Try

    End Sub
End Module
