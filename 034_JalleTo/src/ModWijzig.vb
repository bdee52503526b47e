' Edits a stored booking and adds booking data into running totals, working only on shared global
' arrays rather than on parameters and return values. Wijzig1Boeking reads one booking into SL,
' compacts it, copies it to BW and recomputes some amounts. Unless the call is part of a series,
' it then rewrites the booking file without that booking through Verwijder1Boeking and saves a
' copy of the file before and after. Cumulatieven only adds to Cum, GrCum, GrIcum and the other
' totals, so NulstellenCum must clear them, and BeginCumulatieven may seed them, before bookings
' are added one at a time. The other routines write derived text back into SL or compute flags and
' fractions from WG and Emp, and each one sets Fase as it goes and on an exception sets ErModule
' and calls ErPres instead of rethrowing.
Imports SelnoDor.GeneralFunctions

Module ModWijzig

    ''' <summary>
    ''' Loads booking GekozenNr, drops rows that belong to active reservations and copies the result
    ''' into BW as the starting point for new input, recomputing amounts where the LK flags ask for
    ''' it. With Serie False it also keeps a KA copy of the file, removes the booking from the file
    ''' and keeps a KB copy; with Serie True only the in-memory arrays change.
    ''' </summary>
    Sub Wijzig1Boeking(ByVal Geselecteerde As String, ByVal GekozenNr As Integer, ByVal Aantalboekingen As Integer, ByVal Serie As Boolean)
        Dim B As Integer
        Dim HerzienBasisBestaat As Boolean = False
        Try
            ' Fase is only ever assigned in this module; its value shows which step had been
            ' reached when the handler at the end runs.
            Fase = 0
            ErBnaam = ""
            Fase = 5
            Oude = ""
            WensSlip = Geselecteerde
            Fase = 7
            ' Everything after this call reads SL and SlLaatste as LeesBoeking left them for
            ' booking GekozenNr.
            LeesBoeking(GekozenNr)
            Oude = SL(21, 1)
            Fase = 8

            Dim LkCode As String
            ' Indexes 1 to 150 and columns 1 to 15 are used; keeping more than 150 rows raises an
            ' index exception, which the handler below catches.
            Dim Transporteren(150, 15) As String
            Dim TrTeller As Integer = 0
            ' Keeps each row from 20 to SlLaatste, in order, unless its column 1 equals column 15
            ' of a ResStam entry 1 to 9 that has "J" in column 1; if ResStam(3,1) is "J" and
            ' ResStam(3,15) is "953", every row coded 953 is dropped.
            For B = 20 To SlLaatste
                Dim Transporteren_NIET As Boolean = False
                For RS = 1 To 9
                    If ResStam(RS, 1) = "J" Then
                        If SL(B, 1) = ResStam(RS, 15) Then Transporteren_NIET = True : Exit For
                    End If
                Next RS
                If Transporteren_NIET = False Then
                    TrTeller = TrTeller + 1
                    For K = 1 To 15
                        Transporteren(TrTeller, K) = SL(B, K)
                    Next K
                End If
            Next B
            ' Blanks rows 20 to 150 and then writes the kept rows back from row 20 up, so no stale
            ' rows remain above the new SlLaatste; three kept rows give SlLaatste = 22.
            For B = 20 To 150
                For K = 1 To 15
                    SL(B, K) = ""
                Next K
            Next B
            For B = 1 To TrTeller
                For K = 1 To 15
                    SL(19 + B, K) = Transporteren(B, K)
                Next K
            Next B
            SlLaatste = 19 + TrTeller
            Fase = 11

            Oude = ""
            B = 19
            HerzienBasisBestaat = False
            ' Scans from row 20 up to a row whose column 1 is EINDESLIP, so that row must survive
            ' the filter above. A row coded 100 to 199 sets HerzienBasisBestaat when LK(4, code -
            ' 100) has "J" at character 13, 14 or 16; code 105 tests LK(4, 5).
            Do
                B = B + 1
                If Val(SL(B, 1)) >= 100 And Val(SL(B, 1)) < 200 Then
                    LkCode = LK(4, ConvertToInt32(SL(B, 1)) - 100)
                    If Mid(LkCode, 13, 1) = "J" Or Mid(LkCode, 14, 1) = "J" Or Mid(LkCode, 16, 1) = "J" Then
                        HerzienBasisBestaat = True
                    End If
                End If
            Loop Until SL(B, 1) = "EINDESLIP"

            Fase = 14
            WasAwfHerzien = False
            ' When several rows carry both markers, the column 2 of the last one becomes
            ' AwfHerzienGrondslag.
            For B = 20 To SlLaatste
                If SL(B, 15) = "WNSWE*" And SL(B, 12) = "AWFHerzien" Then
                    WasAwfHerzien = True
                    AwfHerzienGrondslag = Val(SL(B, 2))
                End If
            Next B

            Fase = 15
            If Serie = False Then
                ' With WgNr "12" and EmpNr "7", the file 12\12SL7.dat under Pad is copied to
                ' 12\12KA7.dat, replacing any earlier KA copy because the overwrite argument is
                ' True.
                BWOrig = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat"
                BWkopi = Pad & WgNr & "\" & WgNr & "KA" & EmpNr & ".dat"
                FileIO.FileSystem.CopyFile(BWOrig, BWkopi, True)
            End If
            Fase = 16
            DSteller = 1
            Fout = 0

            Fase = 17
            ' BW receives rows 1 to SlLaatste, headers included, so the edited booking survives in
            ' BW after Verwijder1Boeking calls LeesBoeking for the other bookings.
            Dim LesEinde As Integer = SlLaatste
            B = 1
            Do While B <= LesEinde
                For K = 1 To 15
                    BW(B, K) = SL(B, K)
                Next K
                B = B + 1
            Loop

            Fase = 19
            B = SlLaatste + 1  ' Zet wel 1 hoger omdat dit de start is voor de nieuwe invoer
            ' Clears BW rows after the booking only up to row 99; when SlLaatste is 99 or more
            ' nothing is cleared, and rows above 99 are never touched here.
            Do While B <= 99
                For K = 1 To 15
                    BW(B, K) = ""
                Next K
                B = B + 1
            Loop

            Fase = 21
            ' Period fields from row 1 go to PerDatum, Periode, WG(27) and WG(28); UniekePeriode
            ' is True only when BW(11,3) is exactly "Uniek".
            PerDatum = BW(1, 3)
            Periode = BW(1, 2)
            WG(27) = BW(1, 2)
            WG(28) = BW(1, 3)
            If BW(11, 3) = "Uniek" Then UniekePeriode = True Else UniekePeriode = False

            Fase = 2144
            If HerzienBasisBestaat Then
                ' Unlike the first scan, this one starts at row 1, so header rows are also tested
                ' for a code from 100 to 199. It reads codes from SL but writes results into BW at
                ' the same row, which holds the same content after the copy above.
                B = 0
                Do
                    B = B + 1
                    If Val(SL(B, 1)) >= 100 And Val(SL(B, 1)) < 200 Then
                        LkCode = LK(4, ConvertToInt32(SL(B, 1)) - 100)
                        ' The branch order matters: character 13 "J" together with LK(3) "20" or
                        ' "21" is handled first, then character 13 alone, then 14, then 16, so a
                        ' code flagged at 13 never reaches the later branches.
                        If Mid(LkCode, 13, 1) = "J" And (LK(3, ConvertToInt32(SL(B, 1)) - 100) = "20" Or LK(3, ConvertToInt32(SL(B, 1)) - 100) = "21") Then
                            Fase = 2145
                            ' The amount is column 2 times column 4 rounded to cents, with halves
                            ' going to the even cent as Math.Round does by default; "8" and "12.5"
                            ' make column 3 "100". The comma is replaced because ToString follows
                            ' the current culture, while Val takes only a point as decimal
                            ' separator and would read "12,5" as 12.
                            Dim Bedrag As Double = Math.Round(Val(BW(B, 2)) * Val(BW(B, 4)), 2)
                            BW(B, 3) = Bedrag.ToString.Replace(",", ".")

                        ElseIf Mid(LkCode, 13, 1) = "J" Then 'Herzien basis op basis van formulier en NIET op tarief
                            Fase = 2147
                            ' The entered value moves to column 3 as the amount and column 2 is
                            ' cleared, with no multiplication.
                            BW(B, 3) = BW(B, 2)
                            BW(B, 2) = ""

                        ElseIf Mid(LkCode, 14, 1) = "J" Then  'Herzien basis op basis van tarief
                            Fase = 2149
                            'aantal uren maal het tarief
                            Dim Bedrag As Double = Math.Round(Val(BW(B, 2)) * Val(BW(B, 4)), 2)
                            BW(B, 3) = Bedrag.ToString.Replace(",", ".")

                        ElseIf Mid(LkCode, 16, 1) = "J" Then
                            Fase = 2151
                            ' LK(7, code - 100) acts as an extra factor: with columns 2 and 4 at
                            ' "8" and "12.5" and LK(7) at "1.1", column 3 becomes "110".
                            Dim vgt_override As Double = Val(LK(7, ConvertToInt32(SL(B, 1)) - 100))
                            'aantal uren maal tarief maal vgt
                            Dim Bedrag As Double = Math.Round(Val(BW(B, 2)) * Val(BW(B, 4)) * vgt_override, 2)
                            BW(B, 3) = Bedrag.ToString.Replace(",", ".")

                        End If
                    End If
                Loop Until SL(B, 1) = "EINDESLIP"
            End If

            Fase = 1345
            If Serie = False Then
                Fase = 1361
                ' Rewrites the file without booking GekozenNr; the KA copy made earlier holds the
                ' state before the removal and the KB copy below holds the state after it.
                Verwijder1Boeking(Geselecteerde, GekozenNr, Aantalboekingen)

                Fase = 1365
                BWOrig = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat"
                BWkopi2 = Pad & WgNr & "\" & WgNr & "KB" & EmpNr & ".dat"
                FileIO.FileSystem.CopyFile(BWOrig, BWkopi2, True)
            End If

            Fase = 1367
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Wijzig1Boeking"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lsf by appending rows 1 to SlLaatste of each booking from 1 to Aantalboekingen,
    ''' except GekozenNr, in order, and then writes it with SchrijfSlipFile for WgNr and EmpNr. With
    ''' Aantalboekingen 3 and GekozenNr 2, bookings 1 and 3 are kept; with Aantalboekingen 0,
    ''' lsfLaatste becomes 0 before the write.
    ''' </summary>
    Sub Verwijder1Boeking(ByVal WensSlip As String, ByVal GekozenNr As Integer, ByVal Aantalboekingen As Integer)
        Try
            ErBnaam = ""
            Fase = 0
            Dim LKolom As Integer = 0
            Dim LRegel As Integer = 0
            Dim Niveau As Integer = 0
            ' Up to 10000 rows across all kept bookings fit; more rows raise an index exception,
            ' which is caught below.
            Dim BoekWijz(10000, 15) As String
            Dim S1 As Integer = 0

            BoeknEind = False
            Do Until BoeknEind = True
                S1 = S1 + 1
                If S1 > Aantalboekingen Then Exit Do
                If S1 <> GekozenNr Then
                    LeesBoeking(S1)
                    For LRegel = 1 To SlLaatste
                        Niveau = Niveau + 1
                        For LKolom = 1 To 15
                            BoekWijz(Niveau, LKolom) = SL(LRegel, LKolom)
                        Next LKolom
                    Next LRegel
                End If
            Loop
            For LRegel = 1 To Niveau
                For LKolom = 1 To 15
                    lsf(LRegel, LKolom) = BoekWijz(LRegel, LKolom)
                Next LKolom
            Next LRegel
            ' Niveau counts every copied row, so lsfLaatste is the combined length and not the
            ' length of the last booking read.
            lsfLaatste = Niveau

            SchrijfSlipFile(WgNr, EmpNr)
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub Verwijder1Boeking"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes the totals that Cumulatieven adds to, so it has to run before a new run of bookings
    ''' is accumulated; Cum row 0 and GrCum column 0 are not cleared here.
    ''' </summary>
    Sub NulstellenCum()

        Try
            UurVerhogingVakDagenGedaan = False
            Dim Lengte As Short
            For Lengte = 0 To 10  'waren eerst 5, op 13-01-2016 uitgebreid tot 10...
                UitzendUrenPinh(Lengte) = 0
            Next Lengte

            For Lengte = 1 To 40
                For Veld = 0 To 6
                    Cum(Lengte, Veld) = 0
                Next Veld
            Next Lengte
            For P = 1 To 30
                GrCum(P, 1) = 0
                GrCum(P, 2) = 0
                GrCum(P, 3) = 0
                GrCum(P, 4) = 0
            Next P
            For W = 1 To 7
                GrWnsCum(W) = 0
            Next W

            'Per boeking worden de premies opgeteld en weer opnieuw berekend....nul stellen dus.
            Dim F As Short
            ' Fp slots 1 to 100 line up with FpT, which Cumulatieven advances for each booking it
            ' handles in its Fase 6 block.
            For F = 1 To 100
                Fp(F) = 0
            Next F
            For P = 1 To 9
                ' ResPay is reset to the string "0", while ResC, which Cumulatieven changes per
                ' reservation 1 to 9, is reset to the number 0.
                ResPay(P) = "0"
                ResC(P) = 0
            Next P
            For G = 0 To 31
                GrI(G) = ""
                GrIcum(G) = 0
                GrIcumAf8(G) = 0
                FrI(G) = 0
                FrIcum(G) = 0
            Next G
            For G = 0 To 10
                GrVTcum(G) = 0
                GrPrcum(G) = 0
            Next G
            For PerP = 1 To 99
                PtPp(PerP) = 0
                TvPp(PerP) = 0
            Next PerP
            VcrCumTtD = 0 : VcrCumTtW = 0 : VcrCumTt4 = 0 : VcrCumTtM = 0 : VcrCumTtK = 0
            ' PerTel restarts at 0 here; BepaalDitIsVoller declares a local PerTel of its own and
            ' so leaves this one alone.
            PerTel = 0 : HoogstePeriode = 0
            PsHUpt = 0 : PsHUvt = 0
            FpT = 0
            ' PsHistUren is cleared for indexes 0 to 10 here and again for 0 to 30 below, which
            ' also covers the 21 to 30 range that Cumulatieven fills.
            For PHU = 0 To 10
                For V = 0 To 1  ' 0 is loonheffing/premievermindering , 1 is aangifte
                    PsHistUren(PHU, V) = 0
                Next V
            Next PHU
            CumTvSpaww = 0     'Takvrijstelling cumulatiegrootheid
            CumLnInGldNorm = 0
            CumLnInGldSpaww = 0
            CumLkvA = 0
            CumLkvD = 0
            CumLkvH = 0
            CumLkvO = 0
            ' tlg het oude wegens spaww in PsHistUren
            For ad21 = 0 To 30
                PsHistUren(ad21, 0) = 0
                PsHistUren(ad21, 1) = 0
            Next ad21
            VcrReeds1DezePeriode = ""
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub NulstellenCum"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Seeds totals from Emp: for A 1 to 10, Cum(A,1) comes from Emp(120+A) and Cum(A,2) from
    ''' Emp(170+A); for A 1 to 20, Cum(A,3) comes from Emp(130+A) and Cum(A,4) from Emp(180+A). Emp
    ''' 121 to 200 thus map onto four Cum columns without overlap. Running NulstellenCum afterwards
    ''' would wipe these seeds.
    ''' </summary>
    Sub BeginCumulatieven()
        Try
            Fase = 385

            For A = 1 To 10
                Cum(A, 1) = Val(Emp(120 + A))
                Cum(A, 2) = Val(Emp(170 + A))
            Next A
            For A = 1 To 20
                Cum(A, 3) = Val(Emp(130 + A))
                Cum(A, 4) = Val(Emp(180 + A))
            Next A
            Cum(33, 2) = Val(Emp(107))
            Cum(34, 1) = Val(Emp(165))
            Cum(34, 2) = Val(Emp(166))
            ' The counter starts at 1, and Cumulatieven adds 1 to Cum(34,3) for every booking.
            Cum(34, 3) = 1
            Cum(34, 0) = Val(Emp(103))
            Cum(33, 0) = Val(Emp(102))
            Cum(35, 1) = 0
            Cum(35, 2) = 0
            Cum(33, 3) = Val(Emp(110))

            For A = 1 To 9
                If A = 9 Then Oude = ""
                ' Takes the last 7 characters, reads their leading number, divides it by 100 and
                ' negates the result when the field ends in "-"; a field ending "012345-" gives
                ' 12345 / 100 = 123.45 and then -123.45.
                CumSn(A) = Val(Right(Emp(110 + A), 7)) / 100
                If Right(Emp(110 + A), 1) = "-" Then CumSn(A) = CumSn(A) * -1
            Next A

        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub BeginCumulatieven"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the booking currently in SL to the running totals. Most steps only add, but ResC is
    ''' reduced near the end and column 5 of reservation rows is rewritten. With V2N True, rows
    ''' coded 200 to 399 and 951 to 959 are skipped, rows coded 700 to 899 count only for sub-codes
    ''' 11 to 19, ResC is not reduced, and the Fase 6 block runs only when SectorPFZW is False.
    ''' </summary>
    Sub Cumulatieven(Optional ByVal V2N As Boolean = False)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Grondslag As Double = 0
            Dim X As Integer
            Dim G As Integer
            Dim LaatsteBoekingsregel As Integer
            Dim POS1, POS2, POS3 As Integer
            Dim Pos20 As Integer
            Dim Res, Reservering As Integer
            Dim VC As Double
            Dim PsCode As Double
            Fase = 2
            ' ToevoegenLaatsteRegelSlipfile puts the EINDESLIP row at SlLaatste, so the booking
            ' rows run from row 20 to the row before it.
            LaatsteBoekingsregel = SlLaatste - 1
            If V2N = True Then Fase = 2

            Cum(33, 1) = Cum(33, 1) + Val(SL(8, 5)) + Val(SL(6, 5))
            Cum(33, 2) = Cum(33, 2) + Val(SL(3, 3)) 'Netto ingehouden
            Cum(40, 4) = Cum(40, 4) + Val(SL(3, 10))
            Cum(36, 1) = Cum(36, 1) + Val(SL(13, 1))
            ' When SL(13,1) is 0, SL(2,6) starts with "07" and Emp(40) does not, SL(13,3) is added
            ' in its place; the same substitution is repeated for columns 2, 4 and 5 of row 13.
            If Val(SL(13, 1)) = 0 And Left(SL(2, 6), 2) = "07" And Left(Emp(40), 2) <> "07" Then Cum(36, 1) = Cum(36, 1) + Val(SL(13, 3))
            Cum(36, 2) = Cum(36, 2) + Val(SL(13, 2))
            If Val(SL(13, 2)) = 0 And Left(SL(2, 6), 2) = "07" And Left(Emp(40), 2) <> "07" Then Cum(36, 2) = Cum(36, 2) + Val(SL(13, 3))
            Cum(36, 3) = Cum(36, 3) + Val(SL(13, 3))
            Cum(36, 4) = Cum(36, 4) + Val(SL(13, 4))
            If Val(SL(13, 4)) = 0 And Left(SL(2, 6), 2) = "07" And Left(Emp(40), 2) <> "07" Then Cum(36, 4) = Cum(36, 4) + Val(SL(13, 3))
            Cum(36, 5) = Cum(36, 5) + Val(SL(13, 5))
            If Val(SL(13, 5)) = 0 And Left(SL(2, 6), 2) = "07" And Left(Emp(40), 2) <> "07" Then Cum(36, 5) = Cum(36, 5) + Val(SL(13, 3))
            Cum(36, 6) = Cum(36, 6) + Val(SL(14, 4))
            Cum(33, 3) = Cum(33, 3) + Val(SL(5, 1))
            Cum(35, 4) = Cum(35, 4) + Val(SL(14, 5))

            Fase = 3
            POS1 = 0
            If SectorTandtechniek = False Or SectorPFZW = False Or V2N = False Then
                G = 1
                Do
                    Fase = 33
                    ' Looks for "PI0=" to "PI9=" in SL(16,3); the 10 characters after the
                    ' 4-character key are an amount in cents, so "PI3=0000012345" gives 123.45.
                    ' "PI1=" cannot match inside "PI10=" because the fourth characters differ.
                    Oude = "PI" & DoubleToString(G - 1) & "="
                    POS1 = InStr(SL(16, 3), Oude)

                    If POS1 > 0 Then
                        ' For SectorUitzend the group is skipped when both character G and
                        ' character 31+G of SL(2,4) are "0".
                        If SectorUitzend = True And Mid(SL(2, 4), G, 1) = "0" And Mid(SL(2, 4), 31 + G, 1) = "0" Then
                            Oude = ""
                        Else
                            If SectorZorg = False Or V2N = False Then
                                Fase = 339
                                ' Uses the first row coded 20G, and failing that 30G, 70G or 80G;
                                ' G = 10 would give "2010", so it is mapped to "210", and likewise
                                ' to 310, 710 and 810.
                                Dim code As String = "20" & DoubleToString(G)
                                If code = "2010" Then code = "210"
                                Dim C As Integer = 0
                                For R = 20 To LaatsteBoekingsregel
                                    If SL(R, 1) = code Then C = R : Exit For
                                Next R
                                If C = 0 Then
                                    code = "30" & DoubleToString(G)
                                    If code = "3010" Then code = "310"
                                    For R = 20 To LaatsteBoekingsregel
                                        If SL(R, 1) = code Then C = R : Exit For
                                    Next R
                                End If
                                If C = 0 Then
                                    code = "70" & DoubleToString(G)
                                    If code = "7010" Then code = "710"
                                    For R = 20 To LaatsteBoekingsregel
                                        If SL(R, 1) = code Then C = R : Exit For
                                    Next R
                                End If

                                If C = 0 Then
                                    code = "80" & DoubleToString(G)
                                    If code = "8010" Then code = "810"
                                    For R = 20 To LaatsteBoekingsregel
                                        If SL(R, 1) = code Then C = R : Exit For
                                    Next R
                                End If

                                If C > 0 Then
                                    ' With an amount of 123.45, SL(C,13) at "0.5" and SL(15,3) at
                                    ' "2", GrIcum rises by 61.725 and GrVTcum by 30.8625; without
                                    ' a matching row the full amount goes to GrIcum and GrVTcum is
                                    ' left unchanged.
                                    GrIcum(G - 1) = GrIcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 4, 10)) / 100 * Val(SL(C, 13))
                                    GrVTcum(G - 1) = GrVTcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 4, 10)) / 100 / Val(SL(15, 3)) * Val(SL(C, 13))
                                Else
                                    GrIcum(G - 1) = GrIcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 4, 10)) / 100
                                    Getal = GrIcum(G - 1)
                                    Fase = 33
                                End If
                            End If
                        End If
                    End If
                    G = G + 1
                Loop Until G > 10
            End If

            Getal = GrIcum(9)
            Fase = 3392

            Fase = 41
            G = 21
            Do
                Fase = 43
                ' Keys "SI0=" to "SI9=" in SL(16,4) feed GrIcum(20) to GrIcum(29). The row search
                ' compares characters 2 and 3 of the code, so G = 21 can match 221, 321, 721 or
                ' 821, whichever comes first.
                Oude = "SI" & DoubleToString(G - 21) & "="
                POS1 = InStr(SL(16, 4), Oude)
                If POS1 > 0 Then
                    Fase = 339
                    Dim code1 As String = DoubleToString(G)
                    Dim C As Integer = 0
                    For R = 20 To LaatsteBoekingsregel
                        If SL(R, 1).Substring(1, 2) = code1 And Val(SL(R, 1)) > 200 Then C = R : Exit For
                    Next R
                    GrIcum(G - 1) = GrIcum(G - 1) + Val(Mid(SL(16, 4), POS1 + 4, 10)) / 100
                    GrVTcum(G - 1) = GrVTcum(G - 1) + Val(Mid(SL(16, 4), POS1 + 4, 10)) / 100 / Val(SL(15, 3)) * Val(SL(C, 13))

                End If
                G = G + 1
            Loop Until G > 30

            Fase = 43
            ' Sub-codes 11 to 20 use five-character keys "PI10=" to "PI19=", so the amount starts
            ' at POS1+5. Each one counts only when the first row coded 2G or 3G has "SPAWW" in
            ' column 15; G = 12 checks rows 212 and 312 for key "PI11=", and each of the two
            ' checks adds on its own.
            G = 11
            Do
                Fase = 43

                Fase = 43
                Dim SC2 As String = "2" & DoubleToString(G)
                Dim C As Integer = 0
                For R = 20 To LaatsteBoekingsregel
                    If SL(R, 1) = SC2 Then C = R : Exit For
                Next R
                If SL(C, 15).ToUpper = "SPAWW" Then
                    Fase = 431
                    Oude = Mid(SL(16, 3), C + 5, 10)
                    Oude = "PI" & DoubleToString(G - 1) & "="
                    POS1 = InStr(SL(16, 3), Oude)
                    If POS1 > 0 Then
                        GrIcum(G - 1) = GrIcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 5, 10)) / 100
                        GrVTcum(G - 1) = GrVTcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 5, 10)) / 100 / Val(SL(15, 3)) * Val(SL(C, 13))
                        Fase = 44
                    End If
                End If

                Fase = 440
                SC2 = "3" & DoubleToString(G)
                C = 0
                For R = 20 To LaatsteBoekingsregel
                    If SL(R, 1) = SC2 Then C = R : Exit For
                Next R
                If SL(C, 15).ToUpper = "SPAWW" Then
                    Fase = 441
                    Oude = Mid(SL(16, 3), C + 5, 10)
                    Oude = "PI" & DoubleToString(G - 1) & "="
                    POS1 = InStr(SL(16, 3), Oude)
                    If POS1 > 0 Then
                        GrIcum(G - 1) = GrIcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 5, 10)) / 100
                        GrVTcum(G - 1) = GrVTcum(G - 1) + Val(Mid(SL(16, 3), POS1 + 5, 10)) / 100 / Val(SL(15, 3)) * Val(SL(C, 13))
                        Fase = 44
                    End If
                End If
                Fase = 451
                G = G + 1
            Loop Until G > 20
            Getal = GrIcum(19)

            Fase = 393

            Fase = 395
            G = 1
            Do
                ' Franchise amounts "FR0=" to "FR9=", written by FranchisesOpslaanInSl, are read
                ' back from SL(16,7) in the same 10-digit cent format.
                Oude = "FR" & DoubleToString(G - 1) & "="
                POS1 = InStr(SL(16, 7), Oude)
                If POS1 > 0 Then
                    FrIcum(G - 1) = FrIcum(G - 1) + Val(Mid(SL(16, 7), POS1 + 4, 10)) / 100
                End If
                G = G + 1
            Loop Until G > 10

            ' controle of de premie per soort wel werkt op één euro analoog franchise
            FrIcum(1) = AfrondXDec(FrIcum(1), 2)
            Getal = FrIcum(1)

            Fase = 33
            Oude = SL(17, 5)
            POS1 = 0
            POS2 = 0
            POS3 = 0
            ' SL(17,5) is a star-separated list: the text before the first "*" goes to GrWnsCum(1)
            ' and field X to GrWnsCum(X), so "10*20*30*40*50*60*70*" adds 10 to 70 to slots 1 to
            ' 7. With fewer than seven stars, InStr returns 0 and Mid gets a negative length,
            ' which throws and ends the routine through the handler.
            If Oude.Length > 2 Then
                POS1 = InStr(Oude, "*")
                POS2 = 0
                Grondslag = Val(Left(Oude, POS1 - 1))
                Fase = 331
                GrWnsCum(1) = GrWnsCum(1) + Grondslag
                For X = 2 To 7
                    Fase = 333
                    POS1 = InStr(Oude, "*")
                    POS2 = 0
                    For z = 2 To X
                        POS3 = POS1
                        POS1 = InStr(POS1 + 1, Oude, "*")
                    Next z
                    Fase = 334
                    Oude2 = Mid(Oude, POS3 + 1, POS1 - POS3 - 1)
                    Grondslag = Val(Oude2)
                    GrWnsCum(X) = GrWnsCum(X) + Grondslag
                    Fase = 335
                Next X
            End If

            Fase = 35
            If SL(2, 8) = "Student" Then
                ' Characters 4 and 5 of SL(1,3) pick a quarter column: 1 to 3 give column 0, 4 to
                ' 6 give column 1, 7 to 9 give column 2, and 10 and up give column 3. A value of 5
                ' adds to Cum(39,1) and Cum(40,1), and a value of 0 falls into column 0.
                If Val(Mid(SL(1, 3), 4, 2)) < 4 Then
                    Cum(39, 0) = Cum(39, 0) + Val(SL(5, 1))
                    Cum(40, 0) = Cum(40, 0) + Val(SL(12, 3))
                ElseIf Val(Mid(SL(1, 3), 4, 2)) > 3 And Val(Mid(SL(1, 3), 4, 2)) < 7 Then
                    Cum(39, 1) = Cum(39, 1) + Val(SL(5, 1))
                    Cum(40, 1) = Cum(40, 1) + Val(SL(12, 3))
                ElseIf Val(Mid(SL(1, 3), 4, 2)) > 6 And Val(Mid(SL(1, 3), 4, 2)) < 10 Then
                    Cum(39, 2) = Cum(39, 2) + Val(SL(5, 1))
                    Cum(40, 2) = Cum(40, 2) + Val(SL(12, 3))
                ElseIf Val(Mid(SL(1, 3), 4, 2)) > 9 Then
                    Cum(39, 3) = Cum(39, 3) + Val(SL(5, 1))
                    Cum(40, 3) = Cum(40, 3) + Val(SL(12, 3))
                End If
            End If
            Fase = 36
            Cum(39, 5) = Cum(39, 5) + Val(SL(18, 6))
            Cum(39, 6) = Cum(39, 6) + Val(SL(18, 7))

            Fase = 37
            ' EerstePerdatum keeps the earliest SL(1,3) seen across bookings, compared through
            ' ConvDatum; NulstellenCum does not reset it.
            If EerstePerdatum = Nothing Then
                EerstePerdatum = SL(1, 3)
            Else
                If ConvDatum(SL(1, 3)) < ConvDatum(EerstePerdatum) Then EerstePerdatum = SL(1, 3)
            End If

            Fase = 4
            Pos20 = InStr(SL(19, 4), "TD=")
            Dim DezePeriodeAlEenVcrTv As Boolean
            DezePeriodeAlEenVcrTv = False
            If Pos20 > 0 Then
                ' The two appended spaces keep Mid from coming up short when a key sits at the
                ' very end; "TW=03" adds 3 to VcrCumTtW, and any of these keys marks the period as
                ' already having such a booking.
                VcrCumTtD += ConvertToInt32(Mid(SL(19, 4) & "  ", Pos20 + 3, 2))
                DezePeriodeAlEenVcrTv = True
            End If
            Pos20 = InStr(SL(19, 4), "TW=")
            If Pos20 > 0 Then
                VcrCumTtW += ConvertToInt32(Mid(SL(19, 4) & "  ", Pos20 + 3, 2))
                DezePeriodeAlEenVcrTv = True
            End If
            Pos20 = InStr(SL(19, 4), "T4=")
            If Pos20 > 0 Then
                VcrCumTt4 += ConvertToInt32(Mid(SL(19, 4) & "  ", Pos20 + 3, 2))
                DezePeriodeAlEenVcrTv = True
            End If
            Pos20 = InStr(SL(19, 4), "TM=")
            If Pos20 > 0 Then
                VcrCumTtM += ConvertToInt32(Mid(SL(19, 4) & "  ", Pos20 + 3, 2))
                DezePeriodeAlEenVcrTv = True
            End If
            Pos20 = InStr(SL(19, 4), "TK=")
            If Pos20 > 0 Then
                VcrCumTtK += ConvertToInt32(Mid(SL(19, 4) & "  ", Pos20 + 3, 2))
                DezePeriodeAlEenVcrTv = True
            End If
            Pos20 = InStr(SL(19, 4), "TJ=")
            Fase = 4001
            ' When such a key is present and Emp(90) is 5, the message is shown and End stops the
            ' whole program at once, without reaching the exception handler.
            If DezePeriodeAlEenVcrTv = True And Val(Emp(90)) = 5 Then
                MessageBox.Show("Er is al een boeking en u wilt tegen jaartabel boeken. Dat gaat niet. U kunt desgewenst de boeking eerst verwijderen.")
                End
            End If

            Fase = 4002
            ' Only a booking from the current Periode whose SL(19,4) starts with "T" sets these
            ' two values on JalleToBas.
            If Val(SL(1, 2)) = Val(Periode) AndAlso SL(19, 4).Length > 0 AndAlso SL(19, 4).Substring(0, 1) = "T" Then
                JalleToBas.DezePerAlEenVcrTv = True
                JalleToBas.VcrReeds1DezePeriode = SL(19, 4)
            End If

            'van hier tot en met in ARH vanaf 20071224
            Fase = 4003
            ' SL(19,8) is added only for bookings with a non-zero SL(19,6), while SL(19,7) is
            ' always added.
            CumTvSpaww = CumTvSpaww + Val(SL(19, 6))
            If Val(SL(19, 6)) <> 0 Then
                CumLnInGldSpaww = CumLnInGldSpaww + Val(SL(19, 8))
            End If
            CumLnInGldNorm = CumLnInGldNorm + Val(SL(19, 7))
            Fase = 4008
            CumLkvO = CumLkvO + Val(SL(12, 6))
            CumLkvA = CumLkvA + Val(SL(12, 7))
            CumLkvD = CumLkvD + Val(SL(12, 8))
            CumLkvH = CumLkvH + Val(SL(12, 9))

            ' tim takvrijstelling
            Fase = 6
            If V2N = False Or SectorPFZW = False Then
                ' Only whether this value is above 0 matters here: Fp(FpT) receives SL(15,3) only
                ' then, but FpT advances on every pass, so each booking keeps its own Fp slot.
                ' With Emp(90) at 0 and loonDagen at 20 or more, AP(7) / 12 replaces loonDagen.
                Dim TvDagenDezePeriode As Double = loonDagen
                If Val(Emp(90)) = 0 And loonDagen >= 20 Then
                    TvDagenDezePeriode = AP(7) / 12.0
                End If
                Fase = 65
                FpT = FpT + 1
                If TvDagenDezePeriode > 0 Then
                    Fp(FpT) = Val(SL(15, 3))
                End If
                Fase = 69
                ' PtPp and TvPp are indexed by the period number in SL(1,2), and NulstellenCum
                ' clears periods 1 to 99. TvPp is capped at 1 however many bookings fall in that
                ' period.
                PtPp(ConvertToInt32(SL(1, 2))) = PtPp(ConvertToInt32(SL(1, 2))) + Val(SL(15, 3))
                TvPp(ConvertToInt32(SL(1, 2))) = TvPp(ConvertToInt32(SL(1, 2))) + Val(SL(19, 1))
                If TvPp(ConvertToInt32(SL(1, 2))) > 1 Then TvPp(ConvertToInt32(SL(1, 2))) = 1
            End If

            Fase = 73
            Fase = 101
            ' The row code picks the totals, each at the code minus its hundred. Rows coded 100 to
            ' 199 count only through LK(7) above 900. For 200 to 299 the amount goes to Cum column
            ' 4 and the base to GrCum column 1; for 300 to 399, Cum 4 and 5 and GrCum 3; for 700
            ' to 799, Cum 3 and GrCum 2; for 800 to 899, Cum 3 and 6 and GrCum 4. Row 305 updates
            ' Cum(5,4), Cum(5,5) and GrCum(5,3), and codes without a case are ignored.
            For R = 20 To LaatsteBoekingsregel
                Fase = 198
                If ConvertToInt32(SL(R, 1)) >= 100 And ConvertToInt32(SL(R, 1)) < 200 Then
                    Fase = 102
                    X = ConvertToInt32(LK(7, ConvertToInt32(SL(R, 1)) - 100))
                    ' LK(7) at 905 sends the amount to Cum row 5, in column 4 when LK(4) has "N"
                    ' at character 24 and in column 3 otherwise.
                    If X > 900 Then
                        If Mid(LK(4, ConvertToInt32(SL(R, 1)) - 100), 24, 1) = "N" Then
                            Cum(X - 900, 4) = Cum(X - 900, 4) + Val(SL(R, 3))
                        Else
                            Cum(X - 900, 3) = Cum(X - 900, 3) + Val(SL(R, 3))
                        End If
                    End If

                ElseIf ConvertToInt32(SL(R, 1)) >= 200 And ConvertToInt32(SL(R, 1)) < 300 Then
                    Fase = 106
                    ErBnaam = SL(R, 1)
                    If V2N = False Then
                        Cum(ConvertToInt32(SL(R, 1)) - 200, 4) = Cum(ConvertToInt32(SL(R, 1)) - 200, 4) + Val(SL(R, 3))
                        GrCum(ConvertToInt32(SL(R, 1)) - 200, 1) = GrCum(ConvertToInt32(SL(R, 1)) - 200, 1) + Val(SL(R, 2))
                    End If
                ElseIf ConvertToInt32(SL(R, 1)) >= 300 And ConvertToInt32(SL(R, 1)) < 400 Then
                    Fase = 18
                    ErBnaam = SL(R, 1)
                    If V2N = False Then
                        Cum(ConvertToInt32(SL(R, 1)) - 300, 4) = Cum(ConvertToInt32(SL(R, 1)) - 300, 4) + Val(SL(R, 3))
                        Cum(ConvertToInt32(SL(R, 1)) - 300, 5) = Cum(ConvertToInt32(SL(R, 1)) - 300, 5) + Val(SL(R, 3))
                        GrCum(ConvertToInt32(SL(R, 1)) - 300, 3) = GrCum(ConvertToInt32(SL(R, 1)) - 300, 3) + Val(SL(R, 2))
                    End If
                ElseIf ConvertToInt32(SL(R, 1)) >= 700 And ConvertToInt32(SL(R, 1)) < 800 Then
                    Fase = 22
                    ' verfijnd voor Pfzw Mijnbouw
                    If V2N = False Or (Val(SL(R, 1)) - 700 >= 11 And Val(SL(R, 1)) - 700 <= 19) Then
                        Cum(ConvertToInt32(SL(R, 1)) - 700, 3) = Cum(ConvertToInt32(SL(R, 1)) - 700, 3) + Val(SL(R, 3))
                        GrCum(ConvertToInt32(SL(R, 1)) - 700, 2) = GrCum(ConvertToInt32(SL(R, 1)) - 700, 2) + Val(SL(R, 2))
                    End If
                ElseIf ConvertToInt32(SL(R, 1)) >= 800 And ConvertToInt32(SL(R, 1)) < 900 Then
                    Fase = 24
                    If V2N = False Or (Val(SL(R, 1)) - 800 >= 11 And Val(SL(R, 1)) - 800 <= 19) Then
                        Cum(ConvertToInt32(SL(R, 1)) - 800, 3) = Cum(ConvertToInt32(SL(R, 1)) - 800, 3) + Val(SL(R, 3))
                        Cum(ConvertToInt32(SL(R, 1)) - 800, 6) = Cum(ConvertToInt32(SL(R, 1)) - 800, 6) + Val(SL(R, 3))
                        GrCum(ConvertToInt32(SL(R, 1)) - 800, 4) = GrCum(ConvertToInt32(SL(R, 1)) - 800, 4) + Val(SL(R, 2))
                    End If
                ElseIf ConvertToInt32(SL(R, 1)) = 401 Or ConvertToInt32(SL(R, 1)) = 402 Then  ' pleinheffing
                    Fase = 26
                    Cum(34, 0) = Cum(34, 0) + Val(SL(R, 3))
                ElseIf ConvertToInt32(SL(R, 1)) = 410 Then ' tegenwaarde loonheffing jaartabel en maanden/weektabel
                    'Nu alleen om te laten zien
                    Fase = 321
                    Cum(33, 0) = Cum(33, 0) + Val(SL(R, 3))
                    If ConvertToInt32(Emp(77)) = 1 Then
                        ' Uses the same quarter split as for students: characters 4 and 5 of
                        ' SL(1,3) choose Cum(37, 0 to 3), and only when Emp(77) is 1.
                        If ConvertToInt32(Mid(SL(1, 3), 4, 2)) < 4 Then
                            Cum(37, 0) = Cum(37, 0) + Val(SL(R, 3))
                        ElseIf ConvertToInt32(Mid(SL(1, 3), 4, 2)) > 3 And ConvertToInt32(Mid(SL(1, 3), 4, 2)) < 7 Then
                            Cum(37, 1) = Cum(37, 1) + Val(SL(R, 3))
                        ElseIf ConvertToInt32(Mid(SL(1, 3), 4, 2)) > 6 And ConvertToInt32(Mid(SL(1, 3), 4, 2)) < 10 Then
                            Cum(37, 2) = Cum(37, 2) + Val(SL(R, 3))
                        ElseIf ConvertToInt32(Mid(SL(1, 3), 4, 2)) > 9 Then
                            Cum(37, 3) = Cum(37, 3) + Val(SL(R, 3))
                        End If

                    End If
                    Oude = ""

                ElseIf ConvertToInt32(SL(R, 1)) >= 951 And ConvertToInt32(SL(R, 1)) <= 959 Then
                    Fase = 34
                    If V2N = False Then
                        ' The reservation number is the code minus 950, so 953 is reservation 3.
                        ' ResC gains column 3, and for ResStam column 9 from 16 to 19, CumSn gains
                        ' column 2 plus column 3 minus column 4.
                        Reservering = ConvertToInt32(SL(R, 1)) - 950
                        ResC(Reservering) = ResC(Reservering) + Val(SL(R, 3))
                        Fase = 35
                        Res = ConvertToInt32(SL(R, 1)) - 950
                        If Val(ResStam(Res, 9)) >= 16 And Val(ResStam(Res, 9)) <= 19 Then
                            CumSn(Res) = CumSn(Res) + Val(SL(R, 2)) + Val(SL(R, 3)) - Val(SL(R, 4))
                        End If
                    End If
                ElseIf ConvertToInt32(SL(R, 1)) = 143 Then  ' anders dan bij reserving ramen 143 pensioenpremie 42 jaar en ouder NB. dit wordt NODIG bij wens bijzondere WKR ivm reserveren eindejaarsuitkering
                    Fase = 36
                    ' Code 143 always adds to the ResC of reservation 1, whatever V2N is.
                    Reservering = 1
                    ResC(Reservering) = ResC(Reservering) + Val(SL(R, 3))
                End If
            Next R

            'Deze routine moet de PsHistUren vullen.
            '*************************************************************************************************

            Fase = 5121
            Oude = SL(1, 2)
            ' KsHit makes each sub-code count once per booking: the first row with prefix 2, 3, 7
            ' or 8 and sub-code 1 to 10 or 21 to 30 adds its columns 9 and 12, so with rows 205
            ' and 305 only 205 counts. And binds tighter than Or, which gives the two ranges.
            Dim KsHit(31) As Boolean
            For R = 20 To LaatsteBoekingsregel
                If SL(R, 1).Substring(0, 1) = "2" Or SL(R, 1).Substring(0, 1) = "3" Or SL(R, 1).Substring(0, 1) = "7" Or SL(R, 1).Substring(0, 1) = "8" Then
                    Dim Ks As Integer = ConvertToInt32(SL(R, 1).Substring(1, 2))
                    If Ks > 0 And Ks < 11 Or Ks > 20 And Ks < 31 Then
                        If KsHit(Ks) = False Then PsHistUren(Ks, 0) = PsHistUren(Ks, 0) + Val(SL(R, 9)) : PsHistUren(Ks, 1) = PsHistUren(Ks, 1) + Val(SL(R, 12)) : KsHit(Ks) = True
                    End If
                End If
            Next R

            'Dit lukt nog niet voor alle periodes tussen in
            Fase = 5122
            ' A sub-code without any row falls back to SL(5,4) and SL(3,7) when WG(Y*30+21) is "J"
            ' and character 31+Y of SL(2,4) is "1"; Y = 3 checks WG(111) and character 34.
            For Y = 1 To 10
                If KsHit(Y) = False And WG(Y * 30 + 21) = "J" AndAlso Mid(SL(2, 4), 31 + Y, 1) = "1" Then
                    PsHistUren(Y, 0) = PsHistUren(Y, 0) + Val(SL(5, 4))
                    PsHistUren(Y, 1) = PsHistUren(Y, 1) + Val(SL(3, 7))
                End If
            Next Y
            For Y = 21 To 30
                If KsHit(Y) = False And WG(Y * 30 + 21) = "J" AndAlso Mid(SL(2, 4), 31 + Y, 1) = "1" Then
                    PsHistUren(Y, 0) = PsHistUren(Y, 0) + Val(SL(5, 4))
                    PsHistUren(Y, 1) = PsHistUren(Y, 1) + Val(SL(3, 7))
                End If
            Next Y
            '*************************************************************************************************

            Fase = 5123
            CumSn(9) = AfrondXDec(CumSn(9), 2)  'afronden op centen omdat soms bedragen blijven hangen op minder als 1 cent waardoor juiste saldo niet kan worden bepaald
            Fase = 5130
            ' Tags the rows of each active reservation unless ResStam column 9 is 16 to 19: rows
            ' coded ResStam(Res,15) get column 5 cut to 10 characters plus "95" and the
            ' reservation number, such as "953". A row whose third- and second-last characters are
            ' already "95" is left alone, so it is never tagged twice.
            For Res = 1 To 9
                If ResStam(Res, 1) = "J" Then
                    If Val(ResStam(Res, 9)) >= 16 And Val(ResStam(Res, 9)) <= 19 Then
                        Oude = ""
                    Else
                        PsCode = ConvertToDouble(ResStam(Res, 15))
                        For R = 20 To LaatsteBoekingsregel
                            Oude = Right(SL(R, 5), 3)
                            Oude = Left(Oude, 2)
                            If Val(SL(R, 1)) = PsCode And Oude <> "95" Then
                                SL(R, 5) = Left(SL(R, 5), 10) & "95" & DoubleToString(Res)
                                Oude = ""
                            End If
                        Next R
                    End If
                End If
            Next Res
            Fase = 40
            ' The tag written above sits at characters 11 to 13, so with V2N False this pass finds
            ' it and subtracts the row's column 3 from that reservation's ResC. A result within
            ' 0.01 of zero becomes 0, so 100 minus 99.995 leaves 0, and ResStam column 6 "V"
            ' always sets ResC to 0.
            If V2N = False Then
                For R = 20 To LaatsteBoekingsregel
                    If Len(SL(R, 5)) >= 13 Then
                        Oude = Mid(SL(R, 5), 11, 3)
                        If Val(Oude) >= 951 And Val(Oude) <= 959 Then
                            Res = ConvertToInt32(Oude) - 950
                            VC = ResC(Res) - Val(SL(R, 3))
                            If VC <= 0.01 And VC >= -0.01 Then VC = 0
                            ResC(Res) = VC
                            If ResStam(Res, 6) = "V" Then ResC(Res) = 0
                        End If
                    End If
                Next R
            End If
            'tot en met in ARH
            Fase = 50
            ' Rows 6 to 9, columns 1 to 5, feed Cum rows 1 to 10: SL(6,P) and SL(8,P) go to
            ' Cum(P,1) and Cum(P,2), and SL(7,P) and SL(9,P) go to Cum(P+5,1) and Cum(P+5,2).
            For P = 1 To 5
                Cum(P, 1) = Cum(P, 1) + Val(SL(6, P))
                Cum(P, 2) = Cum(P, 2) + Val(SL(8, P))
                Cum(P + 5, 1) = Cum(P + 5, 1) + Val(SL(7, P))
                Cum(P + 5, 2) = Cum(P + 5, 2) + Val(SL(9, P))
            Next P
            If SL(2, 8) = "Student" Then
                If Val(Mid(SL(1, 3), 4, 2)) < 4 Then
                    Cum(38, 0) = Cum(38, 0) + Val(SL(6, 5))
                ElseIf Val(Mid(SL(1, 3), 4, 2)) > 3 And Val(Mid(SL(1, 3), 4, 2)) < 7 Then
                    Cum(38, 1) = Cum(38, 1) + Val(SL(6, 5))
                ElseIf Val(Mid(SL(1, 3), 4, 2)) > 6 And Val(Mid(SL(1, 3), 4, 2)) < 10 Then
                    Cum(38, 2) = Cum(38, 2) + Val(SL(6, 5))
                ElseIf Val(Mid(SL(1, 3), 4, 2)) > 9 Then
                    Cum(38, 3) = Cum(38, 3) + Val(SL(6, 5))
                End If
            End If
            Cum(35, 1) = Cum(35, 1) + Val(SL(5, 4))
            Cum(35, 2) = Cum(35, 2) + Val(SL(15, 2))

            If SectorUitzend = True Then
                For PH = 1 To 10
                    ' Uses the same skip test as the PI loop: group PH adds SL(5,4) unless both
                    ' character PH and character 31+PH of SL(2,4) are "0".
                    If Not (Mid(SL(2, 4), PH, 1) = "0" And Mid(SL(2, 4), 31 + PH, 1) = "0") Then
                        UitzendUrenPinh(PH) = UitzendUrenPinh(PH) + Val(SL(5, 4))
                    End If
                Next PH
            End If
            Fase = 60
            ' Cum(34,1) and Cum(34,2) count bookings with a positive SL(11,5) or SL(12,5), and
            ' Cum(34,3) counts every booking on top of the 1 set by BeginCumulatieven.
            If Val(SL(11, 5)) > 0 Then Cum(34, 1) = Cum(34, 1) + 1
            If Val(SL(12, 5)) > 0 Then Cum(34, 2) = Cum(34, 2) + 1
            Cum(34, 3) = Cum(34, 3) + 1
            Fase = 64
            ' HistLL, and below it HistZvw and HistZvwV, are only ever set to True in this
            ' routine, so once set they stay set for later bookings. A reservation row counts when
            ' its ResStam column 14 code is above 100 and LK(4) of that code has "J" at character
            ' 22.
            For R = 20 To LaatsteBoekingsregel
                If Val(SL(R, 1)) >= 100 And Val(SL(R, 1)) < 200 Then
                    Oude = LK(3, ConvertToInt32(SL(R, 1)) - 100)
                    If LK(3, ConvertToInt32(SL(R, 1)) - 100) = "11" Then HistLL = True
                End If
                If Val(SL(R, 1)) >= 951 And Val(SL(R, 1)) <= 959 Then
                    Res = ConvertToInt32(ResStam(ConvertToInt32(SL(R, 1)) - 950, 14))
                    If Res > 100 Then
                        If Mid(LK(4, Res - 100), 22, 1) = "J" Then
                            HistLL = True
                        End If
                    End If
                End If
            Next R

            Fase = 1655
            For R = 20 To LaatsteBoekingsregel
                If Right(SL(R, 5), 8) = "WNSZVWV*" Then
                    HistZvwV = True
                ElseIf Right(SL(R, 5), 7) = "WNSZVW*" Then
                    HistZvw = True
                End If
            Next R


            Fase = 1461
            ' GrPrcum adds column 11 per sub-code 0 to 9. A 3xx row is skipped when a 2xx row with
            ' the same sub-code came earlier in the loop, so rows 203 then 303 count once, while
            ' 303 before 203 counts both.
            Dim PeriodeMetVoorloop As Boolean() = New Boolean(30) {}
            For R = 20 To LaatsteBoekingsregel
                Dim A As Integer = 0
                If Val(SL(R, 1)) >= 200 And Val(SL(R, 1)) < 300 Then
                    A = CInt(SL(R, 1)) - 200
                    If A < 10 Then
                        GrPrcum(A) = GrPrcum(A) + Val(SL(R, 11))
                        PeriodeMetVoorloop(A) = True
                    End If
                ElseIf Val(SL(R, 1)) >= 300 And Val(SL(R, 1)) < 400 Then
                    A = CInt(SL(R, 1)) - 300
                    If PeriodeMetVoorloop(A) = False AndAlso A < 10 Then GrPrcum(A) = GrPrcum(A) + Val(SL(R, 11))
                End If
            Next R

        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Cumulatieven"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds SL(16,3) from the non-zero GrI entries 0 to 9 and SL(16,4) from entries 20 to 29,
    ''' then writes the franchise columns, and finally appends GrI 10 to 19 to SL(16,3);
    ''' Cumulatieven later finds these pieces by their keys. An entry is kept only when the number
    ''' in its last 10 characters is not 0.
    ''' </summary>
    Sub GrondslagenOpslaanInSl()
        Try
            Fase = 211
            SL(16, 3) = ""
            For IX = 0 To 9
                If Val(Right(GrI(IX), 10)) <> 0 Then SL(16, 3) = SL(16, 3) & GrI(IX)
            Next IX
            Fase = 212
            SL(16, 4) = ""
            For IX = 20 To 29
                If Val(Right(GrI(IX), 10)) <> 0 Then SL(16, 4) = SL(16, 4) & GrI(IX)
            Next IX
            FranchisesOpslaanInSl()

            Fase = 260
            For IX = 10 To 19
                If Val(Right(GrI(IX), 10)) <> 0 Then SL(16, 3) = SL(16, 3) & GrI(IX)
            Next IX
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub GrondslagenOpslaanInSl"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes FrI(0) to FrI(9) into SL(16,7) and FrI(20) to FrI(29) into SL(16,8), each as a key
    ''' plus 10 digits; only positive values are written, so a zero or negative franchise leaves no
    ''' entry.
    ''' </summary>
    Sub FranchisesOpslaanInSl()
        Try
            Fase = 214
            SL(16, 7) = ""
            For IX = 0 To 9
                If FrI(IX) > 0 Then
                    Dim Franchises As String = ""
                    ' Format gives 8 integer and 2 decimal digits, and keeping the outer 8 and 2
                    ' characters drops the separator whatever the culture. 123.45 becomes
                    ' "0000012345" and "FR1=0000012345", which Cumulatieven divides by 100 back to
                    ' 123.45.
                    Franchises = Format(FrI(IX), "00000000.00")
                    Oude = Left(Franchises, 8) & Right(Franchises, 2)
                    SL(16, 7) &= "FR" & IX.ToString & "=" & Oude
                End If
            Next IX
            SL(16, 8) = ""
            For IX = 20 To 29
                If FrI(IX) > 0 Then
                    Dim Franchises As String = ""
                    Franchises = Format(FrI(IX), "00000000.00")
                    Oude = Left(Franchises, 8) & Right(Franchises, 2)
                    SL(16, 8) &= "FR" & IX.ToString & "=" & Oude
                End If
            Next IX
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub FranchisesOpslaanInSl"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prefixes column 5 of SL rows 20 to SlLaatste with a code text chosen by the row code. When
    ''' NaProforma is True, the call only clears that flag and changes nothing else, so exactly one
    ''' call is skipped.
    ''' </summary>
    Sub ToevoegenCodeGrondslagen()

        Try
            If NaProforma = True Then NaProforma = False : Exit Sub
            Dim BKX As Integer = 0
            Dim RKX As Integer = 0
            ' BKX and RKX end up as the last group from 1 to 12 whose WG(Gg*30+43) is 2 or 1
            ' respectively; group 4 reads WG(163), and 0 means no group matched.
            For Gg = 1 To 12  ' we krijgen nooit eens een gevuld grondslaggroepje met meer dan 12 items toch?
                If Val(WG(Gg * 30 + 43)) = 2 Then BKX = Gg
                If Val(WG(Gg * 30 + 43)) = 1 Then RKX = Gg
            Next Gg
            Fase = 218
            If DGAboek < 2 Then
                For X = 20 To SlLaatste  ' eerst in verrichting- en Franchisecodes/woorden
                    If ConvertToInt32(SL(X, 1)) >= 100 And ConvertToInt32(SL(X, 1)) < 200 Then
                        ' Codes 100 to 199 take the first 10 characters of LK(4, code - 100) and,
                        ' when SL column 0 holds text, have that text appended at the end.
                        Oude = Left(LK(4, ConvertToInt32(SL(X, 1)) - 100), 10)
                        SL(X, 5) = Oude & SL(X, 5)
                        If SL(X, 0) <> "" Then SL(X, 5) = SL(X, 5) & SL(X, 0)

                    ElseIf ConvertToInt32(SL(X, 1)) >= 200 And ConvertToInt32(SL(X, 1)) < 300 Then
                        ' Codes 200 to 399 use WG(sub*30+39) and codes 700 to 899 use
                        ' WG(sub*30+38), so sub-code 5 reads WG(189) or WG(188). When Emp(75) is 1
                        ' and the sub-code equals BKX (or RKX for 700 to 899), the text first goes
                        ' through VervangDeelString(Oude, 5, "0").
                        Oude = WG((ConvertToInt32(SL(X, 1)) - 200) * 30 + 39)
                        If ConvertToInt32(Emp(75)) = 1 And ConvertToInt32(SL(X, 1)) - 200 = BKX And BKX <> 0 Then Oude = VervangDeelString(Oude, 5, "0")
                        SL(X, 5) = Oude & SL(X, 5)
                    ElseIf ConvertToInt32(SL(X, 1)) >= 300 And ConvertToInt32(SL(X, 1)) < 400 Then
                        Oude = WG((ConvertToInt32(SL(X, 1)) - 300) * 30 + 39)
                        If ConvertToInt32(Emp(75)) = 1 And ConvertToInt32(SL(X, 1)) - 300 = BKX And BKX <> 0 Then Oude = VervangDeelString(Oude, 5, "0")
                        SL(X, 5) = Oude & SL(X, 5)
                    ElseIf ConvertToInt32(SL(X, 1)) >= 700 And ConvertToInt32(SL(X, 1)) < 800 Then
                        Oude = WG((ConvertToInt32(SL(X, 1)) - 700) * 30 + 38)
                        If ConvertToInt32(Emp(75)) = 1 And ConvertToInt32(SL(X, 1)) - 700 = RKX And RKX <> 0 Then Oude = VervangDeelString(Oude, 5, "0")
                        SL(X, 5) = Oude & SL(X, 5)
                    ElseIf ConvertToInt32(SL(X, 1)) >= 800 And ConvertToInt32(SL(X, 1)) < 900 Then
                        Oude = WG((ConvertToInt32(SL(X, 1)) - 800) * 30 + 38)
                        If ConvertToInt32(Emp(75)) = 1 And ConvertToInt32(SL(X, 1)) - 800 = RKX And RKX <> 0 Then Oude = VervangDeelString(Oude, 5, "0")
                        SL(X, 5) = Oude & SL(X, 5)
                    End If
                Next X
            End If

        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub ToevoegenCodeGrondslagen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one row after SlLaatste with "EINDESLIP" in column 1 and columns 2 to 15 blank, and
    ''' moves SlLaatste onto it. The scans in Wijzig1Boeking stop on this marker, Cumulatieven stops
    ''' one row before it, and column 0 of the row keeps its old value.
    ''' </summary>
    Sub ToevoegenLaatsteRegelSlipfile()
        Try
            SlLaatste += 1
            SL(SlLaatste, 1) = "EINDESLIP"
            SL(SlLaatste, 2) = ""
            SL(SlLaatste, 3) = ""
            SL(SlLaatste, 4) = ""
            SL(SlLaatste, 5) = ""
            SL(SlLaatste, 6) = ""
            SL(SlLaatste, 7) = ""
            SL(SlLaatste, 8) = ""
            SL(SlLaatste, 9) = ""
            SL(SlLaatste, 10) = ""
            SL(SlLaatste, 11) = ""
            SL(SlLaatste, 12) = ""
            SL(SlLaatste, 13) = ""
            SL(SlLaatste, 14) = ""
            SL(SlLaatste, 15) = ""
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Sub ToevoegenLaatsteRegelSlipfile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Later tests override earlier ones, so the last true condition decides: Emp(75) = 1 wins over
    ''' all, and Emp(70) = 17 with a non-zero Emp(71) is reported as "Bijzondere Categorie". With no
    ''' condition met the result is "", and after an exception the text set so far is returned.
    ''' </summary>
    Function WerknemerBijzonderheid() As String
        Dim Tekst As String = ""
        Try
            Tekst = ""
            If DitIsEenUurloner Then Tekst = "Uurloner"
            If Val(Emp(72)) = 1 Then Tekst = "Artiest Binnenland"
            If Val(Emp(76)) = 1 Then Tekst = "Artiest Buitenland"
            If Val(Emp(78)) = 1 Then Tekst = "Beroepssporter Binnenland"
            If Val(Emp(79)) = 1 Then Tekst = "Beroepssporter Buitenland"
            If Val(Emp(70)) = 17 Then Tekst = "Directeur Groot Aandeelhouder"
            If Mid(Emp(58), 11, 1) = "1" Then Tekst = "NedecoRegeling"
            If Mid(Emp(58), 14, 1) = "1" Then Tekst = "ProstitutieRegeling"
            If Mid(Emp(58), 12, 1) = "1" Then Tekst = "Anoniementarief"
            If Mid(Emp(58), 15, 1) = "1" Then Tekst = "tarief 52 afkoop"
            If Val(Emp(71)) <> 0 Then Tekst = "Bijzondere Categorie"
            If Val(Emp(75)) = 1 Then Tekst = "Aannemer enz."
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - Functie WerknemerBijzonderheid"
            ErPres()
        End Try
        Return Tekst
    End Function

    ''' <summary>
    ''' Sets the global sector flags from SectorID, WG(25), WG(73) and the group codes at WG(x+23).
    ''' Most flags are set both ways, but SectorTandtechniek, SectorSchoonmaak, sectorDetailhandel
    ''' and sectorHoreca are only ever set to True here. SectorGrBlPl changes only when the ditJaar
    ''' or naamKantoor condition holds, so earlier values can persist.
    ''' </summary>
    Sub BepaalSector()
        Try
            If SectorID = "003" Or SectorID = "056" Or SectorID = "057" Or SectorID = "058" Or SectorID = "059" Or SectorID = "060" Or SectorID = "006" Or Val(WG(73)) = 393 Then
                sectorBouw = True
            Else
                sectorBouw = False
                ' Outside the listed SectorIDs, a WG(25) that starts with "10 -" or "51 -" still
                ' sets sectorBouw.
                If Left(WG(25), 4) = "10 -" Or Left(WG(25), 4) = "51 -" Then
                    sectorBouw = True
                End If
            End If
            If SectorID = "001" Then
                SectorAgra = True
            Else
                SectorAgra = False
            End If
            If SectorID = "035" Then
                SectorZorg = True
            Else
                SectorZorg = False
            End If
            SectorPFZW = False
            ' This loop reads every 30th WG index from 73 to 373.
            For x = 50 To 350 Step 30
                Select Case ConvertToInt32(WG(x + 23))
                    Case 404, 402, 103, 226, 228, 297
                        SectorPFZW = True
                        Exit For
                End Select
            Next
            If ditJaar = 2018 Then
                For x = 50 To 350 Step 30
                    If ConvertToInt32(WG(x + 23)) = 117 Then SectorTandtechniek = True : Exit For
                Next
            End If
            If SectorID = "052" Then
                SectorUitzend = True
            Else
                SectorUitzend = False
            End If
            ' WG(73) at "130" or "141" sets SectorUitzend even when SectorID is not "052".
            If WG(73) = "130" Or WG(73) = "141" Then SectorUitzend = True ' detacherings- en uitzendondernemingen
            If SectorID = "028" Or SectorID = "030" Or SectorID = "031" Or SectorID = "032" Then ' de 28 is vervoer
                SectorVervoer = True
            Else
                SectorVervoer = False
            End If

            If SectorID = "011" Or SectorID = "012" Then
                isSectorMetaalTechniek = True
            Else
                isSectorMetaalTechniek = False
            End If

            If SectorID = "056" Then
                isSectorSchilder = True
            Else
                isSectorSchilder = False
            End If

            If SectorID = "018" Then SectorSchoonmaak = True 'ook zou je kunnen kijken in ARH naar aantal bedrijven motor autovervoer,
            If SectorID = "017" Or Val(WG(73)) = 39 Then sectorDetailhandel = True ' 39=houtdetailhandel
            If SectorID = "033" Or SectorID = "034" Then sectorHoreca = True
            If Left(WG(25), 3) = "679" Then
                SectorTaxi = True
            Else
                SectorTaxi = False
            End If
            If Left(WG(25), 3) = "924" Then
                SectorReis = True
            Else
                SectorReis = False
            End If

            If InStr(WG(25).ToUpper, "RECREATIE") > 0 Then sectorRecreatie = True Else sectorRecreatie = False

            If Left(WG(25), 3) = "945" Then SectorSchoenDetail = True Else SectorSchoenDetail = False  '19-11-2012 FLEXopt
            If Left(WG(25), 3) = "405" Or Left(WG(25), 4) = "2571" Then SectorKappers = True Else SectorKappers = False '05-03-2013 FLEXopt
            If Left(WG(25), 3) = "838" Then SectorWonen = True Else SectorWonen = False  '01-04-2013 FLEXopt
            If ditJaar >= 2018 Or instellingen.naamKantoor = "RENVOFEN" Then
                If Left(WG(25), 4) = "1547" Then SectorGrBlPl = True Else SectorGrBlPl = False  '01-04-2013 FLEXopt
            End If

            ' SectorID "009" counts as graphic unless WG(25) starts with "848". Any other sector
            ' counts as graphic when a group code WG(GZ+23) for GZ 50 to 890 is "79", "605" or
            ' "606", which covers WG(73), WG(103) and so on up to WG(913).
            If SectorID = "009" Then
                isSectorGrafisch = True
                If Left(WG(25), 3) = "848" Then isSectorGrafisch = False
            Else
                isSectorGrafisch = False
                Dim code As String = ""
                For GZ = 50 To 900 Step 30
                    code = WG(GZ + 23)
                    If code = "79" Or code = "605" Or code = "606" Then isSectorGrafisch = True : Exit For
                Next GZ
            End If

            If SectorID = "007" Then
                Dim Speciaal As Boolean = False
                ' SectorMeubel needs SectorID "007" plus a group with "142" in WG(GZ+23) and "J"
                ' in WG(GZ+2).
                For GZ = 50 To 900 Step 30
                    If WG(GZ + 23) = "142" And WG(GZ + 2) = "J" Then Speciaal = True : Exit For
                Next GZ
                If Speciaal = False Then SectorMeubel = False Else SectorMeubel = True
            Else
                SectorMeubel = False
            End If
            If SectorID = "008" Then SectorHouthandel = True Else SectorHouthandel = False

        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - BepaalSector"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Walks 30 groups, G = 50, 80 and so on up to 920, numbering them 1 to 30 in PerTel. It
    ''' returns True at the first group with WG(G+1) "J", WG(G+17) above 10 and a "1" at that number
    ''' in Emp(94) or Emp(95); the third group, G = 110, checks WG(111), WG(127) and character 3.
    ''' </summary>
    Public Function BepaalDitIsVoller() As Boolean
        Dim voll As Boolean = False
        Try
            Dim PerTel As Integer = 0
            For G = 50 To 920 Step 30
                PerTel += 1
                If WG(G + 1) = "J" And Val(WG(G + 17)) > 10 Then
                    If Mid(Emp(94), PerTel, 1) = "1" Or Mid(Emp(95), PerTel, 1) = "1" Then voll = True : Exit For
                End If
            Next G
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - BepaalDitIsVoller"
            ErPres()
        End Try
        Return voll
    End Function

    ''' <summary>
    ''' Returns Dagen divided by 30, or by the February length, rounded to 4 decimals. Dagen is the
    ''' day of Emp(19) minus the day of Emp(14) plus 1 when Dmid and Dmud both hold, 30 minus the
    ''' start day plus 1 for Dmid alone, the end day for Dmud alone, and 30 otherwise. Dmid alone
    ''' with Emp(14) starting "16" gives 15, so 0.5, or 15 / 28 = 0.5357 in February.
    ''' </summary>
    Function Methode30360() As Double
        Dim Breuk As Double = 0
        Try
            Dim Dagen As Integer = 30
            If Dmid = True And Dmud = True Then Dagen = ConvertToInt32(Emp(19).Substring(0, 2)) - ConvertToInt32(Emp(14).Substring(0, 2)) + 1
            If Dmid = True And Dmud = False Then Dagen = 30 - ConvertToInt32(Emp(14).Substring(0, 2)) + 1
            If Dmid = False And Dmud = True Then Dagen = ConvertToInt32(Emp(19).Substring(0, 2))
            Dim Vacatures As Integer = 30
            Dim Febr As Boolean = True
            ' Febr stays True unless WG(52) or WG(InhX+2) contains one of the four marker texts.
            ' Only then does a period whose PerDatum characters 4 and 5 are "02" divide by 28, or
            ' by 29 when ditJaar is 2020, 2024 or 2028.
            If InStr(WG(52), "U0119") > 0 Then Febr = False
            If InStr(WG(InhX + 2), "S0020-1048") > 0 Then Febr = False
            If InStr(WG(InhX + 2), "S0021-1049") > 0 Then Febr = False
            If InStr(WG(52), "U0050") > 0 Then Febr = False
            If Febr = True Then
                If PerDatum.Substring(3, 2) = "02" Then
                    If ditJaar = 2020 Or ditJaar = 2024 Or ditJaar = 2028 Then
                        Vacatures = 29
                    Else
                        Vacatures = 28
                    End If
                End If
            End If

            ' Dagen can exceed the divisor: Dmud alone with an end day of 31 gives 31 / 30 =
            ' 1.0333.
            Breuk = Math.Round(Dagen / Vacatures, 4)
        Catch ex As Exception
            ErModule = "JalleToN - ModWijzig - methode30360"
            ErPres()
        End Try
        Return Breuk
    End Function

End Module
