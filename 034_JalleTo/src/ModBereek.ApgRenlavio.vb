' Works out a pension or APG deduction for the current deduction slot, choosing the routine from
' the RENLAVIO fund code. The dispatcher sends each code to an annual-wage, hours or
' social-insurance-wage routine, or to the general period routines. Each routine reads shared
' module arrays (SL, Emp, WG, AP, lvp6) and writes its results to shared fields. These fields are
' EmpDeel (employee share, stored negative), WgDeel, Grondslag, wgGrondslag, InhGrondslagVoor and
' InhGrondslagNa. Flags in Emp(95) and Emp(94), picked by a position derived from InhX, decide
' whether the employee and employer shares are calculated. Errors are caught, ErModule is set to
' the routine's name and ErPres is called.
Imports LogiSalDataClasses.TableHelper
Imports LogiSalClasses.GlobalVariables
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSalCustomControls
Imports LogiSalDataClasses
Partial Module ModBereek

    ''' <summary>
    ''' The fund code is looked up with InhFondsnr, and ffInhnr is only used in the message for an
    ''' unknown code. Any code not listed, including one that differs only in letter case, shows a
    ''' message box and then falls back to A70BerekenenPeriode(False).
    ''' </summary>
    Public Sub A740BerekenenAPGstart(ffInhnr As Int32)
        Try
            Select Case lvp6(InhFondsnr, 4).Trim
                Case "RENLAVIO-BPFBAU-BU"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-VUBWU-BU"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-AOP-BU"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-ML-BU"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-SABBU-BU"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-OOBUSW-UB"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-OOBWU-UB"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-BPFBAK-BA"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-ML-BA"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-BPFBBA-DD"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-COVBIT-DD"
                    A742BerekenenRenlavioSysteemSvloonGeenMax()
                Case "RENLAVIO-ML-DD"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-MLBITU-DU"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-SFBIT-DD"
                    A742BerekenenRenlavioSysteemSvloonGeenMax()
                Case "RENLAVIO-ML-DU"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-WGABIT-DD"
                    A743BerekenenRenlavioSysteemSvloonWelMax()
                Case "RENLAVIO-BPFBMA-MR"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-AOP-MR"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-ML-MR"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-BPFNTA-NT"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-BEXC-NT"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-AOP-NT"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-ML-NT"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-SAWNAT-NT"
                    A742BerekenenRenlavioSysteemSvloonGeenMax()
                Case "RENLAVIO-SFNAT-NT"
                    A743BerekenenRenlavioSysteemSvloonWelMax()
                Case "RENLAVIO-OOAFB-NT"
                    A743BerekenenRenlavioSysteemSvloonWelMax()
                Case "RENLAVIO-COVAFB-NA"
                    A70BerekenenPeriode(False)
                Case "RENLAVIO-FYSAFB-NA"
                    A70BerekenenPeriode(False)
                Case "RENLAVIO-BPFTMA-TM"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-AOP-TM"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-COVTIM-TM"
                    A70BerekenenPeriode(False)
                Case "RENLAVIO-ML-TM"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-SWTIM-TM"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-BPFBA-BW"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-VPBW-BW"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-AOP-BW"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-ML-BW"
                    A741BerekenenRenlavioSysteemJaarloon()
                Case "RENLAVIO-OOBW-BS"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-SFBW-BW"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-SABW-BW"
                    A745BerekenenRenlavioSysteemUren()
                Case "RENLAVIO-ML-AB"
                    ' For the phase-out codes the calculation is skipped when the profession is
                    ' excluded, so this routine leaves the result fields untouched for that
                    ' deduction.
                    If Not CheckUitzonderenRENLAVIOAfbouw() Then
                        A741BerekenenRenlavioSysteemJaarloon()
                    End If
                Case "RENLAVIO-BEXC-BE"
                    If Not CheckUitzonderenRENLAVIOAfbouw() Then
                        A741BerekenenRenlavioSysteemJaarloon()
                    End If
                Case "RENLAVIO-OOAFB-AB"
                    If Not CheckUitzonderenRENLAVIOAfbouw() Then
                        A743BerekenenRenlavioSysteemSvloonWelMax()
                    End If
                Case "RENLAVIO-COVAFB-AB"
                    If Not CheckUitzonderenRENLAVIOAfbouw() Then
                        A70BerekenenPeriode(False)
                    End If
                Case "RENLAVIO-FYSAFB-AB"
                    If Not CheckUitzonderenRENLAVIOAfbouw() Then
                        A70BerekenenPeriode(False)
                    End If
                Case "RENLAVIO-BPFSGB"
                    A746BerekenenRENLAVIOSchoonmaakPensioen()
                    If Schoon701(1) = "701" Then
                    End If
                Case "RENLAVIO-FBORAS"
                    A746BerekenenRENLAVIOSchoonmaakPensioen()
                    If Schoon721(1) = "721" Then
                    End If
                Case "RENLAVIO-PPA-B"
                    A72BerekenenPeriodeVOL()
                Case "RENLAVIO-PPA-A"
                    A72BerekenenPeriodeVOL()
                Case "RENLAVIO-SFA"
                    A70BerekenenPeriode(False)
                ' An unknown code still produces an amount through the general period calculation,
                ' so the run continues after the message.
                Case Else
                    MsgBox("RENLAVIO code onbekend bij inhouding nr " & ffInhnr.ToString)
                    A70BerekenenPeriode(False)
            End Select
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A740BerekenenAPGstart"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only for the five profession codes listed. Any other code, and any exception,
    ''' gives False because the result is set before the Try.
    ''' </summary>
    Public Function CheckUitzonderenRENLAVIOAfbouw() As Boolean
        CheckUitzonderenRENLAVIOAfbouw = False
        Try
            Select Case olpInformatie.beroepenCode
                Case "900", "901", "902", "910", "911" 'Dit zijn schoolverlaters die buiten het proefschema vallen waardoor ze bij afbouw geen arbeidsvoorwaarden hebben en dus niet mogen rekenen
                    CheckUitzonderenRENLAVIOAfbouw = True
            End Select
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckUitzonderenRENLAVIOAfbouw"
            ErPres()
        End Try
    End Function
    ''' <summary>
    ''' The base is hourly wage times daily hours times SL(18,1), raised by a percentage and an
    ''' optional fixed amount. The base is then capped by lvp6 column 22 and reduced by the
    ''' threshold in column 21. The shares are scaled by InhUren over a day's wage. Fase records the
    ''' step reached, so after an exception it holds the last step passed.
    ''' </summary>
    Public Sub A741BerekenenRenlavioSysteemJaarloon()
        Try
            Fase = 12 : Call BepaalBterUurloon(False, 2)
            Fase = 15
            Dim BasisUitkering As Double = 0.0
            Dim WerknUitkering As Double = 0.0
            Dim uren As Double = 0.0
            Dim GrondSlagNa As Double = 0.0
            Dim Uurverschil As Double = 0.0
            ' Daily hours are a fifth of WG(18). With WG(18) = 40 that gives 8, and with AP(7) =
            ' 20 ApgurLoon becomes 160.
            Dim demiWerkuren As Double = Val(WG(18)) / 5
            Dim demiURLoon As Double = AP(7)
            Dim ApgurLoon As Double = demiURLoon * demiWerkuren
            Dim VermenigvuldigHW As Double = 1.0

            Fase = 15
            ' The sector 057 test must come first, because a plain ZKG test would also match it.
            ' Sector 057 gives 0.85, other ZKG gives 0.7, and everything else keeps 1.0.
            If SL(10, 10) = "ZKG" And SectorID = "057" Then
                VermenigvuldigHW = 0.85
            ElseIf SL(10, 10) = "ZKG" Then
                VermenigvuldigHW = 0.7
            End If

            Fase = 17
            ' Example: 20 * 8 * SL(18,1) of 5 gives 800. A ResStam(1,10) of 8 adds 8 percent,
            ' making 864.
            BasisUitkering = demiURLoon * demiWerkuren * Val(SL(18, 1))
            BasisUitkering = BasisUitkering + (BasisUitkering * (Val(ResStam(1, 10)) / 100))
            Fase = 19
            Dim VermWerkuitkering As Double = 0.0
            ' Padding with spaces stops Substring(0, 9) failing on values shorter than nine
            ' characters. The number after the nine-character prefix is added, so "VEUBEDRAG12.50"
            ' adds 12.5.
            If Not (Emp(57) = "" Or Emp(57) = Nothing) Then
                If (Emp(57) & "          ").Substring(0, 9) = "VEUBEDRAG" Then
                    VermWerkuitkering = Val(Emp(57).Substring(9))
                End If
            End If
            BasisUitkering = BasisUitkering + VermWerkuitkering

            BasisUitkering = AfrondXDec(BasisUitkering, 2)


            ' The rounded base is passed on before the cap and threshold are applied.
            Fase = 28 : Call GrondslagVOORnaarSL16(BasisUitkering, InhX)

            Fase = 30 : InhGrondslagVoor = BasisUitkering

            ' A zero or non-numeric maximum, which Val reads as 0, means no cap. With a base of
            ' 864 and a maximum of 800, the base used becomes 800.
            Fase = 32 : Dim MaxWierde As Double = Val(lvp6(InhFondsnr, 22))
            WerknUitkering = BasisUitkering
            If MaxWierde > 0.0 Then
                'Max WG 221
                If BasisUitkering > MaxWierde Then WerknUitkering = MaxWierde
            End If
            Fase = 34 : Dim VrijUitkering As Double = Val(lvp6(InhFondsnr, 21))
            Fase = 36 : 'Max Uurloon
            ' With a threshold of 100, Uurverschil is 700. A threshold above the capped base gives
            ' a negative difference, and then both shares are set to zero.
            Fase = 38 : Uurverschil = WerknUitkering - VrijUitkering
            If Uurverschil < 0.0 Then
                Fase = 40 : Uurverschil = 0.0
                ' This branch does not reset EmpByz, WGByz, Grondslag or InhGrondslagNa, so those
                ' keep whatever values they had before.
                EmpDeel = 0 : WgDeel = 0
            Else
                Fase = 42 : InhGrondslagNa = Uurverschil
                Fase = 100 : EmpDeel = 0.0 : WgDeel = 0.0 : EmpByz = 0.0 : WGByz = 0.0
                ' The flag strings hold one character per deduction slot. InhX = 50 reads position
                ' 1 and InhX = 80 reads position 2.
                Fase = 44 : If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                    ' Example: 700 * Perc1Em 0.05 * InhUren 40 * 1.0 / 160 = 8.75, which is stored
                    ' as -8.75.
                    EmpDeel = AfrondXDec((Uurverschil * Perc1Em * InhUren * VermenigvuldigHW) / ApgurLoon, 2) * -1
                    Grondslag = Uurverschil
                End If
                Fase = 46 : If Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                    ' When the employee share exists, the employer share is the combined-rate
                    ' amount plus the negative employee amount. Any rounding difference therefore
                    ' lands on the employer. Example: 700 * 0.125 * 40 / 160 = 21.88, and 21.88 -
                    ' 8.75 = 13.13.
                    If EmpDeel = 0.0 Then
                        WgDeel = AfrondXDec((Uurverschil * Perc1Wg * InhUren * VermenigvuldigHW) / ApgurLoon, 2)
                    Else
                        Dim Perc1 As Double = Perc1Em + Perc1Wg
                        WgDeel = AfrondXDec((Uurverschil * Perc1 * InhUren * VermenigvuldigHW) / ApgurLoon, 2) + EmpDeel
                    End If
                    wgGrondslag = Uurverschil
                    ' The employer figures are scaled here, after WgDeel was built from the
                    ' unscaled EmpDeel, and each result is rounded on its own.
                    If DezePeriodeAfwijkendeDagen Then
                        wgGrondslag = Math.Round(wgGrondslag * DezePeriodeAfwijkendeFactor, 2)
                        WgDeel = Math.Round(WgDeel * DezePeriodeAfwijkendeFactor, 2)
                    End If
                End If
                ' The employee figures are scaled only after the employer calculation has used
                ' them. Scaling them earlier would change WgDeel a second time.
                If DezePeriodeAfwijkendeDagen Then
                    Grondslag = Math.Round(Grondslag * DezePeriodeAfwijkendeFactor, 2)
                    EmpDeel = Math.Round(EmpDeel * DezePeriodeAfwijkendeFactor, 2)
                End If
            End If
            ' Reaching 999 marks that the routine finished without an exception.
            Fase = 999
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A741BerekenenRenlavioSysteemJaarloon"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The base is SL(18,1) times hours times the ZKG factor, with no cap or threshold, so the
    ''' before and after bases are equal. The shares are plain percentages of that base. Every call
    ''' in the dispatcher uses the default, so hours come from SL(15,2). SL(5,4) is read only when
    ''' AlleUren is True.
    ''' </summary>
    Public Sub A745BerekenenRenlavioSysteemUren(Optional AlleUren As Boolean = False)
        Try
            Call BepaalBterUurloon(False, 2)

            Dim BasisUitkering As Double = 0.0
            Dim uren As Double = 0.0
            Dim Verm As Double = 1
            If SL(10, 10) = "ZKG" And SectorID = "057" Then
                Verm = 0.85
            ElseIf SL(10, 10) = "ZKG" Then
                Verm = 0.7
            End If

            If AlleUren Then
                uren = Val(SL(5, 4))
            Else
                uren = Val(SL(15, 2))
            End If
            ' Example: SL(18,1) of 5 * 160 hours * 0.7 gives 560.00.
            BasisUitkering = AfrondXDec(Val(SL(18, 1)) * uren * Verm, 2)


            InhGrondslagVoor = BasisUitkering
            InhGrondslagNa = BasisUitkering
            Fase = 28 : Call GrondslagVOORnaarSL16(BasisUitkering, InhX)

            Fase = 100 : EmpDeel = 0.0 : WgDeel = 0.0 : EmpByz = 0.0 : WGByz = 0.0
            ' Same slot flag lookup as the annual-wage routine. With Perc1Em 0.02 the employee
            ' share is -11.20 on a base of 560.
            If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                EmpDeel = AfrondXDec(BasisUitkering * Perc1Em, 2) * -1
                Grondslag = BasisUitkering
            End If
            ' The employer amount is the combined rate less the employee part. With a combined
            ' rate of 0.05 it is 28.00 - 11.20 = 16.80.
            If Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                If EmpDeel = 0.0 Then
                    WgDeel = AfrondXDec(BasisUitkering * Perc1Wg, 2)
                Else
                    Dim Perc1 As Double = Perc1Em + Perc1Wg
                    WgDeel = AfrondXDec(BasisUitkering * Perc1, 2) + EmpDeel
                End If
                wgGrondslag = BasisUitkering
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A745BerekenenRenlavioSysteemUren"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The base is SL(7,2) plus the special base SL(9,2), with no maximum or threshold. Unlike the
    ''' other two routines, there is no period-factor scaling.
    ''' </summary>
    Public Sub A742BerekenenRenlavioSysteemSvloonGeenMax()
        Try
            Dim BasisUitkering As Double = 0.0

            ' Grondslag first holds SL(7,2) alone, and is replaced by the full base only when the
            ' employee flag is set. ByzGrSlag keeps SL(9,2) either way.
            Fase = 13 : Grondslag = Val(SL(7, 2)) : ByzGrSlag = Val(SL(9, 2))
            ' Example: 3000 + 500 = 3500. With Perc1Em 0.02, EmpDeel becomes -70.00.
            BasisUitkering = Grondslag + ByzGrSlag

            InhGrondslagVoor = BasisUitkering
            InhGrondslagNa = BasisUitkering
            Fase = 28 : Call GrondslagVOORnaarSL16(BasisUitkering, InhX)

            Fase = 100 : EmpDeel = 0.0 : WgDeel = 0.0 : EmpByz = 0.0 : WGByz = 0.0
            If Mid(Emp(95), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                EmpDeel = AfrondXDec(BasisUitkering * Perc1Em, 2) * -1
                Grondslag = BasisUitkering
            End If
            ' If only the employer flag is set, WgDeel uses Perc1Wg alone and Grondslag keeps the
            ' SL(7,2) value from above.
            If Mid(Emp(94), ConvertToInt32((InhX - 20) / 30), 1) = "1" Then
                If EmpDeel = 0.0 Then
                    WgDeel = AfrondXDec(BasisUitkering * Perc1Wg, 2)
                Else
                    Dim Perc1 As Double = Perc1Em + Perc1Wg
                    WgDeel = AfrondXDec(BasisUitkering * Perc1, 2) + EmpDeel
                End If
                wgGrondslag = BasisUitkering
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A742BerekenenRenlavioSysteemSvloonGeenMax"
            ErPres()
        End Try
    End Sub

End Module
