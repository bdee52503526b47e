#Region "Imports"
Imports System.Math
Imports SelnoDor.GeneralFunctions
Imports LogiSal.DatabaseFunctions
#End Region

Partial Module ModBereek

    '...3248 Variabelen WGV

    ''' <summary>
    ''' deze functie bepaalt de juiste code voor de berekening
    ''' maar ook voor de tekst in A6.3 en het arrondissement van de de berekening
    ''' van de z.g. 'Cumul' op 2 of 5 eurocent.
    ''' Er bestaat niet meer het verschil, 2 euro cent of 5 eurocent arrondering
    ''' wel de mogelijkheid van een Netto berekening of een berekening die NN of NNN loon.
    ''' </summary>
    ''' <param name="AlleenBijzonder">indien True wordt de tabelsoort op 0 gezet</param>
    Public Sub BepaalCodeTabel(Optional ByVal AlleenBijzonder As Boolean = False)
        Try
            Fase = 41
            If Val(Emp(72)) = 1 Then
                Oude2 = "220"            'arbeidskorting ook mogelijk
            ElseIf Val(Emp(78)) = 1 Then
                Oude2 = "220"
            ElseIf Val(Emp(75)) = 1 Then
                Oude2 = "210"        'alleen zorgverzekeringswet
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "221"        'ZVW code voor mensen waarvan dat van toepassing is en die vallen onder LKH
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "221"
            ElseIf Emp(71) = "6" Then   'pensioen 6 Flex middel
                Oude2 = "226"        'ZVW code voor pensioendeelname
            ElseIf Emp(71) = "5" Then   'pensioen 5 Flex laag
                Oude2 = "228"
            ElseIf Emp(71) = "9" Then 'middel VUT
                Oude2 = "227"        'ZVW code voor pensioendeelname
            ElseIf Emp(71) = "12" Then
                Oude2 = "226"
            ElseIf Emp(71) = "11" Then
                Oude2 = "227"
            ElseIf Mid(SL(2, 7), 12, 1) = "1" Then
                Oude2 = "940"                           'ZW  Werkneemersverz AOW
            ElseIf Mid(SL(2, 7), 15, 1) = "1" Then
                Oude2 = "950" 'WIA verzekering
            ElseIf Mid(Emp(58), 16, 1) = "1" Then
                Oude2 = "999"        'navordering van regie
            ElseIf Val(Emp(56)) = 1 Then
                Oude2 = "999"         'kostendrager berekening soort loon
            Else 'LH voorkomen 
                ' The first match wins. Special three-digit codes skip this part, which builds
                ' digit, premium digit and table kind, e.g. "3"+"1"+"1" = "311".
                If Emp(71) = "1" Or Emp(71) = "7" Then
                    Oude2 = "3"   'LONEN LAAG
                ElseIf Emp(71) = "2" Or Emp(71) = "8" Then
                    Oude2 = "5"   'LONEN + 65
                ElseIf Emp(71) = "3" Then
                    Oude2 = "6"   'SD STAGIAIR ++
                ElseIf Emp(71) = "10" Or Emp(71) = "4" Then
                    Oude2 = "7"
                Else
                    Oude2 = "0"
                End If
                If Val(Emp(68)) = 0 Then  'watervoorziening
                    Oude2 += "1" 'GEWONE ONVERMINDERDE PREMIE
                Else
                    Oude2 += "2" 'VERMINDERD in verband met watervoorraad aardappelen
                End If
                If loonDagen = 0 Then 'bepaal periode 
                    '686 tabel
                    For I As Integer = 1 To WlkLaatste
                        If Val(Wlk(1, I)) > 99 And Val(Wlk(1, I)) < 200 Then
                            If Right(LK(4, ConvertToInt32(Wlk(1, I)) - 100), 1) = "1" Then Exit For
                        End If
                    Next
                End If
                If AlleenBijzonder = True Then
                    Oude = "0"
                Else
                    ' TabelChange is checked before Emp(90), so the N-table wins.
                    If TabelChange = True Then
                        Oude = "5"    'N-Tabel
                    ElseIf Val(Emp(90)) = 1 Then
                        Oude = "3"    'Flex
                    ElseIf Val(Emp(90)) = 2 Then
                        Oude = "4"    'tijd Flex
                    ElseIf Val(Emp(90)) = 3 Then
                        Oude = "1"   'herintrede eigen werk zonder specifieke afspraak
                    ElseIf Val(Emp(90)) = 4 Then
                        Oude = "5"   'N-Tabel handmatige              
                    ElseIf SL(2, 8) = "Student" Then
                        Oude = "1"   '1=student
                    Else
                        Oude = "2"   'alle andere
                    End If
                End If
                Oude2 += Oude
            End If
            'variabele code (Emp[67]) toevoegen, Oude2 == Perc1000 Code of gewone code
            Oude = Emp(67)
            ' "N" is doubled, so korting 1 with "311" gives "1/311NN".
            If Oude = "N" Then
                Oude = "NN"
            End If
            SL(2, 1) = IntegerToString(LHkorting) & "/" & Oude2 & Oude  'bepaal Nieuwe Code voor Tabel
            'als nieuwe code gelijk aan werkkaart code voer deze terug in
            If TWK Then
                TabelChange = False
                SL(2, 1) = BW(2, 1)
                ' Index 4 is the table-kind digit only when LHkorting is one character, e.g.
                ' "1/315N". A code shorter than five characters throws and goes to the Catch.
                If SL(2, 1).Substring(4, 1) = "5" Then
                    TabelChange = True
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalCodeTabel"
            ErPres()
        End Try
    End Sub

    Public Sub A73cBerekenenVcrVol()
        Dim Grs1 As Double
        Dim Grs2 As Double
        Try
            Fase = 0
            ErBnaam = ""

            Dim InxsKd1 As Integer
            Dim Grond As Double

            ' volloon gewerkt
            Dim Periode As Integer

            InxsKd1 = InhX ' Globale variabele
            '------------------BEGINJAREN--------------------------
            Dim IKijkLim As Integer               ' voor eerst aanwezige grenzen 
            Dim Ptfact As Double
            Ptfact = BerekenVcrPtfact()               ' bereken PTfactor 
            BerekenMaxMinFranVoorVCR(InhX, Ptfact) 'Bepaal Franchise/Min/Max

            VOLloon = Val(Emp(57))  'gewerkte loonbedrag
            Periode = ConvertToInt32(loonDagen)
            If Periode <> loonDagen Then Periode = Periode + 1

            '---------------------2 / 8 ZOEK PERCENTAGE DEELS----------------------------------------

            Fase = 2

            Fase = 8
            'percentage pensioen deels

            EmpPercDP = Perc1Em
            WgPercDP = Perc1Wg

            Fase = 10
            'gewerkte  192
            EmpDeel = 0
            EmpByz = 0
            WgDeel = 0
            WGByz = 0

            '---------------------6 ZOEK GRONDSLAG(ZIEKTERETN = 1,BOVEN MAX WETERETN = 0Grondslage)-------------------------

            Fase = 18
            ' 1 met max. retour bij volloon
            IKijkLim = ConvertToInt32(WG(InxsKd1 + 17))
            If IKijkLim > 10 Then IKijkLim = IKijkLim - 10

            Fase = 20
            ' Without a limit code above 10 and a positive wage, this period adds nothing and only
            ' the cumulative counts.
            If Val(WG(InxsKd1 + 17)) > 10 And VOLloon > 0 Then
                Grondslag = VOLloon * Fact * TVfactDP
                Grs1 = Grondslag
                Grs2 = 0
            Else
                Grondslag = 0
            End If
            '2020 arbeidsduurverkorting
            Fase = 3124
            Try
                If Val(WG(InxsKd1 + 29)) > 0 Then
                    Dim BBD As Double
                    ' The field's digits become decimals after "1.", so "05" gives 1.05 but "5"
                    ' gives 1.5. Any failure is swallowed and the base stays unscaled.
                    BBD = Val("1." & WG(InxsKd1 + 29).Trim)
                    Grondslag = Grondslag * BBD
                End If
            Catch ex As Exception

            End Try


            Fase = 3129
            If Not DoeWetAanpakSchijnconstructies Then
                Dim GrdlPrcnt As Double
                GrdlPrcnt = Val(SL(15, 6))
                ' The share is capped at 1 so the pre-base never exceeds the gross base.
                If GrdlPrcnt > 1 Then GrdlPrcnt = 1
                InhGrondslagVoor = AfrondXDec(Grondslag * GrdlPrcnt, 2)
                GrondslagVOORnaarSL16(InhGrondslagVoor, InxsKd1)
            End If
            Fase = 40
            Dim I As Integer
            ' Maps the WG offset to a fund index, e.g. InhX 50 gives 1 and 80 gives 2. InhX 20
            ' gives 0, which reads GrVTcum(-1) and makes Mid below throw, ending in the Catch.
            I = ConvertToInt32((InxsKd1 - 20) / 30)

            Fase = 41
            ' bruto grondslag
            Grond = Grondslag + GrVTcum(I - 1)

            Fase = 42
            ' cumul bruto grondslag
            Grond = AfrondXDec(Grond, 2)

            Fase = 3126
            ' nettogrondslag
            Grond *= Ptfact


            ' 1 wanneer kijklimiet < volloon, bepaal Retour

            Fase = 100
            If VcrMaxGrsl <> 0 Then
                Fase = 120
                ' A WG code starting with "N" in either case skips the general maximum.
                If UCase(Left(WG(InxsKd1 + 4), 1)) <> "N" Then
                    If Grond > VcrMaxGrsl Then
                        Grond = VcrMaxGrsl
                    End If
                End If
                ' uitzondering verzekering
                Dim MaxVerz As Double
                ' The last ten characters are cents, e.g. "0001500000" is 15000.00. Only values
                ' above 10000 act as an insurance cap, scaled to the days in service this year.
                MaxVerz = Val(Right(WG(InxsKd1 + 4), 10)) / 100
                If MaxVerz > 10000 Then
                    MaxVerz = AfrondXDec(MaxVerz * BepaalFactorDagenIndienstDitjaar(), 2)
                    If Grond > MaxVerz Then Grond = MaxVerz
                End If
            End If

            Fase = 100
            If VcrMinGrsl <> 0 Then
                Fase = 120
                ' The minimum is applied after the maximum, so it wins if it is higher and also
                ' lifts a zero base.
                If VcrMinGrsl > Grond Then
                    Grond = VcrMinGrsl
                End If
            End If

            Fase = 130
            If VcrFran <> 0 Then
                'aftrek bedrag
                Dim ZVBedrag As Double
                ZVBedrag = Val(Right(WG(InxsKd1 + 3), 10)) / 100
                ' This overwrites the module-level franchise, so the lowered value stays until it
                ' is set again.
                If VcrFran > ZVBedrag And ZVBedrag <> 0 Then VcrFran = ZVBedrag

                Fase = 170
                Grond -= VcrFran
                'aftrek franchise            
                If Grond < 0 Then Grond = 0
            End If

            ' Cleared here so the special bases stay 0 unless set at 333 or 356.
            Grondslag = 0
            ByzGrSlag = 0
            wgGrondslag = 0
            wgByzGrslag = 0


            Fase = 200

            I = ConvertToInt32((InxsKd1 - 20) / 30)

            'terug rekenen voor gewerkte dagen
            GrondslagPemp = Grond - GrCum(I, 1) - GrCum(I, 3)
            GrondslagPwg = Grond - GrCum(I, 2) - GrCum(I, 4)

            GrondslagPemp = AfrondXDec(GrondslagPemp, 2)
            GrondslagPwg = AfrondXDec(GrondslagPwg, 2)
            Grondslag = GrondslagPemp
            wgGrondslag = GrondslagPwg
            InhGrondslagNa = GrondslagPwg

            Fase = 35  'toch verwerking bij 173009_dp_systeken

            '-------------------4 VOEG DEELN/BYZ TOE (EMP)------------------------------

            Fase = 280

            ' Emp(95) holds one flag character per fund, and Emp(94) does the same for the
            ' employer. A string too short for the index yields "" and no premium.
            If Mid(Emp(95), ConvertToInt32((InxsKd1 - 20) / 30), 1) = "1" Then

                Fase = 284
                EmpDeel = EmpPercDP * GrondslagPemp

                ' The employee part skips the period factor when CheckOfPpPfzw holds, while the
                ' employer part below is always scaled. Math.Round rounds midpoints to even.
                If DezePeriodeAfwijkendeDagen AndAlso Not CheckOfPpPfzw(InxsKd1) Then
                    Grondslag = Math.Round(Grondslag * DezePeriodeAfwijkendeFactor, 2)
                    EmpDeel = Math.Round(EmpDeel * DezePeriodeAfwijkendeFactor, 2)
                End If

                Fase = 2841

                'terug deel boven premieloon 
                If NW(0) = 0 Then
                    If Grs2 > 0 Then
                        EmpByz = AfrondXDec(EmpDeel - EmpPremNormLoon(ConvertToInt32((InxsKd1 - 20) / 30)), 2)
                        EmpDeel = AfrondXDec(EmpPremNormLoon(ConvertToInt32((InxsKd1 - 20) / 30)), 2)
                    End If


                End If
                Fase = 2842
                ' The employee amount is stored negative; the employer amount keeps its sign.
                EmpDeel = EmpDeel * -1
                If EmpByz <> 0 Then
                    EmpByz = EmpByz * -1
                End If
                ' A regular part of at most one cent next to a special part moves the whole base
                ' to ByzGrSlag.
                If (Math.Abs(EmpDeel) <= 0.01 And EmpByz <> 0) Then
                    ByzGrSlag = GrondslagPemp
                    EmpDeel = 0
                End If
            End If
            Fase = 290
            If Mid(Emp(94), ConvertToInt32((InxsKd1 - 20) / 30), 1) = "1" Then
                Fase = 300
                ' The employer amount is rounded before the period factor; the employee amount is
                ' rounded only together with it.
                WgDeel = WgPercDP * GrondslagPwg
                'terug deel boven premieloon 
                WgDeel = AfrondXDec(WgDeel, 2)
                'bepaal nettodagen responsaback
                If DezePeriodeAfwijkendeDagen Then
                    wgGrondslag = Math.Round(wgGrondslag * DezePeriodeAfwijkendeFactor, 2)
                    WgDeel = Math.Round(WgDeel * DezePeriodeAfwijkendeFactor, 2)
                End If
                If NW(0) = 0 Then ' netto berekening
                    If Grs2 > 0 Then
                        WGByz = Grs2 / (Grs1 + Grs2) * WgDeel
                        WGByz = AfrondXDec(WGByz, 2)
                        WgDeel = WgDeel - WGByz
                    End If

                End If
                If WgDeel = 0 And WGByz <> 0 Then wgByzGrslag = GrondslagPwg


            End If

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A73cBerekenenVcrVol"
            ErPres()
        End Try
    End Sub

End Module
