' Sets two payroll globals for the current employee: the base pay and the start date of the pay
' period. BepaalBasisLoonOfUurloon keeps Wlk(2,1) as base pay unless a flag in WG(40) calls for
' the hourly wage. BepaalPerBeginDatum takes the period end date and works back to a start date
' according to the frequency code in Emp(90). It then shifts that start for slip files, the year
' boundary and Emp(14), and stores it in PerBeginDd and SL(11,1). Both routines update Fase as
' they go, and on an exception they set ErModule and call ErPres.
Partial Module ModBereek

    Public Sub BepaalBasisLoonOfUurloon()
        Try
            ' Fase marks progress through the routine; the Catch leaves its last value in place
            ' when ErPres runs.
            Fase = 0
            ErBnaam = ""
            ' BasisLoon starts from Wlk(2,1) and is replaced below only when WG(40) selects an
            ' hourly figure.
            BasisLoon = Wlk(2, 1)
            Fase = 303
            ' EmpUurL is read right after this call, so BepaalUurLoon(True) must run first.
            BepaalUurLoon(True)
            Fase = 307
            BasisUurL = DoubleToString(EmpUurL)
            ' Val gives 0 for empty or non-numeric Emp(93), so such hourly workers also get
            ' variable hours 1 and fixed hours 0.
            If Val(Emp(93)) = 0 And DitIsEenUurloner Then
                UUvari = 1
                OorsprUren = 1
                UUvast = 0
            End If
            Fase = 309

            ' Sixth character of WG(40): "B" switches to the hourly wage only for hourly workers,
            ' "U" switches for everyone, and anything else keeps Wlk(2,1).
            If Mid(WG(40), 6, 1) = "B" Then
                If DitIsEenUurloner Then
                    BepaalUurLoon(True)
                    BasisLoon = DoubleToDecs(EmpUurL, 2)
                End If
            ElseIf Mid(WG(40), 6, 1) = "U" Then
                BepaalUurLoon(True)
                BasisLoon = DoubleToDecs(EmpUurL, 2)
            End If

            Fase = 333

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalBasisLoonOfUurloon"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets PerBeginDd only when TWK is false; with TWK set, only ByzP13 and Oude are reset.
    ''' </summary>
    Public Sub BepaalPerBeginDatum()
        Try
            Fase = 0
            ErBnaam = ""
            ByzP13 = False
            Dim ix = 0
            'Periodebegin bepalen
            Dim CorrPerDatum As Date = ConvDatum("01-01-" & ditJaar.ToString)
            Fase = 1
            Dim BeginPerDatum As String

            Oude = ""

            Fase = 11
            BeginPerDatum = PerDatum
            ' A non-blank BewaarPerDatum that parses as a date replaces PerDatum as the period
            ' end.
            If BewaarPerDatum.Trim <> "" And IsDate(BewaarPerDatum) Then
                BeginPerDatum = BewaarPerDatum
            End If
            If Not TWK Then
                Fase = 2
                ' Val returns 0 for non-numeric Emp(90), so such values fall into the first
                ' branch.
                Select Case Val(Emp(90))
                    Case 0
                        Fase = 5
                        ' Matching is exact text, so the end date must be "dd/MM/yyyy" in ditJaar.
                        ' Some entries, such as 30/05 giving 30/04, start on the previous month's
                        ' end rather than the first.
                        If BeginPerDatum = "31/01/" & ditJaar.ToString Then
                            PerBeginDd = "01/01/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "28/02/" & ditJaar.ToString Then
                            PerBeginDd = "01/02/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "29/02/" & ditJaar.ToString Then
                            PerBeginDd = "01/02/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "29/03/" & ditJaar.ToString Then
                            PerBeginDd = "28/02/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/03/" & ditJaar.ToString Then
                            PerBeginDd = "28/02/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/03/" & ditJaar.ToString Then
                            PerBeginDd = "01/03/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/04/" & ditJaar.ToString Then
                            PerBeginDd = "01/04/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/05/" & ditJaar.ToString Then
                            PerBeginDd = "30/04/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/05/" & ditJaar.ToString Then
                            PerBeginDd = "01/05/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/06/" & ditJaar.ToString Then
                            PerBeginDd = "01/06/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/07/" & ditJaar.ToString Then
                            PerBeginDd = "30/06/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/07/" & ditJaar.ToString Then
                            PerBeginDd = "01/07/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/08/" & ditJaar.ToString Then
                            PerBeginDd = "31/07/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/08/" & ditJaar.ToString Then
                            PerBeginDd = "01/08/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/09/" & ditJaar.ToString Then
                            PerBeginDd = "01/09/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/10/" & ditJaar.ToString Then
                            PerBeginDd = "30/09/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/10/" & ditJaar.ToString Then
                            PerBeginDd = "01/10/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/11/" & ditJaar.ToString Then
                            PerBeginDd = "01/11/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/12/" & ditJaar.ToString Then
                            PerBeginDd = "30/11/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/12/" & ditJaar.ToString Then
                            PerBeginDd = "01/12/" & ditJaar.ToString
                        ElseIf Dmud Then
                            ' Day replaced by "01": "15/05/2024" keeps "/05/2024" from
                            ' Substring(2) and becomes "01/05/2024".
                            PerBeginDd = "01" & BeginPerDatum.Substring(2)
                        Else
                            Fase = 31
                            ' If any of these four Emp fields is 1, the start equals the end date.
                            ' Otherwise the day becomes 01 and AfwPerBeginDD records the change.
                            If Val(Emp(72)) = 1 Or Val(Emp(76)) = 1 Or Val(Emp(78)) = 1 Or Val(Emp(79)) = 1 Then
                                PerBeginDd = BeginPerDatum
                            Else
                                'D.m.v. een misstelling was de periode >= 31 dagen geworden, deze juist zetten
                                Fase = 36
                                PerBeginDd = "01" & BeginPerDatum.Substring(2)
                                AfwPerBeginDD = True
                            End If
                        End If

                    Case 1
                        Fase = 115
                        Dim DatPS As Date
                        ' One week back plus one day: an end of 14/06 gives a start of 08/06.
                        DatPS = DateAdd("ww", -1, ConvDatum(BeginPerDatum))
                        DatPS = DateAdd("d", 1, DatPS)
                        PerBeginDd = DatPS.ToString("dd/MM/yyyy")
                        Oude = ""

                    Case 2
                        ' Period 13 reads a five-character day/month at offset 121 of WG(21).
                        ' Period 1 is built with dashes, which Fase 276 turns into slashes.
                        ' Otherwise the start is four weeks back plus a day: 28/01 gives 01/01.
                        If Val(Periode) = 13 Then
                            PerBeginDd = WG(21).Substring(121, 5) & "/" & ditJaar.ToString
                        ElseIf Val(Periode) = 1 Then
                            PerBeginDd = "01-01-" & ditJaar.ToString
                        Else
                            Dim dp As Date
                            dp = DateAdd("ww", -4, ConvDatum(BeginPerDatum))
                            dp = DateAdd("d", 1, dp)
                            PerBeginDd = dp.ToString("dd/MM/yyyy")
                        End If

                        ' Overrides the period 13 value when WG(21) starts with "0", and ByzP13
                        ' flags this.
                        If WG(21).Substring(0, 1) = "0" And Val(Periode) = 13 Then
                            PerBeginDd = "25/12/" & ditJaar.ToString
                            ByzP13 = True
                        End If

                    Case 3
                        Fase = 133
                        ' Known quarter ends map to quarter starts. Any other date goes three
                        ' months back plus a day: 15/05 gives 16/02.
                        If BeginPerDatum = "31/03/" & ditJaar.ToString Then
                            PerBeginDd = "01/01/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/03/" & ditJaar.ToString Then
                            PerBeginDd = "01/01/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/06/" & ditJaar.ToString Then
                            PerBeginDd = "01/04/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/09/" & ditJaar.ToString Then
                            PerBeginDd = "01/07/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "31/12/" & ditJaar.ToString Then
                            PerBeginDd = "01/10/" & ditJaar.ToString
                        ElseIf BeginPerDatum = "30/12/" & ditJaar.ToString Then
                            PerBeginDd = "01/10/" & ditJaar.ToString
                        Else
                            Fase = 201
                            Dim dp As Date
                            dp = DateAdd("m", -3, ConvDatum(BeginPerDatum))
                            dp = DateAdd("d", 1, dp)
                            PerBeginDd = dp.ToString("dd/MM/yyyy")
                        End If

                    Case 4
                        Fase = 245
                        PerBeginDd = BeginPerDatum
                    ' Any code not handled above starts the period on 1 January.
                    Case Else
                        Fase = 257
                        PerBeginDd = "01/01/" & ditJaar.ToString


                End Select
                Fase = 261
                ' For these sectors the slip file is loaded into lsf. "LEEG" in lsf(1,1) means
                ' there are no rows to scan.
                If sectorBouw Or SectorSchoonmaak Then
                    LeesSlipFile(WgNr, EmpNr)
                    If sectorBouw Or SectorSchoonmaak Then
                        If UCase(lsf(1, 1)) <> "LEEG" Then
                            Fase = 305
                            ' Scans rows 1 to lsfLaatste and keeps the latest STARTSLIP date in
                            ' column 3 that is before the period end and after 1 January.
                            While ix < lsfLaatste
                                ix += 1
                                If lsf(ix, 1) = "STARTSLIP" Then
                                    If ConvDatum(lsf(ix, 3)) < ConvDatum(BeginPerDatum) Then
                                        If ConvDatum(lsf(ix, 3)) > CorrPerDatum Then CorrPerDatum = ConvDatum(lsf(ix, 3))
                                    End If
                                End If
                            End While
                        End If
                        ' The day after that slip is the candidate start: a slip on 10/03 gives
                        ' 11/03, which is used only if it is later than PerBeginDd.
                        If CorrPerDatum <> ConvDatum("01/01/" & ditJaar.ToString) Then
                            CorrPerDatum = DateAdd("d", 1, CorrPerDatum)
                        End If
                        'Als CorrPerDatum groter dan PerBeginDd dan PerBeginDd = CorrPerDatum
                        If CorrPerDatum > ConvDatum(PerBeginDd) Then PerBeginDd = CorrPerDatum.ToString("dd/MM/yyyy")
                    End If
                End If

                Fase = 276
                ' Dashes from branches such as period 1 become slashes, so every result shares one
                ' text form.
                PerBeginDd = PerBeginDd.Replace("-", "/")
                Fase = 278
                ' A start in the previous year is moved to 1 January, except for sector "016".
                If Year(ConvDatum(PerBeginDd)) = ditJaar - 1 Then
                    If SectorID <> "016" Then
                        PerBeginDd = "01/01/" & ditJaar.ToString
                    End If
                End If
                ' The value before the Emp(14) check is kept, then replaced by Emp(14) when that
                ' date is later.
                PerBeginDdVoorCorrInDienst = PerBeginDd
                If ConvDatum(Emp(14)) > ConvDatum(PerBeginDd) Then
                    PerBeginDd = Emp(14)
                End If
                Fase = 299
                ' The final start date is also written into SL(11,1).
                SL(11, 1) = PerBeginDd
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalPerBeginDatum"
            ErPres()
        End Try
    End Sub
End Module
