' Works out, for the employee held in Emp and the period in PerDatum and PerBeginDd, a set of
' shared AOW flags and minimum-wage figures, plus a few formatting and lookup helpers for the rest
' of ModBereek. VraagAowGerechtigd returns nothing and only writes module-level Recht* flags,
' IsInDezePeriodeAowerGeworden and ByzVerm, so it must run before code that reads them.
' BerekenMinimumloon and BerekenMinimumUurloon both build an index into MinLoon from the clamped
' age, a BBL offset and an offset of 40 from the first of July of ditJaar onwards. The first
' writes a period amount to SL(3,1), the second an hourly rate to MinimumUurloon. Every routine
' catches its own exceptions, sets ErModule and calls ErPres. Several reuse the shared Oude string
' as scratch space, so its value does not survive these calls.
Imports SelnoDor.GeneralFunctions
Imports System.Windows
Imports System.Runtime.InteropServices
Partial Module ModBereek
#Region "Toegevoegd aug11"
    ''' <summary>
    ''' Sets the AOW flags by comparing dates derived from Emp(10) with a fixed year-end and with
    ''' PerDatum. Every flag is reset first, so results from an earlier employee never carry over.
    ''' </summary>
    Public Sub VraagAowGerechtigd()
        Dim DatumTweedelaatsteVerjaardag As Date
        Dim DatumLaatsteVerjaardag As Date
        Try
            ' Fase is only a progress marker, overwritten before each step; repeated or skipped
            ' numbers have no effect on any result.
            Fase = 0
            ErBnaam = ""
            Fase = 3
            RechtAowVorigJaar = False
            RechtAowEindMnd = False
            RechtAowPerDatum = False
            RechtAowPerdatumMin2Jaar = False
            RechtAowPerdatumMin5Jaar = False
            RechtVerlaagWia = False
            Fase = 5
            Fase = 7
            ' First test: the date AP(34) years and AP(35) months after Emp(10), compared below
            ' with the last day of the year before AP(33).
            DatumLaatsteVerjaardag = DateAdd("yyyy", AP(34), ConvDatum(Emp(10)))
            DatumLaatsteVerjaardag = DateAdd("m", AP(35), DatumLaatsteVerjaardag)
            Fase = 11
            DatumTweedelaatsteVerjaardag = ConvDatum("31/12/" & (ConvertToInt32(AP(33)) - 1))
            Fase = 15
            ' DateDiff in days is zero or positive when the second date is on or after the first,
            ' so a date reached by that year-end sets both flags.
            If DateDiff("d", DatumLaatsteVerjaardag, DatumTweedelaatsteVerjaardag) >= 0 Then
                RechtAowPerDatum = True
                RechtAowVorigJaar = True
            Else
                RechtAowPerDatum = False
                RechtAowVorigJaar = False
            End If
            Fase = 24
            IsInDezePeriodeAowerGeworden = False
            ' Only when the first test failed is the AP(3)/AP(4) offset checked against PerDatum.
            ' Reaching that date strictly after PerBeginDd marks the change as happening inside
            ' this period.
            If RechtAowPerDatum = False Then
                Fase = 26
                DatumLaatsteVerjaardag = DateAdd("yyyy", AP(3), ConvDatum(Emp(10)))
                DatumLaatsteVerjaardag = DateAdd("m", AP(4), DatumLaatsteVerjaardag)
                Fase = 29
                If DateDiff("d", DatumLaatsteVerjaardag, ConvDatum(PerDatum)) >= 0 Then
                    RechtAowPerDatum = True
                    Fase = 31
                    If DateDiff("d", DatumLaatsteVerjaardag, ConvDatum(PerBeginDd)) < 0 Then
                        IsInDezePeriodeAowerGeworden = True
                    End If
                End If
            End If

            ' voor AOW-leeftijd bereikt in het verleden (contractanten etc.), t/m maand van DldDd
            Fase = 101
            If RechtAowPerDatum Then
                Fase = 103
                RechtAowEindMnd = True
            Else
                Fase = 105
                ' Finds the last day of PerDatum's month: add a month, take the first of that
                ' month, then go back one day. For example, the 15th of month 4 gives the 1st of
                ' month 5 and then the last day of month 4.
                DatumTweedelaatsteVerjaardag = DateAdd("m", 1, ConvDatum(PerDatum))
                Fase = 106
                Oude = "01/" & Month(DatumTweedelaatsteVerjaardag) & "/" & Year(DatumTweedelaatsteVerjaardag)
                Fase = 107
                DatumTweedelaatsteVerjaardag = DateAdd("d", -1, ConvDatum(Oude))
                Fase = 109
                DatumLaatsteVerjaardag = DateAdd("yyyy", AP(3), ConvDatum(Emp(10)))
                DatumLaatsteVerjaardag = DateAdd("m", AP(4), DatumLaatsteVerjaardag)
                Fase = 111
                ' RechtAowEindMnd is set when the AP(3)/AP(4) date falls on or before that
                ' month-end, so it can be true while RechtAowPerDatum stays false.
                If DateDiff("d", DatumLaatsteVerjaardag, DatumTweedelaatsteVerjaardag) >= 0 Then
                    RechtAowEindMnd = True
                End If
            End If

            Fase = 121
            RechtAowWelVerzekerd = False
            ' DatumLaatsteVerjaardag holds the AP(3)/AP(4) date here, because this branch requires
            ' RechtAowPerDatum to be false. The flag therefore marks a date reached later in the
            ' month than PerDatum.
            If (RechtAowEindMnd = True) And RechtAowPerDatum = False Then
                If (ConvDatum(PerDatum) < DatumLaatsteVerjaardag) Then
                    RechtAowWelVerzekerd = True
                End If
            End If
            Fase = 150
            Dim jrOpAow As Double = 0            '***Assumptie na 1e verjaardag geen AOW alsnog
            Dim maOpAow As Double = 0            '***     mirv AOW uitbetaling
            ' Maps Emp(10) to an age in years and months through consecutive bands, and ElseIf
            ' order decides a date that lies in two bands. The last band starts a day before the
            ' previous one ends, so that day gets 66 years 10 months. Dates before the first band
            ' leave both values at 0, which skips the Min2, Min5 and WIA checks below.
            If (ConvDatum(Emp(10)) >= ConvDatum("01-11-1949")) And (ConvDatum(Emp(10)) < ConvDatum("01-10-1950")) Then
                jrOpAow = 65
                maOpAow = 3
            ElseIf ((ConvDatum(Emp(10)) > ConvDatum("30-09-1950")) And (ConvDatum(Emp(10)) < ConvDatum("01-07-1951"))) Then
                jrOpAow = 65
                maOpAow = 6
            ElseIf ((ConvDatum(Emp(10)) > ConvDatum("30-06-1951")) And (ConvDatum(Emp(10)) < ConvDatum("01-04-1952"))) Then
                jrOpAow = 65
                maOpAow = 9
            ElseIf ((ConvDatum(Emp(10)) > ConvDatum("31-03-1952")) And (ConvDatum(Emp(10)) < ConvDatum("01-01-1953"))) Then
                jrOpAow = 66
                maOpAow = 0
            ElseIf ((ConvDatum(Emp(10)) > ConvDatum("31-12-1952")) And (ConvDatum(Emp(10)) < ConvDatum("01-09-1955"))) Then
                jrOpAow = 66
                maOpAow = 4
            ElseIf ((ConvDatum(Emp(10)) > ConvDatum("31-08-1955")) And (ConvDatum(Emp(10)) < ConvDatum("01-06-1956"))) Then
                jrOpAow = 66
                maOpAow = 7
            ElseIf ((ConvDatum(Emp(10)) > ConvDatum("31-05-1956")) And (ConvDatum(Emp(10)) < ConvDatum("01-03-1957"))) Then
                jrOpAow = 66
                maOpAow = 10
            ElseIf (ConvDatum(Emp(10)) >= ConvDatum("28-02-1957")) Then
                jrOpAow = 67
                maOpAow = 0
            End If
            Fase = 161
            Dim i As Integer = ditJaar - 1
            ' When the date is already reached, the two- and five-years-ahead flags are implied
            ' and are set without any calculation.
            If RechtAowPerDatum Then   '2018 bel: niets meer te onderzoeken
                RechtAowPerdatumMin2Jaar = True
                RechtAowPerdatumMin5Jaar = True
            Else

                Fase = 162
                Fase = 163
                If jrOpAow <> 0 And RechtAowPerdatumMin2Jaar = False Then ' contractanten eerder 67 jaar e.d.
                    ' Uses the date two years before the table age; for example, 66 years 4 months
                    ' gives 64 years 4 months after Emp(10). Reaching it by PerDatum sets
                    ' RechtAowPerdatumMin2Jaar.
                    DatumLaatsteVerjaardag = DateAdd("yyyy", jrOpAow - 2, ConvDatum(Emp(10)))
                    DatumLaatsteVerjaardag = DateAdd("m", maOpAow, DatumLaatsteVerjaardag)
                    Fase = 29
                    If DateDiff("d", DatumLaatsteVerjaardag, ConvDatum(PerDatum)) >= 0 Then
                        RechtAowPerdatumMin2Jaar = True
                    End If
                End If

                If jrOpAow <> 0 And RechtAowPerdatumMin5Jaar = False Then ' ivm vergoeding om niet te ontslaan ( splitsingstoeslag boekje WIA)
                    ' Same test five years before the table age; for example, 66 years 4 months
                    ' gives 61 years 4 months after Emp(10).
                    DatumLaatsteVerjaardag = DateAdd("yyyy", jrOpAow - 5, ConvDatum(Emp(10)))
                    DatumLaatsteVerjaardag = DateAdd("m", maOpAow, DatumLaatsteVerjaardag)
                    Fase = 29
                    If DateDiff("d", DatumLaatsteVerjaardag, ConvDatum(PerDatum)) >= 0 Then
                        RechtAowPerdatumMin5Jaar = True
                    End If
                End If
            End If
            Fase = 171
            '*** Opbouw reden verlaagde WIA, het opbouwbedrag blijft net als het minimumloon gerelateerd aan de lm
            '*** Op grond daarvan is het betamelijk de WIA verlaagd te laten zijn tot de maand na de AOW-datum, mmm
            If RechtAowPerDatum Then
                RechtVerlaagWia = True
            Else
                Fase = 173
                If jrOpAow <> 0 And RechtVerlaagWia = False Then
                    ' Takes five years before the table age, adds the extra months only below 67,
                    ' then goes two months earlier. For example, 66 years 4 months gives 61 years
                    ' 2 months after Emp(10), while 67 gives 61 years 10 months.
                    DatumLaatsteVerjaardag = DateAdd("yyyy", jrOpAow - 5, ConvDatum(Emp(10)))
                    If jrOpAow < 67 Then ' bij inkomenseisers verlaagt WIA korter
                        DatumLaatsteVerjaardag = DateAdd("m", maOpAow, DatumLaatsteVerjaardag)
                    End If
                    DatumLaatsteVerjaardag = DateAdd("m", -2, DatumLaatsteVerjaardag)
                    If DateDiff("d", DatumLaatsteVerjaardag, ConvDatum(PerDatum)) >= 0 Then
                        RechtVerlaagWia = True
                    End If
                End If
            End If
            Fase = 183
            '*** einde toegevoegd 29-08-2014
            If RechtAowPerDatum Then
                ' ByzVerm is written only in the reached case; otherwise it keeps whatever value
                ' it already had.
                ByzVerm = "AOW-er"
            End If
            Fase = 199
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - VraagAowGerechtigdOud"
            ErPres()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Stores MinLoon of a computed index as text in SL(3,1). The index is the age clamped to
    ''' 15..23, plus 100 for Emp(40) "83 BBL", plus 10 for Emp(90) 0, 3 or 5, minus 10 for 4, and
    ''' plus 40 when PerDatum is in or after July of ditJaar. For example, age 19, group 0 and
    ''' PerDatum in August give 69.
    ''' </summary>
    Public Sub BerekenMinimumloon()
        Dim POL As Double
        Dim LeefOpDatum As Integer
        Dim DifferentieInTheMonth As Integer = 0
        Dim TheStartDate As Date
        Dim TheEndDate As Date
        Try
            Fase = 139
            Fase = 140
            ' Leeftijd is used as it stands; unlike BerekenMinimumUurloon, a zero value is not
            ' recomputed and the clamp raises it to 15.
            LeefOpDatum = Leeftijd
            If LeefOpDatum > 23 Then LeefOpDatum = 23
            If LeefOpDatum < 15 Then LeefOpDatum = 15
            Fase = 141
            If Emp(40) = "83 BBL" Then
                LeefOpDatum = LeefOpDatum + 100
            End If
            '*** Zoeken naar Haltegroep Emp(90)
            Fase = 150
            ' Val of an empty or non-numeric Emp(90) gives 0, which falls in the +10 group. Values
            ' 1, 2 and any value not listed add nothing.
            If Val(Emp(90)) = 0 Or Val(Emp(90)) = 3 Or Val(Emp(90)) = 5 Then '3 was interne halte, 5 was interne parttimer oproep vz maand
                DifferentieInTheMonth = DifferentieInTheMonth + 10
            ElseIf Val(Emp(90)) = 1 Or Val(Emp(90)) = 2 Then
            ElseIf Val(Emp(90)) = 4 Then '4 was interne 67+
                DifferentieInTheMonth = DifferentieInTheMonth - 10
            End If
            ' Verhoogd minimum rekening houdend met 2% stijtging per 1 juli
            Fase = 161
            ErBnaam = PerDatum
            TheEndDate = ConvDatum(PerDatum)     ' PerEindeMm
            Fase = 101
            TheStartDate = ConvDatum("01/07/" & ditJaar.ToString)
            Fase = 102
            ErBnaam = TheStartDate.ToString & " - " & TheEndDate.ToString
            Fase = 103
            ' DateDiff in months counts month boundaries, so any PerDatum from July to December of
            ' ditJaar gives 0 or more and adds 40. June gives -1, and a PerDatum in an earlier
            ' year is negative as well.
            If (ConvertToInt32(CDec(DateDiff("m", TheStartDate, TheEndDate)))) >= 0 Then
                DifferentieInTheMonth = DifferentieInTheMonth + 40
            End If
            Fase = 172
            LeefOpDatum = LeefOpDatum + DifferentieInTheMonth
            Fase = 183
            POL = MinLoon(LeefOpDatum)
            '*** Dag = 1, week = 3, periode = 4, maand = 12,
            If Val(Emp(90)) = 3 Then ' week
                POL = POL * 3
            ElseIf Val(Emp(90)) = 5 Then '3 was interne halte, 5 was interne parttimer oproep vz maand
                POL = POL * 12
            ElseIf Val(Emp(90)) = 2 Then '2 = per 4 wkn
                POL = POL * 4
            End If
            ' The result passes through the shared Oude, so Oude also holds the amount after the
            ' call.
            Oude = DoubleToString(POL)
            SL(3, 1) = Oude
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenMinimumloon"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same MinLoon index as BerekenMinimumloon but without the Emp(90) offset, and
    ''' divides the amount by the hours in WG(18) to get MinimumUurloon.
    ''' </summary>
    Public Sub BerekenMinimumUurloon()
        ' moet losgekoppeld worden van de minimumloonberekening
        Dim POL As Double
        Dim LeefOpDatum As Integer
        Dim DifferentieInTheMonth As Integer = 0
        Dim TheStartDate As Date
        Dim TheEndDate As Date
        Try
            Fase = 139
            '*** als leeftijd niet op de lijst bij programma staat
            If Leeftijd = 0 Then
                ' Only a zero Leeftijd is recomputed from Emp(10) and PerDatum. The new value is
                ' written back to the shared Leeftijd, so later callers see it.
                Leeftijd = LeeftijdOpDatum(Emp(10), PerDatum)
            End If
            Fase = 8
            LeefOpDatum = Leeftijd
            If LeefOpDatum > 23 Then LeefOpDatum = 23
            If LeefOpDatum < 15 Then LeefOpDatum = 15
            Fase = 9
            If Emp(40) = "83 BBL" Then
                LeefOpDatum = LeefOpDatum + 100
            End If
            Fase = 10
            ' Verhoogd minimum rekening houdend met 2% stijtging per 1 juli
            Fase = 161
            ErBnaam = PerDatum
            TheEndDate = ConvDatum(PerDatum)     ' PerEindeMm
            Fase = 101
            TheStartDate = ConvDatum("01/07/" & ditJaar.ToString)
            Fase = 102
            ErBnaam = TheStartDate.ToString & " - " & TheEndDate.ToString
            Fase = 103
            If (ConvertToInt32(CDec(DateDiff("m", TheStartDate, TheEndDate)))) >= 0 Then
                DifferentieInTheMonth = DifferentieInTheMonth + 40
            End If
            Fase = 172
            LeefOpDatum = LeefOpDatum + DifferentieInTheMonth
            Fase = 183
            ErBnaam = LeefOpDatum.ToString
            POL = MinLoon(LeefOpDatum)
            Fase = 184
            MinimumUurloon = (POL / Val(WG(18))) ' Stel: AantalUrenVanMaandloon(WG(18)) error 21-03-2012
            Fase = 186
            Try
                ' Counts the decimals from the text form; replacing a comma by a point makes the
                ' count independent of the culture's decimal separator.
                Dim StUurloon As String = MinimumUurloon.ToString.Replace(",", ".")
                Dim IndexValue As Integer = StUurloon.IndexOf(".")
                If IndexValue > 0 Then
                    If StUurloon.Substring(IndexValue + 1).Length > 2 Then
                        ' With more than two decimals the rate is rounded up to whole cents, never
                        ' down. For example, 2001 / 160 = 12.50625 gives Ceiling(1250.625) = 1251,
                        ' so 12.51, while 2000 / 160 = 12.5 is kept.
                        MinimumUurloon = Math.Ceiling(POL * 100 / Val(WG(18))) / 100 '*** fout 28-04-2022
                    End If
                End If
            Catch ex As Exception
                ' A failure here only zeroes the rate; the outer handler and ErPres are not
                ' reached.
                MinimumUurloon = 0.0
            End Try

            Fase = 99
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenMinimumUurloon"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a deduction basis as labelled text into GrI, choosing the slot and label from ffInh.
    ''' </summary>
    Public Sub GrondslagVOORnaarSL16(ByVal ffGrondslag As Double, ByVal ffInh As Integer)
        Try
            Dim GrondLegStr As String = ""
            Dim Xteller As Integer
            ' The fixed format gives eight integer digits and two decimals, so 1234.5 becomes
            ' 00001234.50 and then 0000123450 without the point.
            GrondLegStr = Format(ffGrondslag, ("00000000.00"))
            If GrondLegStr.Substring(0, 1) = "-" Then
                ' A negative value is one character longer. Taking seven digits after the sign
                ' keeps the same ten-character width, so -00001234.50 becomes -000123450.
                Oude = "-" & GrondLegStr.Substring(2, 7) & Right(GrondLegStr, 2)
            Else
                Oude = Left(GrondLegStr, 8) & Right(GrondLegStr, 2)
            End If
            ' ffInh = 20 + 30k yields Xteller k; for example, ffInh 80 gives 2, which is stored as
            ' PI1=... in GrI(1).
            Xteller = ConvertToInt32((ffInh - 20) / 30)   '*** volgende inhouding telt met 50 door tot 10
            '*** volgende inhoud wordt direct gevuld met visuele grondslag
            If Xteller < 11 Then
                Oude = "PI" & DoubleToString(Xteller - 1) & "=" & Oude
                GrI(Xteller - 1) = Oude
            ElseIf Xteller > 20 Then
                Oude = "SI" & DoubleToString(Xteller - 20 - 1) & "=" & Oude
                GrI(Xteller - 1) = Oude   ' inhti (18) t/m 131 *** afgesplitst 29-03-2010
            ElseIf Xteller >= 11 And Xteller <= 20 Then ' inhoudingen 11 t/m 20, momenteel geen interne inhoudingen
                If WG(ffInh + 2).ToUpper = "SPAWW" Then
                    Oude = "PI" & DoubleToString(Xteller - 1) & "=" & Oude
                    GrI(Xteller - 1) = Oude   ' inhti (18) t/m 131 *** afgesplitst 29-03-2010
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - GrondslagVOORnaarSL16"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True whenever Emp(14) converts to a date through ConvertToDate. The result depends
    ''' on that field alone, and any exception gives False.
    ''' </summary>
    Public Function CheckDatumInDienst(ByVal periodeDatum As String) As Boolean
        Dim DatumVanNu As Date
        Try
            Fase = 0
            ErBnaam = ""
            If ConvertToDate(Emp(14), DatumVanNu, "00/00/0000", False, "") Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckDatumInDienst"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a two-digit day, a two-digit month and the full year, separated by slashes; for
    ''' example, day 5 of month 3 gives 05/03/ followed by the year. Returns an empty string if
    ''' formatting fails.
    ''' </summary>
    Public Function ConvertDdtoString(ByVal indeet As Date) As String
        Dim sngeet As String = ""
        Try
            Dim beetD As String = indeet.Day.ToString
            If beetD.Length = 1 Then beetD = "0" & beetD
            Dim beetM As String = indeet.Month.ToString
            If beetM.Length = 1 Then beetM = "0" & beetM
            sngeet = beetD & "/" & beetM & "/" & indeet.Year.ToString
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - ConvertDdtoString"
            ErPres()
        End Try
        Return sngeet
    End Function
    ''' <summary>
    ''' Asks a yes/no question and returns True only for Yes; an exception leaves the initial False.
    ''' The text is built in Oude and also left in the shared MessKop, MessBody and Antw.
    ''' </summary>
    Public Function StelDeDagtabelVraag() As Boolean
        StelDeDagtabelVraag = False
        Try
            Oude = "Wilt u de dagtabel toepassen?"
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & "Zeer globale richtlijnen:"
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & "Parttimer? > Nee."
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & "Oproepkracht met verschijningsplicht? > Nee."
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & "Oproepkracht zonder verschijningsplicht? > Ja."
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & "Fulltimer dit tijdvak in/uit dienst getreden? > Ja."
            Oude = Oude & System.Environment.NewLine
            Oude = Oude & "Klik op Help voor meer informatie."
            MessKop = "LogiSal Tabelkeuze"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = System.Windows.Forms.DialogResult.Yes Then
                StelDeDagtabelVraag = True
            Else
                StelDeDagtabelVraag = False
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - StelDeDagtabelVraag"
            ErPres()
        End Try
    End Function
#Region "Toegevoegd 20210801"
    ''' <summary>
    ''' Returns the percentage from the last qualifying sick line, or 1.0 when none qualifies. Rows
    ''' 20 to SlLaatste of SL are scanned, and a code from 100 to 199 in column 1 selects LK entry
    ''' code - 100, so 105 selects entry 5.
    ''' </summary>
    Public Function ZiektePercentage() As Double
        ZiektePercentage = 1.0
        Try
            For FsLgCdE As Integer = 20 To SlLaatste ' opbouw sloperkijk alleen op inkomensdeel dus vanaf 20
                ' A row counts when LK(4) has J at character 15 or 16, LK(7) is positive and not
                ' 1, LK(2) contains ZIEK in any case, and character 30 of LK(4) is not 3. AndAlso
                ' stops early, so LK is never read for codes outside 100..199.
                If (Val(SL(FsLgCdE, 1)) >= 100 And Val(SL(FsLgCdE, 1)) < 200) _
                    AndAlso (LK(4, (ConvertToInt32(SL(FsLgCdE, 1)) - 100)).Substring(14, 1) = "J" _
                      Or LK(4, (ConvertToInt32(SL(FsLgCdE, 1)) - 100)).Substring(15, 1) = "J") _
                    AndAlso (Val(LK(7, (ConvertToInt32(SL(FsLgCdE, 1)) - 100))) > 0 _
                      And Val(LK(7, (ConvertToInt32(SL(FsLgCdE, 1)) - 100))) <> 1) _
                    AndAlso InStr((LK(2, (ConvertToInt32(SL(FsLgCdE, 1)) - 100))).ToUpper, "ZIEK") > 0 _
                    AndAlso Mid(LK(4, (ConvertToInt32(SL(FsLgCdE, 1)) - 100)), 30, 1) <> "3" _
                    AndAlso (Val(LK(7, (ConvertToInt32(SL(FsLgCdE, 1)) - 100))) <> 1) Then
                    ' There is no Exit For, so a later qualifying row overwrites an earlier one.
                    ZiektePercentage = Val(LK(7, (ConvertToInt32(SL(FsLgCdE, 1)) - 100)))
                End If
            Next

        Catch ex As Exception
            ' An exception, such as an LK(4) text shorter than the characters read, ends the loop
            ' and returns the value found so far.
            ErModule = "JalleToN - ModBereek - Functie ZiektePercentage"
            ErPres()
        End Try
        Return ZiektePercentage
    End Function
#End Region
    ''' <summary>
    ''' Rounds half away from zero, so 2.5 to 0 decimals gives 3 and -2.5 gives -3, not the
    ''' even-number result of default rounding. If Math.Round throws, for example for Decs outside
    ''' 0..15, the value assigned to the function name returns afTRget unchanged.
    ''' </summary>
    Public Function rzAfrondXDec(ByVal afTRget As Double, Decs As Integer) As Double
        rzAfrondXDec = afTRget
        Try
            ErBnaam = afTRget.ToString
            Return Math.Round(afTRget, Decs, MidpointRounding.AwayFromZero)
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - Functie rzAfrondXDec"
            ErPres()
        End Try
    End Function

End Module
