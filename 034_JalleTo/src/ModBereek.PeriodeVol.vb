' Computes one deduction slot's period base and the employee and employer amounts from the fixed
' agreed annual wage in Emp(57), and marks which reserves 1 to 9 are paid out this period.
' A72BerekenenPeriodeVOL reads the slot at offset X in WG. It scales Emp(57) by the period factor,
' a part-time factor and a day proportion, caps and floors that base against amounts derived from
' coded bases in WG, and leaves the results in shared variables such as Grondslag, InhFran,
' InhGrondslagVoor/Na, EmpDeel and WgDeel. BerekenVOL is what fills Emp(57). The reserve routines
' set ResPay and VrijValAlles per slot, and AutoVrijvalAlles and AutoVrijvalRes mark nothing when
' BepaalNettoLoner finds net payments. Each routine records its progress in Fase so that ErPres
' can report where a failure happened.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

#Region "vanuit ModBereek SND"

#Region "Vanuit vorige versies"

#Region "VOL"

    ''' <summary>
    ''' Works on the slot at InhX and writes its results into shared variables instead of returning
    ''' them, so callers must set InhX, Perc1Em and Perc1Wg first.
    ''' </summary>
    Public Sub A72BerekenenPeriodeVOL()
        Dim TerBlok, AGH As Double
        Dim AGHDeel As Double
        Dim wwgrondslag, ByzTerBlok As Double
        Dim AGHByz As Double
        Dim Deeltijdfactor, Jaarsal As Double
        Dim DeeltijdfactorWW As Double
        Dim FactX As Double
        Dim TerugVerd As Double
        Dim X As Integer
        Try
            Fase = 0 : ErBnaam = ""
            FactX = 0.0#
            Deeltijdfactor = 1.0#
            DeeltijdfactorWW = 1.0#
            ' Jaarsal is the proportion of the period that counts; it starts from TVfactDP and is
            ' only replaced when employment starts or ends in this period.
            Jaarsal = JalleToBas.TVfactDP
            TerugVerd = 0
            Fase = 5     'Alvast bewaren voor latere correctie deeltijdpercentages
            X = InhX
            EmpPercDP = Perc1Em
            WgPercDP = Perc1Wg

            Fase = 7
            ' The True factor scales the wage base at the Grondslag calculation; the False factor
            ' scales the AGH, AGHByz and AGHDeel limits, except for the pension codes.
            Deeltijdfactor = ModBereek.BepaalTeGebruikenPtfVoorInhouding(X, True)
            DeeltijdfactorWW = ModBereek.BepaalTeGebruikenPtfVoorInhouding(X, False)

            '  aanpassingen buiten PERIODE
            If (JalleToBas.Dmid Or JalleToBas.Dmud) And SysteemBreukIU = "D" Then
                ' Day counts assume a 30-day period, or 28 when Emp(90) is 2.
                Dim deelvandeperiode As Integer = 30 : If Val(Emp(90)) = 2 Then deelvandeperiode = 28
                Dim DagenInPeriode As Integer = 0
                If JalleToBas.Dmud And JalleToBas.Dmid And JalleToBas.loonDagen > 0 Then
                    ' Joining and leaving in the same period counts days inclusively, e.g. from
                    ' the 5th to the 20th gives 16.
                    DagenInPeriode = ConvertToInt32(DateDiff("d", SL(10, 1), SL(10, 2)) + 1)
                ElseIf JalleToBas.Dmud And JalleToBas.loonDagen > 0 Then
                    ' Leaving only: the day of the month of the end date is the number of paid
                    ' days, e.g. leaving on the 12th gives 12.
                    DagenInPeriode = ConvertToInt32(Left(SL(10, 2), 2))
                    If Val(Emp(90)) = 2 Then DagenInPeriode = ConvertToInt32(ModBereek.BepaalDagenInEenTijdvak(JalleToBas.ConvDatum(JalleToBas.PerBeginDdVoorCorrInDienst), JalleToBas.ConvDatum(SL(10, 2)), 1, 1, 1, 1, 1, 1, 1))
                ElseIf JalleToBas.Dmid And JalleToBas.loonDagen > 0 Then
                    ' Joining only: the days left in a 30-day period, e.g. joining on the 11th
                    ' gives 30 - 11 + 1 = 20.
                    DagenInPeriode = deelvandeperiode - ConvertToInt32(Left(SL(10, 1), 2)) + 1
                    ' Joining on the 31st would give 0 days, so it is counted as one day.
                    If DagenInPeriode = 0 And ConvertToInt32(Left(SL(10, 1), 2)) = 31 Then DagenInPeriode = 1
                    ' With Emp(90) = 2 the days are counted by BepaalDagenInEenTijdvak with all
                    ' seven flags set to 1, instead of by the fixed day arithmetic.
                    If Val(Emp(90)) = 2 Then DagenInPeriode = ConvertToInt32(ModBereek.BepaalDagenInEenTijdvak(JalleToBas.ConvDatum(SL(10, 1)), JalleToBas.ConvDatum(JalleToBas.PerDatum), 1, 1, 1, 1, 1, 1, 1))
                End If

                ' Clamps the count to 0..deelvandeperiode, so Jaarsal stays between 0 and 1.
                If DagenInPeriode > deelvandeperiode Then DagenInPeriode = deelvandeperiode
                If DagenInPeriode < 0 Then DagenInPeriode = 0

                ' E.g. 20 days of 30 gives Jaarsal 0.6667.
                Jaarsal = Math.Round(DagenInPeriode / deelvandeperiode, 4)
            End If

            Fase = 711
            ' For these four codes the proportion becomes all or nothing: leaving on day 15 or
            ' later, or joining before day 15, counts the full period; otherwise it counts none.
            If WG(InhX + 2) = "UPAAGH-U0108-1210" Or WG(InhX + 2) = "UPAAGH-U0108-1211" Or
               WG(InhX + 2) = "UPAAGH-U0108-1212" Or WG(InhX + 2) = "UPAAGH-U0108-1213" Then
                If JalleToBas.Dmud Then
                    If Val(Emp(19).Substring(0, 2)) >= 15 Then Jaarsal = 1 Else Jaarsal = 0
                    JalleToBas.ByzVerm = "AGH uit dienst " & Emp(19)
                ElseIf JalleToBas.Dmid Then
                    If Val(Emp(14).Substring(0, 2)) < 15 Then Jaarsal = 1 Else Jaarsal = 0
                    JalleToBas.ByzVerm = "AGH in dienst " & Emp(14)
                End If
            End If

            Fase = 8
            ' The first two characters of each coded base are its type code (D, J, U1, U2, T),
            ' used below; the value starts at character 3.
            TerBlok = Val(Mid(WG(X + 4), 3, 10))      'inhoudingsgrondslag in eenh.x.aantal.....
            wwgrondslag = Val(Mid(WG(X + 3), 3, 10))      'inhoudingsgrondslag in eenh.x.aantal.....
            ' A short special base is replaced by a zero value with prefix "NN", which matches no
            ' type code and so makes AGHByz zero.
            If Len(WG(X + 16)) < 10 Then
                WG(X + 16) = "NN00000000000000000000"
            End If
            ByzTerBlok = Val(Mid(WG(X + 16), 3, 10))      'inhoudingsgrondslag in eenh.x.aantal.....

            Fase = 10
            EmpDeel = 0
            EmpByz = 0
            WgDeel = 0
            WGByz = 0

            ' VOL voor res verg 
            Fase = 18
            ' When the marker is present, the first nine characters are dropped so that Val reads
            ' the amount.
            If InStr(Emp(57), "VEUBEDRAG") > 0 Then Emp(57) = Emp(57).Substring(9)

            ' E.g. an annual wage of 36000 with Fact 0.0833, part-time factor 0.8 and Jaarsal
            ' 0.6667 gives a base of about 1599.
            Grondslag = Val(Emp(57)) * JalleToBas.Fact * Deeltijdfactor * Jaarsal

            If CheckIsEI() Then
                Fase = 1842
                'uitgevoerd werk en versterkingsoverdracht is incl de fav.behand.
                'aftrek af te laten vallen
                TerugVerd = 0
                ' Adds the amounts of the wage lines with codes 100 to 199 whose LK(4) entry has
                ' "T" at character 23.
                For k99 As Integer = 20 To SlLaatste
                    If Val(SL(k99, 1)) >= 100 And Val(SL(k99, 1)) < 200 Then
                        If LK(4, ConvertToInt32(SL(k99, 1)) - 100).Substring(22, 1) = "T" Then
                            TerugVerd += Val(SL(k99, 3))
                        End If
                    End If
                Next
                TerugVerd = AfrondXDec(TerugVerd, 2)     'Heeft alleen zin indien uur-niveau (niveau=3). bij niveau=2 (dag) geen vermindering
                Grondslag += TerugVerd
            End If

            ByzGrSlag = 0
            Fase = 211

            Try
                ' When WG(X+26) holds a day and month, these are joined to the current year to
                ' form the date from which the base counts.
                If WG(X + 26).Length > 5 And WG(X + 26).Substring(0, 2) <> "00" Then
                    'Gebruiken we inhoudingscode om te bepalen of we gaan standaardiseren
                    Dim toDat As String
                    toDat = WG(X + 26).Substring(0, 5) & "/" & ditJaar.ToString
                    ' A date strictly inside the period prorates the base by weekdays, using flags
                    ' 1,1,1,1,1,0,0. E.g. 8 of 22 days turns 2200 into 800.
                    If JalleToBas.ConvDatum(toDat) > JalleToBas.ConvDatum(JalleToBas.PerBeginDd) And JalleToBas.ConvDatum(toDat) < JalleToBas.ConvDatum(JalleToBas.PerDatum) Then
                        Fase = 213
                        Dim DagenTotaal = ModBereek.BepaalDagenInEenTijdvak(JalleToBas.ConvDatum(JalleToBas.PerBeginDd), JalleToBas.ConvDatum(JalleToBas.PerDatum), 1, 1, 1, 1, 1, 0, 0)
                        Dim DagenUitResvn = ModBereek.BepaalDagenInEenTijdvak(JalleToBas.ConvDatum(toDat), JalleToBas.ConvDatum(JalleToBas.PerDatum), 1, 1, 1, 1, 1, 0, 0)
                        Fase = 215
                        Grondslag = AfrondXDec(Grondslag * DagenUitResvn / DagenTotaal, 2)
                    ElseIf JalleToBas.ConvDatum(toDat) = JalleToBas.ConvDatum(JalleToBas.PerDatum) Then
                        'Res-datum = Peildatum -> alles te laat
                        Grondslag = 0
                    End If
                End If
            Catch ex As Exception
                ' A bad date in WG(X+26) is ignored, and Grondslag keeps the value it had before
                ' this block.
                Err.Clear()
            End Try

            Fase = 31
            ' Converts the main limit by type: D multiplies by AP(7) and J keeps the amount. U1/U2
            ' uses SL(15,2) (plus SL(15,4) for U2) divided by Fact when WG(X+11) is zero, and
            ' WG(18)/5*AP(7) otherwise. T divides by Fact, and any other code gives 0.
            If UCase(Left(WG(X + 4), 1)) = "D" Then
                'Deeltijdwerker
                AGH = TerBlok * AP(7)
            ElseIf UCase(Left(WG(X + 4), 1)) = "J" Then
                AGH = TerBlok          ' jaarsal * AP(7)
            ElseIf UCase(Left(WG(X + 4), 2)) = "U1" Or UCase(Left(WG(X + 4), 2)) = "U2" Then
                If Val(WG(X + 11)) = 0 Then
                    FactX = Val(SL(15, 2))
                    If UCase(Left(WG(X + 4), 2)) = "U2" Then FactX = Val(SL(15, 2)) + Val(SL(15, 4))
                    AGH = TerBlok * FactX / JalleToBas.Fact
                Else
                    AGH = TerBlok * Val(WG(18)) / 5 * AP(7)
                End If
            ElseIf UCase(Left(WG(X + 4), 1)) = "T" Then
                AGH = TerBlok / JalleToBas.Fact
            Else
                AGH = 0
            End If

            ' A positive limit is brought back to period level; pension codes 8, 9, 382 and 383
            ' skip the WW part-time factor.
            If AGH > 0 Then     ' kijken of max.grondslag voor AGH-bedrag van toepassing is
                If Val(WG(X + 23)) = 8 Or Val(WG(X + 23)) = 382 Or
                   Val(WG(X + 23)) = 9 Or Val(WG(X + 23)) = 383 Then  'pens.anv
                    AGH = AGH * JalleToBas.Fact * Jaarsal
                Else
                    AGH = AGH * JalleToBas.Fact * DeeltijdfactorWW * Jaarsal
                End If
            End If

            Fase = 35
            ' Same conversion for the special limit, except that U1/U2 always uses the WG(18)
            ' route.
            If UCase(Left(WG(X + 16), 1)) = "D" Then
                'Deeltijdwerker
                AGHByz = ByzTerBlok * AP(7)
            ElseIf UCase(Left(WG(X + 16), 1)) = "J" Then
                AGHByz = ByzTerBlok
            ElseIf UCase(Left(WG(X + 16), 2)) = "U1" Or UCase(Left(WG(X + 16), 2)) = "U2" Then
                AGHByz = ByzTerBlok * Val(WG(18)) / 5 * AP(7)       '  5 = aantal U1 codes
            ElseIf UCase(Left(WG(X + 16), 1)) = "T" Then
                AGHByz = ByzTerBlok / JalleToBas.Fact
            Else
                AGHByz = 0
            End If

            If AGHByz > 0 Then     ' kijken of max.grondslag voor AGH-bedrag van toepassing is
                AGHByz = AGHByz * JalleToBas.Fact * DeeltijdfactorWW * Jaarsal
            End If

            Fase = 375
            ' Same conversion again, this time for the allowance (franchise) that is subtracted
            ' further on.
            AGHDeel = wwgrondslag

            If UCase(Left(WG(X + 3), 1)) = "D" Then
                'Deeltijdwerker
                AGHDeel *= AP(7)
            ElseIf UCase(Left(WG(X + 3), 1)) = "J" Then
                AGHDeel = AGHDeel
            ElseIf UCase(Left(WG(X + 3), 2)) = "U1" Or UCase(Left(WG(X + 3), 2)) = "U2" Then
                If Val(WG(X + 11)) = 0 Then
                    FactX = Val(SL(15, 2))
                    If UCase(Left(WG(X + 3), 2)) = "U2" Then FactX = Val(SL(15, 2)) + Val(SL(15, 4))
                    AGHDeel = wwgrondslag * FactX / JalleToBas.Fact
                Else
                    AGHDeel = AGHDeel * Val(WG(18)) / 5 * AP(7)       '  5 = aantal U1 codes
                End If
            ElseIf UCase(Left(WG(X + 3), 1)) = "T" Then
                AGHDeel = AGHDeel / JalleToBas.Fact
            Else
                AGHDeel = 0
            End If

            If AGHDeel > 0 Then     ' kijken of max.grondslag voor AGH-bedrag van toepassing is
                AGHDeel = AGHDeel * JalleToBas.Fact * DeeltijdfactorWW * Jaarsal
            End If

            Fase = 380
            'Reinigen van de grondslagen t.b.v. later op tijd spreiden
            'Er moet anders een correctieregel in lijst 12 (verdeel)
            If Not JalleToBas.DoeWetAanpakSchijnconstructies Then
                InhGrondslagVoor = AfrondXDec(Grondslag, 2)
                GrondslagVOORnaarSL16(InhGrondslagVoor, X)
            End If

            Fase = 41
            ' Einde BO-arbeidsovereenkomst: WW_inhoudingsgrondslag niet hoger dan gewoon tarief
            If AGH > 0 Then
                ' The order matters: first cap at AGH, then raise to AGHByz, then subtract the
                ' franchise.
                If Grondslag > AGH Then Grondslag = AGH
            End If

            Fase = 45
            ' Byzondere ww-grondslag wordt vergeleken dan wel meegenomen 
            ' voor bepalen grondslag en inhouding (weliswaar/voor zover byz.grond.>gewone grondslag
            If AGHByz > 0 Then           ' uitsluitend aller laatste maand
                ' The special limit can only raise the base, never lower it.
                If AGHByz > Grondslag Then
                    Grondslag = AGHByz
                End If
            End If

            'Grondslag niet negatief AFRAN
            Fase = 49
            ' InhFran records the franchise actually used, e.g. a base of 1500 with AGHDeel 2000
            ' gives InhFran 1500 and base 0; otherwise the base drops by AGHDeel.
            If Grondslag - AGHDeel < 0 Then
                InhFran = Grondslag       ' ook invullen voor op wao-brief
                Grondslag = 0
            Else
                InhFran = AGHDeel
                Grondslag = Grondslag - AGHDeel
            End If

#Region "GrondslagUitbreiding"
            Fase = 3155

            ' For these four sector codes, the T-flagged amounts are added again after the
            ' franchise.
            If SectorID = "032" Or SectorID = "028" Or SectorID = "030" Or SectorID = "031" Then 'openbaar Vervoer, zorg, vervroegen uittreden
                Dim grondslagUitbr As Double = 0
                For k99 As Integer = 20 To SlLaatste
                    If Val(SL(k99, 1)) >= 100 And Val(SL(k99, 1)) < 200 Then
                        If LK(4, ConvertToInt32(SL(k99, 1)) - 100).Substring(22, 1) = "T" Then
                            grondslagUitbr += Val(SL(k99, 3))
                        End If
                    End If
                Next
                ' The addition is capped at 22.75% of the period wage, e.g. 40000 * 0.2275 *
                ' 0.0833 is about 758.03.
                If grondslagUitbr > Val(Emp(57)) * 0.2275 * JalleToBas.Fact Then
                    grondslagUitbr = Val(Emp(57)) * 0.2275 * JalleToBas.Fact
                End If
                grondslagUitbr = AfrondXDec(grondslagUitbr, 2)
                Grondslag += grondslagUitbr     'Is verminderd met - Afran en terugverdiend

                ' The total may not exceed the main limit minus the franchise.
                If AGH > 0 AndAlso Grondslag > AGH - AGHDeel Then
                    Grondslag = AGH - AGHDeel
                End If
            End If
#End Region

            InhGrondslagNa = Grondslag

            Fase = 3188
            'Inhoudinggrondslag terughakken naar evalue
            'AMH en SOB-grondslag
            If Left(lvp6(InhFondsnr, 4), 8) = "RENLAVIO" Then
                InhGrondslagNa = AfrondXDec(Grondslag / JalleToBas.Fact, 2)
                InhGrondslagVoor = Val(Emp(57))
            End If

            Fase = 72
            ' Emp(95) holds one flag per slot at position (X - 20) / 30, e.g. X = 50 reads
            ' character 1. The employee share, stored as a negative amount, is computed when that
            ' flag is "1" or the percentage is zero.
            If Not (Mid(Emp(95), ConvertToInt32((X - 20) / 30), 1) <> "1" And Not EmpPercDP = 0) Then
                Fase = 74
                EmpDeel = EmpPercDP * Grondslag * -1
            End If

            Fase = 100
            ' The employer share uses the same position in Emp(94); wgGrondslag keeps the base
            ' that was used.
            If Mid(Emp(94), ConvertToInt32((X - 20) / 30), 1) = "1" Then
                WgDeel = WgPercDP * Grondslag
                wgGrondslag = Grondslag
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A72BerekenenPeriodeVol" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the computed wage as text in Emp(57), which A72BerekenenPeriodeVOL later reads.
    ''' </summary>
    Public Sub BerekenVOL()     'Vast Overeengekomen Loon

        Try
            Fase = 12
            Dim ZorgDoorbetaling As Boolean = False
            If JalleToBas.SectorZorg Or JalleToBas.SectorPFZW Then ZorgDoorbetaling = True

            Emp(57) = BerekenVastOvereengekomenLoon(Val(Emp(93)), Val(Emp(91)), ZorgDoorbetaling, 4).ToString
            ' When Emp92wasnul is set, Emp(92) is written as "0" and then set back to "1" in
            ' memory after the save.
            If Emp92wasnul Then Emp(92) = "0"
            SchrijfEmpStam()
            If Emp92wasnul Then Emp(92) = "1"
            Fase = 14
            ' The confirmation is shown only outside bulk runs, so batch processing does not stop.
            If Not Bulken Then Result = MessageBox.Show("LogiSal berekent een Vast-Overeengekomen-Loon voor voltijd op jaarbasis van " & Emp(57) & vbCr &
                                                        "Dit is nu vastgelegd in Werknemer (tab LoonED)", "LogiSal",
                                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenVOL" : ErPres()
        End Try

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Skips every reserve when net payments exist. Otherwise it marks each active reserve ("J")
    ''' with a kind below 16 whose release period in ResStam(k,23) equals the current period; a
    ''' release period of 0 never matches.
    ''' </summary>
    Public Sub AutoVrijvalAlles()
        Try
            Fase = 0 : ErBnaam = ""
            If BepaalNettoLoner() Then
                Fase = 444
                Exit Sub
            End If
            Fase = 589
            For k As Integer = 1 To 9                   'Reserveringen 1 t/m 9
                If ResStam(k, 1) = "J" Then               'IVRes
                    If ConvertToInt32(ResStam(k, 9)) < 16 Then        'KIND =idRes)
                        If Val(ResStam(k, 23)) > 0 Then               'VrijDatum/Periode
                            If Val(ResStam(k, 23)) = Val(JalleToBas.Periode) Then
                                JalleToBas.ResPay(k) = "*"
                                JalleToBas.VrijValAlles(k) = True
                            End If
                        End If
                    End If
                End If
            Next k

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - AutoVrijvalAlles" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Takes no account of net payments: a reserve is marked when Emp(110 + k), e.g. Emp(113) for k
    ''' = 3, has "J" at characters 1 and 3.
    ''' </summary>
    Public Sub AutomatischeResvn()
        Try
            Fase = 0 : ErBnaam = ""
            For k As Integer = 1 To 9 'reserveringen 1 tot 9

                If ResStam(k, 1) = "J" Then
                    Fase = 12
                    If Left(Emp(110 + k), 1) = "J" AndAlso Mid(Emp(110 + k), 3, 1) = "J" Then    'te bereken
                        JalleToBas.ResPay(k) = "*"
                        JalleToBas.VrijValAlles(k) = True
                    End If
                End If

            Next k      'K = 1 TO 9    'Reserveringen 1 t/m 9

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - Automatische Resvn" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds Wlk(2,k) for each wage code whose LK(4) entry has "J" at character 13, 14 or 16; only a
    ''' positive total counts. On an exception the result stays False.
    ''' </summary>
    Public Function BepaalNettoLoner() As Boolean
        Dim netloner As Boolean = False
        Try
            Dim TotNet As Double = 0
            For k As Integer = 1 To WlkLaatste
                Fase = 26
                If Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 13, 1) = "J" Or
                Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 14, 1) = "J" Or
                Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 16, 1) = "J" Then 'Netto-Uitkering
                    TotNet += Val(Wlk(2, k))
                End If
            Next k
            If TotNet > 0 Then netloner = True
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalNettoLoner" : ErPres()
        End Try
        Return netloner
    End Function

    ''' <summary>
    ''' Uses the same marking rules as AutoVrijvalAlles, but reads the kind with Val and uses
    ''' different Fase values.
    ''' </summary>
    Public Sub AutoVrijvalRes()
        '== oprollen bij Netto-loners  
        Try
            Fase = 0 : ErBnaam = ""
            If BepaalNettoLoner() Then
                Fase = 555
                Exit Sub
            End If
            Fase = 589
            For k As Integer = 1 To 9
                If ResStam(k, 1) = "J" Then               'IVRes
                    If Val(ResStam(k, 9)) < 16 Then        'KIND =idRes)
                        If Val(ResStam(k, 23)) > 0 Then               'VrijDatum/Periode
                            If Val(ResStam(k, 23)) = Val(JalleToBas.Periode) Then
                                JalleToBas.ResPay(k) = "*"
                                JalleToBas.VrijValAlles(k) = True
                            End If
                        End If
                    End If
                End If
            Next k                  'RESERVERINGEN 1 TOT 9
            Fase = 599
        Catch ex As Exception
            ErModule = "JalleToN - PelsalixBas - AutovrijvalRes" : ErPres()
        End Try
    End Sub

#End Region

End Module
