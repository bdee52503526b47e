' Works out an employee's hourly wage and related per-employee figures. It reads and writes
' module-level arrays such as Emp, WG, Wlk, LK, SL, ResStam and ResC instead of passing
' parameters. BepaalUurLoon tries several sources for EmpUurL in a fixed order and finishes
' through DoeMinimumUurloonCheck. SorteerWlk orders the Wlk rows by code, which decides which row
' the first-match search in BepaalUurLoon picks. ResBeginJaar parses opening balances from
' fixed-width Emp fields into ResC, and ReserveringenTijdBijImport merges imported holiday
' balances into the SL table.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' Fills EmpUurL from the first source that gives a nonzero value: Emp(97) or Emp(98) (skipped
    ''' when BepaalBasisLoon is True), a sector 053 formula, the first Wlk row flagged J at position
    ''' 12 or 14 of its LK(4) string, and then a sum of components turned into a weekly amount and
    ''' divided by weekly hours. If every source gives zero it falls back to AfwijkendBrutoUurloon,
    ''' then to the value EmpUurL held on entry.
    ''' </summary>
    Public Sub BepaalUurLoon(Optional ByVal BepaalBasisLoon As Boolean = False)
        Try
            Fase = 0 : ErBnaam = ""
            Dim AantUren As Double = 0
            Dim K As Integer
            Dim Komma As Double = 0
            Dim GeenDagloontijdvak As Boolean = False
            ' Keeps the incoming rate so Foutpunt can restore it when every source yields zero.
            Dim Temp As Double = EmpUurL
            Fase = 2 : EmpUurL = 0
            Fase = 4

            If Not BepaalBasisLoon Then
                Fase = 6
                If Val(Emp(97)) > 0 Then
                    EmpUurL = Val(Emp(97))
                ElseIf Val(Emp(98)) > 0 Then
                    EmpUurL = Val(Emp(98))
                End If
            End If

            ' Example: Emp(91)=3000, WG(18)=40 and AP(7)=261 give 36000/(8*261)=17.24. This path
            ' returns at once, without the minimum check or the fallbacks.
            If SectorID = "053" AndAlso EmpUurL = 0 AndAlso (Val(Emp(90)) = 0 And Not Val(Emp(91)) = 0) Then
                Getal = (Val(Emp(91)) * 12) / ((Val(WG(18)) / 5) * AP(7))
                EmpUurL = AfrondXDec(Getal, 2)
                Exit Sub
            End If

            If EmpUurL = 0 Then
                Fase = 8
                For K = 1 To WlkLaatste
                    ' LK is indexed by the Wlk code minus 100. The first qualifying row ends the
                    ' search, so row order matters. That row gives Wlk(2)/Wlk(3) when Wlk(3) is
                    ' nonzero, otherwise Wlk(2) if it is positive.
                    If (Mid(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 14, 1) = "J") Then
                        If Val(Wlk(3, K)) Then
                            EmpUurL = Val(Wlk(2, K)) / Val(Wlk(3, K))
                            Exit For
                        ElseIf Val(Wlk(2, K)) > 0 Then
                            EmpUurL = Val(Wlk(2, K))
                            Exit For
                        End If
                    End If
                Next K
            End If

            If EmpUurL = 0 Then
                Fase = 10
                'opgeteld bij voorgaande waarde ipv overschrijven
                For K = 1 To WlkLaatste
                    ' Adds up only codes that start with 1, are not flagged at position 12 or 14,
                    ' and carry a J at position 11 or 13.
                    If Left(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 1) = "1" Then
                        If Not (Mid(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 14, 1) = "J") Then
                            Fase = 14
                            Oude = Mid(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 11, 4)
                            If InStr(Oude, "J") Then

                                Dim PCtPos As Integer = InStr(LK(2, ConvertToInt32(Wlk(1, K)) - 100).ToUpper, "REIS")
                                ' Rows with a 3 at position 30 whose LK(2) text contains REIS are
                                ' left out through the empty Then branch.
                                If Mid(LK(4, ConvertToInt32(Wlk(1, K)) - 100), 30, 1) = "3" And PCtPos > 0 Then
                                Else
                                    EmpUurL = EmpUurL + Val(Wlk(2, K))
                                End If
                            End If
                        End If
                    End If
                Next K

                Fase = 1033
                ' Outside hours import and the two care sectors, the sum is divided by
                ' UrenVanGuren when both values are positive. The routine then returns with that
                ' result rounded to cents.
                If Not UrenImport And Not SectorZorg And Not SectorPFZW Then
                    Fase = 18
                    Komma = UrenVanGuren

                    If Komma > 0 And EmpUurL > 0 Then
                        EmpUurL = AfrondXDec(EmpUurL / Komma, 2)
                        DoeMinimumUurloonCheck()
                        Exit Sub
                    End If
                End If

                GeenDagloontijdvak = False
                ' Emp(91) is used only when no component added anything. The flag then forces the
                ' weekly hours to come from WG(18).
                If EmpUurL = 0 And Val(Emp(91)) > 0 Then
                    'komt voor bij bijtelling loon
                    Fase = 20
                    EmpUurL = Val(Emp(91))

                    GeenDagloontijdvak = True
                End If

                If EmpUurL Then
                    Fase = 30
                    ' Turns the period amount into a weekly amount according to Emp(90). For
                    ' monthly pay, position 7 of WG(43) picks the days-per-year divisor; the zero
                    ' padding makes a short value read as 0. Example: 2610 a month over 261 days
                    ' gives 2610*12/261*5=600.
                    If Val(Emp(90)) = 0 Then
                        If Mid(WG(43) & "0000000", 7, 1) = "1" Or SectorID = "053" Then
                            EmpUurL = (EmpUurL * 12) / AP(7) * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "0" Then
                            EmpUurL = (EmpUurL * 12) / 261 * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                            EmpUurL = (EmpUurL * 12) / 260 * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then 'Dagen bepaald door maand mutaties
                            ' Here UUvast from BepaalUrenInTijdvak is the divisor. Fout=2 then
                            ' sends control to Foutpunt, which skips the weekly-hours division.
                            If loonDagen = 0 Then
                                EmpUurL = 0
                            Else
                                Call BepaalUrenInTijdvak(True, False, False)
                                EmpUurL = EmpUurL / UUvast
                                Fout = 2
                            End If
                        End If
                    ElseIf Val(Emp(90)) = 2 Then
                        ' For period code 3, the amount is multiplied by 4 before the same
                        ' days-per-year step. Period code 4 multiplies by 5. Any other code leaves
                        ' the amount unchanged.
                        EmpUurL = EmpUurL / 4
                    ElseIf Val(Emp(90)) = 3 Then
                        If Mid(WG(43) & "0000000", 7, 1) = "0" Then
                            EmpUurL = (EmpUurL * 4) / 261 * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "1" Then
                            EmpUurL = (EmpUurL * 4) / AP(7) * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                            EmpUurL = (EmpUurL * 4) / 260 * 5
                        ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then
                            EmpUurL = If(loonDagen = 0, 0, (EmpUurL / loonDagen) * 5)
                        End If
                    ElseIf Val(Emp(90)) = 4 Then 'Jaar 
                        EmpUurL = EmpUurL * 5
                    End If
                    EmpUurL = AfrondXDec(EmpUurL, 4) 'voor de zorg, om delingen te beperken

                    Fase = 40
                    ' Weekly hours come from Emp(93), else WG(18), else 40.
                    AantUren = Val(Emp(93))

                    If AantUren = 0 Or GeenDagloontijdvak Then 'volgende werkgever bij jaarloon met fictieve looptijd
                        AantUren = Val(WG(18))
                    End If

                    If AantUren = 0 Then
                        AantUren = 40
                    End If

                    If Fout = 2 Then
                        Fout = 0
                        GoTo Foutpunt
                    End If

                    'uren art onder het komma weghalen bij zeer lage uurlonen
                    If AantUren Then
                        ' Komma is 1000 times the part of the quotient lost by rounding to cents.
                        ' When about half a cent or more was dropped (4.9999 or over), a cent is
                        ' added back.
                        Komma = ((1000 * EmpUurL) / AantUren) - (1000 * AfrondXDec(EmpUurL / AantUren, 2))
                    End If
                    If AantUren = 0 Then
                        EmpUurL = 0

                    Else
                        EmpUurL = AfrondXDec(EmpUurL / AantUren, 2)
                    End If
                    If Komma >= 4.9999 Then EmpUurL = EmpUurL + 0.01

                End If
            End If
Foutpunt:
            ' When nothing produced a rate, the fallback order is AfwijkendBrutoUurloon, then the
            ' entry value.
            If EmpUurL = 0 Then
                EmpUurL = AfwijkendBrutoUurloon
            End If
            If EmpUurL = 0 Then
                EmpUurL = Temp
            End If

            DoeMinimumUurloonCheck()


            EmpUurL = AfrondXDec(EmpUurL, 2)
            Exit Sub

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalEmpUurloon"
            ErPres()
        End Try
    End Sub

    Public Sub DoeMinimumUurloonCheck()
        Try
            Call BerekenMinimumUurloon()
            ' Only a rate exactly one cent below MinimumUurloon after rounding is raised to it,
            ' for example 13.26 against 13.27. Any other rate is left as it is.
            If Math.Round(EmpUurL, 2) = Math.Round(MinimumUurloon - 0.01, 2) Then EmpUurL = MinimumUurloon
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - DoeMinimumUurloonCheck"
            ErPres()
        End Try
    End Sub

    Public Sub SorteerWlk()

        Try
            Dim Gewijzigd As Boolean = False
            If WlkLaatste <= 1 Then Exit Sub

            Do
                Gewijzigd = False
                For Tel As Integer = 1 To WlkLaatste - 1
                    ' Each later row is compared with row Tel, and columns 0 to 4 are swapped when
                    ' the later code is smaller. The Do loop repeats until a pass makes no swap.
                    ' Row 0 is never touched.
                    For TelX As Integer = Tel To WlkLaatste
                        If Val(Wlk(1, TelX)) < Val(Wlk(1, Tel)) Then
                            Oude = Wlk(0, Tel)
                            Wlk(0, Tel) = Wlk(0, TelX)
                            Wlk(0, TelX) = Oude
                            Oude = Wlk(1, Tel)
                            Wlk(1, Tel) = Wlk(1, TelX)
                            Wlk(1, TelX) = Oude
                            Oude = Wlk(2, Tel)
                            Wlk(2, Tel) = Wlk(2, TelX)
                            Wlk(2, TelX) = Oude
                            Oude = Wlk(3, Tel)
                            Wlk(3, Tel) = Wlk(3, TelX)
                            Wlk(3, TelX) = Oude
                            Oude = Wlk(4, Tel)
                            Wlk(4, Tel) = Wlk(4, TelX)
                            Wlk(4, TelX) = Oude
                            Gewijzigd = True
                        End If
                    Next
                Next
            Loop While Gewijzigd
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - SorteerWLK"
            ErPres()
        End Try
    End Sub

    Public Sub ResBeginJaar()
        Dim C As Integer
        Try
            Fase = 0
            ErBnaam = ""

            For C = 1 To 9
                ' Emp(111) to Emp(119) hold fixed-width amounts in cents. Values shorter than 24
                ' characters leave ResC(C) unchanged.
                If Len(Emp(110 + C)) >= 24 Then
                    If Right(Emp(110 + C), 1) = "-" Then

                        ' A trailing minus takes a digit's place, so six digits are read:
                        ' "012345-" gives -123.45. Unsigned fields read seven digits: "0012345"
                        ' gives 123.45.
                        Oude = Left(Emp(110 + C), Len(Emp(110 + C)) - 1)
                        ResC(C) = AfrondXDec(Val(Right(Oude, 6)) / 100 * -1, 2)
                        Fase = 3334
                    Else
                        ResC(C) = AfrondXDec(Val(Right(Emp(110 + C), 7)) / 100, 2)
                    End If
                    ' ResStam type 11 flips the sign.
                    If Val(ResStam(C, 9)) = 11 Then ResC(C) = ResC(C) * -1
                End If
            Next C
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - ResBeginJaar"
            ErPres()
        End Try
    End Sub

    Public Sub ReserveringenTijdBijImport() 'toevoegen vakantie saldo bij import JS00X tbv vakantieberekeningen
        Try
            Fase = 0
            ErBnaam = ""
            Dim Tel As Integer
            Dim K As Integer
            Dim SlNr As Integer
            Dim WRes As String = ""
            If Not UrenImport Then Exit Sub
            If SnimL = 0 Then Exit Sub
            For Tel = 1 To SnimL
                ' Only Snim rows for the current employer and employee are used. The last
                ' character of column 4 selects ResStam row K, which must be a J entry of type 16
                ' to 19.
                If Val(Snim(Tel, 1)) = Val(WgNr) And Val(Snim(Tel, 2)) = Val(EmpNr) Then
                    'provisorisch
                    K = ConvertToInt32(Right(Snim(Tel, 4), 1))
                    'elk vakantiesaldo vakantiebptd
                    If UCase(ResStam(K, 1)) = "J" AndAlso (Val(ResStam(K, 9)) >= 16 And Val(ResStam(K, 9)) <= 19) Then 'alleen vakantiesaldo?
                        WRes = (Snim(Tel, 4))
                        Dim J As Integer = 0
                        ' Every SL row from 20 onward with the same code is updated. Each value is
                        ' overwritten only when the imported value is nonzero.
                        For I As Integer = 20 To SlLaatste
                            If SL(I, 1) = WRes Then
                                If Val(Snim(Tel, 5)) Then SL(I, 3) = Snim(Tel, 5)
                                If Val(Snim(Tel, 6)) Then SL(I, 4) = Snim(Tel, 6)
                                J = 1
                            End If
                        Next
                        ' When no row matched, a new SL row is appended with both imported values,
                        ' even zero ones, and the type taken from ResStam(K, 9).
                        If J = 0 Then
                            SlLaatste = SlLaatste + 1
                            SlNr = SlLaatste
                            Oude = "95" & IntegerToString(K)
                            SL(SlNr, 1) = Snim(Tel, 4) : SL(SlNr, 3) = Snim(Tel, 5) : SL(SlNr, 4) = Snim(Tel, 6) : SL(SlNr, 5) = ResStam(K, 9)
                        End If
                    End If

                End If
            Next Tel
            Oude = ""
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - ReserveringenTijdBijImport"
            ErPres()
        End Try
    End Sub

End Module
