' Computes the factor returned for one deduction row. It takes a base value from SL chosen by the
' row's type code, and snaps it to the contract-hours ratio when the two nearly match. For
' employees of 60 or older, three sector rules scale it up by 100/percentage. Values above 1 are
' then capped according to SysteemPt012. Module-level state (Emp, WG, SL, PerDatum, sector flags)
' is read throughout, ByzVerm is written as a side effect, and Fase records the stage reached
' before each step.
Imports System.Globalization
Imports SelnoDor.GeneralFunctions
Imports JalleTo.JalleToBas

Partial Module ModBereek

    ''' <summary>
    ''' VoorGrondslag only matters for type codes other than 10, 11, 20 and 21, where it selects
    ''' SL(15, 7) instead of a flat 1.
    ''' </summary>
    Function BepaalTeGebruikenPtfVoorInhouding(ByVal inhRegelNr As Integer, Optional ByVal VoorGrondslag As Boolean = False) As Double
        ' omschrijving    : Bereken ptf
        Dim Ptf As Double = 1.0
        Try
            ' inhouding bepalen

            Dim Loon As Double
            Fase = 10
            ' The row's type code is read at offset inhRegelNr + 11. Codes 11 and 21 take SL(15,
            ' 6), replaced by SL(15, 9) when that is positive; for example 0.6 and 0.8 give 0.8.
            ' Codes 10 and 20 do the same with columns 7 and 10.
            If Val(WG(inhRegelNr + 11)) = 11 Or Val(WG(inhRegelNr + 11)) = 21 Then   '1A
                Fase = 20
                Loon = Val(SL(15, 6))
                If Val(SL(15, 9)) > 0 Then Loon = Val(SL(15, 9))
            ElseIf Val(WG(inhRegelNr + 11)) = 10 Or Val(WG(inhRegelNr + 11)) = 20 Then  '10 / 20
                Fase = 30
                Loon = Val(SL(15, 7))
                If Val(SL(15, 10)) > 0 Then Loon = Val(SL(15, 10))
            Else
                Fase = 40
                ' zie ook correctie ptf voor grondslag-bemiddeling (grbem) in module ModBerekenDan
                If VoorGrondslag Then
                    Loon = Val(SL(15, 7))
                Else
                    Loon = 1
                End If
            End If

            Fase = 42
            ' For example, Emp(93) = 32 and WG(18) = 38 give 0.842105…; a Loon within 0.001 of
            ' that becomes 0.8421. A zero divisor makes the Double ratio Infinity or NaN, so the
            ' test fails and Loon is kept.
            If Math.Abs(((Val(Emp(93)) / Val(WG(18))) - Loon)) < 0.001 Then
                Loon = Afronden(Val(Emp(93)) / Val(WG(18)), 4)
            End If

            Fase = 45
            If isSectorMetaalTechniek Then
                ' Character 23 of Emp(58) selects the percentage. A shorter string throws, and the
                ' Catch then leaves the 1.0 default.
                Dim laatsteNul As String = Emp(58).Substring(22, 1)
                If laatsteNul <> "0" Then
                    Dim LnCode As Double = Val(WG(inhRegelNr + 23))
                    If (LnCode = 6 Or LnCode = 7 Or LnCode = 17) AndAlso LeeftijdEindMaand(Emp(10), PerDatum) >= 60 Then
                        'controleer pakket
                        Dim genRed As Double = 0
                        ' Codes 1, 2, 3 and 4 give 90, 85, 80 and 85. For example, Loon 0.72 with
                        ' code 3 becomes 0.72 × 100 / 80 = 0.9. Any other code leaves genRed at 0
                        ' and Loon unchanged, though ByzVerm is still set.
                        If laatsteNul = "1" Then
                            genRed = 90
                        ElseIf laatsteNul = "2" Then
                            genRed = 85
                        ElseIf laatsteNul = "3" Then
                            genRed = 80
                        ElseIf laatsteNul = "4" Then
                            genRed = 85
                        End If

                        If genRed <> 0 Then Loon *= 100 / genRed

                        If isSectorMetaalTechniek Then ByzVerm = "Generatiepact Metaal"
                    End If
                End If
            End If
            If isSectorGrafisch Then
            End If

            Fase = 46
            If isSectorSchilder Then
                If Emp(58).Substring(22, 1) <> "0" Then
                    ' 257 = ULO Schilder
                    ' 259 = CO Schilder
                    ' 268 = Verlof CO/ULO
                    Dim LnCode As Double = Val(WG(inhRegelNr + 23))
                    ' Uses the same scaling as the rule above, but only codes 1 to 3 are
                    ' recognised, and ByzVerm is set only when a percentage was applied.
                    If (LnCode = 257 Or LnCode = 259 Or LnCode = 268) AndAlso LeeftijdEindMaand(Emp(10), PerDatum) >= 60 Then
                        'controleer pakket
                        Dim genRed As Double = 0.00
                        If Emp(58).Substring(22, 1) = "1" Then
                            genRed = 90.00
                        ElseIf Emp(58).Substring(22, 1) = "2" Then
                            genRed = 85.00
                        ElseIf Emp(58).Substring(22, 1) = "3" Then
                            genRed = 80.00
                        End If

                        If genRed > 0 Then
                            Loon *= 100 / genRed
                            ByzVerm = "Generatiepact schilders"
                        End If
                    End If
                End If
            End If

            If SectorID = "010" AndAlso Emp(58).Substring(22, 1) <> "0" Then
                If Val(WG(inhRegelNr + 23)) = 85 Or
                   Val(WG(inhRegelNr + 23)) = 86 Or
                   Val(WG(inhRegelNr + 23)) = 147 Then
                    Dim LC_solanrlid As String = ""
                    ' The three-character prefix comes from Emp(45) when it is filled, otherwise
                    ' from WG(25).
                    If Emp(45).Trim <> "" Then LC_solanrlid = Emp(45).Substring(0, 3) Else LC_solanrlid = WG(25).Substring(0, 3)
                    Dim Leefdagen2020 As Integer = 0

                    If LC_solanrlid = "487" Then
                        Leefdagen2020 = 60
                    Else
                        Leefdagen2020 = 60
                    End If

                    If LeeftijdEindMaand(Emp(10), PerDatum) >= Leefdagen2020 Then
                        Dim genRed As Double = 0.00
                        If Emp(58).Substring(22, 1) = "1" Then
                            genRed = 90.00
                        ElseIf Emp(58).Substring(22, 1) = "2" Then
                            genRed = 85.00
                        ElseIf Emp(58).Substring(22, 1) = "4" Then
                            genRed = 85.00
                        End If

                        If genRed > 0.00 Then
                            Loon *= 100 / genRed
                            ByzVerm = "Generatiepact"
                        End If
                    End If
                End If
            End If

            ' When PtObvContracturen is set, this replaces everything computed above, including
            ' any age scaling, with the ratio rounded to 4 decimals.
            Fase = 45
            If PtObvContracturen Then
                Loon = AfrondXDec(Val(Emp(93)) / Val(WG(18)), 4)
            End If

            ' Only values above 1 are capped; for example, 1.1 with SysteemPt012 = 0 becomes 1.0,
            ' while 0.9 passes unchanged. Rows whose Emp(45) starts with "214" keep a value above
            ' 1.
            If Loon > 1.00 Then
                Fase = 50
                If Left(Emp(45), 3) <> "214" Then '  niet nodig voor UWV Mobiliteitscentrum verzending
                    ' Mode 0 always caps and mode 1 keeps the value. Mode 2 caps depending on
                    ' dates, and any other mode caps only when the row type code is below 20.
                    If SysteemPt012 = 0 Then 'oude controle systeemtest, module SoPtProDecl funkt ptf012
                        Loon = 1.0
                    ElseIf SysteemPt012 = 1 Then ' en geen verzending
                    ElseIf SysteemPt012 = 2 Then
                        Fase = 60
                        Dim opmDistr As Boolean = True
                        ' In mode 2, a period date starting with "31/12" caps the value. Otherwise
                        ' capping happens only when Emp(19) holds a date that is on or before the
                        ' period date.
                        If PerDatum.Substring(0, 5) = "31/12" Then opmDistr = False
                        If IsDatum(Emp(19)) And Emp(19) <> "00/00/0000" Then
                            ' dit is het code fragment 3 var SoPtProDecl funkt ptf012
                            Dim perDt As Date
                            Dim uitDt As Date
                            If Date.TryParseExact(PerDatum, New String() {"dd/MM/yyyy", "d/M/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, perDt) AndAlso
                               Date.TryParseExact(Emp(19), New String() {"dd/MM/yyyy", "d/M/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, uitDt) Then
                                If perDt >= uitDt Then opmDistr = False
                            ElseIf PerDatum >= Emp(19) Then
                                opmDistr = False
                            End If
                        End If
                        If Not opmDistr Then Loon = 1.0
                    Else
                        Fase = 70
                        If Loon > 1 And Val(WG(inhRegelNr + 11)) < 20 Then
                            Loon = 1
                        End If
                    End If
                End If
            End If

            Fase = 99
            ' Ptf keeps its 1.0 default unless this line is reached, so an exception anywhere
            ' above returns 1.0.
            Ptf = Loon

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalTeGebruikenPtfVoorInhouding"
            ErPres()
        End Try

        Return Ptf

    End Function

End Module
