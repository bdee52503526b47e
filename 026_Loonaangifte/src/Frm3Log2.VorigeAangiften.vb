' Reads the payroll declaration XML files already sent for this employer and year, works out which
' earlier periods need a correction or a withdrawal of income relations, and logs each finding in
' the list box LL. Log2Actief first scans the files of the current declaration period for earlier
' corrections and for employees that are no longer known. It then keeps only the newest file per
' period and parses each one through LeesXML and ZoekInX, matching every income relation to an
' employee before calling Histtellen, IntrekRubs, IntrekTellen and EindhTellen. Finally it totals
' the declared figures and compares them with the current ones to fill TeKorrigerenTV, CorrSaldo,
' TotTeBet and the withdrawal lists, or, when CumulatiefLA is set, builds year totals instead. All
' state is shared fields, so the employee indexes, the period bounds in LaTV and the current
' figures must already be loaded when it runs.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.DrukFuncties

Partial Public Class Frm3Log2
    Inherits Form

#Region "Vorige aangiften"

    ''' <summary>
    ''' Returns nothing; its results are the shared arrays it fills. In the value arrays the first
    ''' index is read as layer 0 for figures from the sent files ("Aangegeven" in the messages) and
    ''' layer 1 for current figures ("nu"). The second index is an employee number, with 0 holding
    ''' the total, and the last index is a period 0 to 12 that the messages print as PerX + 1. Fase
    ''' is set before almost every step, and ErBnaam holds the file, line or employee being handled,
    ''' so their values at the moment of an exception show where processing stopped.
    ''' </summary>
    Public Sub Log2Actief()
        ' One Try covers the whole routine, so any exception, from a failed date conversion to an
        ' index outside an array, abandons the rest of the work and goes to the handler at the
        ' end; nothing after the failing step runs.
        Try ' OPEN FORM (Zie Form_Open)
            ' Both arrays are used from index 1 up to XLHlaatste, so they are as large as XLHs.
            Dim XLHx(UBound(XLHs)) As String 'liggen op volgorde van lastwijziging
            Dim XLHt(UBound(XLHs)) As String 'liggen op volgorde van lastwijziging
            ' These counters are reused for unrelated purposes in different stages, so each stage
            ' sets them again before use and no value should be assumed to carry over between
            ' stages.
            Dim Inr, Lnr, Lfnr, Fnr, Cnr, Mnr As Integer
            Dim Xlaatste As Integer
            ' One flag per period number 0 to 13, used only while choosing the newest file per
            ' period, so that an older file of a period already taken is skipped.
            Dim TijdvakGebruikt(13) As Boolean
            Fase = 1
            If CumulatiefLA Then
                Text = "Cumulatieve loonaangiften " & Jaar & "  " & WgNaam
            Else
                Text = "Vorige aangiften loonaangifte " & Jaar & "  " & WgNaam
            End If

            Fase = 2
            ' Messages to LL are written only when LaSerie is False; nearly every later message
            ' has the same guard, except a few such as the found-BSN line and the closing lines
            ' that clear early periods.
            If Not LaSerie Then
                LTe = "Inlezen gedane aangiften"
                LL.Items.Add(LTe)
                Refresh()
            End If
            PB1.Minimum = 0
            ' One step is planned per sent file, three per earlier period and six extra. With 5
            ' files and AangifteTijdvak 4 the maximum is 5 + 9 + 6 = 20. Every increment below
            ' checks Value against Maximum first, so extra steps cannot overflow the bar, and the
            ' value is set to the maximum at the end.
            PB1.Maximum = XLHlaatste + (3 * (AangifteTijdvak - 1)) + 6
            PB1.Value = 1
            Fase = 1000
            Dim Initieel, Voorlopig As Boolean
            Dim ZXB As Integer

            ' First pass: only files whose period code in the name equals XmlAangTijdvak are
            ' opened here. From them the routine collects periods that were already corrected in
            ' the current period and, for one package code, employees that appear in the file but
            ' no longer in EmpDex.
            For Fnr = 1 To XLHlaatste  'Kijken of de laats ingezonden uit hetzelfde tijdvak komt als waarin we de aangifte willen maken
                Fase = 1009
                ZXB = 0
                ' Characters 21 and 22 of the file name give the period: values below 13 are used
                ' as they are, values below 60 have 40 subtracted. A name with 03 there gives
                ' period 3, one with 43 also gives 3, and any other value leaves ZXB at 0.
                If Val(Mid(XLHs(Fnr), 21, 2)) < 13 Then
                    ZXB = ConvertToInt32(Mid(XLHs(Fnr), 21, 2))
                ElseIf Val(Mid(XLHs(Fnr), 21, 2)) < 60 Then
                    ZXB = ConvertToInt32(Mid(XLHs(Fnr), 21, 2)) - 40
                End If
                Fase = 1011
                ' XmlAangTijdvak is converted to a number here, so its text must be numeric; a
                ' failing conversion ends the routine through the outer handler.
                If ZXB = ConvertToInt32(XmlAangTijdvak) Then
                    Bnaam = Pad & WgNr & "\" & XLHs(Fnr)
                    ErBnaam = Bnaam
                    ' The searches that follow run over Ber from line TA2 up to BerLaatste, which
                    ' this call is relied on to fill for the file just named.
                    LeesXML(Bnaam, False)
                    TA2 = 1
                    Dim TijdvakCorr As Integer = 0
                    Fase = 1014
                    ' Walks every TijdvakCorrectie element in the file. Each search starts one
                    ' line past the previous hit, so every block is visited once, and the loop
                    ' ends when ZoekInX returns 0.
                    Do
                        TijdvakCorr = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                        If TijdvakCorr > 0 Then
                            Fase = 40
                            ' The period dates are looked for only within five lines after the
                            ' opening tag; the value is taken with Mid(Ber(i), P1, P2 - P1), so
                            ' ZoekInX is relied on to leave the value bounds in P1 and P2.
                            Z1 = ZoekInX("<DatAanvTv>", TijdvakCorr, TijdvakCorr + 5)
                            ' Exit For leaves the loop over files, not just this Do loop, so later
                            ' files of the same period are not scanned and the next stage starts
                            ' right away.
                            If Z1 = 0 Then Exit For
                            Z2 = ZoekInX("<DatEindTv>", TijdvakCorr, TijdvakCorr + 5)
                            If Z2 = 0 Then Exit For
                            Fase = 1017
                            PerX = 99
                            ' Picks the first period whose LaTV range holds the block: its start
                            ' must not be before the LaTV start and its end not after the LaTV
                            ' end. With LaTV(2, 0) = 01-03 and LaTV(2, 1) = 31-03 and a block from
                            ' 01-03 to 31-03 both day counts are 0, so PerX = 2, shown as period
                            ' 3. Periods without two valid dates are skipped.
                            For Inr = 0 To 12
                                If IsDatum(LaTV(Inr, 0)) = True And IsDatum(LaTV(Inr, 1)) = True Then 'dit logt eruit in januari
                                    Lnr = ConvertToInt32(DateDiff("d", CDatum(LaTV(Inr, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                    If DateDiff("d", CDatum(LaTV(Inr, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                        Lnr = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Inr, 1), "00/00/0000")))
                                        If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Inr, 1), "00/00/0000")) >= 0 Then
                                            PerX = Inr
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            Fase = 1021
                            ' PerX keeps 99 when no period matched, so only a real match marks the
                            ' period; code 1 set here later also makes TvakBereikt true for that
                            ' period.
                            If PerX >= 0 And PerX < 99 Then
                                LTe = "Reeds eerder (in dit tijdvak) gecorrigeerd periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                                If (Not LaSerie) And (Not CumulatiefLA) Then LL.Items.Add(LTe)
                                TeKorrigerenTV(PerX) = 1
                            End If
                        End If
                        TA2 = TijdvakCorr + 1
                        Fase = 1027
                    Loop While TijdvakCorr > 0
                    Fase = 2001
                    ' Set only when the GebrSwPakket value of this file starts with the string
                    ' tested below; only then are the personnel numbers of the file checked
                    ' against the current employees.
                    Dim staatGebrSwitch As Boolean = False  'Paar aangiften bewaren voor mogelijke latere morgen voorhanden SWO00222
                    TA2 = 1
                    Dim gebrSwitchLoc As Integer = ZoekInX("<GebrSwPakket>", TA2, BerLaatste)
                    If gebrSwitchLoc > 0 Then
                        ' Only the first eight characters of the value are compared. A shorter
                        ' value does not match.
                        If Strings.Left(Mid(Ber(gebrSwitchLoc), P1, P2 - P1), 8) = "SWO00222" Then
                            staatGebrSwitch = True
                        End If
                    End If
                    ' Walks each PersNr line of the file, again moving one line past the last hit
                    ' each time.
                    If staatGebrSwitch Then
                        TA2 = 1
                        Dim findPersNr As Integer
                        Do
                            findPersNr = ZoekInX("<PersNr>", TA2, BerLaatste)
                            If findPersNr > 0 Then
                                Dim gbStr As String
                                Dim gbStr2 As String
                                Fase = 2011
                                gbStr = Mid(Ber(findPersNr), P1, P2 - P1)
                                gbStr2 = gbStr
                                ' Only the last four characters are compared, and as text: a value
                                ' ending in 0012 matches only an EmpDex entry that is exactly
                                ' "0012", so leading zeros matter here.
                                If gbStr2.Length > 4 Then
                                    gbStr2 = Strings.Right(gbStr2, 4)
                                End If
                                Fase = 2021
                                Dim staatDBwk As Boolean = False
                                For Lnr = 1 To EmpLaatste
                                    If EmpDex(Lnr) = gbStr2 Then
                                        staatDBwk = True
                                        Exit For
                                    End If
                                Next
                                If Not staatDBwk Then 'bij gebr switchen kan dit elkaar overlappen....
                                    Fase = 2031
                                    ' An employee missing from EmpDex gets a new withdrawal entry
                                    ' for the current declaration period AangifteTijdvak. Number
                                    ' and SofiNr are first set empty, so when they are not found
                                    ' nearby the entry keeps only the PersNr.
                                    IntrekTeller(AangifteTijdvak) += 1
                                    PerX = AangifteTijdvak
                                    IntrekN(PerX, IntrekTeller(PerX)) = ""
                                    IntrekS(PerX, IntrekTeller(PerX)) = ""
                                    IntrekP(PerX, IntrekTeller(PerX)) = gbStr
                                    ' NumIV and SofiNr are looked for five lines before and after
                                    ' the PersNr line, and without angle brackets, so the match
                                    ' relies on ZoekInX finding the text anywhere in a line.
                                    Dim SumIvX As Integer = ZoekInX("NumIV", findPersNr - 5, findPersNr + 5)
                                    If SumIvX > 0 Then IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(SumIvX), P1, P2 - P1)
                                    SumIvX = ZoekInX("SofiNr", findPersNr - 5, findPersNr + 5)
                                    If SumIvX > 0 Then IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(SumIvX), P1, P2 - P1)
                                End If
                            End If
                            TA2 = findPersNr + 1
                        Loop While findPersNr > 0
                    End If
                End If
            Next
            Fase = 1029
            ' Z1, TA2 and Ct are reset because the later stages start their searches from these
            ' shared values.
            Z1 = 0 'collectievenr.
            TA2 = 0 'collectievenr.
            Ct = 0
            Fase = 21
            ' XLHx keeps the file list in its original order; XLHs is rebuilt below for the main
            ' pass and restored from XLHx once that pass is done.
            For Inr = 1 To XLHlaatste
                XLHx(Inr) = XLHs(Inr)
            Next
            Fase = 23
            ' Clears XLHs(1) to XLHs(100), so XLHs must have at least 101 elements.
            For Inr = 1 To 100
                XLHs(Inr) = ""
            Next
            Fase = 25
            ' Keeps, per period, only the newest file. The walk starts at the last file and goes
            ' back; a file is kept when its period is not yet used, or when its code gives no
            ' period (-1). With files coded 01, 02, 41, 02 the fourth (period 2) and third (41
            ' gives period 1) are kept, and the second and first are skipped because periods 2 and
            ' 1 are taken.
            If XLHlaatste > 0 Then
                Lnr = 1
                Fase = 27
                XLHt(Lnr) = XLHx(XLHlaatste)
                ' Same code rules as before plus three extra values: 90 and 91 give period 0, 92
                ' gives period 1, and anything else gives -1.
                If Val(Mid(XLHx(XLHlaatste), 21, 2)) < 13 Then
                    Xlaatste = ConvertToInt32(Mid(XLHx(XLHlaatste), 21, 2))
                ElseIf Val(Mid(XLHx(XLHlaatste), 21, 2)) < 60 Then
                    Xlaatste = ConvertToInt32(Mid(XLHx(XLHlaatste), 21, 2)) - 40
                ElseIf Val(Mid(XLHx(XLHlaatste), 21, 2)) = 90 Then
                    Xlaatste = 0
                ElseIf Val(Mid(XLHx(XLHlaatste), 21, 2)) = 91 Then
                    Xlaatste = 0
                ElseIf Val(Mid(XLHx(XLHlaatste), 21, 2)) = 92 Then
                    Xlaatste = 1
                Else
                    Xlaatste = -1
                End If
                ' Only a real period is flagged; a file without a period is always kept and blocks
                ' nothing.
                If Xlaatste <> -1 Then TijdvakGebruikt(Xlaatste) = True

                If XLHlaatste > 1 Then
                    Fase = 29
                    For Lfnr = XLHlaatste - 1 To 1 Step -1
                        Xnr = Lfnr
                        If Val(Mid(XLHx(Xnr), 21, 2)) < 13 Then
                            Xlaatste = ConvertToInt32(Mid(XLHx(Xnr), 21, 2))
                        ElseIf Val(Mid(XLHx(Xnr), 21, 2)) < 60 Then
                            Xlaatste = ConvertToInt32(Mid(XLHx(Xnr), 21, 2)) - 40
                        ElseIf Val(Mid(XLHx(Xnr), 21, 2)) = 90 Then
                            Xlaatste = 0
                        ElseIf Val(Mid(XLHx(Xnr), 21, 2)) = 91 Then
                            Xlaatste = 0
                        ElseIf Val(Mid(XLHx(Xnr), 21, 2)) = 92 Then
                            Xlaatste = 1
                        Else
                            Xlaatste = -1
                        End If
                        If Xlaatste = -1 Then
                            Fase = 2912
                            Lnr += 1
                            XLHt(Lnr) = XLHx(Xnr)
                        ElseIf TijdvakGebruikt(Xlaatste) = False Then
                            Fase = 291
                            Lnr += 1
                            XLHt(Lnr) = XLHx(Xnr)
                            TijdvakGebruikt(Xlaatste) = True
                        End If
                    Next
                End If
                ' Lfnr becomes the number of files kept, newest first in XLHt; with no files at
                ' all it is 0 and the main pass does nothing.
                Lfnr = Lnr 'Lnr toevoer voor XLHs
            Else : Lfnr = 0
            End If
            Fase = 293
            Inr = 0 : Lnr = 0
            ' Reverses XLHt into XLHs, so the main pass reads the kept files from oldest to
            ' newest. In the example above XLHs becomes the third file, then the fourth.
            For Inr = Lfnr To 1 Step -1
                Lnr += 1
                XLHs(Lnr) = XLHt(Inr)
            Next
            Fase = 295
            Fase = 4 ' Alle verzonden LA's Leeswerk
            ' Main pass over each kept file: the file is read, checked for its type and payroll
            ' tax number, its period is found, and its income relations, collective totals,
            ' corrections and withdrawals are booked.
            For Fnr = 1 To Lfnr
                Xnr = Fnr
                FN = FreeFile()
                ErBnaam = Pad & WgNr & "\" & XLHs(Xnr)
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                LeesXML(ErBnaam, False)

                Fase = 5
                ' eerst even kijken of dit een jaaropgaaf bericht is
                Initieel = False
                ' A Jaarloonopgaaf marker in the first two lines marks the file to be skipped.
                Lnr = ZoekInX("Jaarloonopgaaf", 1, 2)
                If Lnr > 0 Then
                    Initieel = True
                End If
                ' eerst even kijken of dit een echte loonaangifte is
                Voorlopig = False
                ' A file without Loonaangifte in its first three lines is also skipped, with a
                ' message.
                Lnr = ZoekInX("Loonaangifte", 1, 3)
                If Lnr = 0 Then
                    Voorlopig = True
                End If

                Fase = 6
                ' A file without an LhNr element stops the whole pass, not just this file; the
                ' remaining files are not read.
                Lnr = ZoekInX("<LhNr>", 1, BerLaatste)
                If Lnr = 0 Then Exit For
                Oude = Mid(Ber(Lnr), P1, P2 - P1)
                ' The LhNr of the file must equal PuntenWeg(WG(12)); a file for another number is
                ' skipped, and this check comes before the two type checks.
                If Not Oude = PuntenWeg(WG(12)) Then 'Geen aangifte van deze belastingdienst nummer
                    If Not LaSerie Then
                        LTe = "ONJUIST LBNR. " & Ber(Lnr) & " WORDT OVERGESLAGEN."
                        LL.Items.Add(LTe)
                    End If
                ElseIf Initieel Then
                    If Not LaSerie Then
                        LTe = "Jaarloonopgaaf WORDT OVERGESLAGEN."
                        LL.Items.Add(LTe)
                    End If
                ElseIf Voorlopig Then
                    If Not LaSerie Then
                        LTe = "Ramp: Geen loonaangifte in xml bestand."
                        LL.Items.Add(LTe)
                    End If
                Else
                    ' The period declaration must have both an opening and a closing tag; TA1 and
                    ' TA2 then bound every search for this file's own data.
                    TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                    TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
                    If TA1 = 0 Or TA2 = 0 Then
                        If (Not LaSerie) And (Not CumulatiefLA) Then
                            LTe = "GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN."
                            LL.Items.Add(LTe)
                        End If
                    Else
                        Fase = 8
                        Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                        If Z1 = 0 Then Exit For
                        Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                        If Z2 = 0 Then Exit For
                        ' Same period match as in the first pass, but within the TijdvakAangifte
                        ' element. If no period fits, FataalFout is set and the pass stops, so
                        ' later files are not read at all.
                        PerX = 99
                        Fase = 9
                        For Inr = 0 To 12
                            Fase = 901
                            If IsDatum(LaTV(Inr, 0)) = True And IsDatum(LaTV(Inr, 1)) = True Then 'dit logt eruit in januari
                                Lnr = ConvertToInt32(DateDiff("d", CDatum(LaTV(Inr, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                Fase = 902
                                If DateDiff("d", CDatum(LaTV(Inr, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                    Fase = 903
                                    Lnr = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Inr, 1), "00/00/0000")))
                                    Fase = 904
                                    If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Inr, 1), "00/00/0000")) >= 0 Then
                                        Fase = 905
                                        PerX = Inr
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        Fase = 97
                        If PerX = 99 Then
                            LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                            If Not LaSerie Then LL.Items.Add(LTe)
                            FataalFout = True
                            Exit For
                        End If
                        Fase = 99
                        LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                        If Not LaSerie Then LL.Items.Add(LTe)
                        Fase = 10
                        ' Only files of periods before AangifteTijdvak have their content booked;
                        ' a file of the current period or later is only logged.
                        If PerX < AangifteTijdvak Then 'Geen correcties laten zien op Voorlopige aangiften
                            '======================================================================
                            '========================= Collectieve aangifte =======================
                            '======================================================================
                            Z1 = ZoekInX("<CollectieveAangifte>", Z2, TA2)
                            If Z1 > 0 Then
                                Z2 = ZoekInX("</CollectieveAangifte>", Z1, TA2)
                                If Z2 > 0 Then
                                    Fase = 12
                                    ' EindhTellen gets the block bounds and the period, so it
                                    ' works on the lines of this block only.
                                    EindhTellen(Z1, Z2, PerX)
                                    ' Cumulative mode adds the block's TotTeBet to the period
                                    ' total and to the diagonal of BetaaldPP, and TotGen to
                                    ' ATotGen, so several files of one period add up.
                                    If CumulatiefLA Then 'tijdvak geheel saldo opteller
                                        Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
                                        If Not Z3 = 0 Then
                                            ATotTeBet(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                            BetaaldPP(PerX, PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If
                                        Z3 = ZoekInX("<TotGen>", Z1, Z2)
                                        If Not Z3 = 0 Then
                                            ATotGen(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If
                                        ' Walks each SaldoCorrectiesVoorgaandTijdvak block in the
                                        ' collective part. Co2 moves to each closing tag, and the
                                        ' loop ends when an opening or closing tag is missing.
                                        Co2 = Z1
                                        Do
                                            Co1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", Co2, Z2)
                                            Co2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", Co1, Z2)
                                            If (Co1 <> 0 And Co2 <> 0) Then
                                                Z3 = ZoekInX("<Saldo>", Co1, Co2)
                                                If Z3 <> 0 Then
                                                    Acorr(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                    Dim Pnr1, Pnr2 As Integer
                                                    ' P1 and P2 are saved because the two date searches
                                                    ' just below move them; the saved bounds are used to
                                                    ' reread the Saldo value when it is booked.
                                                    Pnr1 = P1 : Pnr2 = P2
                                                    Dim xIn1 As Integer
                                                    Fase = 228
                                                    Dim DatAanvTv = ZoekInX("<DatAanvTv>", Co1, Co2)
                                                    Dim DatEindTv = ZoekInX("<DatEindTv>", Co1, Co2)
                                                    Dim PerNaar As Integer = 99
                                                    Fase = 229
                                                    ' Same period match as above, but with IsDate and
                                                    ' DateDiff on the raw strings instead of IsDatum and
                                                    ' CDatum. The Saldo is booked in BetaaldPP under the
                                                    ' file's period as row and the matched period as
                                                    ' column.
                                                    For xIn1 = 0 To 12
                                                        Fase = 901
                                                        If IsDate(LaTV(xIn1, 0)) = True And IsDate(LaTV(xIn1, 1)) = True Then 'dit logt eruit in januari
                                                            Fase = 902
                                                            If DateDiff("d", LaTV(xIn1, 0), Mid(Ber(DatAanvTv), P1, P2 - P1)) >= 0 Then
                                                                Fase = 903
                                                                Fase = 904
                                                                If DateDiff("d", Mid(Ber(DatEindTv), P1, P2 - P1), LaTV(xIn1, 1)) >= 0 Then
                                                                    Fase = 905
                                                                    PerNaar = xIn1
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    Next xIn1
                                                    BetaaldPP(PerX, PerNaar) += Val(Mid(Ber(Z3), Pnr1, Pnr2 - Pnr1))
                                                End If
                                            End If
                                        Loop While (Co1 <> 0 And Co2 <> 0)
                                    End If
                                End If
                            End If
                            Fase = 20
                            ' Walks each InkomstenverhoudingInitieel block up to TA2; Z2 moves to
                            ' the closing tag each time, and the loop ends when no opening tag is
                            ' left. When no collective block was found, the search starts at the
                            ' DatEindTv line.
                            Do
                                '==========================================================================================
                                '================================= Inkomstenverhouding HIER      ==========================
                                '==========================================================================================
                                Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                                If Z1 > 0 Then
                                    Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                                    If Z2 > 0 Then
                                        Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                        If Z3 > 0 Then
                                            Fase = 2001
                                            ' Blocks with an LbTab value of 940 are matched to an
                                            ' employee by PersNr alone; all other blocks are
                                            ' matched by SofiNr below.
                                            If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                If Z3 > 0 Then
                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                    ' The last four characters of the PersNr give the
                                                    ' employee number: a value ending in 0037 gives EmpX
                                                    ' 37. A non-numeric ending makes the conversion
                                                    ' throw and ends the routine.
                                                    Oude = Strings.Right(Oude, 4)
                                                    EmpX = ConvertToInt32(Oude)
                                                    EmpsDone(EmpX) = True
                                                    Histtellen() 'Toevoeging  10/18/'16
                                                    Fase = 321
                                                    Dim staatBuiten As Integer = 0
                                                    ' Here the match is numeric through Val, so 37
                                                    ' matches an EmpDex entry "0037". A number that is
                                                    ' not in EmpDex adds one withdrawal for this period
                                                    ' through IntrekRubs.
                                                    For Lnr = 1 To EmpLaatste
                                                        If Val(EmpDex(Lnr)) = EmpX Then
                                                            staatBuiten = 1
                                                        End If
                                                    Next
                                                    If staatBuiten = 0 Then
                                                        IntrekTeller(PerX) += 1
                                                        IntrekRubs()
                                                    End If
                                                Else
                                                    ' Without a PersNr the block is booked under the
                                                    ' placeholder employee 9998 and counted as a
                                                    ' withdrawal.
                                                    EmpX = 9998 'Geen werknemer maar toch in teksten voorkomen....
                                                    Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                    If Not LaSerie Then LL.Items.Add(Oude)
                                                    Histtellen() 'Toevoeging  10/18/'16
                                                    Fase = 323
                                                    IntrekTeller(PerX) += 1
                                                    IntrekRubs()
                                                End If
                                            Else
                                                Fase = 2011
                                                Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                ZoekSofi = Ber(Z3)
                                                If Z3 > 0 Then  'We hebben de collectieve aangifte gevonden en in die aangifte ook de sofi gevonden bij de werknemer
                                                    EmpX = 0 : EmpY = 0 : EmpZ = 0
                                                    ' First search: a SofiDex entry padded to nine
                                                    ' characters must equal the SofiNr value, and the
                                                    ' last four characters of the PersNr found between
                                                    ' the block start and the SofiNr line must equal
                                                    ' that entry's index. A nine-character entry
                                                    ' compares exactly; a shorter one is padded with
                                                    ' spaces and matches only a value padded the same
                                                    ' way.
                                                    For Lnr = 1 To 9999
                                                        'Als een Wgnummer meerdere keren is ingevuld gaan we uit dat datum uit dienst niet is ingevuld door deze meerdere keren sofinummer aan te treffen
                                                        If Strings.Left(SofiDex(Lnr) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                            Dim PzX = ZoekInX("<PersNr>", Z1, Z3)
                                                            Oude = Mid(Ber(PzX), P1, P2 - P1)
                                                            If Val(Strings.Right(Oude, 4)) = Val(Lnr) Then 'We kijken of de PGB toegevoegde sofinummer bij de juiste medewerker hoort
                                                                EmpX = Lnr
                                                                LL.Items.Add("Gevonden Sofi en PersNr: " & SofiDex(Lnr))
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next

                                                    ' When no entry matched together with its PersNr, up
                                                    ' to three entries with this SofiNr are collected in
                                                    ' EmpX, EmpY and EmpZ, and the search stops at the
                                                    ' third.
                                                    If EmpX = 0 Then
                                                        For Lnr = 1 To 9999
                                                            If Strings.Left(SofiDex(Lnr) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                If EmpX = 0 Then
                                                                    EmpX = Lnr
                                                                ElseIf EmpY = 0 Then
                                                                    EmpY = Lnr
                                                                Else
                                                                    EmpZ = Lnr
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                    ' An unknown SofiNr always counts as a withdrawal
                                                    ' for this period. If the PersNr has EM at positions
                                                    ' 4 and 5, its last four digits give the employee
                                                    ' (ending in 0012 gives 12); otherwise 9998 is used.
                                                    If EmpX = 0 Then
                                                        Oude = "BSN " & Mid(Ber(Z3), P1, P2 - P1)
                                                        Oude = Oude & " niet gevonden bij huidige werknemers."
                                                        If Not LaSerie Then LL.Items.Add(Oude)
                                                        IntrekTeller(PerX) += 1
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                            If Mid(Oude, 4, 2) = "EM" Then
                                                                EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                Oude = "Gevonden PersNr = " & Oude
                                                                If Not LaSerie Then LL.Items.Add(Oude)
                                                                Histtellen() 'Toevoeging  10/18/'16
                                                                Fase = 325
                                                            Else
                                                                EmpX = 9998 'Geen werknemer maar toch in teksten voorkomen....
                                                                Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                                If Not LaSerie Then LL.Items.Add(Oude)
                                                                Histtellen() 'Toevoeging  10/18/'16
                                                                Fase = 363
                                                            End If
                                                        End If
                                                        IntrekRubs()
                                                    Else
                                                        Fase = 2015
                                                        ' When the SofiNr occurs more than once, the
                                                        ' duplicate whose SofiDex ends like the PersNr is
                                                        ' chosen. EmpZ is tested before EmpY, so if both
                                                        ' fit, EmpY wins; if neither fits, EmpX keeps the
                                                        ' first match.
                                                        If EmpZ > 0 Then
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                    EmpX = EmpZ
                                                                End If
                                                            End If
                                                        End If
                                                        If EmpY > 0 Then
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                    EmpX = EmpY
                                                                End If
                                                            End If
                                                        End If
                                                        Fase = 2016
                                                        ' A PersNr with EM at positions 4 and 5 has the last
                                                        ' word: if its number differs from EmpX, the
                                                        ' employee is switched to it and one withdrawal is
                                                        ' counted for the period.
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                'opgegeven sofinr klopt met opgegeven persnr
                                                                Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                If Not Val(Oude) = Val(EmpX) Then
                                                                    LTe = "BSN " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                    If Not LaSerie Then LL.Items.Add(LTe)
                                                                    EmpX = ConvertToInt32(Oude)
                                                                    IntrekTeller(PerX) += 1
                                                                    IntrekRubs()
                                                                End If
                                                            End If
                                                        End If
                                                        Fase = 2017
                                                        If Val(Lnr) = 295 Then
                                                            Fase = 123
                                                        End If
                                                        Fase = 20171 : ErBnaam = EmpX.ToString
                                                        ' An employee whose start date lies after the period
                                                        ' end has no place in that period. If any of the
                                                        ' five current amounts for that period is not zero,
                                                        ' the user is asked to stop: Yes closes the form and
                                                        ' End ends the whole program at once; otherwise one
                                                        ' withdrawal is counted.
                                                        If IsDate(DIDEmp(EmpX)) Then
                                                            If CDatum(DIDEmp(EmpX), "00/00/0000") > CDatum(LaTV(PerX, 1), "00/00/0000") Then
                                                                If LnLbPh(1, EmpX, PerX) + LnSV(1, EmpX, PerX) + Reisk(1, EmpX, PerX) + LnTabBB(1, EmpX, PerX) + AantVerlU(1, EmpX, PerX) <> 0 Then
                                                                    Fase = 20172
                                                                    MessBody = "Werknemer " & EmpX.ToString & " is in tijdvak " & (PerX + 1).ToString & " niet in dienst maar er is wel iets aangegeven. "
                                                                    MessBody += ChrW(13)
                                                                    MessBody += "Advies is stoppen met de aangifte en datum in dienst of boeking aanpassen."
                                                                    MessBody += ChrW(13)
                                                                    MessBody += "Wilt u stoppen?"
                                                                    MessKop = "Let op: Niet in dienst"
                                                                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                                                    If Antw = DialogResult.Yes Then
                                                                        Me.Close()
                                                                        End
                                                                    End If
                                                                Else
                                                                    Fase = 20173
                                                                    LTe = "Werknemer " & EmpX.ToString & " Datum in dienst NA per " & (PerX + 1).ToString & " maar in die periode wel aangegeven: Intrekken. "
                                                                    If Not LaSerie Then LL.Items.Add(LTe)
                                                                    IntrekTeller(PerX) += 1
                                                                    IntrekRubs()
                                                                End If
                                                            End If
                                                        End If
                                                        Fase = 20174 : ErBnaam = EmpX.ToString
                                                        ' An employee who left before the period start and
                                                        ' has all five current amounts at zero for that
                                                        ' period gets one withdrawal counted.
                                                        If IsDate(DUDEmp(EmpX)) Then
                                                            If CDatum(DUDEmp(EmpX), "00/00/0000") < CDatum(LaTV(PerX, 0), "00/00/0000") Then
                                                                If LnLbPh(1, EmpX, PerX) + LnSV(1, EmpX, PerX) + Reisk(1, EmpX, PerX) + LnTabBB(1, EmpX, PerX) + AantVerlU(1, EmpX, PerX) = 0 Then
                                                                    Fase = 20175
                                                                    LTe = "Werknemer " & EmpX.ToString & " Datum uit dienst VOOR per " & (PerX + 1).ToString & " maar in die periode wel aangegeven: Intrekken. "
                                                                    If Not LaSerie Then LL.Items.Add(LTe)
                                                                    IntrekTeller(PerX) += 1
                                                                    IntrekRubs()
                                                                End If
                                                            End If
                                                        End If
                                                        Fase = 2019
                                                        ' Outside cumulative mode the declared NumIV is
                                                        ' compared with characters 18 to 21 of the
                                                        ' employee's DivCod for that period; the length
                                                        ' check keeps Substring from throwing. With "0002"
                                                        ' stored there and 1 declared, 2 is not 1, so one
                                                        ' withdrawal is counted.
                                                        If Not CumulatiefLA Then
                                                            Z3 = ZoekInX("<NumIV>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                Dim aantal As String = Mid(Ber(Z3), P1, P2 - P1)
                                                                If Not DivCod(1, EmpX, PerX) = Nothing Then
                                                                    If DivCod(1, EmpX, PerX).Length >= 21 Then
                                                                        If Val(aantal) <> Val(DivCod(1, EmpX, PerX).Substring(17, 4)) Then
                                                                            Oude = ""
                                                                            LTe = "Emp " & EmpX.ToString & " NumIV is " & DivCod(1, EmpX, PerX).Substring(17, 4) & ". Aangegeven is " & aantal
                                                                            If Not LaSerie Then LL.Items.Add(LTe)
                                                                            IntrekTeller(PerX) += 1
                                                                            IntrekRubs()
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                        Fase = 2022
                                                        ' The employee is marked as done, which the
                                                        ' cumulative year totals further on use to choose
                                                        ' whom to include.
                                                        EmpsDone(EmpX) = True
                                                        LTe = ZoekSofi & " = " & SofiDex(EmpX) & " = " & Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                        Fase = 22
                                                        Histtellen()
                                                        Fase = 371
                                                    End If
                                                Else
                                                    ' Without a SofiNr one withdrawal is counted first.
                                                    ' It is taken back when an EM PersNr identifies the
                                                    ' employee, kept with a 9998 booking when the PersNr
                                                    ' has no EM, and also kept when no PersNr is found.
                                                    IntrekTeller(PerX) += 1
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                        If Mid(Oude, 4, 2) = "EM" Then
                                                            EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                            Oude = "Gevonden PersNr = " & Oude
                                                            If Not LaSerie Then LL.Items.Add(Oude)
                                                            EmpsDone(EmpX) = True
                                                            IntrekTeller(PerX) = IntrekTeller(PerX) - 1
                                                            Histtellen()
                                                            Fase = 376
                                                        Else
                                                            EmpX = 9998 'Geen werknemer maar toch in teksten voorkomen....
                                                            Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                            If Not LaSerie Then LL.Items.Add(Oude)
                                                            Histtellen() 'Toevoeging  10/18/'16
                                                            Fase = 381
                                                            IntrekRubs()
                                                            Fase = 382
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Loop Until Z1 = 0
                        End If
                        LL.SelectedIndex = LL.Items.Count - 1
                    End If
                    ' Correction blocks are only read from files of earlier periods.
                    If PerX < AangifteTijdvak Then ' ENKEL BIJ CORRECTIES!!!!
                        Fase = 30
                        CorrX = 0
                        Fase = 32
                        ' Counts the TijdvakCorrectie elements after TA2. The loop ends with Z1 =
                        ' 0, so TA2 becomes 1 and the blocks are then searched again from the
                        ' first line of the file.
                        Do
                            Z1 = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                            If Z1 > 0 Then CorrX += 1
                            TA2 = Z1 + 1
                        Loop While Z1 > 0
                        Fase = 34
                        Co2 = TA2
                        ' Ct holds the number of the block in progress, so the shared value shows
                        ' which correction was being read.
                        For Cnr = 1 To CorrX
                            Ct = Cnr
                            Co1 = ZoekInX("<TijdvakCorrectie>", Co2, BerLaatste)
                            Co2 = ZoekInX("</TijdvakCorrectie>", Co1, BerLaatste)
                            ' A block without both tags is logged and skipped, and the next block
                            ' is tried.
                            If Co1 = 0 Or Co2 = 0 Then
                                Fase = 36
                                LTe = "Geen element TijdvakCorrectie gevonden."
                                If Not LaSerie Then LL.Items.Add(LTe)
                            Else 'elke correcte correctie loopen we
                                Fase = 38
                                If (Not LaSerie) And (Not CumulatiefLA) Then
                                    LTe = "Begin Tijdvakcorrectie op " & IntegerToString(Co1)
                                    LL.Items.Add(LTe)
                                    LTe = "Eind Tijdvakcorrectie op " & IntegerToString(Co2)
                                    LL.Items.Add(LTe)
                                End If
                                Fase = 40
                                ' Missing dates end the loop over correction blocks for this file,
                                ' and the pass goes on to the next file.
                                Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                If Z1 = 0 Then Exit For
                                Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                                If Z2 = 0 Then Exit For
                                PerX = 99
                                Fase = 42
                                ' PerX is reused for the period of the correction block, so
                                ' everything booked in this block, including the withdrawal lists,
                                ' goes to that corrected period and not to the file's own period.
                                For Inr = 0 To 12
                                    If IsDatum(LaTV(Inr, 0)) = True And IsDatum(LaTV(Inr, 1)) = True Then 'dit logt eruit in januari
                                        Lnr = ConvertToInt32(DateDiff("d", CDatum(LaTV(Inr, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                        If DateDiff("d", CDatum(LaTV(Inr, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                            Lnr = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Inr, 1), "00/00/0000")))
                                            If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Inr, 1), "00/00/0000")) >= 0 Then
                                                PerX = Inr
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                                Fase = 44
                                If PerX = 99 Then
                                    LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                    FataalFout = True
                                    Exit For
                                End If
                                Fase = 46
                                LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                                If (Not LaSerie) And (Not CumulatiefLA) Then LL.Items.Add(LTe)
                                Fase = 48
                                ' Walks every element whose tag starts with Inkomstenverhouding
                                ' after the block's DatEindTv line, up to the block end; both the
                                ' opening and closing searches use the prefix, so the element kind
                                ' is read from the closing line.
                                Do
                                    Fase = 481
                                    Z1 = ZoekInX("<Inkomstenverhouding", Z2, Co2)
                                    If Z1 > 0 Then
                                        Fase = 482
                                        Z2 = ZoekInX("</Inkomstenverhouding", Z1, Co2)
                                        ' A closing line containing "intrekking", in any letter
                                        ' case, marks a withdrawal element; it is skipped here and
                                        ' handled by the withdrawal loop further down.
                                        If InStr(Ber(Z2), "intrekking", CompareMethod.Text) > 0 Then
                                            Fase = 1234
                                        Else
                                            Fase = 483
                                            If Z2 > 0 Then
                                                Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                                Fase = 484 : ErBnaam = Z3.ToString ' Bug opsporen!
                                                If Z3 > 0 Then
                                                    If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                        Fase = 485
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                            ' For LbTab 940 the employee number is taken from
                                                            ' characters 6 to 9 of the PersNr and compared
                                                            ' numerically with EmpDex; without a match the block
                                                            ' books nothing.
                                                            Oude = Mid(Oude, 6, 4)
                                                            For Lnr = 1 To EmpLaatste
                                                                If Val(EmpDex(Lnr)) = Val(Oude) Then
                                                                    EmpX = ConvertToInt32(EmpDex(Lnr))
                                                                    EmpsDone(EmpX) = True
                                                                    If Not LaSerie Then
                                                                        LTe = "Anoniem " & EmpDex(Lnr)
                                                                        LL.Items.Add(LTe)
                                                                    End If
                                                                    Fase = 22
                                                                    ' HistTelCorr is true only during Histtellen calls
                                                                    ' made for correction blocks and is reset right
                                                                    ' after, so any other call of Histtellen sees it
                                                                    ' false.
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    Fase = 319
                                                                    HistTelCorr = False
                                                                    Exit For
                                                                End If
                                                            Next
                                                        Else
                                                            EmpX = 9998 'Geen werknemer maar toch in teksten voorkomen....
                                                            Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                            If Not LaSerie Then LL.Items.Add(Oude)
                                                            HistTelCorr = True
                                                            Histtellen() 'Toevoeging  10/18/'16
                                                            Fase = 318
                                                            HistTelCorr = False
                                                        End If
                                                    Else
                                                        Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                        ZoekSofi = Ber(Z3)
                                                        Fase = 50
                                                        If Z3 > 0 Then
                                                            LTe = IntegerToString(Z3) & " <SofiNr> In correctiedeel "
                                                            If (Not LaSerie) And (Not CumulatiefLA) Then
                                                                LL.Items.Add(LTe)
                                                                LL.Items.Add(Mid(Ber(Z3), P1, P2 - P1))
                                                            End If
                                                            ' Same SofiNr search as for the initial part,
                                                            ' without the first search that also checks the
                                                            ' PersNr: up to three matches are collected.
                                                            EmpX = 0 : EmpY = 0 : EmpZ = 0
                                                            For Lnr = 1 To 9999
                                                                If Strings.Left(SofiDex(Lnr) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                    If EmpX = 0 Then
                                                                        EmpX = Lnr
                                                                    ElseIf EmpY = 0 Then
                                                                        EmpY = Lnr
                                                                    Else
                                                                        EmpZ = Lnr
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            ' An unknown SofiNr in a correction counts as one
                                                            ' withdrawal for the corrected period, and the
                                                            ' PersNr or the 9998 placeholder decides the
                                                            ' employee.
                                                            If EmpX = 0 Then
                                                                Oude = "UIt Correctiedeel: Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                                Oude = Oude & " niet gevonden bij huidige werknemers."
                                                                If Not LaSerie Then LL.Items.Add(Oude)
                                                                IntrekTeller(PerX) += 1
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 Then
                                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                    If Mid(Oude, 4, 2) = "EM" Then
                                                                        EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                        Oude = "Gevonden PersNr = " & Oude
                                                                        If Not LaSerie Then LL.Items.Add(Oude)
                                                                        HistTelCorr = True
                                                                        Histtellen()
                                                                        Fase = 333
                                                                        HistTelCorr = False
                                                                    Else
                                                                        EmpX = 9998 'Geen werknemer maar toch in teksten voorkomen....
                                                                        If Not LaSerie Then
                                                                            Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                                            LL.Items.Add(Oude)
                                                                        End If
                                                                        HistTelCorr = True
                                                                        Histtellen() 'Toevoeging  10/18/'16
                                                                        Fase = 334
                                                                        HistTelCorr = False
                                                                    End If
                                                                End If
                                                                IntrekRubs()
                                                            Else
                                                                ' Duplicate SofiNr values are resolved as before:
                                                                ' EmpZ is tested first and then EmpY, so EmpY wins
                                                                ' when both fit.
                                                                If EmpZ > 0 Then
                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                    If Z3 > 0 Then
                                                                        If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                            EmpX = EmpZ
                                                                        End If
                                                                    End If
                                                                End If
                                                                If EmpY > 0 Then
                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                    If Z3 > 0 Then
                                                                        If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                            EmpX = EmpY
                                                                        End If
                                                                    End If
                                                                End If
                                                                ' An EM PersNr that names another employee switches
                                                                ' EmpX and counts one withdrawal. When it names the
                                                                ' same employee, a start date after the period end
                                                                ' also counts one withdrawal.
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 Then
                                                                    If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                        Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                        If Not Val(Oude) = EmpX Then
                                                                            If (Not LaSerie) And (Not CumulatiefLA) Then
                                                                                LTe = "BSN " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                                LL.Items.Add(LTe)
                                                                            End If
                                                                            EmpX = ConvertToInt32(Oude)
                                                                            IntrekTeller(PerX) += 1
                                                                            IntrekRubs()
                                                                        Else
                                                                            If CDatum(DIDEmp(EmpX), "00/00/0000") > CDatum(LaTV(PerX, 1), "00/00/0000") Then
                                                                                If (Not LaSerie) And (Not CumulatiefLA) Then
                                                                                    LTe = "Emp " & EmpX.ToString & " wel in aangifte per " & (PerX + 1).ToString & " maar niet in dienst: wordt ingetrokken."
                                                                                    LL.Items.Add(LTe)
                                                                                End If
                                                                                IntrekTeller(PerX) += 1
                                                                                IntrekRubs()
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                                Fase = 52
                                                                If (Not LaSerie) And (Not CumulatiefLA) Then
                                                                    LTe = ZoekSofi & " = " & SofiDex(EmpX) & Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                                    LL.Items.Add(LTe)
                                                                End If
                                                                Fase = 54
                                                                ' After all checks the figures of the correction
                                                                ' block are booked for EmpX through Histtellen, with
                                                                ' HistTelCorr raised during the call.
                                                                HistTelCorr = True
                                                                Histtellen()
                                                                Fase = 3231
                                                                EmpsDone(EmpX) = True
                                                                HistTelCorr = False
                                                            End If
                                                        Else
                                                            ' Without a SofiNr the employee comes from
                                                            ' characters 6 to 9 of the PersNr compared with
                                                            ' EmpDex, as for LbTab 940; without a match nothing
                                                            ' is booked.
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                Oude = Mid(Oude, 6, 4)
                                                                For Lnr = 1 To EmpLaatste
                                                                    If Val(EmpDex(Lnr)) = Val(Oude) Then
                                                                        EmpX = ConvertToInt32(EmpDex(Lnr))
                                                                        EmpsDone(EmpX) = True
                                                                        If Not LaSerie Then
                                                                            LTe = "Anoniem " & EmpDex(Lnr)
                                                                            LL.Items.Add(LTe)
                                                                        End If
                                                                        Fase = 22
                                                                        HistTelCorr = True
                                                                        Histtellen()
                                                                        Fase = 324
                                                                        HistTelCorr = False
                                                                        Exit For
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Scrolls the list to its newest line after each element, so
                                    ' the last message stays in view while files are read.
                                    LL.SelectedIndex = LL.Items.Count - 1
                                Loop Until Z1 = 0
                                Fase = 60
                                ' The collective part of the correction is searched within the
                                ' whole block from Co1 to Co2, and EindhTellen books it under the
                                ' corrected period; a missing closing tag is only logged.
                                Z1 = ZoekInX("<CollectieveAangifte>", Co1, Co2)
                                If Z1 > 0 Then
                                    Z2 = ZoekInX("</CollectieveAangifte>", Co1, Co2)
                                    If Z2 > 0 Then
                                        Fase = 62
                                        EindhTellen(Z1, Z2, PerX)
                                    Else
                                        LTe = "NIET AANWEZIG SECTIE /COLLECTIEVE AANGIFTE. BEL RENVOFEN."
                                        If Not LaSerie Then LL.Items.Add(LTe)
                                    End If
                                End If
                                '==========================================================================================
                                '================================= Inkomstenverhouding Intrekking              ======================
                                '==========================================================================================
                                Fase = 704
                                ' Z1 is set to 1 only to enter the loop; Z2 starts at the block
                                ' start and then moves to each closing tag, so every
                                ' InkomstenverhoudingIntrekking element of the block is read once.
                                Z1 = 1
                                Z2 = Co1

                                Do While Z1 > 0
                                    J1 = Z2
                                    Fase = 706 : ErBnaam = J1.ToString & "    " & Co2.ToString
                                    Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", J1, Co2)
                                    If Z1 > 0 Then
                                        Fase = 708 : ErBnaam = J1.ToString & "    " & Co2.ToString
                                        Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)
                                        If Z2 > 0 Then
                                            Fase = 74
                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                            If Not Z3 = 0 Then
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                ' Removes every queued withdrawal entry of this
                                                ' period with the same PersNr. Each match shifts the
                                                ' later entries down one place and the scan
                                                ' restarts, until a full scan finds none. With [A,
                                                ' B, A] and count 3, removing A gives [B, A] and
                                                ' then [B]. The shift reads index count + 1, so the
                                                ' arrays need one spare slot beyond the count.
                                                Do
                                                    Fout = 0
                                                    For Inr = 1 To IntrekTeller(PerX)
                                                        If Oude = IntrekP(PerX, Inr) Then
                                                            For Lnr = Inr To IntrekTeller(PerX)
                                                                IntrekP(PerX, Lnr) = IntrekP(PerX, Lnr + 1)
                                                                IntrekS(PerX, Lnr) = IntrekS(PerX, Lnr + 1)
                                                                IntrekN(PerX, Lnr) = IntrekN(PerX, Lnr + 1)
                                                            Next
                                                            IntrekTeller(PerX) -= 1
                                                            Fout = 1 : Exit For
                                                        End If
                                                    Next
                                                Loop Until Fout = 0
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                If Mid(Oude, 4, 2) = "EM" Then
                                                    Lnr = 0
                                                    ' The last five characters of the PersNr are
                                                    ' searched between the block start and the
                                                    ' withdrawal element. When they occur there, the
                                                    ' employee also appears earlier in the same
                                                    ' correction and nothing is counted; otherwise
                                                    ' IntrekTellen books the withdrawal for the period.
                                                    Lnr = ZoekInX(Strings.Right(Oude, 5), Co1, Z1)
                                                    EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                    Oude = "Gevonden PersNr = " & Oude
                                                    If Not LaSerie Then LL.Items.Add(Oude)
                                                    If Lnr > 0 And Lnr <= Z3 Then
                                                    Else
                                                        IntrekTellen(PerX)
                                                    End If
                                                Else
                                                    ' A PersNr without EM goes to the placeholder 9998
                                                    ' and is always booked through IntrekTellen.
                                                    EmpX = 9998 'Geen werknemer maar toch in teksten voorkomen....
                                                    Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                    If Not LaSerie Then LL.Items.Add(Oude)
                                                    IntrekTellen(PerX)
                                                End If
                                            End If
                                        End If
                                    End If
                                Loop
                            End If
                        Next
                    End If
                End If
            Next
            LL.SelectedIndex = LL.Items.Count - 1

            ' Puts the original file list back in XLHs, so code after this routine sees the list
            ' it gave in, not the reduced list of newest files.
            For Lnr = 1 To XLHlaatste
                XLHs(Lnr) = XLHx(Lnr)
            Next

            'Tellen van de uren,loon en dergelijke
            '########################################################################################################################
            'Totalen bouwen collectief en per werknemer
            Fase = 709
            If PB1.Value < PB1.Maximum Then PB1.Value += 1
            Fase = 72
            ' Adds every employee's figures from 1 to 9999 into index 0 for layer 0 and all
            ' thirteen periods. It adds onto what index 0 already holds, so those totals must
            ' start at zero for the sum to be a plain total.
            For Lnr = 1 To 9999
                For Mnr = 0 To 12
                    AantVerlU(0, 0, Mnr) = AantVerlU(0, 0, Mnr) + AantVerlU(0, Lnr, Mnr)
                    BedrRntKstvPersl(0, 0, Mnr) = BedrRntKstvPersl(0, 0, Mnr) + BedrRntKstvPersl(0, Lnr, Mnr)
                    BijdrZvw(0, 0, Mnr) = BijdrZvw(0, 0, Mnr) + BijdrZvw(0, Lnr, Mnr)
                    CtrctLn(0, 0, Mnr) = CtrctLn(0, 0, Mnr) + CtrctLn(0, Lnr, Mnr)
                    IngLbPh(0, 0, Mnr) = IngLbPh(0, 0, Mnr) + IngLbPh(0, Lnr, Mnr)
                    LnInGld(0, 0, Mnr) = LnInGld(0, 0, Mnr) + LnInGld(0, Lnr, Mnr)
                    LnLbPh(0, 0, Mnr) = LnLbPh(0, 0, Mnr) + LnLbPh(0, Lnr, Mnr)
                    LnOwrk(0, 0, Mnr) = LnOwrk(0, 0, Mnr) + LnOwrk(0, Lnr, Mnr)
                    LnSV(0, 0, Mnr) = LnSV(0, 0, Mnr) + LnSV(0, Lnr, Mnr)
                    LnTabBB(0, 0, Mnr) = LnTabBB(0, 0, Mnr) + LnTabBB(0, Lnr, Mnr)
                    OpbAvwb(0, 0, Mnr) += OpbAvwb(0, Lnr, Mnr)
                    OpgRchtVakbsl(0, 0, Mnr) = OpgRchtVakbsl(0, 0, Mnr) + OpgRchtVakbsl(0, Lnr, Mnr)
                    OpnAvwb(0, 0, Mnr) += OpnAvwb(0, Lnr, Mnr)
                    OpslWko(0, 0, Mnr) += OpslWko(0, Lnr, Mnr)
                    PrAofHg(0, 0, Mnr) += PrAofHg(0, Lnr, Mnr)
                    PrAofLg(0, 0, Mnr) += PrAofLg(0, Lnr, Mnr)
                    PrAofUit(0, 0, Mnr) += PrAofUit(0, Lnr, Mnr)
                    PrAwfHg(0, 0, Mnr) = PrAwfHg(0, 0, Mnr) + PrAwfHg(0, Lnr, Mnr)
                    PrAWfHz(0, 0, Mnr) = PrAWfHz(0, 0, Mnr) + PrAWfHz(0, Lnr, Mnr)
                    PrAwfLg(0, 0, Mnr) = PrAwfLg(0, 0, Mnr) + PrAwfLg(0, Lnr, Mnr)
                    PrAwfUit(0, 0, Mnr) = PrAwfUit(0, 0, Mnr) + PrAwfUit(0, Lnr, Mnr)
                    PrGebrAut(0, 0, Mnr) = PrGebrAut(0, 0, Mnr) + PrGebrAut(0, Lnr, Mnr)
                    PrUFO(0, 0, Mnr) = PrUFO(0, 0, Mnr) + PrUFO(0, Lnr, Mnr)
                    PrWgaWhk(0, 0, Mnr) = PrWgaWhk(0, 0, Mnr) + PrWgaWhk(0, Lnr, Mnr)
                    Reisk(0, 0, Mnr) = Reisk(0, 0, Mnr) + Reisk(0, Lnr, Mnr)
                    VakBsl(0, 0, Mnr) = VakBsl(0, 0, Mnr) + VakBsl(0, Lnr, Mnr)
                    VerrArbKrt(0, 0, Mnr) = VerrArbKrt(0, 0, Mnr) + VerrArbKrt(0, Lnr, Mnr)
                    VerstrAanv(0, 0, Mnr) = VerstrAanv(0, 0, Mnr) + VerstrAanv(0, Lnr, Mnr)
                    WghZvw(0, 0, Mnr) = WghZvw(0, 0, Mnr) + WghZvw(0, Lnr, Mnr)
                    WrdLn(0, 0, Mnr) = WrdLn(0, 0, Mnr) + WrdLn(0, Lnr, Mnr)
                    WrknBijdrAut(0, 0, Mnr) = WrknBijdrAut(0, 0, Mnr) + WrknBijdrAut(0, Lnr, Mnr)
                Next
            Next
            Fase = 76
            For Mnr = 0 To 12
                ' Int rounds down, so 1234.99 gives 1234 and -0.5 gives -1; the comparisons below
                ' therefore see whole amounts on the declared side.
                AantVerlU(0, 0, Mnr) = Int(AantVerlU(0, 0, Mnr))
                BedrRntKstvPersl(0, 0, Mnr) = Int(BedrRntKstvPersl(0, 0, Mnr))
                BijdrZvw(0, 0, Mnr) = Int(BijdrZvw(0, 0, Mnr))
                CtrctLn(0, 0, Mnr) = Int(CtrctLn(0, 0, Mnr))
                IngLbPh(0, 0, Mnr) = Int(IngLbPh(0, 0, Mnr))
                LnInGld(0, 0, Mnr) = Int(LnInGld(0, 0, Mnr))
                LnLbPh(0, 0, Mnr) = Int(LnLbPh(0, 0, Mnr))
                LnOwrk(0, 0, Mnr) = Int(LnOwrk(0, 0, Mnr))
                LnSV(0, 0, Mnr) = Int(LnSV(0, 0, Mnr))
                LnTabBB(0, 0, Mnr) = Int(LnTabBB(0, 0, Mnr))
                OpbAvwb(0, 0, Mnr) = Int(OpbAvwb(0, 0, Mnr))
                OpgRchtVakbsl(0, 0, Mnr) = Int(OpgRchtVakbsl(0, 0, Mnr))
                OpnAvwb(0, 0, Mnr) = Int(OpnAvwb(0, 0, Mnr))
                OpslWko(0, 0, Mnr) = Int(OpslWko(0, 0, Mnr))
                PrAofHg(0, 0, Mnr) = Int(PrAofHg(0, 0, Mnr))
                PrAofLg(0, 0, Mnr) = Int(PrAofLg(0, 0, Mnr))
                PrAofUit(0, 0, Mnr) = Int(PrAofUit(0, 0, Mnr))
                PrAwfHg(0, 0, Mnr) = Int(PrAwfHg(0, 0, Mnr))
                PrAWfHz(0, 0, Mnr) = Int(PrAWfHz(0, 0, Mnr))
                PrAwfLg(0, 0, Mnr) = Int(PrAwfLg(0, 0, Mnr))
                PrAwfUit(0, 0, Mnr) = Int(PrAwfUit(0, 0, Mnr))
                PrGebrAut(0, 0, Mnr) = Int(PrGebrAut(0, 0, Mnr))
                PrUFO(0, 0, Mnr) = Int(PrUFO(0, 0, Mnr))
                PrWgaWhk(0, 0, Mnr) = Int(PrWgaWhk(0, 0, Mnr))
                Reisk(0, 0, Mnr) = Int(Reisk(0, 0, Mnr))
                VakBsl(0, 0, Mnr) = Int(VakBsl(0, 0, Mnr))
                VerrArbKrt(0, 0, Mnr) = Int(VerrArbKrt(0, 0, Mnr))
                VerstrAanv(0, 0, Mnr) = Int(VerstrAanv(0, 0, Mnr))
                WghZvw(0, 0, Mnr) = Int(WghZvw(0, 0, Mnr))
                WrdLn(0, 0, Mnr) = Int(WrdLn(0, 0, Mnr))
                WrknBijdrAut(0, 0, Mnr) = Int(WrknBijdrAut(0, 0, Mnr))
            Next

            Fase = 79
            ' Cumulative mode adds each employee's declared figures over all thirteen periods into
            ' layer 1 at period index 0, on top of what is already there.
            If CumulatiefLA Then '10/16/20
                'We tellen alle tijdvakken naar een bevroren totalenpakket tot en met huidige periode 
                Fase = 71
                LTe = "Historie doortellen naar totalen alle tijdvakken"
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                Fase = 72
                For Lnr = 1 To 9999
                    For Mnr = 0 To 12
                        AantVerlU(1, Lnr, 0) = AantVerlU(1, Lnr, 0) + AantVerlU(0, Lnr, Mnr)
                        BedrRntKstvPersl(1, Lnr, 0) = BedrRntKstvPersl(1, Lnr, 0) + BedrRntKstvPersl(0, Lnr, Mnr)
                        BijdrZvw(1, Lnr, 0) = BijdrZvw(1, Lnr, 0) + BijdrZvw(0, Lnr, Mnr)
                        CtrctLn(1, Lnr, 0) = CtrctLn(1, Lnr, 0) + CtrctLn(0, Lnr, Mnr)
                        IngLbPh(1, Lnr, 0) = IngLbPh(1, Lnr, 0) + IngLbPh(0, Lnr, Mnr)
                        LnInGld(1, Lnr, 0) = LnInGld(1, Lnr, 0) + LnInGld(0, Lnr, Mnr)
                        LnLbPh(1, Lnr, 0) = LnLbPh(1, Lnr, 0) + LnLbPh(0, Lnr, Mnr)
                        LnOwrk(1, Lnr, 0) = LnOwrk(1, Lnr, 0) + LnOwrk(0, Lnr, Mnr)
                        LnSV(1, Lnr, 0) = LnSV(1, Lnr, 0) + LnSV(0, Lnr, Mnr)
                        LnTabBB(1, Lnr, 0) = LnTabBB(1, Lnr, 0) + LnTabBB(0, Lnr, Mnr)
                        OpbAvwb(1, Lnr, 0) += OpbAvwb(0, Lnr, Mnr)
                        OpgRchtVakbsl(1, Lnr, 0) = OpgRchtVakbsl(1, Lnr, 0) + OpgRchtVakbsl(0, Lnr, Mnr)
                        OpnAvwb(1, Lnr, 0) += OpnAvwb(0, Lnr, Mnr)
                        OpslWko(1, Lnr, 0) += OpslWko(0, Lnr, Mnr)
                        PrAofHg(1, Lnr, 0) += PrAofHg(0, Lnr, Mnr)
                        PrAofLg(1, Lnr, 0) += PrAofLg(0, Lnr, Mnr)
                        PrAofUit(1, Lnr, 0) += PrAofUit(0, Lnr, Mnr)
                        PrAwfHg(1, Lnr, 0) = PrAwfHg(1, Lnr, 0) + PrAwfHg(0, Lnr, Mnr)
                        PrAWfHz(1, Lnr, 0) = PrAWfHz(1, Lnr, 0) + PrAWfHz(0, Lnr, Mnr)
                        PrAwfLg(1, Lnr, 0) = PrAwfLg(1, Lnr, 0) + PrAwfLg(0, Lnr, Mnr)
                        PrAwfUit(1, Lnr, 0) = PrAwfUit(1, Lnr, 0) + PrAwfUit(0, Lnr, Mnr)
                        PrGebrAut(1, Lnr, 0) = PrGebrAut(1, Lnr, 0) + PrGebrAut(0, Lnr, Mnr)
                        PrUFO(1, Lnr, 0) = PrUFO(1, Lnr, 0) + PrUFO(0, Lnr, Mnr)
                        PrWgaWhk(1, Lnr, 0) = PrWgaWhk(1, Lnr, 0) + PrWgaWhk(0, Lnr, Mnr)
                        Reisk(1, Lnr, 0) = Reisk(1, Lnr, 0) + Reisk(0, Lnr, Mnr)
                        VakBsl(1, Lnr, 0) = VakBsl(1, Lnr, 0) + VakBsl(0, Lnr, Mnr)
                        VerrArbKrt(1, Lnr, 0) = VerrArbKrt(1, Lnr, 0) + VerrArbKrt(0, Lnr, Mnr)
                        VerstrAanv(1, Lnr, 0) = VerstrAanv(1, Lnr, 0) + VerstrAanv(0, Lnr, Mnr)
                        WghZvw(1, Lnr, 0) = WghZvw(1, Lnr, 0) + WghZvw(0, Lnr, Mnr)
                        WrdLn(1, Lnr, 0) = WrdLn(1, Lnr, 0) + WrdLn(0, Lnr, Mnr)
                        WrknBijdrAut(1, Lnr, 0) = WrknBijdrAut(1, Lnr, 0) + WrknBijdrAut(0, Lnr, Mnr)
                    Next
                Next
                ' The E totals are reset and then summed only over employees marked done while
                ' reading the files, so employees found in no file do not count.
                Einglbph = 0 : Eprwaoaof = 0 : EprAofLg = 0 : EprAofHg = 0 : EprAofUit = 0 : EopslWko = 0 : Eprwgawhk = 0 : EprawfV = 0 : EprawfFl = 0 : EprawfHz = 0
                EprawfUit = 0 : Ewghzvw = 0 : Ezvwbeiden = 0 : Elnlbph = 0 : Euren = 0
                For Lnr = 1 To 9999
                    If EmpsDone(Lnr) = True Then
                        Einglbph += IngLbPh(1, Lnr, 0)
                        Eprwaoaof += PrAofLg(1, Lnr, 0)
                        Eprwaoaof += PrAofHg(1, Lnr, 0)
                        Eprwaoaof += PrAofUit(1, Lnr, 0)
                        EopslWko += OpslWko(1, Lnr, 0)
                        Eprwgawhk += PrWgaWhk(1, Lnr, 0)
                        EprawfV += PrAwfLg(1, Lnr, 0)
                        EprawfFl += PrAwfHg(1, Lnr, 0)
                        EprawfHz += PrAWfHz(1, Lnr, 0)
                        EprawfUit += PrAwfUit(1, Lnr, 0)
                        ' Ezvwbeiden takes both Zvw amounts of each employee together.
                        Ezvwbeiden = Ezvwbeiden + BijdrZvw(1, Lnr, 0) + WghZvw(1, Lnr, 0)
                        Elnlbph += LnLbPh(1, Lnr, 0)
                        Euren += AantVerlU(1, Lnr, 0)
                    End If
                Next
            End If

            '########################################################################################################################
            '####################################### Loop 1 tot de laats uitgevoerde aangifte #######################################
            '###################### KIjken of dit tijdvakken bereikt door eventuele TijdvakCorrecties ###############################
            '########################################################################################################################
            If Not CumulatiefLA Then
                ' Only outside cumulative mode are the earlier periods compared. TvakBereikt marks
                ' periods already corrected within the current period, which changes how small
                ' differences are treated further on.
                Dim TvakBereikt(13) As Boolean
                Fase = 78
                Fase = 80
                ' Checks each period before the current declaration period. Code 4 means the whole
                ' period is declared again, and 7 with queued withdrawals is only reported; in
                ' both cases the per-employee and total checks are skipped.
                For Fnr = 0 To AangifteTijdvak - 1 ' We tellen alle aangiftes
                    Xnr = Fnr
                    If PB1.Value < PB1.Maximum Then PB1.Value += 1
                    If TeKorrigerenTV(Xnr) = 4 Then
                        LTe = "Periode " & IntegerToString(Xnr + 1) & " wordt op uw verzoek geheel opnieuw aangegeven."
                        If Not LaSerie Then LL.Items.Add(LTe)
                    ElseIf TeKorrigerenTV(Xnr) = 7 And IntrekTeller(Xnr) > 0 Then
                        LTe = "Periode " & IntegerToString(Xnr + 1) & " Er zijn intrekkingen."
                        If Not LaSerie Then LL.Items.Add(LTe)
                    Else
                        'Werknemerals tewerkgesteld in een periode naast de daadwerkelijke tewerkstellings periode opgeven.
                        TvakBereikt(Xnr) = False
                        For Lnr = 1 To 9999 'we checken even alle werknemers
                            ' Only employees with a birth date are checked. Each difference found
                            ' logs a message, but sets code 5 and EmpInCorr only while the period
                            ' code is still 0, so the first reason found is kept.
                            If Not GebdatEmp(Lnr) = "" Then ' Gebruikte tewerkgeselde werknemer.
                                Fase = 8000
                                ' A changed birth date counts only when the declared value is not
                                ' empty, so an employee missing from the earlier file does not
                                ' trigger it.
                                If Not GebdatAgg(Lnr, Xnr) = GebdatEmp(Lnr) And Not GebdatAgg(Lnr, Xnr) = "" Then
                                    LTe = "Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & " Gebdat nu " & GebdatEmp(Lnr) & " Was: " & GebdatAgg(Lnr, Xnr)
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                    If TeKorrigerenTV(Xnr) = 0 Then
                                        TeKorrigerenTV(Xnr) = 5
                                        EmpInCorr(Lnr, Xnr) = True
                                    End If
                                End If
                                Fase = 8100
                                If Not DIDAgg(Lnr, Xnr) = DIDEmp(Lnr) And Not DIDAgg(Lnr, Xnr) = "" Then
                                    LTe = "8100 Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & " Datum in dienst nu " & DIDEmp(Lnr) & " Was: " & DIDAgg(Lnr, Xnr)
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                    If TeKorrigerenTV(Xnr) = 0 Then
                                        TeKorrigerenTV(Xnr) = 5
                                        EmpInCorr(Lnr, Xnr) = True
                                    End If
                                End If
                                Fase = 8200
                                ' With a leaving date the first test holds when it falls inside
                                ' the period (after the start, up to the end) or before the period
                                ' end. For a period from 01-03 to 31-03: 15-03 is inside and
                                ' compared with the declared date; 10-02 passes the first test but
                                ' not the inner one, so nothing happens; 15-04 goes to the else
                                ' branch.
                                If IsDatum(DUDEmp(Lnr)) Then
                                    Fase = 8210
                                    If ((DateDiff("d", CDatum(LaTV(Xnr, 0), "00/00/0000"), CDatum(DUDEmp(Lnr), "00/00/0000")) > 0) And (DateDiff("d", CDatum(LaTV(Xnr, 1), "00/00/0000"), CDatum(DUDEmp(Lnr), "00/00/0000")) <= 0)) _
                            Or (DateDiff("d", CDatum(DUDEmp(Lnr), "00/00/0000"), CDatum(LaTV(Xnr, 1), "00/00/0000")) > 0) Then
                                        If ((DateDiff("d", CDatum(LaTV(Xnr, 0), "00/00/0000"), CDatum(DUDEmp(Lnr), "00/00/0000")) > 0) And (DateDiff("d", CDatum(LaTV(Xnr, 1), "00/00/0000"), CDatum(DUDEmp(Lnr), "00/00/0000")) <= 0)) Then 'goodie
                                            Fase = 8200
                                            If Not DUDAgg(Lnr, Xnr) = DUDEmp(Lnr) And Not GebdatAgg(Lnr, Xnr) = "" Then
                                                LTe = "8200 Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & ". Datum uit dienst nu " & DUDEmp(Lnr) & " Was: " & DUDAgg(Lnr, Xnr) & ". Correctie."
                                                If Not LaSerie Then LL.Items.Add(LTe)
                                                If TeKorrigerenTV(Xnr) = 0 Then
                                                    TeKorrigerenTV(Xnr) = 5
                                                    EmpInCorr(Lnr, Xnr) = True
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' A leaving date after the period end means the employee
                                        ' was still employed then. If a leaving date was declared
                                        ' for that period, the period is corrected; if the
                                        ' employee was not declared at all but had started before
                                        ' the period end, the period is corrected too.
                                        Fase = 8300
                                        If IsDate(DUDAgg(Lnr, Xnr)) And Not GebdatAgg(Lnr, Xnr) = "" Then
                                            LTe = "8300 Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & ". Datum uit dienst nu " & DUDEmp(Lnr) & " Was: " & DUDAgg(Lnr, Xnr) & ". Correctie."
                                            If Not LaSerie Then LL.Items.Add(LTe)
                                            If TeKorrigerenTV(Xnr) = 0 Then
                                                TeKorrigerenTV(Xnr) = 5
                                                EmpInCorr(Lnr, Xnr) = True
                                            End If
                                        Else
                                            Fase = 8320
                                            If Not EmpAgg(Lnr, Xnr) Then
                                                Fase = 8530
                                                If DateDiff("d", LaTV(Xnr, 1), DIDEmp(Lnr)) < 0 Then
                                                    LTe = "8530 Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & "= niet aangegeven maar dat moet nu wel. Correctie."
                                                    If Not LaSerie Then LL.Items.Add(LTe)
                                                    If TeKorrigerenTV(Xnr) = 0 Then
                                                        TeKorrigerenTV(Xnr) = 5
                                                        EmpInCorr(Lnr, Xnr) = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    ' With no leaving date now, a declared value ten characters
                                    ' long (a full date string) is now wrong, so the period is
                                    ' corrected.
                                    Fase = 8500
                                    If DUDAgg(Lnr, Xnr).Length = 10 Then
                                        Fase = 8510
                                        LTe = "8510 Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & ". Datum uit dienst nu is niet ingevuld.  Aangegeven: " & DUDAgg(Lnr, Xnr) & ". Correctie."
                                        If Not LaSerie Then LL.Items.Add(LTe)
                                        If TeKorrigerenTV(Xnr) = 0 Then
                                            TeKorrigerenTV(Xnr) = 5
                                            EmpInCorr(Lnr, Xnr) = True
                                        End If
                                    Else
                                        Fase = 8520
                                        If Not EmpAgg(Lnr, Xnr) Then
                                            Fase = 8530
                                            If DateDiff("d", LaTV(Xnr, 1), DIDEmp(Lnr)) < 0 Then
                                                LTe = "8530 Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & "= niet aangegeven maar dat moet nu wel. Correctie."
                                                ' Before a late declaration the contract hours for
                                                ' that period are filled from the employee master
                                                ' data when still zero. EmpNr is the number padded
                                                ' to four digits, so employee 7 gives "0007", and
                                                ' field 93 is read after LeesEmpStam.
                                                If AantCuWk(1, Lnr, Xnr) = 0 Then
                                                    EmpNr = "0000" & Lnr.ToString
                                                    EmpNr = Strings.Right(EmpNr, 4)
                                                    LeesEmpStam()
                                                    AantCuWk(1, Lnr, Xnr) = Val(Emp(93))
                                                End If
                                                If Not LaSerie Then LL.Items.Add(LTe)
                                                If TeKorrigerenTV(Xnr) = 0 Then
                                                    TeKorrigerenTV(Xnr) = 5
                                                    EmpInCorr(Lnr, Xnr) = True
                                                End If
                                            End If
                                        End If
                                    End If
                                    Fase = 8998
                                End If
                                Fase = 6524
                                ' Contract hours are compared only for employees with a booking
                                ' who were also declared for that period.
                                If ErIsBoeking(Lnr, Xnr) = True And EmpAgg(Lnr, Xnr) = True Then
                                    If Not AantCuWk(1, Lnr, Xnr) = AantCuWk(0, Lnr, Xnr) Then
                                        LTe = "Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & " Contracturen nu " & AantCuWk(1, Lnr, Xnr).ToString & " Was " & AantCuWk(0, Lnr, Xnr).ToString & " .Correctie"
                                        If Not LaSerie Then LL.Items.Add(LTe)
                                        If TeKorrigerenTV(Xnr) = 0 Then
                                            TeKorrigerenTV(Xnr) = 5
                                            EmpInCorr(Lnr, Xnr) = True
                                        End If
                                    End If
                                End If
                                ' Only an increase of more than one hour is a reason to correct;
                                ' fewer hours now than declared are not flagged here.
                                If AantVerlU(1, Lnr, Xnr) - AantVerlU(0, Lnr, Xnr) > 1 Then
                                    LTe = "Per " & (Xnr + 1).ToString & " Emp " & Lnr.ToString & " AantVerlU nu " & DoubleToString(AantVerlU(1, Lnr, Xnr)) & " Was: " & DoubleToString(AantVerlU(0, Lnr, Xnr)) & " .Correctie"
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                    If TeKorrigerenTV(Xnr) = 0 Then
                                        TeKorrigerenTV(Xnr) = 5
                                        EmpInCorr(Lnr, Xnr) = True
                                    End If
                                End If
                            End If
                            Fase = 8999
                        Next ' Klaar met aangesloten werknemers.
                        ' TvakBereikt is set before the total checks, so it is true only for
                        ' periods given code 1 by earlier steps, such as the first scan of
                        ' corrections, and not for code 1 from the total checks below.
                        If TeKorrigerenTV(Xnr) = 1 Then TvakBereikt(Xnr) = True
                        Fase = 82
                        If Xnr = 3 Then Fase = 82
                        ' Each total is compared with a tolerance of one. LnLbPh at 1000.40 now
                        ' against 999 declared differs by 1.40 and sets code 1, replacing an
                        ' earlier code 5; a difference of exactly 1 is ignored.
                        If Math.Abs(LnLbPh(1, 0, Xnr) - LnLbPh(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "Per " & (Xnr + 1).ToString & " TotLnLbPh nu " & DoubleToString(LnLbPh(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(LnLbPh(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(LnSV(1, 0, Xnr) - LnSV(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "TotLnSV nu " & DoubleToString(LnSV(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(LnSV(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(OpgRchtVakbsl(1, 0, Xnr) - OpgRchtVakbsl(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "TotOpgRchtVakbsl nu " & DoubleToString(OpgRchtVakbsl(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(OpgRchtVakbsl(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(OpnAvwb(1, 0, Xnr) - OpnAvwb(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "OpnAvwb nu " & DoubleToString(OpnAvwb(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(OpnAvwb(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If

                        If Math.Abs(OpbAvwb(1, 0, Xnr) - OpbAvwb(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "OpbAvwb nu " & DoubleToString(OpbAvwb(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(OpbAvwb(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If

                        If Math.Abs(BijdrZvw(1, 0, Xnr) - BijdrZvw(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "TotbijdrZvw nu " & DoubleToString(BijdrZvw(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(BijdrZvw(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(WghZvw(1, 0, Xnr) - WghZvw(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "TotWghZvw nu " & DoubleToString(WghZvw(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(WghZvw(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(IngLbPh(1, 0, Xnr) - IngLbPh(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "IngLbPh nu " & DoubleToString(IngLbPh(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(IngLbPh(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(PrGebrAut(1, 0, Xnr) - PrGebrAut(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "PrGebrAuto nu " & DoubleToString(PrGebrAut(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrGebrAut(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If

                        'Werk analyse verschuld
                        Dim veldnaam As String = ""
                        Dim veldNu As Double = 0
                        Dim veldwas As Double = 0
                        veldnaam = "TotPrAofLg" : veldNu = PrAofLg(1, 0, Xnr) : veldwas = PrAofLg(0, 0, Xnr)
                        If Math.Abs(veldNu - veldwas) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = veldnaam & " nu " & DoubleToString(veldNu) & " Aangegeven: " & DoubleToString(veldwas)
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If

                        veldnaam = "TotPrAofHg" : veldNu = PrAofHg(1, 0, Xnr) : veldwas = PrAofHg(0, 0, Xnr)
                        If Math.Abs(veldNu - veldwas) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = veldnaam & " nu " & DoubleToString(veldNu) & " Aangegeven: " & DoubleToString(veldwas)
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If

                        veldnaam = "TotPrAofUit" : veldNu = PrAofUit(1, 0, Xnr) : veldwas = PrAofUit(0, 0, Xnr)
                        If Math.Abs(veldNu - veldwas) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = veldnaam & " nu " & DoubleToString(veldNu) & " Aangegeven: " & DoubleToString(veldwas)
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If

                        If Math.Abs(OpslWko(1, 0, Xnr) - OpslWko(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "TotOpslWko nu " & DoubleToString(OpslWko(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(OpslWko(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(PrWgaWhk(1, 0, Xnr) - PrWgaWhk(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "TotPrWgaWhk nu " & DoubleToString(PrWgaWhk(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrWgaWhk(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(PrAwfLg(1, 0, Xnr) - PrAwfLg(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "PrAWfVast nu " & DoubleToString(PrAwfLg(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrAwfLg(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(PrAwfHg(1, 0, Xnr) - PrAwfHg(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "PrAWfFlex nu " & DoubleToString(PrAwfHg(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrAwfHg(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(PrAWfHz(1, 0, Xnr) - PrAWfHz(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "PrAwfHerzien nu " & DoubleToString(PrAWfHz(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrAWfHz(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Math.Abs(PrAwfUit(1, 0, Xnr) - PrAwfUit(0, 0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 1
                            LTe = "PrAwfUit nu " & DoubleToString(PrAwfUit(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrAwfUit(0, 0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        '##############################################################################################################
                        '##################################### Verschillen berekenen Eindhoven ########################################
                        '##############################################################################################################

                        If Math.Abs(EHPublUitk(1, Xnr) - EHPublUitk(0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 2
                            LTe = "EHPublUitk nu " & DoubleToString(EHPublUitk(1, Xnr)) & " Aangegeven: " & DoubleToString(EHPublUitk(0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        ElseIf Math.Abs(EHVUT(1, Xnr) - EHVUT(0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 2
                            LTe = "EHVut nu " & DoubleToString(EHVUT(1, Xnr)) & " Aangegeven: " & DoubleToString(EHVUT(0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        ElseIf Math.Abs(EHwerk(1, Xnr) - EHwerk(0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 2
                            LTe = "EHWerk nu " & DoubleToString(EHwerk(1, Xnr)) & " Aangegeven: " & DoubleToString(EHwerk(0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        ElseIf Math.Abs(EHGebrAuto(1, Xnr) - EHGebrAuto(0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 2
                            LTe = "EHGebrAuto nu " & DoubleToString(EHGebrAuto(1, Xnr)) & " Aangegeven: " & DoubleToString(EHGebrAuto(0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        ElseIf Math.Abs(AVZeev(1, Xnr) - AVZeev(0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 3
                            LTe = "AVZeev nu " & DoubleToString(AVZeev(1, Xnr)) & " Aangegeven: " & DoubleToString(AVZeev(0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        ElseIf Math.Abs(VrlAVSO(1, Xnr) - VrlAVSO(0, Xnr)) > 1 Then
                            TeKorrigerenTV(Xnr) = 3
                            LTe = "VrlAVSO nu " & DoubleToString(VrlAVSO(1, Xnr)) & " Aangegeven: " & DoubleToString(VrlAVSO(0, Xnr))
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                    End If
                Next
                LL.SelectedIndex = LL.Items.Count - 1
                '##############################################################################################################
                '#########################################  Totaal te betalen  ################################################
                '##############################################################################################################
                'Teveel Vorige aangiften + smartcorrectie CorrSomCum Dit bepaalt wel of een bericht extra wordt bericht wordt vast gezet.
                'Vorige jaren altijd 0 behalve met cumulatieve aangiften
                'Huidige periode bevat altijd een nul.
                'TotTeBet bevat 2*ruimte
                'TotTeBet(1, 1)  vast gezette overtollige periode(s)
                'TotTeBet(0, 1)  overtollig vorige correcties
                'TotTeBet(1, 0, Xnr) = 0 huidige overtollig periode

                Fase = 90
                ' For each period marked for correction, the declared amount to pay is rebuilt
                ' from the declared totals, each rounded down on its own, with AVZeev and VrlAVSO
                ' subtracted. It serves as layer 0 of TotTeBet, against which layer 1 is compared.
                For Inr = 0 To AangifteTijdvak - 1
                    If PB1.Value < PB1.Maximum Then PB1.Value += 1
                    'op 19/10/2017 heb ik het volgende veld toegevoegd. Die master array van totalen is nodig als vullingen voor de correctietotalen om de daar te vinden correctie od te stellen.
                    If TeKorrigerenTV(Inr) > 0 Then
                        TotTeBet(0, Inr) = Int(BijdrZvw(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(EHGebrAuto(0, Inr))
                        TotTeBet(0, Inr) += Int(EHPublUitk(0, Inr))
                        TotTeBet(0, Inr) += Int(EHVUT(0, Inr))
                        TotTeBet(0, Inr) += Int(EHwerk(0, Inr))
                        TotTeBet(0, Inr) += Int(OpslWko(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAofHg(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAofLg(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAofUit(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAwfHg(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAWfHz(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAwfLg(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrAwfUit(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(PrWgaWhk(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(WghZvw(0, 0, Inr))
                        TotTeBet(0, Inr) += Int(IngLbPh(0, 0, Inr))
                        TotTeBet(0, Inr) -= Int(AVZeev(0, Inr))
                        TotTeBet(0, Inr) -= Int(VrlAVSO(0, Inr))
                        Oude = "l"
                    End If
                Next
                Fase = 92
                ' CorrSaldo is the current minus the declared amount to pay for each period marked
                ' for correction.
                For Lnr = 0 To AangifteTijdvak - 1 '0 t/m AangifteTijdvak
                    If TeKorrigerenTV(Lnr) > 0 Then
                        CorrSaldo(Lnr) = TotTeBet(1, Lnr) - TotTeBet(0, Lnr)
                        ' A difference of one either way is dropped when the period is not code 4
                        ' and not already corrected: the saldo becomes 0 and the period code goes
                        ' back to 0, unless it is 8.
                        If (CorrSaldo(Lnr) = 1 Or CorrSaldo(Lnr) = -1) And Not TeKorrigerenTV(Lnr) = 4 And Not TvakBereikt(Lnr) Then
                            CorrSaldo(Lnr) = 0
                            If Not TeKorrigerenTV(Lnr) = 4 And Not TeKorrigerenTV(Lnr) = 8 Then
                                TeKorrigerenTV(Lnr) = 0
                            End If
                        End If
                        ' For a period with code 4 a difference of two either way is dropped as
                        ' well when the period is not already corrected; the saldo becomes 0 and
                        ' the code stays 4.
                        If TeKorrigerenTV(Lnr) = 4 And (CorrSaldo(Lnr) = 2 Or CorrSaldo(Lnr) = -2) And Not TvakBereikt(Lnr) Then
                            CorrSaldo(Lnr) = 0
                            If Not TeKorrigerenTV(Lnr) = 4 And Not TeKorrigerenTV(Lnr) = 8 Then
                                TeKorrigerenTV(Lnr) = 0
                            End If
                        End If
                        ' A period with code 1 and no money difference, or a period already
                        ' corrected with code 1, becomes 4 and is declared whole again. Code 7
                        ' becomes 4 when withdrawals are queued and 0 when none are.
                        If CorrSaldo(Lnr) = 0 And TeKorrigerenTV(Lnr) = 1 Then '14/8/18 verschil op 0 datum in dienst delen verkeerd gefixt.
                            If Not LaSerie Then
                                LTe = "Periode " & (Lnr + 1).ToString & " Verschil = 0 maar wel correctie. Tijdvak wordt initieel meegenomen."
                                LL.Items.Add(LTe)
                            End If
                            TeKorrigerenTV(Lnr) = 4
                        ElseIf TvakBereikt(Lnr) And TeKorrigerenTV(Lnr) = 1 Then '14/9/18 verschil volledig retourloopen datums
                            If Not LaSerie Then
                                LTe = "Periode " & (Lnr + 1).ToString & " Correctie in datums. Tijdvak wordt gecorrigeerd."
                                LL.Items.Add(LTe)
                            End If
                            TeKorrigerenTV(Lnr) = 4
                        ElseIf CorrSaldo(Lnr) = 0 And TeKorrigerenTV(Lnr) = 7 And IntrekTeller(Lnr) > 0 Then 'oorspronkelijk 0
                            If Not LaSerie Then

                                LTe = "Periode " & (Lnr + 1).ToString & " Verschil = 0 maar wel correctie ivm intrekkingen"
                                LL.Items.Add(LTe)
                            End If
                            TeKorrigerenTV(Lnr) = 4
                        ElseIf CorrSaldo(Lnr) = 0 And TeKorrigerenTV(Lnr) = 7 And IntrekTeller(Lnr) = 0 Then
                            TeKorrigerenTV(Lnr) = 0
                        Else
                            If Not LaSerie Then
                                If TotTeBet(1, Lnr) - TotTeBet(0, Lnr) > 1 Then
                                    LTe = "Te corrigeren bedrag voor tijdvak " & LaTV(Lnr, 0) & " tm " & LaTV(Lnr, 1) & " = " & DoubleToString(TotTeBet(1, Lnr) - TotTeBet(0, Lnr))
                                    LL.Items.Add(LTe)
                                ElseIf TotTeBet(1, Lnr) - TotTeBet(0, Lnr) = 1 Then
                                    LTe = "Verschil in tijdvak " & LaTV(Lnr, 0) & " tm " & LaTV(Lnr, 1) & " = " & DoubleToString(TotTeBet(1, Lnr) - TotTeBet(0, Lnr))
                                    LL.Items.Add(LTe)
                                    LTe = "Een verschil van 1 euro wordt niet daadwerkelijk gecorrigeerd. "
                                    LL.Items.Add(LTe)
                                End If
                            End If
                        End If
                        If TeKorrigerenTV(Lnr) = 8 Then
                            If Not LaSerie Then ' Dit kan correctie zijn ivm uren die achteraf aangeleverd zijn.
                                LTe = "Periode " & (Lnr + 1).ToString & " Verschil in uren. Correctie wordt meegenomen."
                                LL.Items.Add(LTe)
                            End If
                        End If
                    End If
                Next
                LL.SelectedIndex = LL.Items.Count - 1
                Fase = 93122
                ' Two characters from position 48 of WG(40), minus one, give endX, and periods 0
                ' to endX - 1 are cleared. The value 05 gives endX 4 and clears periods 0 to 3. A
                ' string that is too short or not numeric throws, and the error is swallowed, so
                ' nothing is cleared.
                Dim endX As Integer = 0
                Try
                    endX = ConvertToInt32(WG(40).Substring(47, 2)) - 1
                    If endX > 0 Then
                        For Inr = 0 To endX - 1
                            TeKorrigerenTV(Inr) = 0
                        Next
                    End If
                Catch ex As Exception
                    Err.Clear()
                End Try
                Fase = 94
                ' For each period with code 1, 2 or 3 that was not already corrected, the user is
                ' asked whether to include the correction; No sets the code to 0 and logs that
                ' choice. Without a screen (LaSerie) no question is asked and the codes stay.
                If Not LaSerie Then
                    For Inr = 0 To AangifteTijdvak - 1
                        If PB1.Value < PB1.Maximum Then PB1.Value += 1
                        If TeKorrigerenTV(Inr) > 0 And TeKorrigerenTV(Inr) < 4 And Not TvakBereikt(Inr) Then
                            LTe = "Van tijdvak " & (LaTV(Inr, 0)).ToString & " tm " & (LaTV(Inr, 1)).ToString & " dient een correctie te worden meegezonden."
                            LL.Items.Add(LTe)
                            Oude = LTe
                            Oude = Oude & vbCr
                            Oude = Oude & "Het advies is om een correctie mee te nemen in deze loonaangifte."
                            Oude = Oude & vbCr
                            Oude = Oude & "Als u meer over het verschil wilt weten dan stopt u deze aangifte en gaat opnieuw een aangifte samenstellen van het betreffende tijdvak."
                            Oude = Oude & vbCr
                            Oude = Oude & "Vergelijk die dan met de reeds ingediende aangifte in Historie."
                            Oude = Oude & vbCr
                            Oude = Oude & vbCr
                            Oude = Oude & "Van de correctie komt informatie op de print."
                            Oude = Oude & vbCr
                            Oude = Oude & "Wilt u de correctie meenemen in deze aangifte?"
                            MessKop = "Verschil gevonden"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If Antw = DialogResult.No Then
                                TeKorrigerenTV(Inr) = 0
                                Oude = "Gebruiker wil tijdvak " & (LaTV(Inr, 0)).ToString & " tm " & (LaTV(Inr, 1)).ToString & " niet korrigeren."
                                LL.Items.Add(Oude)
                            End If
                        End If
                    Next
                End If

                '==========================================================================================
                '================================= NIeuwe versie intrekkingen      ==========================
                '==========================================================================================
                For Inr = 0 To 12
                    For Lnr = 1 To IntrekTeller(Inr)
                        Oude = "Periode " & (Inr + 1).ToString & " Intrekking " & IntrekP(Inr, Lnr) & " - NumIV: " & IntrekN(Inr, Lnr)
                        If Not LaSerie Then LL.Items.Add(Oude)
                        If Not Inr = AangifteTijdvak Then
                            TeKorrigerenTV(Inr) = 4
                        End If
                    Next
                Next
                Fase = 96
                ' Lists every period still marked for correction with its reason code, except code
                ' 7.
                If Not LaSerie Then
                    Inr = 0
                    Do
                        If TeKorrigerenTV(Inr) > 0 And Not TeKorrigerenTV(Inr) = 7 Then
                            LTe = "Tijdvak " & (LaTV(Inr, 0)).ToString & " tm " & (LaTV(Inr, 1)).ToString & "  te corrigeren om reden " & IntegerToString(TeKorrigerenTV(Inr))
                            LL.Items.Add(LTe)
                        End If
                        Inr += 1
                    Loop Until Inr > 12
                End If
                Fase = 98
                If Not LaSerie Then
                    LTe = "Klaar. Klik op Volgende."
                    LL.Items.Add(LTe)
                    LL.SelectedIndex = LL.Items.Count - 1
                End If
            End If
            ' Cumulative mode adds the per-period totals of all thirteen periods into the TA
            ' totals. These are added onto the current values, so they must start at zero for a
            ' single year total.
            If CumulatiefLA Then
                'Totaal totaal (alle periodes)

                For Lnr = 0 To 12
                    TAinglbph = TAinglbph + Ainglbph(Lnr)
                    TAprwaoaof = TAprwaoaof + Apraof(Lnr)
                    TAopslwko = TAopslwko + Aopslwko(Lnr)
                    TAprwgawhk = TAprwgawhk + Aprwgawhk(Lnr)
                    TAprawfV = TAprawfV + AprawfV(Lnr)
                    TAprawfFl = TAprawfFl + AprawfFl(Lnr)
                    TAprawfHz = TAprawfHz + AprawfHz(Lnr)
                    TAprwgf = TAprwgf + Aprwgf(Lnr)
                    TATotWghZvw = TATotWghZvw + AtotWghZvw(Lnr)
                    TAIngBijdrZvw = TAIngBijdrZvw + AingBijdrZvw(Lnr)
                    TATotLnLbPh = TATotLnLbPh + ATotLnLbPh(Lnr)
                    TATotLnSv += ATotLnSv(Lnr)
                Next
                For Lnr = 0 To 12
                    taEHGebrAuto = taEHGebrAuto + Int(EHGebrAuto(0, Lnr))
                    taEHVUT = taEHVUT + Int(EHVUT(0, Lnr))
                    taEHwerk = taEHwerk + Int(EHwerk(0, Lnr))
                    taEHPublUitk = taEHPublUitk + Int(EHPublUitk(0, Lnr))
                Next
                For Lnr = 0 To 12
                    taAVArboNP = taAVArboNP + Int(AVArboNP(0, Lnr))
                    taAVZeev = taAVZeev + Int(AVZeev(0, Lnr))
                    taVrlAVSO = taVrlAVSO + Int(VrlAVSO(0, Lnr))
                    TAPkAgh = TAPkAgh + Int(ApkAgh(Lnr))
                    TAPkNw = TAPkNw + Int(ApkNw(Lnr))
                    TAPkoud = TAPkoud + Int(ApkOud(Lnr))
                    TATotTeBet = TATotTeBet + Int(ATotTeBet(Lnr))
                    TATotGen = TATotGen + Int(ATotGen(Lnr))
                    TAcorr += Int(Acorr(Lnr))
                Next
            End If
            ' The bar is set full here because the steps above may not reach the planned maximum.
            PB1.Value = PB1.Maximum
            Fase = 10022

            ' The same early-period clearing as above is done again for both modes, now after the
            ' withdrawals have set code 4; each cleared period is logged even when LaSerie is set.
            Dim endZ As Integer = 0
            Try
                endZ = ConvertToInt32(WG(40).Substring(47, 2)) - 1
                If endZ > 0 Then
                    For Inr = 0 To endZ - 1
                        TeKorrigerenTV(Inr) = 0
                        LL.Items.Add("Geen correcties opnemen voor periode " & (Inr + 1).ToString)
                        LL.SelectedIndex = LL.Items.Count - 1
                    Next
                End If
            Catch ex As Exception
                Err.Clear()
            End Try
            Exit Sub

        Catch ex As Exception ' OPEN FORM (Zie Form_Open)
            ' Any exception in the routine ends here: ErModule names the routine and ErPres
            ' reports it, and the shared results keep whatever state they had reached.
            ErModule = "LA(dn) - FrmLog2 - Sub Log2Actief"
            ErPres()
        End Try
    End Sub

#End Region

End Class
