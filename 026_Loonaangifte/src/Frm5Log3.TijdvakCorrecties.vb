' Writes the period-correction part of an XML payroll return. For each period flagged for
' correction it emits a TijdvakCorrectie element holding the period dates and a
' CollectieveAangifte block of totals, then decides per employee whether employee-level correction
' data is produced. XmlCorr is the single entry point and reads and writes form-level state: the
' open myStreamWriter, the amount arrays indexed (set, employee, period), EmpsDone, the withdrawal
' lists Intrek* and the progress list LL. Every XML line is followed by a CheckIso8859 call. Per
' period the order is fixed: opening tag, collective totals, a pass over employees with EmpsDone
' False, a pass over all employees, withdrawals, then the closing tag.
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks periods 0 to AangifteTijdvak - 1 and writes one TijdvakCorrectie element per period
    ''' whose TeKorrigerenTV entry is positive. Fase is overwritten before each step, so when an
    ''' exception reaches the Catch it still holds the last step reached.
    ''' </summary>
    Public Sub XmlCorr()
        Try
            ' JeZitInCorr stays True except from the first employee handled in the first pass
            ' until the second pass starts, where it is set True again; it is cleared on normal
            ' exit.
            JeZitInCorr = True
            Fase = 2

            ' With JaarCorr the loop bound grows by one so the extra period at index
            ' AangifteTijdvak is processed too; the matching decrement after the loop restores the
            ' count.
            If JaarCorr Then AangifteTijdvak += 1
            For TvTeller As Integer = 0 To AangifteTijdvak - 1
                Fase = 10
                ' Periods with a zero or negative entry are skipped entirely and produce no XML.
                If TeKorrigerenTV(TvTeller) <= 0 Then Continue For
                ' Value 8 is folded into 4 in place, so the ElseIf branch of the second employee
                ' pass, which tests for 4, also covers periods flagged 8; the entry stays 4
                ' afterwards.
                If TeKorrigerenTV(TvTeller) = 8 Then TeKorrigerenTV(TvTeller) = 4

                Fase = 12
                LTe = "Correctie tijdvak " & LaTV(TvTeller, 0) & " tm " & LaTV(TvTeller, 1)
                ' LaSerie True suppresses the progress messages in LL throughout this method; the
                ' scroll after each employee still runs.
                If LaSerie = False Then LL.Items.Add(LTe)

                Fase = 149

                X = vbTab & vbTab & "<TijdvakCorrectie" & ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 16
                ' LaTV holds the period start (column 0) and end (column 1) as text with the day
                ' in the first two characters, the month in characters 4-5 and the year in the
                ' last four; this rearranges it so "dd-mm-yyyy" becomes "yyyy-mm-dd". Oude is only
                ' scratch text here.
                Oude = Strings.Right(LaTV(TvTeller, 0), 4) & "-" & Mid(LaTV(TvTeller, 0), 4, 2) & "-" &
                       Strings.Left(LaTV(TvTeller, 0), 2)
                X = vbTab & vbTab & vbTab
                X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()


                Fase = 18
                Oude = Strings.Right(LaTV(TvTeller, 1), 4) & "-" & Mid(LaTV(TvTeller, 1), 4, 2) & "-" &
                       Strings.Left(LaTV(TvTeller, 1), 2)
                X = vbTab & vbTab & vbTab
                X = X & "<DatEindTv>" & Oude & "</DatEindTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 20

                X = vbTab & vbTab & vbTab
                X = X & "<CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 22
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' Collective totals read employee slot 0 of set 1 for this period; every amount
                ' goes through Afkap with 0 and then DoubleToString before it is written.
                X = X & "<TotLnLbPh>" & DoubleToString(Afkap(LnLbPh(1, 0, TvTeller), 0)) & "</TotLnLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 24
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotLnSV>" & DoubleToString(Afkap(LnSV(1, 0, TvTeller), 0)) & "</TotLnSV>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 63
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAofAnwLg>" & DoubleToString(Afkap(PrlnAofAnwLg(1, 0, TvTeller), 0)) & "</TotPrlnAofAnwLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAofAnwHg>" & DoubleToString(Afkap(PrlnAofAnwHg(1, 0, TvTeller), 0)) & "</TotPrlnAofAnwHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAofAnwUit>" & DoubleToString(Afkap(PrlnAofAnwUit(1, 0, TvTeller), 0)) & "</TotPrlnAofAnwUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 26
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnWhkAnw>" & DoubleToString(Afkap(PrlnWhkAnw(1, 0, TvTeller), 0)) & "</TotPrlnWhkAnw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 26

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAwfAnwLg>" & DoubleToString(Afkap(PrlnAwfAnwLg(1, 0, TvTeller), 0)) & "</TotPrlnAwfAnwLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 28
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAwfAnwHg>" & DoubleToString(Afkap(PrlnAwfAnwHg(1, 0, TvTeller), 0)) & "</TotPrlnAwfAnwHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 29
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAwfAnwHz>" & DoubleToString(Afkap(PrlnAwfAnwHz(1, 0, TvTeller), 0)) & "</TotPrlnAwfAnwHz>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 290
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrlnAwfAnwUit>" & DoubleToString(Afkap(PrlnAwfAnwUit(1, 0, TvTeller), 0)) & "</TotPrlnAwfAnwUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 30
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' PrLnUFO is always written as a literal 0 rather than taken from an array.
                X = X & "<PrLnUFO>0</PrLnUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 33
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<IngLbPh>" & DoubleToString(Afkap(IngLbPh(1, 0, TvTeller), 0)) & "</IngLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 36
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' EHPublUitk and the later EH*, AVZeev, VrlAVSO and TotTeBet arrays have no
                ' employee index and are read as (set 1, period).
                X = X & "<EHPubUitk>" & DoubleToString(Afkap(EHPublUitk(1, TvTeller), 0)) & "</EHPubUitk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 48
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHGebrAuto>" & DoubleToString(Afkap(EHGebrAuto(1, TvTeller), 0)) & "</EHGebrAuto>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 50
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHVUT>" & DoubleToString(Afkap(EHVUT(1, TvTeller), 0)) & "</EHVUT>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 51
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EhOvsFrfWrkkstrg>" & DoubleToString(Afkap(EHwerk(1, TvTeller), 0)) & "</EhOvsFrfWrkkstrg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 56
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<AVZeev>" & DoubleToString(Afkap(AVZeev(1, TvTeller), 0)) & "</AVZeev>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 58

                Fase = 60
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<VrlAVSO>" & DoubleToString(Afkap(VrlAVSO(1, TvTeller), 0)) & "</VrlAVSO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 62
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAofLg>" & DoubleToString(Afkap(PrAofLg(1, 0, TvTeller), 0)) & "</TotPrAofLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAofHg>" & DoubleToString(Afkap(PrAofHg(1, 0, TvTeller), 0)) & "</TotPrAofHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAofUit>" & DoubleToString(Afkap(PrAofUit(1, 0, TvTeller), 0)) & "</TotPrAofUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotOpslWko>" & DoubleToString(Afkap(OpslWko(1, 0, TvTeller), 0)) & "</TotOpslWko>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 64
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrGediffWhk>" & DoubleToString(Afkap(PrWgaWhk(1, 0, TvTeller), 0)) & "</TotPrGediffWhk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 941
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAwfLg>" & DoubleToString(Afkap(PrAwfLg(1, 0, TvTeller), 0)) & "</TotPrAwfLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 943
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAwfHg>" & DoubleToString(Afkap(PrAwfHg(1, 0, TvTeller), 0)) & "</TotPrAwfHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 945
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAwfHz>" & DoubleToString(Afkap(PrAWfHz(1, 0, TvTeller), 0)) & "</TotPrAwfHz>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 9450
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrAwfUit>" & DoubleToString(Afkap(PrAwfUit(1, 0, TvTeller), 0)) & "</TotPrAwfUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 946
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrUFO>" & DoubleToString(Afkap(PrUFO(1, 0, TvTeller), 0)) & "</PrUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 82
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<IngBijdrZvw>" & DoubleToString(Afkap(BijdrZvw(1, 0, TvTeller), 0)) & "</IngBijdrZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 82
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotWghZvw>" & DoubleToString(Afkap(WghZvw(1, 0, TvTeller), 0)) & "</TotWghZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 86
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotTeBet>" & DoubleToString(Afkap(TotTeBet(1, TvTeller), 0)) & "</TotTeBet>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 90
                X = vbTab & vbTab & vbTab & "</CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 100
                ' First pass: acts only on employees whose EmpsDone entry is False. Those always
                ' set GewijzigdWNR, so the change test passes for them whatever the amounts, and
                ' they get employee data for this period when they have a non-zero set 1 sum or
                ' their dates overlap the period.
                For telemp As Integer = 1 To EmpLaatste
                    wNemerNr = ConvertToInt32(EmpDex(telemp))
                    ' The EmpDex entry gives both the numeric index used for all arrays and, from
                    ' its first four characters, EmpNr.
                    EmpNr = Strings.Left(EmpDex(telemp), 4)

                    ' Sum of set 1 amounts for this employee, compared with the set 0 sum below.
                    ' AantVerlU is included here, while LnSV and WghZvw are not, unlike the second
                    ' pass.
                    Dim TotBedr1 As Double = 0.0#
                    TotBedr1 += AantVerlU(1, wNemerNr, TvTeller)
                    TotBedr1 += BijdrZvw(1, wNemerNr, TvTeller)
                    TotBedr1 += IngLbPh(1, wNemerNr, TvTeller)
                    TotBedr1 += LnLbPh(1, wNemerNr, TvTeller)
                    TotBedr1 += OpslWko(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAofHg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAofLg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAofUit(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAwfHg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAWfHz(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAwfLg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAwfUit(1, wNemerNr, TvTeller)
                    TotBedr1 += PrWgaWhk(1, wNemerNr, TvTeller)

                    Dim TotBedr0 As Double = 0.0#
                    TotBedr0 += AantVerlU(0, wNemerNr, TvTeller)
                    TotBedr0 += BijdrZvw(0, wNemerNr, TvTeller)
                    TotBedr0 += IngLbPh(0, wNemerNr, TvTeller)
                    TotBedr0 += LnLbPh(0, wNemerNr, TvTeller)
                    TotBedr0 += OpslWko(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAofHg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAofLg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAofUit(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAwfHg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAWfHz(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAwfLg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAwfUit(0, wNemerNr, TvTeller)
                    TotBedr0 += PrWgaWhk(0, wNemerNr, TvTeller)

                    Dim IsOk As Boolean
                    Dim GewijzigdWNR As Boolean

                    Fase = 1051
                    ' When the sums agree the comparison falls back to LnLbPh alone, so shifts
                    ' that cancel out in the total still count. E.g. LnLbPh 100 in set 1 and 90 in
                    ' set 0, with another amount 0 against 10: both sums match, but the fallback
                    ' compares 100 with 90 and finds a change.
                    If TotBedr1 = TotBedr0 Then
                        TotBedr1 = LnLbPh(1, wNemerNr, TvTeller)
                        TotBedr0 = LnLbPh(0, wNemerNr, TvTeller)
                    End If
                    Fase = 1052
                    GewijzigdWNR = False
                    ' The employee also counts as changed when the last four characters of any
                    ' withdrawal entry IntrekP 1 to IntrekTeller for this period evaluate to its
                    ' number.
                    If IntrekTeller(TvTeller) > 0 Then
                        For n As Integer = 1 To IntrekTeller(TvTeller)
                            If Val(Strings.Right(IntrekP(TvTeller, n), 4)) = wNemerNr Then
                                GewijzigdWNR = True
                            End If
                        Next
                    End If
                    ' EmpsDone False forces the change flag too, which is why this pass only ever
                    ' acts on such employees.
                    If EmpsDone(ConvertToInt32(EmpDex(telemp))) = False Then GewijzigdWNR = True

                    Fase = 106
                    ' Both sums are rounded to whole units before comparing, so 100.4 against
                    ' 100.2 counts as equal because both round to 100.
                    If Math.Round(TotBedr1, 0) <> Math.Round(TotBedr0, 0) Or GewijzigdWNR Then
                        wNemrTeller = telemp
                        If EmpsDone(ConvertToInt32(EmpDex(telemp))) = False Then
                            ' The flag is cleared before LeesEmpStam and the La* calls for these
                            ' employees and is only set back to True at the start of the second
                            ' pass.
                            JeZitInCorr = False
                            LeesEmpStam()
                            Oude = Emp(1)
                            IsOk = False
                            ' Any non-zero set 1 sum qualifies the employee directly; only an
                            ' all-zero employee goes through the date test.
                            If TotBedr1 <> 0 Then
                                IsOk = True
                            Else
                                Fase = 210
                                If Not IsOk Then
                                    Fase = 220
                                    Dim xOk As Boolean = True
                                    ' DateDiff counts minutes from the period end to Emp(14); a
                                    ' positive result means Emp(14) lies after the period and
                                    ' excludes the employee, e.g. one day later gives 1440. Equal
                                    ' dates give 0 and pass.
                                    Getal = DateDiff("n", CDatum(LaTV(TvTeller, 1), "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                                    If Getal > 0 Then xOk = False
                                    Fase = 230
                                    If xOk Then
                                        ' Emp(19) is only checked when it holds a valid date; a
                                        ' value before the period start gives a negative
                                        ' difference and excludes the employee. Together the tests
                                        ' require Emp(14) on or before the period end and Emp(19),
                                        ' when present, on or after the period start.
                                        If IsDatum(Emp(19)) Then
                                            Getal = DateDiff("n", CDatum(LaTV(TvTeller, 0), "00/00/0000"),
                                                             CDatum(Emp(19), "00/00/0000"))
                                            If Getal < 0 Then xOk = False
                                        End If
                                    End If
                                    Fase = 240
                                    If xOk Then IsOk = True
                                End If
                            End If

                            ' wNemrTeller and the LeesEmpStam load are set up before these calls,
                            ' which receive only the period index; LaInkVerhInit always runs
                            ' before LaNominatief.
                            If IsOk Then
                                Fase = 108
                                LTe = "Initiele Correctie van " & EmpDex(telemp)
                                If LaSerie = False Then LL.Items.Add(LTe)

                                Fase = 6611
                                LaInkVerhInit(TvTeller)
                                Fase = 6622
                                LaNominatief(TvTeller)
                            End If
                        End If
                    End If
                Next

                Fase = 100
                For telemp As Integer = 1 To EmpLaatste
                    Fase = 102
                    wNemerNr = ConvertToInt32(EmpDex(telemp))
                    EmpNr = Strings.Left(EmpDex(telemp), 4)

                    ' Second pass over every employee: this sum adds LnSV and WghZvw and leaves
                    ' out AantVerlU, so it can select employees the first pass did not.
                    Dim TotBedr1 As Double = 0.0#
                    TotBedr1 += BijdrZvw(1, wNemerNr, TvTeller)
                    TotBedr1 += IngLbPh(1, wNemerNr, TvTeller)
                    TotBedr1 += LnLbPh(1, wNemerNr, TvTeller)
                    TotBedr1 += LnSV(1, wNemerNr, TvTeller)
                    TotBedr1 += OpslWko(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAofHg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAofLg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAofUit(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAwfHg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAWfHz(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAwfLg(1, wNemerNr, TvTeller)
                    TotBedr1 += PrAwfUit(1, wNemerNr, TvTeller)
                    TotBedr1 += PrWgaWhk(1, wNemerNr, TvTeller)
                    TotBedr1 += WghZvw(1, wNemerNr, TvTeller)
                    ' EmpInCorr adds 1000 to the set 1 sum only, forcing a difference: with both
                    ' sums 0 it compares 1000 with 0, which passes the test below.
                    If EmpInCorr(wNemerNr, TvTeller) = True Then TotBedr1 += 1000

                    Dim TotBedr0 As Double = 0.0#
                    TotBedr0 += BijdrZvw(0, wNemerNr, TvTeller)
                    TotBedr0 += IngLbPh(0, wNemerNr, TvTeller)
                    TotBedr0 += LnLbPh(0, wNemerNr, TvTeller)
                    TotBedr0 += LnSV(0, wNemerNr, TvTeller)
                    TotBedr0 += OpslWko(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAofHg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAofLg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAofUit(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAwfHg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAWfHz(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAwfLg(0, wNemerNr, TvTeller)
                    TotBedr0 += PrAwfUit(0, wNemerNr, TvTeller)
                    TotBedr0 += PrWgaWhk(0, wNemerNr, TvTeller)
                    TotBedr0 += WghZvw(0, wNemerNr, TvTeller)


                    Dim IsOk As Boolean
                    Fase = 106

                    JeZitInCorr = True

                    ' And binds tighter than Or, so this reads (rounded sums differ And set 1 sum
                    ' non-zero) Or set 0 sum non-zero. Any employee with a non-zero set 0 sum is
                    ' selected even when nothing changed; employees failing both parts fall to the
                    ' ElseIf.
                    If Math.Round(TotBedr1, 0) <> Math.Round(TotBedr0, 0) And TotBedr1 <> 0 _
                        Or TotBedr0 <> 0 Then
                        Fase = 108
                        LTe = "Correctie van " & EmpDex(telemp)
                        If LaSerie = False Then LL.Items.Add(LTe)
                        wNemrTeller = telemp
                        LeesEmpStam()
                        Fase = 1081
                        ' When set 0 had amounts but set 1 is all zero and has no AantCuWk, the
                        ' count is taken from Emp(93) through Val, so a non-numeric field yields
                        ' 0.
                        If TotBedr0 <> 0 And TotBedr1 = 0# And AantCuWk(1, wNemerNr, TvTeller) = 0# Then
                            AantCuWk(1, wNemerNr, TvTeller) = Val(Emp(93))
                        End If
                        Fase = 109
                        ' Only employees with EmpsDone True get data written here; the first pass
                        ' acted only on those whose entry was False at its check.
                        If EmpsDone(ConvertToInt32(EmpDex(telemp))) = True Then
                            Fase = 6611
                            LaInkVerhInit(TvTeller)
                            Fase = 6622
                            LaNominatief(TvTeller)
                        End If
                    ElseIf TeKorrigerenTV(TvTeller) = 4 Then
                        Fase = 110
                        wNemrTeller = telemp
                        LeesEmpStam()
                        IsOk = False
                        wNemerNr = ConvertToInt32(EmpDex(telemp))
                        ' The fresh sum leaves out LnLbPh, LnSV and the 1000 added for EmpInCorr,
                        ' so that flag alone does not qualify the employee in this branch.
                        TotBedr1 = 0.0#
                        TotBedr1 += BijdrZvw(1, wNemerNr, TvTeller)
                        TotBedr1 += IngLbPh(1, wNemerNr, TvTeller)
                        TotBedr1 += OpslWko(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAofHg(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAofLg(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAofUit(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAwfHg(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAWfHz(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAwfLg(1, wNemerNr, TvTeller)
                        TotBedr1 += PrAwfUit(1, wNemerNr, TvTeller)
                        TotBedr1 += PrWgaWhk(1, wNemerNr, TvTeller)
                        TotBedr1 += WghZvw(1, wNemerNr, TvTeller)

                        If TotBedr1 <> 0 Then IsOk = True
                        Fase = 210
                        If IsOk = False Then
                            Fase = 220
                            Dim xOk As Boolean = True
                            Getal = DateDiff("n", CDatum(LaTV(TvTeller, 1), "00/00/0000"), CDatum(Emp(14), "00/00/0000"))

                            If Getal > 0 Then xOk = False
                            Fase = 230
                            If xOk Then
                                If IsDatum(Emp(19)) Then
                                    Getal = DateDiff("n", CDatum(LaTV(TvTeller, 0), "00/00/0000"), CDatum(Emp(19), "00/00/0000"))

                                    If Getal < 0 Then xOk = False
                                End If
                            End If
                            Fase = 240
                            If xOk Then IsOk = True
                        End If

                        Fase = 300
                        ' A qualifying employee still gets data only when EmpsDone is True; if it
                        ' is False nothing is written and no message is logged.
                        If IsOk Then
                            If EmpsDone(ConvertToInt32(EmpDex(telemp))) = True Then
                                Fase = 310
                                LTe = EmpDex(wNemrTeller) & " Wordt gecorrigeerd/aangegeven in dit tijdvak"
                                If LaSerie = False Then
                                    LL.Items.Add(LTe)
                                    ' Refresh repaints the form so the message shows while the run
                                    ' continues.
                                    Refresh()
                                End If
                                Fase = 312
                                LaInkVerhInit(TvTeller)
                                Fase = 314
                                LaNominatief(TvTeller)
                            End If
                        Else
                            ' Employees failing both the amount test and the date test get only a
                            ' progress message.
                            Fase = 320
                            LTe = EmpDex(wNemrTeller) & " Wordt niet gecorr. aangegeven in dit tijdvak"

                            If LaSerie = False Then LL.Items.Add(LTe)
                        End If
                    End If
                    ' Scrolls LL to its last entry after every employee, even when LaSerie
                    ' suppressed messages; with an empty list this sets -1, which clears the
                    ' selection.
                    LL.SelectedIndex = LL.Items.Count - 1
                Next

                Fase = 91
                ' Withdrawals recorded for this period are written after all employee data, inside
                ' the same TijdvakCorrectie element.
                If IntrekTeller(TvTeller) > 0 Then
                    Dim n As Integer = 0
                    Do
                        n += 1
                        Fout = 0
                        ' Entry n is skipped when any earlier entry 0 to n-1 has the same numeric
                        ' IntrekN, the same IntrekS and the same IntrekP, so repeated withdrawals
                        ' reach DoeIntrekking once. Entry 0 takes part in the comparison but is
                        ' never passed on itself; e.g. if entries 1 and 3 match, 1 is written and
                        ' 3 skipped.
                        For j As Integer = n - 1 To 0 Step -1
                            If Val(IntrekN(TvTeller, n)) = Val(IntrekN(TvTeller, j)) And IntrekS(TvTeller, n) = IntrekS(TvTeller, j) And IntrekP(TvTeller, n) = IntrekP(TvTeller, j) Then Fout = 1
                        Next
                        If Fout = 0 Then DoeIntrekking(IntrekN(TvTeller, n), IntrekS(TvTeller, n), IntrekP(TvTeller, n))
                    Loop Until n = IntrekTeller(TvTeller)
                    Fase = 94
                End If

                Fase = 400
                X = vbTab & vbTab & "</TijdvakCorrectie" & ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            Next
            ' Restores AangifteTijdvak after the extra JaarCorr period; this runs only when the
            ' loop completes without an exception.
            If JaarCorr Then AangifteTijdvak -= 1

            JeZitInCorr = False

        Catch ex As Exception
            ' ErModule is set to identify this method before ErPres is called; the exception is
            ' not passed on to the caller.
            ErModule = "LA(dn) - FrmLog3 - Sub XmlCorr"
            ErPres()
        End Try
    End Sub

End Class
