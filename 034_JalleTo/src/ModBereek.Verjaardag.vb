' Computes period-based inputs for a pay deduction, working from module-level state that the
' callers share. BepaalDezePeriodeJarig checks whether the anniversary date in Emp(10) falls in
' the current period and sets DezePeriodeJarig and PerJarig. VerjaardF reads both of these, so it
' must run afterwards. VerjaardF counts units over the earlier slips stored in QL and the current
' slip in SL, and leaves an averaged factor in QxCum. VerzamelParametersInhouding decodes a
' per-fund code into the calculation settings that BerekenVcrPtfact reads, so it must run first.
' Errors are reported through ErModule and ErPres.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek


    ' Berekeningssoort

    ''' <summary>
    ''' -->PerJarig wordt nu DE periode van 1 blad86  niet het laatste
    ''' </summary>
    Public Sub BepaalDezePeriodeJarig()
        ' Both flags are reset first, so an error or an out-of-range date leaves them at False and
        ' 0.
        Try
            DezePeriodeJarig = False
            PerJarig = 0
            ' The first six characters of Emp(10) are taken as the "dd/MM/" part, and the current
            ' year is appended, so the anniversary is tested within ditJaar.
            Dim Cc As String = Emp(10).Substring(0, 6) + ditJaar.ToString
            ' Both ends of PerBeginDd to PerDatum are inclusive; when the date falls inside,
            ' PerJarig becomes the current period number.
            If ConvDatum(Cc) >= ConvDatum(PerBeginDd) And ConvDatum(Cc) <= ConvDatum(PerDatum) Then
                DezePeriodeJarig = True
                PerJarig = ConvertToInt32(Periode)
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek -BepaalDezePeriodeJarig"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' de regels van de V-componenten  vervullen door héél direct te rekenen
    ''' deze V-regels zijn altijd basisgegevens
    ''' </summary>
    Public Function VerjaardF(ByVal Qinh As Integer, ByVal tellen As String) As Double
        ' De type S nieuw van blad 86

        Dim teller As Double
        ' Holds the period number (Qs(1,2)) of each earlier slip counted under "Periode"; it is
        ' used later to skip periods that were already counted.
        Dim vraag() As Integer ' deelperiodes met vergoeding voor deeltijders
        Dim vx As Integer

        ' Holds one earlier slip copied out of QL: rows in slip order from row 1, with 15 columns
        ' per row.
        Dim Qs(,) As String

        Dim SI As String
        Dim Sx As Integer
        Dim BlokAantal As Double
        Dim Qz As Integer
        ' Set when a prorated fraction is added to teller; it stops the final round-up from
        ' discarding that fraction.
        Dim berekendPorten As Boolean
        Dim closure As Integer
        Dim incljarig As Boolean
        Dim tfinalVcrMax As String
        Dim Qp As DateTime
        Dim Dage As Integer
        Dim Deler As Double
        Dim Di As Integer
        Dim Daj As Integer
        Dim DreksteQ As Double

        Try
            Fase = 0
            ErBnaam = ""
            teller = 0
            ReDim vraag(100)
            ReDim Qs(150, 15)
            SI = ""
            berekendPorten = False
            BlokAantal = 1
            Fase = 3

            ' Turns the deduction offset into an index: (Qinh - 20) / 30, so 50 gives 1 and 80
            ' gives 2. Later code compares this index with 11, and subtracts 20 from it when it is
            ' above 10.
            Qinh = ConvertToInt32(((Qinh) - 20) / 30)
            If Qlaatste > 0 Then
                Oude = ""
            End If

            If Qinh = 1 Then
                Oude = ""
            End If
            closure = 0
            Qy = 0
            Fase = 5
            ' When there are no earlier slips, QxCum is XFcum, or TVfactDP * PTfactDP if XFcum is
            ' zero, and teller comes from the current slip only.
            If Qlaatste = 0 Then
                QxCum = XFcum
                If XFcum = 0 Then
                    QxCum = TVfactDP * PTfactDP
                End If

                ' tellen selects the unit: wage days, a count of periods, SL(15,2) or SL(5,4). Any
                ' other value leaves teller at 0.
                If tellen = "LD" Then
                    teller = loonDagen
                ElseIf tellen = "Periode" Then
                    teller = PerTel
                ElseIf tellen = "U1" Then
                    teller = Val(SL(15, 2))
                ElseIf tellen = "U2" Then
                    teller = Val(SL(5, 4))
                End If
            Else
                Fase = 9
                ' QL holds slips one after another, each closed by a row whose first column is
                ' "EINDESLIP". The inner loop stops on that marker row, and the outer increment
                ' steps past it into the next slip.
                Do While Qy < Qlaatste
                    Qy = Qy + 1
                    closure = 0
                    Do While QL(Qy, 1) <> "EINDESLIP"
                        closure = closure + 1
                        For Qz = 1 To 15
                            Qs(closure, Qz) = QL(Qy, Qz)
                        Next
                        Qy = Qy + 1
                    Loop
                    Fase = 12

                    Fase = 15
                    ' Row 16 of a slip holds the key string: column 3 for indexes up to 11 with
                    ' the prefix "PI", and column 4 above 11 with the prefix "SI".
                    SI = Qs(16, 3) 'sleutel van deze SI-regels
                    Oude = "PI"
                    If Qinh > 11 Then
                        SI = Qs(16, 4)
                        Oude = "SI"
                    End If
                    ' Keys of zero or one character are skipped, so that slip adds nothing.
                    If Len(SI) > 1 Then
                        Fase = 17
                        Sx = Qinh
                        If Sx > 10 Then
                            Sx = Sx - 20
                        End If
                        ' The search token is the prefix followed by Sx - 1 and "=". For example,
                        ' Qinh 23 gives Sx 3 and a number of 2 after "SI". A slip counts only if
                        ' its key contains this token.
                        Oude = Oude + DoubleToString(Sx - 1) + "="
                        Sx = InStr(SI, Oude)
                        If Sx > 0 Then
                            Fase = 21
                            If tellen = "LD" Then
                                teller = teller + Val(Qs(3, 3))
                            ElseIf tellen = "Periode" Then
                                Fase = 2171

                                'toevoeging 25/03/2010 - test aantal blokken PerTellen
                                Fout = 0
                                If Fout = 0 Then
                                    Fase = 2172
                                    ' Each slip counted under "Periode" records its period number
                                    ' in vraag.
                                    vx += + 1
                                    vraag(vx) = ConvertToInt32(Qs(1, 2))

                                    Fase = 2173
                                    incljarig = False
                                    ' Proration applies only to the slip for period DmPi, and only
                                    ' when WG(21) is longer than 130 characters. Either Emp(90) is
                                    ' 0 and character 2 of WG(Qinh*30+35) is "C", or Emp(90) is 2.
                                    ' Qinh*30+20 turns the index back into the original offset.
                                    If DmPi = Val(Qs(1, 2)) And Val(Emp(90)) = 0 And WG(Qinh * 30 + 20 + 15).Substring(1, 1) = "C" And WG(21).Length > 130 Then
                                        incljarig = True
                                    End If
                                    If DmPi = Val(Qs(1, 2)) And Val(Emp(90)) = 2 And WG(21).Length > 130 Then
                                        incljarig = True
                                    End If
                                    If incljarig Then
                                        Fase = 2174

                                        ' startdatum van de periode
                                        Fase = 2175
                                        ' For period 1 the start is 1 January. Otherwise the start
                                        ' is the day after the previous period's "dd/MM" end, read
                                        ' from WG(21) at 7 + (DmPi-2)*10. For DmPi 3 that is
                                        ' position 17, and the end of period 3 is read at 27.
                                        If DmPi = 1 Then
                                            Fase = 2176
                                            Qp = ConvDatum("01/01/" & ditJaar.ToString)
                                        Else
                                            Fase = 2177
                                            Oude = Mid(WG(21), 7 + (DmPi - 2) * 10, 5)
                                            tfinalVcrMax = Oude + "/" + ditJaar.ToString
                                            Qp = ConvDatum(tfinalVcrMax)
                                            Qp = DateAdd(DateInterval.Day, 1, Qp)
                                        End If

                                        ' einddatum van de periode
                                        Fase = 2178
                                        Oude = Mid(WG(21), 7 + (DmPi - 1) * 10, 5)
                                        tfinalVcrMax = Oude + "/" + ditJaar.ToString

                                        Fase = 2179
                                        Dim incldethand As Integer = 0
                                        Dim detditPi As Integer = 0
                                        ' The detailhandel setting is passed to both day counts as
                                        ' the last two arguments, as 1 or 0.
                                        If sectorDetailhandel Then
                                            incldethand = 1
                                            detditPi = 1
                                        Else
                                            incldethand = 0
                                            detditPi = 0
                                        End If
                                        Fase = 2180
                                        ' With "B", days are counted from the first of the
                                        ' anniversary month; otherwise they are counted from the
                                        ' anniversary day itself. Both counts run to the period
                                        ' end.
                                        If WG(Qinh * 30 + 20 + 15).Substring(1, 1) = "B" Then
                                            Fase = 2181
                                            Dage = ConvertToInt32(BepaalDagenInEenTijdvak(ConvDatum("01" + Emp(10).Substring(2, 4) + ditJaar.ToString), ConvDatum(tfinalVcrMax), 1, 1, 1, 1, 1, incldethand, detditPi))
                                        Else
                                            Fase = 2182
                                            Dage = ConvertToInt32(BepaalDagenInEenTijdvak(ConvDatum(Emp(10).Substring(0, 6) + ditJaar.ToString), ConvDatum(tfinalVcrMax), 1, 1, 1, 1, 1, incldethand, detditPi))
                                        End If

                                        Fase = 2183
                                        ' Daj counts the same kind of days over the whole period,
                                        ' so Dage / Daj is the share of the period. For example,
                                        ' 10 of 20 days gives 0.5.
                                        Daj = ConvertToInt32(BepaalDagenInEenTijdvak(Qp, ConvDatum(tfinalVcrMax), 1, 1, 1, 1, 1, incldethand, detditPi))

                                        Fase = 2184
                                        ' If either count is zero, DreksteQ keeps its previous
                                        ' value, which is 0 until a share has been set.
                                        If Dage > 0 And Daj > 0 Then
                                            DreksteQ = Dage / Daj
                                        End If

                                        Fase = 2185
                                        teller = teller + DreksteQ
                                        ' BlokAantal later weights Xfact(DmPi) in the averaging
                                        ' below.
                                        BlokAantal = DreksteQ
                                        berekendPorten = True
                                    Else

                                        ' Otherwise a slip adds 1 only if its period number is not
                                        ' already among the earlier entries in vraag, so each
                                        ' period is counted once.
                                        Di = 0
                                        For Dj = 1 To vx - 1
                                            If ConvertToInt32(Qs(1, 2)) = vraag(Dj) Then
                                                Di = 1
                                            End If
                                        Next
                                        If Di = 0 Then
                                            teller = teller + 1
                                        End If
                                    End If

                                End If ' Fout = 0

                            ElseIf tellen = "U1" Then
                                teller = teller + Val(Qs(15, 2))
                            ElseIf tellen = "U2" Then
                                teller = teller + Val(Qs(5, 4))
                            End If
                        End If ' sx > 0
                    End If ' len(SI) > 1
                Loop

                ' When BepaalDezePeriodeJarig flagged no period, PerJarig falls back to the month
                ' digits of Emp(10), characters 4 and 5. Month 03, for example, gives 3.
                If PerJarig = 0 Then
                    'nieuw 11/09 => perjarig= 0 als de persoon niet in dienst is in het jaar = ditjaar
                    PerJarig = ConvertToInt32(Emp(10).Substring(3, 2))
                    Getal = 0
                End If

                Fase = 31
                Fout = 0
                ' The current slip is added only when its period, SL(1,2), is not among the
                ' recorded earlier periods.
                For Dx = 1 To vx
                    If Val(SL(1, 2)) = vraag(Dx) Then Fout = 1
                Next
                Fase = 34
                If Fout = 0 Then
                    ' With Emp(90) = 4, the "Periode" unit counts wage days instead of 1.
                    If tellen = "Periode" And Val(Emp(90)) = 4 Then
                        teller = teller + loonDagen
                    ElseIf tellen = "Periode" Then
                        teller = teller + 1
                    ElseIf tellen = "LD" Then
                        teller = teller + loonDagen
                    ElseIf tellen = "U1" Then
                        teller = teller + Val(SL(15, 2))
                    ElseIf tellen = "U2" Then
                        teller = teller + Val(SL(5, 4))
                    End If
                End If
                Fase = 37
                ' In the anniversary period, the accumulated total from earlier slips is replaced
                ' by the current slip's value alone.
                If DezePeriodeJarig Then
                    Fase = 38
                    If tellen = "LD" Then
                        teller = loonDagen
                    ElseIf tellen = "Periode" Then
                        If Val(Emp(90)) = 4 Then
                            teller = loonDagen
                        Else
                            teller = 1
                        End If
                    ElseIf tellen = "U1" Then
                        teller = Val(SL(15, 2))
                    ElseIf tellen = "U2" Then
                        teller = Val(SL(5, 4))
                    End If
                End If
                ' Whole-unit counts are rounded up, so 2.3 becomes 3; a prorated total is kept as
                ' it is.
                If Not berekendPorten Then
                    teller = Math.Ceiling(teller)
                End If

                Fase = 41
                QxCum = 0
                Deler = 0
                Di = 0

                ' vcr-factoren cumulért
                If Emp(14).Substring(6, 4) = ditJaar.ToString Then
                    Di = ConvertToInt32(Emp(14).Substring(3, 2))
                End If

                ' In the anniversary period, with both factors nonzero, their product replaces the
                ' average.
                If DezePeriodeJarig And TVfactDP <> 0 And PTfactDP <> 0 Then
                    Fase = 43
                    QxCum = TVfactDP * PTfactDP
                Else
                    Fase = 48
                    ' Averaging runs from the later of PerJarig and Di (when Di is above 0) up to
                    ' the current Periode.
                    Dim BlokDi = PerJarig
                    If (Di > 0) And (Di > PerJarig) Then BlokDi = Di
                    For Dj = BlokDi To ConvertToInt32(Periode)
                        ' regel 1 blad 19 uitgezonderd
                        If DmPi = Dj Then
                            QxCum = QxCum + (Xfact(Dj) * BlokAantal)
                            Deler = Deler + BlokAantal
                        Else
                            QxCum = QxCum + Xfact(Dj)
                            If Xfact(Dj) <> 0 Then Deler = Deler + 1
                        End If
                    Next
                    ' A zero divisor leaves the plain sum in QxCum.
                    If Deler <> 0 Then QxCum = QxCum / Deler
                End If
            End If

            ' The count is returned; QxCum is left behind as module state for later use.
            Return teller

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - VerjaardF"
            ErPres()
            ' On an error the count is reported as 0.
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' is dit de laatste periode van het jaar
    ''' </summary>
    Public Function CheckOfLaatstePeriode() As Boolean
        Dim hlaatsteper As Boolean = False
        Try
            ' A period ending on 31/12 is the last one. Otherwise the period is last when it ends
            ' on or after the valid, nonzero date in Emp(19).
            If PerDatum.Substring(0, 5) = "31/12" Then
                hlaatsteper = True
            ElseIf IsDatum(Emp(19)) And Emp(19) <> "00/00/0000" Then
                If ConvDatum(PerDatum) >= ConvDatum(Emp(19)) Then
                    hlaatsteper = True
                End If
            End If
            Return hlaatsteper
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckOfLaatstePeriode "
            ErPres()
        End Try
    End Function


    ''' <summary>
    ''' parameters inhouding vullen en wegschrijven  in sl(12,x)
    ''' de parameters kunnen overschreven worden wanneer ze ook in de contractanalyse zitten
    ''' </summary>
    Public Sub VerzamelParametersInhouding(ByVal nrInh As Integer)
        Dim XX, Cc As String
        Dim Qj As Integer
        Try
            ' Ten spaces are appended so the reads at fixed positions still work when the code is
            ' short.
            XX = lvp6(InhFondsnr, 13) & Space(10)

            'vul de parameters in 
            ' ik wend er de nieuwe dubbele parameters aan van de contracttabel
            ' indien nieuw fonds in gebruik werd genomen
            Fase = 1
            RekenSoort = "N"
            ' Character 4 of the code wins if it is C, V, P or X. Otherwise WG(nrInh+12) decides,
            ' turning C into V and P into X when WG(nrInh+17) is above 10 and Emp(57) is above 0.
            ' Any other case stays "N".
            If XX.Substring(3, 1) = "C" Or XX.Substring(3, 1) = "V" Or XX.Substring(3, 1) = "P" Or XX.Substring(3, 1) = "X" Then
                RekenSoort = XX.Substring(3, 1)
            Else
                If WG(nrInh + 12) = "V" Then RekenSoort = "V"
                If WG(nrInh + 12) = "C" Then
                    If Val(WG(nrInh + 17)) > 10 And Val(Emp(57)) > 0 Then
                        RekenSoort = "V"
                    Else
                        RekenSoort = "C"
                    End If
                End If
                If WG(nrInh + 12) = "P" Then
                    If Val(WG(nrInh + 17)) > 10 And Val(Emp(57)) > 0 Then
                        RekenSoort = "X"
                    Else
                        RekenSoort = "P"
                    End If
                End If
            End If


            ' When cumulation is calculated per period, C becomes P.
            If RekenSoort = "C" And JalleToBas.CumWordtPeriodeBereken Then RekenSoort = "P"

            Fase = 2
            ' Character 5 is the part-time system; a blank becomes "N".
            Deeltijdsysteem = XX.Substring(4, 1)
            If Deeltijdsysteem = " " Then Deeltijdsysteem = "N"

            Fase = 3
            ' Character 6 blank or "N" gives 9, which BerekenVcrPtfact handles under Case Else.
            If XX.Substring(5, 1) = " " Or XX.Substring(5, 1) = "N" Then
                SysteemPt012 = 9
            Else
                SysteemPt012 = ConvertToInt32(XX.Substring(5, 1))
            End If
            Fase = 4
            SysteemBreukIU = XX.Substring(6, 1)
            Fase = 5
            Jaardagen = 0
            ' Character 8 is "0" for 260 days, "1" for 261, and anything else takes DagenFix(3).
            If XX.Substring(7, 1) = "0" Then
                Jaardagen = 260
            ElseIf XX.Substring(7, 1) = "1" Then
                Jaardagen = 261
            Else
                Jaardagen = ConvertToInt32(DagenFix(3))
            End If
            Fase = 6
            Jaaruren = 0
            ' jaaruren
            If XX.Substring(8, 1) = "U" Then
                Dim Uren As Double = ConvertToInt32(XX.Substring(9, 4))
                If Uren > 1800 And Uren < 2200 Then
                    Jaaruren = Uren
                End If
            End If
            If Jaaruren = 0 Then
                Jaaruren = Val(WG(18)) / 5 * Jaardagen
            End If

            ' This change comes after the hours are worked out, and it does affect the stored
            ' summary.
            If NettoVolNaarVcr AndAlso RekenSoort = "V" Then RekenSoort = "C"
            Fase = 28
            ' The summary stores the raw character 6, not the converted SysteemPt012.
            Cc = RekenSoort & Deeltijdsysteem & XX.Substring(5, 1) & Jaardagen.ToString & XX.Substring(8, 1) & Jaaruren.ToString
            ' The same index conversion as in VerjaardF is used; only indexes 1 to 9 are stored,
            ' as "code=summary" in SL(12, 6..14).
            Qj = ConvertToInt32((nrInh - 20) / 30)
            If Qj > 0 And Qj < 10 Then
                SL(12, 5 + Qj) = lvp6(InhFondsnr, 13) & "=" & Cc
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - VerzamelParametersInhouding "
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' bepaal fractie vcr, rekening houdend met periodes met pt = 0
    ''' </summary>
    ''' <returns>IpTfact,</returns>
    Public Function BerekenVcrPtfact() As Double
        ' The function's own value starts at 1, which is what an error returns.
        BerekenVcrPtfact = 1

        Dim IpTfact As Double = 1
        Try
            ' If both hour totals are zero, the fraction is 1. System "C" divides PsHUpt by the
            ' workable days times WG(18)/5 daily hours; other systems divide PsHUpt by PsHUvt. For
            ' example, 76 / 152 gives 0.5. The result is rounded to 8 decimals.
            If PsHUpt = 0 And PsHUvt = 0 Then
                IpTfact = 1
            ElseIf Deeltijdsysteem = "C" Then
                Dim psHUcalend As Double
                psHUcalend = BepaalWerkbareSVdagenVanafEersteWerkdag(1)
                IpTfact = AfrondXDec((PsHUpt) / (psHUcalend * (Val(WG(18)) / 5)), 8)
            Else
                IpTfact = AfrondXDec(PsHUpt / PsHUvt, 8)
            End If
            ' Only fractions above 1 are capped. System 1 keeps the value, 0 always caps it, and 2
            ' caps it only in the last period. Any other system, including 9, caps it when
            ' WG(InhX+11) is between 1 and 19.
            If IpTfact > 1 Then
                Select Case SysteemPt012
                    Case 1 'niets
                    Case 0
                        If IpTfact > 1 Then IpTfact = 1
                    Case 2 ' alleen in de laatste periode
                        If CheckOfLaatstePeriode() Then IpTfact = 1
                    Case Else
                        If IpTfact > 1 And Val(WG(InhX + 11)) > 0 And Val(WG(InhX + 11)) < 20 Then
                            IpTfact = 1
                        End If
                End Select
            End If
            Return IpTfact
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenVcrPtfact"
            ErPres()
            Return BerekenVcrPtfact
        End Try
    End Function

End Module
