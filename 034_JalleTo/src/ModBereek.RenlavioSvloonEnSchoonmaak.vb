' Computes employee and employer contribution amounts for three deduction routines. The routines
' read their inputs from shared tables and module variables (SL, WG, Emp, lvp6, ResStam, InhX and
' the percentages Perc1Em and Perc1Wg). They write their results back into shared variables:
' Grondslag, wgGrondslag, EmpDeel, WgDeel and InhGrondslagVoor/Na. Flag characters in Emp(94) and
' Emp(95) decide which shares are filled in. Failures are recorded in ErModule and handed to
' ErPres instead of being rethrown.
Imports SelnoDor.GeneralFunctions
Partial Module ModBereek

    Public Sub A743BerekenenRenlavioSysteemSvloonWelMax()
        'Code 21
        'Lock
        '20 50 0 0 01.01.2009 31.12.2017
        '20 50 0 1 01.01.2018
        ' (M7011 * Se_M0035M9027)  wordt M7011 * M0035
        '                            ------------------
        ' Verzamel bruto egw en wg  wgegWGDeel
        ' Idem bijdragesoorten      EgWGebrut.BzZgBrt
        '               SSV         EgWGebrut.WgDeelZgBrt()
        '                           EgWGebrut.EmpDeelZgBrt()
        '                           EgWGebrut.WgDeelEmDeelBrt()

        Try
            Dim GrSlagMax As Double = 0
            ' The product is used as a ceiling only when it exceeds 100. For example, 2 × 80 = 160
            ' caps a base of 200 down to 160, while a ceiling of 90 is ignored.
            Dim SochVereSvloo As Double = Val(lvp6(InhFondsnr, 6)) * Val(SL(3, 3))
            Fase = 13
            Grondslag = Val(SL(7, 2))
            ByzGrSlag = Val(SL(9, 2))
            GrSlagMax = Grondslag + ByzGrSlag 'Tijdens de inhouding van de vakantiebijslag moet hier nog de byz berekend worden.
            InhGrondslagVoor = GrSlagMax
            Fase = 28
            GrondslagVOORnaarSL16(GrSlagMax, InhX)
            If SochVereSvloo > 100 Then
                If GrSlagMax > SochVereSvloo Then
                    GrSlagMax = SochVereSvloo
                    ' InhGrondslagNa is assigned only when the cap actually lowers the base.
                    ' Otherwise it keeps whatever value it already had.
                    InhGrondslagNa = GrSlagMax
                End If
            End If
            Fase = 100
            EmpDeel = 0 : WgDeel = 0 : EmpByz = 0 : WGByz = 0


            'EmpCode = pos 24 (20,50:01,11,21 - 20,51:02,12,22 - 20,50:00 =empl.deel - 20,51:00=wg.deel)
            'EmpCode(InhX - 20) / 30
            If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                ' The employee share is stored as a negative amount.
                EmpDeel = AfrondXDec(GrSlagMax * Perc1Em, 2) * -1
                Grondslag = GrSlagMax
            End If

            If Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                If EmpDeel = 0 Then
                    WgDeel = AfrondXDec(GrSlagMax * Perc1Wg, 2)
                Else
                    Dim XPC As Double = Perc1Em + Perc1Wg
                    ' The employer share is the rounded combined percentage plus the negative
                    ' employee share, so the two parts add up to the rounded total. For example, a
                    ' base of 1000 at 5% and 10% gives EmpDeel −50 and WgDeel 150 − 50 = 100.
                    WgDeel = AfrondXDec(GrSlagMax * XPC, 2) + EmpDeel
                End If
                wgGrondslag = GrSlagMax
            End If

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A743BerekenenRenlavioSysteemSvloonWelMax"
            ErPres()
        End Try
    End Sub

    Public Sub A744BerekenenRenlavioSysteemDag()
        'Code 23 en welmax-jaarloon
        'Lock 20 00 00 021/5 01.02.2008 lock 20022 Uren TL per 01.02.2008
        'Lock 20 05 00 021/5 01.01.2018 lock 20209 Uren TL per 01.01.2018
        Try
            ' All of the work is handed to the periodic calculation with the argument False.
            A70BerekenenPeriode(False)
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A744BerekenenRenlavioSysteemDag"
            ErPres()
        End Try
    End Sub

    Public Sub A746BerekenenRENLAVIOSchoonmaakPensioen()
        Try
            '15 Eind: Code 29 en 30 heeft zelf 5 posities en dus 2 velden 
            Dim GrSlagMax As Double = 0
            Dim GrSlagMaxPens As Double = 0
            ' The amount is taken from characters 3–12 of the WG entry at InhX+4, multiplied by
            ' the hours in SL(5,4) and rounded to cents.
            Dim GrSlagPSMax As Double = AfrondXDec(Val(Mid(WG(InhX + 4), 3, 10)) * Val(SL(5, 4)), 2)
            Dim GrSlagPOWelm As Double = AfrondXDec(Val(Mid(WG(InhX + 3), 3, 10)) * Val(SL(5, 4)), 2)
            Dim UrBetSam As Double = 1
            InhUren = Val(SL(5, 4))
            ' For "ZKG" the hours are scaled by the sickness percentage. UrBetSam also scales both
            ' shares further down; otherwise it stays at 1.
            If SL(10, 10) = "ZKG" Then
                UrBetSam = ZiektePercentage()
                InhUren = AfrondXDec(InhUren * UrBetSam, 2)
            End If
            Fase = 13
            Grondslag = Val(SL(6, 2))
            ByzGrSlag = Val(SL(8, 2))
            BepaalUurLoon(False)
            SL(18, 1) = DoubleToDecs(EmpUurL, 2)
            Fase = 29
            ' CodIncLL 3 takes its extra amounts from column 1 of rows 6 and 8. Any other value
            ' uses column 4 of rows 7 and 9. Both add ResStam(1,10) as a percentage.
            If CodIncLL = 3 Then
                Grondslag = Grondslag + Val(SL(6, 1)) * (Val(ResStam(1, 10)) / 100)
                ByzGrSlag = ByzGrSlag + Val(SL(8, 1)) * (Val(ResStam(1, 10)) / 100)
            Else
                Grondslag = Grondslag + Val(SL(7, 4)) * (Val(ResStam(1, 10)) / 100)
                ByzGrSlag = ByzGrSlag + Val(SL(9, 4)) * (Val(ResStam(1, 10)) / 100)
            End If

            GrSlagMaxPens = Grondslag + ByzGrSlag 'Tijdens de inhouding van de vakantiebijslag moet hier nog de byz berekend worden.
            InhGrondslagVoor = GrSlagMaxPens
            Fase = 28
            GrondslagVOORnaarSL16(GrSlagMaxPens, InhX)
            ' The base is the smaller of the two candidates, minus GrSlagPOWelm and floored at
            ' zero. For example, min(3000, 2500) − 1000 = 1500.
            If GrSlagPSMax < GrSlagMaxPens Then
                GrSlagMax = GrSlagPSMax
            Else
                GrSlagMax = GrSlagMaxPens
            End If

            GrSlagMax = GrSlagMax - GrSlagPOWelm
            If GrSlagMax < 0 Then GrSlagMax = 0
            ' On a zero base only EmpDeel and WgDeel are cleared. EmpByz, WGByz and InhGrondslagNa
            ' keep their earlier values.
            If GrSlagMax <= 0 Then
                GrSlagMax = 0
                EmpDeel = 0
                WgDeel = 0
            Else
                InhGrondslagNa = GrSlagMax
                Fase = 100
                EmpDeel = 0 : WgDeel = 0 : EmpByz = 0 : WGByz = 0


                'EmpCode = pos 24 (20,50:01,11,21 - 20,51:02,12,22 - 20,50:00 =empl.deel - 20,51:00=wg.deel)
                '20,20:01 7
                'M12(8)::::::::::::M10::7
                'OF
                '20,30:21 7 M12(8)::::::::::::M12::7
                'EmpCode(inhX - 20 / 30)
                If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                    EmpDeel = AfrondXDec(GrSlagMax * Perc1Em * UrBetSam * -1, 2)
                    Grondslag = GrSlagMax
                End If
                ' The period factor is applied after rounding, and it covers only the employee
                ' side here.
                If DezePeriodeAfwijkendeDagen Then
                    Grondslag = Math.Round(Grondslag * DezePeriodeAfwijkendeFactor, 2)
                    EmpDeel = Math.Round(EmpDeel * DezePeriodeAfwijkendeFactor, 2)
                End If
                'EmpCode = pos 25 (20,50:01,11,21 - 20,51:02,12,22 - 20,50:00 =empl.deel - 20,51:00=wg.deel)
                'EmpCode(inhX - 20 / 30)
                If Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                    If EmpDeel = 0 Then
                        WgDeel = AfrondXDec(GrSlagMax * Perc1Wg * UrBetSam, 2)
                    Else
                        Dim XPC As Double = Perc1Em + Perc1Wg
                        ' The employee portion is recomputed here instead of reusing EmpDeel,
                        ' which may already be scaled. The factor is then applied once to the
                        ' whole employer share.
                        WgDeel = AfrondXDec(GrSlagMax * XPC * UrBetSam, 2) + AfrondXDec(GrSlagMax * Perc1Em * UrBetSam * -1, 2)
                    End If
                    wgGrondslag = GrSlagMax
                    If DezePeriodeAfwijkendeDagen Then
                        wgGrondslag = Math.Round(wgGrondslag * DezePeriodeAfwijkendeFactor, 2)
                        WgDeel = Math.Round(WgDeel * DezePeriodeAfwijkendeFactor, 2)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The routine name is set before ErPres reports the failure.
            ErModule = "JalleToN - ModBereek - A746BerekenenRENLAVIOSchoonmaakPensioen"
            ErPres()
        End Try
    End Sub
End Module
