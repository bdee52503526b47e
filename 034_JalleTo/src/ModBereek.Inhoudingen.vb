Imports SelnoDor
Imports LogiSal.Classes.DataClasses
Imports LogiSal.DbTables
Imports SelnoDor.Services
Imports JalleTo.ModUurloon
Imports JalleTo.JalleToBas

Partial Module ModBereek
    ''' <summary>
    ''' Takes no parameters and returns nothing. Its results are the rows it appends to
    ''' GeneralFunctions.SL, the values it leaves in FrI, PsHUpt, PsHUvt and SL(19, 15), and, on
    ''' some paths, a recalculated Emp(57) saved through SchrijfEmpStam. It reads PerBeginDd,
    ''' PerDatum, Periode, TvPp and the employee record in GeneralFunctions.Emp as the period being
    ''' calculated, so these have to be in place before the call.
    ''' </summary>
    Public Sub A62BerekenenInhoudingenDetail()
        ' When isQuiting is set no slot is visited and SL gets no new rows.
        If isQuiting Then
            Exit Sub
        End If

        ' One Try covers the whole loop. An exception in any slot ends the run for all remaining
        ' slots, while rows already appended for earlier slots stay in SL.
        Try

            ' Algemene Start

            GeneralFunctions.Fase = 0

            Dim ErBekend As Boolean, SrPer As String, SrBeg As String, ddAanvang As Date, ddEinde As Date, Z1 As Integer
            ' ErBnaam starts empty for this run; inside the loop it is only rewritten on the
            ' DoeWetAanpakSchijnconstructies path.
            GeneralFunctions.ErBnaam = ""


            ' These two strings end up in columns 6 and 7 of every percentage row. They are
            ' cleared again at the top of each slot, so a slot without its own start or end date
            ' writes empty columns rather than the previous slot's dates.
            Dim ddAanvangString As String = ""
            Dim ddEindeString As String = ""
            GeneralFunctions.Fase = 3
            ' VastUrenDZP keeps the fixed hours of the whole period as computed before the loop.
            ' It is needed because BepaalUrenInTijdvak is called again inside the loop with other
            ' flags and overwrites UUvast.
            Dim VastUrenDZP As Double    ' was single
            ' A failure while converting the fund number at WG(73) or collecting its parameters is
            ' swallowed. The run then goes on with whatever InhFondsnr and the parameter values
            ' hold at that moment.
            Try
                'EarlyCutOff
                InhFondsnr = ConvertToInt32(GeneralFunctions.WG(73))
                VerzamelParametersInhouding(InhFondsnr)
            Catch vex As Exception

            End Try

            'EarlyCutOff

            'Flexibel Werken met LoonInkomen en Contracturen!!
            BerekenenPartTimeFactDezePeriode(False, False)
            ' PTfactDP is read here only after BerekenenPartTimeFactDezePeriode has set it for
            ' this period, so the two lines keep this order.
            GeneralFunctions.Getal = PTfactDP
            ' This call fills UUvast, which the next lines copy. Inside the loop the same routine
            ' runs again with different flags, which is why the value is saved now.
            BepaalUrenInTijdvak(False, True, False)

            ' Val reads only a period as decimal separator. A value such as 38,5, produced by
            ' ToString on a comma culture, is stored as 38.5; without the Replace a later Val
            ' would read it as 38.
            GeneralFunctions.SL(3, 7) = UUvast.ToString().Replace(",", ".")

            VastUrenDZP = UUvast

            GeneralFunctions.Fase = 53

            'altijd nu moet uitgezocht worden of het aandeel van de vorige periodes zo is
            CumTvFact = 0
            ' CumTvFact adds the TvPp entries of periods 1 up to the current Periode. For example,
            ' Periode 3 with TvPp values 1, 1 and 0.5 gives 2.5.
            For TvFactX = 1 To ConvertToInt32(Periode)
                CumTvFact += TvPp(TvFactX)
            Next
            ' When UniekePeriode is set, the current period's own factor TVfactDP is added on top;
            ' in the example above a TVfactDP of 1 raises CumTvFact to 3.5.
            If GeneralFunctions.UniekePeriode Then
                CumTvFact += TVfactDP
            End If
            ' Z takes the values 50, 80, ..., 920, thirty slots in all, and (Z - 20) / 30 turns it
            ' into the slot number 1 to 30: Z = 50 is slot 1, Z = 110 slot 3 and Z = 920 slot 30.
            ' That slot number is the character position in the Emp(94) and Emp(95) flag strings
            ' and the last part of every row code written below.
            For Z = 50 To 920 Step 30

                Dim ddAanvangDMID As DateTime = Nothing
                Dim ddAanvangLB As DateTime = Nothing
                Dim ddAanvangDMUD As DateTime = Nothing

                ' Every value a row is built from is reset at the start of the slot. This way a
                ' slot that is skipped or only partly computed cannot carry amounts, hours or
                ' dates from the previous slot into its own rows.
                InhFondsnr = 0
                InhUren = 0.0

                ' When Dmid or Dmud is set and CheckKaldagenVereist(Z) holds, the full-time hours
                ' are recomputed for this slot. When Dmid or Dmud is set with SectorMeubel or
                ' SectorHouthandel, the current UUvast is taken as it stands, which inside the
                ' loop can be the value left by the previous slot's BepaalUrenInTijdvak call. In
                ' every other case the whole-period value saved before the loop is used.
                If (Dmid Or Dmud) And CheckKaldagenVereist(Z) Then
                    BepaalUrenInTijdvak(True, True, True)
                    InhVTUren = UUvast

                ElseIf (Dmid Or Dmud) And (SectorMeubel Or SectorHouthandel) Then

                    InhVTUren = UUvast
                Else
                    InhVTUren = VastUrenDZP
                End If

                InhDagen = 0
                InhDdAanvang = ""
                InhDdEind = ""
                ddAanvangString = ""
                ddEindeString = ""
                ddAanvang = Nothing
                ddEinde = Nothing
                InhGrondslagVoor = 0.0
                InhGrondslagNa = 0.0
                InhFran = 0.0
                InhProdCode = ""
                ' A factor of 1.0 means the slot covers the whole period. The date rules below
                ' replace it through BepaalDezePeriodeAfwijkendeFactor when the slot starts or
                ' ends inside the period, and the value is written to column 13 of the rows.
                DezePeriodeAfwijkendeFactor = 1.0
                DezePeriodeAfwijkendeDagen = False
                GeneralFunctions.Fase = 7

                ' Oude is reset from WG(Z + 11) here, so the "Niet gelukt" marker tested on the
                ' nominal path can only come from this slot. For product code RENLAVIO-OOAFB-AB it
                ' is cleared instead.
                GeneralFunctions.Oude = GeneralFunctions.WG(Z + 11)

                EmpDeel = 0.0
                EmpByz = 0.0
                WgDeel = 0.0
                WGByz = 0.0
                Grondslag = 0.0
                ByzGrSlag = 0.0
                wgGrondslag = 0.0
                wgByzGrslag = 0.0

                ' A blank fund field gives fund number 0; InhFondsnr is later used as the row
                ' index into lvp6.
                If GeneralFunctions.WG(Z + 23).Trim() = "" Or GeneralFunctions.WG(Z + 23) = Nothing Then
                    InhFondsnr = 0
                Else
                    InhFondsnr = ConvertToInt32(GeneralFunctions.WG(Z + 23))
                End If

                InhProdCode = GeneralFunctions.WG(Z + 2).Trim()

                If InhProdCode = "RENLAVIO-OOAFB-AB" Then
                    GeneralFunctions.Oude = ""
                End If

                GeneralFunctions.Fase = 12
                ' A slot is handled only when its switch WG(Z + 1) is "J" or its product field
                ' starts with WNS; any other slot writes no rows at all.
                If GeneralFunctions.WG(Z + 1) = "J" Or Left(GeneralFunctions.WG(Z + 2), 3) = "WNS" Then

                    GeneralFunctions.Fase = 14
                    ' ErBekend starts True and the rules below switch it. A WNS slot skips all the
                    ' age rules and stays applicable.
                    ErBekend = True
                    ' For a non-WNS slot, both per-employee flags at the slot's position must be
                    ' "0" to drop it. A flag string shorter than the slot number gives an empty
                    ' Mid result, which is not "0", so such a slot stays applicable.
                    If Left(GeneralFunctions.WG(Z + 2), 3) <> "WNS" And
                          Mid(GeneralFunctions.Emp(95), ConvertToInt32((Z - 20) / 30), 1) = "0" And
                          Mid(GeneralFunctions.Emp(94), ConvertToInt32((Z - 20) / 30), 1) = "0" Then
                        'dit is een inhouding die bij deze werknemer niet van toepassing is
                        ErBekend = False
                        GeneralFunctions.Fase = 1411
                    Else

                        GeneralFunctions.Fase = 1412
                        If Left(GeneralFunctions.WG(Z + 2) & "   ", 3) <> "WNS" Then
                            GeneralFunctions.Fase = 1413
                            ' Here the fund's entry in lvp6 column 24 decides: "WAS" makes the
                            ' slot inapplicable. The year range check further down runs after this
                            ' one and can set ErBekend back to True.
                            If DoeWetAanpakSchijnconstructies Then
                                GeneralFunctions.Fase = 1414
                                GeneralFunctions.ErBnaam = InhFondsnr.ToString()
                                GeneralFunctions.ErBnaam = GeneralFunctions.lvp6(InhFondsnr, 1)
                                If GeneralFunctions.lvp6(InhFondsnr, 24).Trim() = "WAS" Then
                                    ErBekend = False
                                End If
                            End If

                            ' DmPi is reset per slot and only set when the current age equals the
                            ' start age in WG(Z + 13), the two leading digits, such as 21 in
                            ' "2165".
                            DmPi = 0

                            'Datum in Pensioen
                            If GeneralFunctions.WG(Z + 13).Length >= 4 Then
                                ' Substring(3, 2) takes the two characters after the first
                                ' separator of the dd/mm/yyyy layout used by Emp(10), so text with
                                ' mm = 06 gives 6.
                                If GeneralFunctions.Leeftijd = CInt(Left(GeneralFunctions.WG(Z + 13), 2)) Then DmPi = ConvertToInt32(GeneralFunctions.Emp(10).Substring(3, 2))
                            End If

                            'OpenEindeDatumLeeftijd
                            GeneralFunctions.Fase = 1415
                            ' An eight-character WG(Z + 14) holds a year range: the first four
                            ' characters are the lowest year, and the last four the year from
                            ' which the slot stops applying, both compared with the last four
                            ' characters of Emp(10). A zero lower bound becomes "0000" and a zero
                            ' upper bound "9999", so "00000000" admits every year. The upper bound
                            ' itself is excluded.
                            If GeneralFunctions.WG(Z + 14).Length = 8 Then
                                GeneralFunctions.Fase = 141
                                SrBeg = Left(GeneralFunctions.WG(Z + 14), 4)
                                If Val(SrBeg) = 0 Then SrBeg = "0000"
                                SrPer = Right(GeneralFunctions.WG(Z + 14), 4)
                                If Val(SrPer) = 0 Then SrPer = "9999"
                                If Val(Right(GeneralFunctions.Emp(10), 4)) >= Val(SrBeg) And Val(Right(GeneralFunctions.Emp(10), 4)) < Val(SrPer) Then
                                    ErBekend = True

                                Else
                                    ErBekend = False
                                End If
                            End If

                            ' The factor is reset again because only the date rules below may
                            ' shorten the slot; with ErBekend False they are skipped and the slot
                            ' is not computed.
                            GeneralFunctions.Fase = 142
                            DezePeriodeAfwijkendeFactor = 1.0
                            DezePeriodeAfwijkendeDagen = False
                            If ErBekend Then
                                GeneralFunctions.Fase = 143
                                ' The start-age rules run only when WG(Z + 13) has at least four
                                ' characters. Its first two characters are the age from which the
                                ' slot applies, and the second character of WG(Z + 15) chooses how
                                ' that age is measured.
                                If GeneralFunctions.WG(Z + 13).Length >= 4 Then
                                    ConvDatum(GeneralFunctions.Emp(10))
                                    ConvDatum("01" & Right(GeneralFunctions.Emp(10), 8))
                                    ' With "B" or "D" the age counts at month end (LftEindMnd). A
                                    ' start date is set in the month in which that age is first
                                    ' reached, that is, when last month's end age was still lower;
                                    ' a higher age leaves the slot applicable for the full period.
                                    If Mid(GeneralFunctions.WG(Z + 15), 2, 1) = "B" Or Mid(GeneralFunctions.WG(Z + 15), 2, 1) = "D" Then
                                        GeneralFunctions.Fase = 144
                                        If GeneralFunctions.LftEindMnd = CInt(Left(GeneralFunctions.WG(Z + 13), 2)) And LftEindVorigeMnd < CInt(Left(GeneralFunctions.WG(Z + 13), 2)) Then

                                            GeneralFunctions.Fase = 145
                                            'Hierboven wordt de periode die op de leeftijd moet uitvallen beschouwd
                                            'Zo bepaal je de ddaanvang voor de periode waarin het om de leeftijd gaat
                                            ' is het gevolg van eerdere punten in ModEmol - A451Einde herberekeningqq

                                            If Val(GeneralFunctions.Emp(90)) = 0 Or Val(GeneralFunctions.Emp(90)) = 4 Then
                                                ' For Emp(90) values 0 and 4 only the start date is
                                                ' recorded and the factor stays 1.0, so the full
                                                ' period is charged.
                                                InhDdAanvang = PerBeginDdVoorCorrInDienst
                                            Else
                                                GeneralFunctions.Fase = 146

                                                ' The start date is the first day of the month of
                                                ' Emp(10), moved forward by the start age in years:
                                                ' with start age 21 and mm = 06, the slot starts on
                                                ' the first day of month 06 twenty-one years after
                                                ' the year in Emp(10).
                                                ddAanvang = DateAdd(DateInterval.Year, CInt(GeneralFunctions.WG(Z + 13).Substring(0, 2)), ConvDatum("01" & Right(GeneralFunctions.Emp(10), 8)))
                                                ddEinde = ConvDatum(PerDatum)

                                                InhDdAanvang = ConvertDdtoString(ddAanvang)

                                                ' BepaalDezePeriodeAfwijkendeFactor turns the
                                                ' stretch from the computed start date to PerDatum
                                                ' into the factor written to column 13 of the slot's
                                                ' rows.
                                                DezePeriodeAfwijkendeFactor = BepaalDezePeriodeAfwijkendeFactor(ddAanvang, ddEinde)
                                            End If
                                        ElseIf GeneralFunctions.LftEindMnd < CInt(Left(GeneralFunctions.WG(Z + 13), 2)) Then
                                            ' A month-end age still below the start age means the
                                            ' slot does not apply yet.
                                            ErBekend = False
                                        End If
                                    ElseIf Mid(GeneralFunctions.WG(Z + 15), 2, 1) = "C" Then
                                        GeneralFunctions.Fase = 147
                                        ' With "C" the exact age counts, and only in the period
                                        ' containing the birthday (DezePeriodeJarig) does the slot
                                        ' start mid-period, from the date in Emp(10) plus the
                                        ' start age in years. A younger employee is dropped and an
                                        ' older one keeps the full period.
                                        If GeneralFunctions.Leeftijd = CInt(Left(GeneralFunctions.WG(Z + 13), 2)) And DezePeriodeJarig Then
                                            ddAanvang = DateAdd(DateInterval.Year, CInt(GeneralFunctions.WG(Z + 13).Substring(0, 2)), ConvDatum(GeneralFunctions.Emp(10)))
                                            ddEinde = ConvDatum(PerDatum)
                                            DezePeriodeAfwijkendeFactor = BepaalDezePeriodeAfwijkendeFactor(ddAanvang, ddEinde)
                                            InhDdAanvang = ConvertDdtoString(ddAanvang)
                                        ElseIf GeneralFunctions.Leeftijd < CInt(Left(GeneralFunctions.WG(Z + 13), 2)) Then
                                            ErBekend = False
                                        End If
                                    ElseIf Mid(GeneralFunctions.WG(Z + 15), 2, 1) = "E" Then
                                        'datum is ingevuld maar leeftijd geeft aan de vanaf
                                        GeneralFunctions.Fase = 1471
                                        ' With "E" the age comes from Leeftijd0101 of Emp(10) and
                                        ' is only compared with the start age, so no start date or
                                        ' factor is set.
                                        If GeneralFunctions.Leeftijd0101(GeneralFunctions.Emp(10)) < CInt(Left(GeneralFunctions.WG(Z + 13), 2)) Then
                                            ErBekend = False
                                        End If
                                    Else
                                        GeneralFunctions.Fase = 148
                                        ' Any other letter compares the plain age. No start date
                                        ' is set, so a slot reaching its start age mid-period
                                        ' applies to the full period.
                                        If GeneralFunctions.Leeftijd < CInt(Left(GeneralFunctions.WG(Z + 13), 2)) Then
                                            ErBekend = False
                                        End If
                                    End If
                                End If


                                GeneralFunctions.Fase = 151
                                ' The end rules run only for a slot that is still applicable. The
                                ' last two characters of WG(Z + 13) are either an end age or the
                                ' text "AG", which switches to the rules driven by the RechtAow
                                ' flags.
                                If ErBekend And DezePeriodeAfwijkendeDagen = False Then
                                    GeneralFunctions.Fase = 152

                                    'is toeslaggerechtigd en is AOW gepasseerd voor de 16

                                    'Pensioen PerDatum en AWW (toeslaggerechtigd)
                                    If Right(GeneralFunctions.WG(Z + 13), 2) = "AG" And RechtAowEindMnd And IsInDezePeriodeAowerGeworden Then ' dit was de eerste keer dat elders opholt
                                        ' This branch handles the period in which RechtAowEindMnd
                                        ' and IsInDezePeriodeAowerGeworden are both set; when
                                        ' RechtAowPerDatum is also set, the slot is dropped at
                                        ' once.
                                        If RechtAowPerDatum Then
                                            ErBekend = False
                                        Else
                                            ' With "B" as the third character of WG(Z + 15), the
                                            ' slot is dropped for Emp(90) values 0, 3 and 4. For
                                            ' other values it runs from PerBeginDd to the first
                                            ' day of PerDatum's month, and that first day is
                                            ' written as the end date.
                                            If Mid(GeneralFunctions.WG(Z + 15), 3, 1) = "B" Then  'RechtPerDatum style B-regeling
                                                If Val(GeneralFunctions.Emp(90)) = 0 Or Val(GeneralFunctions.Emp(90)) = 3 Or Val(GeneralFunctions.Emp(90)) = 4 Then
                                                    ErBekend = False
                                                Else

                                                    ddAanvang = ConvDatum(PerBeginDd)
                                                    ddEinde = DateSerial(ConvDatum(PerDatum).Year, ConvDatum(PerDatum).Month, 1)
                                                    DezePeriodeAfwijkendeFactor = BepaalDezePeriodeAfwijkendeFactor(ddAanvang, ddEinde)
                                                    InhDdEind = ConvertDdtoString(ddEinde)

                                                End If
                                            Else
                                                ' Without "B", Emp(90) values 0, 3 and 4 keep the
                                                ' slot for the whole period. Otherwise the end date
                                                ' is the date in Emp(10) moved on by AP(3) years and
                                                ' AP(4) months, minus one day.
                                                If Val(GeneralFunctions.Emp(90)) = 0 Or Val(GeneralFunctions.Emp(90)) = 3 Or Val(GeneralFunctions.Emp(90)) = 4 Then
                                                    ErBekend = True
                                                Else
                                                    ddEinde = DateAdd("yyyy", CDbl(GeneralFunctions.AP(3)), ConvDatum(GeneralFunctions.Emp(10)))
                                                    'AP(3) = Toeslagleeftijd
                                                    ddEinde = DateAdd("M", CDbl(GeneralFunctions.AP(4)), ddEinde)
                                                    'AP(4) = Toeslagmaanden
                                                    ddEinde = DateAdd("d", CDbl(-1), ddEinde)   'eind vorige maand

                                                    DezePeriodeAfwijkendeFactor = BepaalDezePeriodeAfwijkendeFactor(ConvDatum(PerBeginDd), ddEinde)
                                                    ' A factor of zero or less drops the slot instead of
                                                    ' writing it with that share.
                                                    If DezePeriodeAfwijkendeFactor <= 0 Then
                                                        ErBekend = False
                                                    End If

                                                    InhDdEind = ConvertDdtoString(ddEinde)

                                                End If
                                            End If
                                        End If
                                    ElseIf Right(GeneralFunctions.WG(Z + 13), 2) = "AG" And RechtAowPerDatum = False And IsInDezePeriodeAowerGeworden = False And RechtAowEindMnd = True Then
                                        ' Not yet entitled on PerDatum, not reached within this
                                        ' period, but entitled at month end: the slot stays for
                                        ' the whole period.
                                        ErBekend = True
                                    ElseIf Right(GeneralFunctions.WG(Z + 13), 2) = "AG" And RechtAowEindMnd = True Then
                                        ' Because the two tests above come first, this one catches
                                        ' the remaining case with RechtAowEindMnd set, where
                                        ' RechtAowPerDatum holds without
                                        ' IsInDezePeriodeAowerGeworden, and drops the slot. With
                                        ' RechtAowEindMnd False and the "AG" suffix no branch
                                        ' matches, and ErBekend keeps its value.
                                        ErBekend = False
                                    ElseIf Right(GeneralFunctions.WG(Z + 13), 2) <> "AG" Then
                                        ' For a numeric end age, the last two characters of WG(Z +
                                        ' 13) are that age, for example 65 in "2165".
                                        GeneralFunctions.Fase = 153
                                        If GeneralFunctions.WG(Z + 13).Length >= 4 Then
                                            GeneralFunctions.Fase = 154

                                            'Pensioen in dezelfde periode
                                            'Pensioen tijdens ViceVersa
                                            ConvDatum(GeneralFunctions.Emp(10))

                                            ' Unless the second character of WG(Z + 15) is "E", a
                                            ' month-end age above the end age drops the slot: with
                                            ' end age 65, LftEindMnd 66 drops it, while 65 passes
                                            ' on to the finer rules below.
                                            If Mid(GeneralFunctions.WG(Z + 15), 2, 1) <> "E" Then
                                                If GeneralFunctions.LftEindMnd > CInt(Right(GeneralFunctions.WG(Z + 13), 2)) Then
                                                    ErBekend = False
                                                End If
                                            End If

                                            If ErBekend Then   ' zoniet kan geeindigd worden (KanOntslag) waneer Vorige Leeftijd = Bereikt
                                                ' With "B" as the third character, the end counts at
                                                ' month end and Emp(90) matters. An age still below
                                                ' the end age keeps the slot, and Emp(90) = 0 drops
                                                ' it once the age is reached. Reaching the age in
                                                ' this month ends the slot on the last day of the
                                                ' previous month, and having reached it already at
                                                ' the previous month end drops it and clears Oude.
                                                If Mid(GeneralFunctions.WG(Z + 15), 3, 1) = "B" Then
                                                    GeneralFunctions.Fase = 155

                                                    'letop ALLEEN in de periode waarin je een jaar ouder wordt wordt rekening gehouden met weigeren
                                                    If GeneralFunctions.LftEindMnd < CInt(Right(GeneralFunctions.WG(Z + 13), 2)) Then
                                                        ErBekend = True
                                                    ElseIf Val(GeneralFunctions.Emp(90)) = 0 Then
                                                        ErBekend = False
                                                    ElseIf LftEindVorigeMnd < CInt(Right(GeneralFunctions.WG(Z + 13), 2)) Then

                                                        'uitkering per een einde te stellen in de periode waarin je die gaat halen en eindigt op v
                                                        'wat belangrijk blijkt tijdens Chatten, is dat die uitkering ingediend is en niet voor de gevraagde einddatum geweigerd wordt.
                                                        'GeefDuurUitkering geeft logischerwijs het einde van de ziekte aan van een uitkering
                                                        'in dit geval is er maar 1 periode en moeten we dan als einddatum de vorige pp nemen
                                                        'aanpassing eerste dag uitkering Ziektewet

                                                        If ConvDatum(PerBeginDd) < ConvDatum("01-" & PerDatum.Substring(3)) Then
                                                            ' "01-" & PerDatum.Substring(3) builds the first day
                                                            ' of PerDatum's month from its month and year part.
                                                            ' The slot then runs from PerBeginDd to the day
                                                            ' before, which needs the period to start before
                                                            ' that first day; otherwise the slot is dropped.
                                                            GeneralFunctions.Fase = 156
                                                            ddAanvang = ConvDatum(PerBeginDd)
                                                            ddEinde = ConvDatum("01-" & PerDatum.Substring(3))
                                                            ddEinde = DateAdd("d", CDbl(-1), ddEinde)   'eind vorige maand
                                                            'einde uitkering Ziektewet


                                                            DezePeriodeAfwijkendeFactor = BepaalDezePeriodeAfwijkendeFactor(ddAanvang, ddEinde)
                                                            InhDdEind = ConvertDdtoString(ddEinde)
                                                            ErBekend = True
                                                        Else
                                                            ErBekend = False
                                                        End If
                                                    ElseIf LftEindVorigeMnd = CInt(Right(GeneralFunctions.WG(Z + 13), 2)) Then
                                                        'Loon stopt aan de vijftigste verjaardag, de
                                                        'Uitkering ingaande vanaf de dag dat de
                                                        'werknemer 50 jaar wordt, maar in ieder geval niet eerder dan 6 weken voor het bereiken van de 50-jarige
                                                        'leeftijd en eindigende op 150 weken
                                                        'na het bereiken van de 50-jarige leeftijd
                                                        'Verdwijnafspraak
                                                        ErBekend = False
                                                        ' Oude is cleared in this case as well, so it no
                                                        ' longer holds the text taken from WG(Z + 11).
                                                        GeneralFunctions.Oude = "" 'Fout Z7 dmid
                                                    End If

                                                    'takenlijst november 2016
                                                    If ErBekend Then
                                                        ' When PerDatum is the last day of its month and
                                                        ' next month's age equals the end age, the end date
                                                        ' becomes the last day of PerDatum's month.
                                                        ' DateSerial with day 0 of the following month gives
                                                        ' that last day, and month 13 rolls into January of
                                                        ' the next year, so December works too.
                                                        If ConvDatum(PerDatum).Day = Date.DaysInMonth(ConvDatum(PerDatum).Year, ConvDatum(PerDatum).Month) AndAlso JalleToBas.LftEindVolgendeMnd = CInt(Right(GeneralFunctions.WG(Z + 13), 2)) Then
                                                            InhDdEind = ConvertDdtoString(DateSerial(ConvDatum(PerDatum).Year, ConvDatum(PerDatum).Month + 1, 0))
                                                            GeneralFunctions.Oude = ""
                                                        End If
                                                    End If


                                                ElseIf Mid(GeneralFunctions.WG(Z + 15), 3, 1) = "C" Then
                                                    GeneralFunctions.Fase = 157
                                                    ' With "C" the end age counts as an exact age. In
                                                    ' the period containing the birthday, the slot runs
                                                    ' from PerBeginDd to the date in Emp(10) plus the
                                                    ' end age in years; from that age on it is dropped,
                                                    ' and below it the slot is kept.
                                                    If GeneralFunctions.Leeftijd = CInt(GeneralFunctions.WG(Z + 13).Substring(2, 2)) And DezePeriodeJarig Then

                                                        ddAanvang = ConvDatum(PerBeginDd)
                                                        ddEinde = DateAdd(DateInterval.Year, CInt(GeneralFunctions.WG(Z + 13).Substring(2, 2)), ConvDatum(GeneralFunctions.Emp(10)))
                                                        DezePeriodeAfwijkendeFactor = BepaalDezePeriodeAfwijkendeFactor(ddAanvang, ddEinde)
                                                        InhDdEind = ConvertDdtoString(ddEinde)


                                                    ElseIf GeneralFunctions.Leeftijd >= CInt(GeneralFunctions.WG(Z + 13).Substring(2, 2)) Then
                                                        ErBekend = False  'falen vanaf een leeftijd
                                                    Else
                                                        'nogsteeds wel in dienst
                                                        ErBekend = True
                                                    End If
                                                ElseIf Mid(GeneralFunctions.WG(Z + 15), 3, 1) = "D" Then

                                                    'puur op maand
                                                    If LftEindVorigeMnd >= CInt(GeneralFunctions.WG(Z + 13).Substring(2, 2)) Then
                                                        ' With "D" only last month's end age counts: once
                                                        ' that has reached the end age the slot is dropped,
                                                        ' so the month in which the age is reached is still
                                                        ' charged in full.
                                                        ErBekend = False  'falen vanaf een leeftijd
                                                    Else
                                                        'nogsteeds wel in dienst
                                                        ErBekend = True
                                                    End If
                                                ElseIf Mid(GeneralFunctions.WG(Z + 15), 2, 1) = "E" Then

                                                    'leeftijd gaat in op de eerste van het jaar
                                                    GeneralFunctions.Fase = 1571

                                                    ' This test is reached only when the third character
                                                    ' is not B, C or D and the second character is "E".
                                                    ' An age from Leeftijd0101 above the end age drops
                                                    ' the slot, and an equal age keeps it.
                                                    If GeneralFunctions.Leeftijd0101(GeneralFunctions.Emp(10)) > CInt(GeneralFunctions.WG(Z + 13).Substring(2, 2)) Then
                                                        ErBekend = False  'falen vanaf een leeftijd
                                                    Else

                                                    End If
                                                Else
                                                    GeneralFunctions.Fase = 158
                                                    ' Any other combination compares the plain age:
                                                    ' reaching the end age drops the slot for the whole
                                                    ' period.
                                                    If GeneralFunctions.Leeftijd >= CInt(Right(GeneralFunctions.WG(Z + 13), 2)) Then
                                                        ErBekend = False  'falen vanaf een leeftijd
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    GeneralFunctions.Fase = 1691
                    ' An applicable slot takes one of two paths. A calculation code in WG(Z + 7)
                    ' that does not start with "B" goes through the percentage routines; one that
                    ' does start with "B" is a fixed amount handled in the Else part at the end of
                    ' the loop.
                    If ErBekend Then
                        GeneralFunctions.Fase = 18

                        If Left(GeneralFunctions.WG(Z + 7), 1) <> "B" Then
                            ' A comma in either percentage field stops the application: the
                            ' message is shown, quitingApplication is set, three forms are closed
                            ' and DoeEindePelsalix is called. Val would read such a value only up
                            ' to the comma.
                            If InStr(GeneralFunctions.WG(Z + 5), ",") > 0 Or InStr(GeneralFunctions.WG(Z + 6), ",") > 0 Then
                                MsgBox("Komma fout in WG%%. Doe een update en werk de %% van deze werkgever bij.", MsgBoxStyle.OkOnly, "Bestandsfout")
                                GeneralFunctions.quitingApplication = True
                                GeneralFunctions.CloseForm("frmKies")
                                GeneralFunctions.CloseForm("frmEmolu")
                                GeneralFunctions.CloseForm("frmBulk")
                                DoeEindePelsalix()
                            End If

                            'ER MOET OP DATUM DE KEUZEPERCENTAGES VLOEIEN
                            'per 11-01-2022
                            Dim tagetName As Boolean = "WNSWAOBASIS*" = GeneralFunctions.WG(Z + 2)
                            ' The product comparison above is an exact string comparison, so the
                            ' asterisk in "WNSWAOBASIS*" is a literal character, not a wildcard.
                            ' Together with a lower-case "j" switch, it picks the path where the
                            ' employer percentage comes from AP(41) or AP(42).
                            Dim isgeldig As Boolean = GeneralFunctions.WG(Z + 1).ToLower() = "j"

                            If tagetName And isgeldig Then
                                Dim empService As New EmployerService(GeneralFunctions.Pad)
                                empService.GetEmployer(GeneralFunctions.WgNr)
                                'In onderstaande JSON informatie wordt toegevoegd per 1 januari 2022 over de WGPremie
                                tariefNaam = GeneralFunctions.WG(Z + 5)

                                ' When Methods.IsEmpUitkering returns True, the tariff name is
                                ' forced to "Hoog", whatever WG(Z + 5) holds.
                                isUitkering = Methods.IsEmpUitkering(GeneralFunctions.Emp)

                                If isUitkering Then tariefNaam = "Hoog"

                                ' Only the exact text "Laag" selects AP(41); any other name
                                ' selects AP(42). Both are turned into fractions by dividing by
                                ' 100, and the employee percentage is 0 on this path.
                                Perc1Wg = If(tariefNaam = "Laag", GeneralFunctions.AP(41) / 100, GeneralFunctions.AP(42) / 100)
                                Perc1Em = 0
                            Else
                                ' The other slots read both percentages from WG(Z + 5) and WG(Z +
                                ' 6) as percent values, so 5.5 becomes 0.055.
                                Perc1Wg = Val(GeneralFunctions.WG(Z + 5)) / 100
                                Perc1Em = Val(GeneralFunctions.WG(Z + 6)) / 100

                                ' A WG(Z + 26) longer than 50 characters carries another set of
                                ' percentages. Its first five characters plus "/" and the current
                                ' year give the date from which they count, and the employer and
                                ' employee percentages are read from seven characters at positions
                                ' 9 and 19.
                                If Len(GeneralFunctions.WG(Z + 26)) > 50 Then
                                    GeneralFunctions.Oude = Left(GeneralFunctions.WG(Z + 26), 5) & "/" & GeneralFunctions.ditJaar.ToString()
                                    If GeneralFunctions.IsDatum(GeneralFunctions.Oude) Then
                                        ' DateDiff("d", SL(1, 3), Oude) is negative when the date
                                        ' built in Oude lies before SL(1, 3), so the new
                                        ' percentages are used only once that date has passed. A
                                        ' text that is not a date leaves the base percentages in
                                        ' place.
                                        If DateDiff("d", GeneralFunctions.SL(1, 3), GeneralFunctions.Oude) < 0 Then
                                            Perc1Wg = Val(Mid(GeneralFunctions.WG(Z + 26), 9, 7)) / 100
                                            Perc1Em = Val(Mid(GeneralFunctions.WG(Z + 26), 19, 7)) / 100
                                            'hierna kunnen er nogsteeds nieuwere regelingen zijn
                                            If Len(GeneralFunctions.WG(Z + 27)) > 50 Then
                                                ' WG(Z + 27) is checked the same way, but only after
                                                ' WG(Z + 26) has taken effect; when its own date has
                                                ' also passed, its percentages replace those of WG(Z
                                                ' + 26).
                                                GeneralFunctions.Oude = Left(GeneralFunctions.WG(Z + 27), 5) & "/" & GeneralFunctions.ditJaar.ToString()
                                                If GeneralFunctions.IsDatum(GeneralFunctions.Oude) Then
                                                    If DateDiff("d", GeneralFunctions.SL(1, 3), GeneralFunctions.Oude) < 0 Then
                                                        Perc1Wg = Val(Mid(GeneralFunctions.WG(Z + 27), 9, 7)) / 100
                                                        Perc1Em = Val(Mid(GeneralFunctions.WG(Z + 27), 19, 7)) / 100
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                ' For fund 8, a set RechtVerlaagWia gives both sides 0.0004, that
                                ' is 0.04 percent. RechtAowPerdatumMin2Jaar is tested afterwards
                                ' and sets both to 0, so it wins when both flags are set.
                                If ConvertToInt32(GeneralFunctions.WG(Z + 23)) = 8 Then 'AWW
                                    If RechtVerlaagWia Then
                                        Perc1Em = 0.0004
                                        Perc1Wg = 0.0004

                                    End If

                                    If RechtAowPerdatumMin2Jaar Then
                                        Perc1Em = 0
                                        Perc1Wg = 0
                                    End If
                                End If
                                ' Fund 9 has only the RechtAowPerdatumMin2Jaar rule, which sets
                                ' both percentages to zero.
                                If ConvertToInt32(GeneralFunctions.WG(Z + 23)) = 9 Then 'WULBO
                                    If RechtAowPerdatumMin2Jaar Then
                                        Perc1Em = 0
                                        Perc1Wg = 0
                                    End If

                                End If
                            End If

                            GeneralFunctions.Fase = 27
                            ' Fact is the reciprocal of an entry chosen by Emp(90), so an entry of
                            ' 12 gives 1/12, and Emp(90) = 5 gives 1. A value outside 0 to 5
                            ' leaves Fact as it was. Fact is set only on this percentage path; the
                            ' nominal "BJ" code at the end of the loop multiplies by whatever Fact
                            ' holds at that moment.
                            If Val(GeneralFunctions.Emp(90)) = 0 Then
                                Fact = (1 / GeneralFunctions.AP(101))
                            End If

                            If Val(GeneralFunctions.Emp(90)) = 1 Then
                                Fact = (1 / GeneralFunctions.AP(103))
                            End If

                            If Val(GeneralFunctions.Emp(90)) = 2 Then
                                Fact = (1 / GeneralFunctions.AP(102))
                            End If

                            If Val(GeneralFunctions.Emp(90)) = 3 Then
                                Fact = (1 / GeneralFunctions.AP(100))
                            End If

                            If Val(GeneralFunctions.Emp(90)) = 4 Then
                                Fact = (1 / GeneralFunctions.AP(104))
                            End If

                            If Val(GeneralFunctions.Emp(90)) = 5 Then
                                Fact = 1
                            End If

                            GeneralFunctions.Fase = 28
                            ' Only slots 1 to 9 copy the fund's lvp6 column 13 into SL row 12,
                            ' columns 6 to 14; slot 1 goes to column 6.
                            Z1 = ConvertToInt32((Z - 20) / 30)

                            If Z1 > 0 And Z1 < 10 Then
                                GeneralFunctions.SL(12, 5 + Z1) = GeneralFunctions.lvp6(InhFondsnr, 13)
                            End If

                            GeneralFunctions.Fase = 285
                            PTObvContracturen = False
                            ' FondsenObvCU decides from the product code whether PTObvContracturen
                            ' is set; when it is, the hours read next are replaced below.
                            If FondsenObvCU(InhProdCode) Then PTObvContracturen = True

                            GeneralFunctions.Fase = 29
                            ' With WG(61) equal to 11 or 21 the hours come from SL(5, 4); for any
                            ' other value they come from SL(15, 2).
                            If Val(GeneralFunctions.WG(61)) = 11 Or Val(GeneralFunctions.WG(61)) = 21 Then
                                InhUren = Val(GeneralFunctions.SL(5, 4))
                            Else
                                InhUren = Val(GeneralFunctions.SL(15, 2))
                                'Voor Spawwede redden ze het niet, dus dit wordt de niet uit de stam gelezen
                            End If
                            'PTObvContracturen
                            'Flexibel Werken
                            If PTObvContracturen Then
                                ' Here the hours are Emp(93) times 13/3, which equals 52/12, times
                                ' TVfactDP. Emp(93) = 38 with TVfactDP 1 gives about 164.67.
                                InhUren = Val(GeneralFunctions.Emp(93)) * 13 / 3 * TVfactDP
                            End If

                            ' The slot's days start as loonDagen. When DezePeriodeAfwijkendeDagen
                            ' is set, full-time hours, hours and days are all scaled by the factor
                            ' and rounded to two decimals; 160 hours at factor 0.5 become 80.
                            InhDagen = loonDagen

                            If DezePeriodeAfwijkendeDagen Then
                                InhVTUren = GeneralFunctions.AfrondXDec(DezePeriodeAfwijkendeFactor * InhVTUren, 2)
                                InhUren = GeneralFunctions.AfrondXDec(DezePeriodeAfwijkendeFactor * InhUren, 2)
                                InhDagen = GeneralFunctions.AfrondXDec(DezePeriodeAfwijkendeFactor * InhDagen, 2)
                            End If

                            GeneralFunctions.Fase = 30

                            ' InhNr is the slot number again, 1 to 30, used as the first index of
                            ' PsHistUren.
                            Dim InhNr As Integer = ConvertToInt32((Z - 20) / 30)
                            If InhNr < 31 Then
                                ' The 23rd character of Emp(58) is a per-employee flag. In sector
                                ' "015" from age 60 with flag "1", the hours for the three listed
                                ' product codes are divided by 0.9, so 90 hours are reported as
                                ' 100.
                                If GeneralFunctions.Emp(58).Substring(22, 1) = "1" And GeneralFunctions.SectorID = "015" And GeneralFunctions.Leeftijd >= 60 Then
                                    If InStr(InhProdCode, "U0162-1157") > 0 Or InStr(InhProdCode, "U0162-1199") > 0 Or InStr(InhProdCode, "U0162-1186") > 0 Then     'Zzp
                                        'de ruimte tussen de 2e en de 3e ZZP verruimd van 70% naar 90% in UWV-mededeling 211202


                                        InhUren = GeneralFunctions.AfrondXDec((InhUren * 100 / 90), 2)
                                    End If
                                End If


                                'Voor de technische sector in DNBBAU gaat het net wat anders
                                If GeneralFunctions.SectorID = "053" And GeneralFunctions.Emp(58).Substring(22, 1) <> "0" And
                                    InStr(InhProdCode, "U0117-1094") > 0 And RechtAowPerDatumMin5Jaar Then ' DNB-Bouw
                                    ' Sector "053" applies the same 100/90 raise for product
                                    ' U0117-1094 when the flag is not "0" and
                                    ' RechtAowPerDatumMin5Jaar is set, and records the text in
                                    ' ByzVerm.
                                    InhUren = GeneralFunctions.AfrondXDec((InhUren * 100 / 90), 2)
                                    ByzVerm = "Generatiepact"
                                End If
                                If InStr(InhProdCode, "U0131-1017") > 0 Then 'Generatiepact Schoen
                                    ' For product U0131-1017 with flag "4", the division is by
                                    ' 0.85 instead, so 85 hours become 100.
                                    If GeneralFunctions.Emp(58).Substring(22, 1) = "4" Then InhUren = GeneralFunctions.AfrondXDec((InhUren * 100 / 85), 2) : ByzVerm = "Generatiepact Schoen"
                                End If

                                'U0557-1010 | OOv | £ grafisch
                                'Generatiepact Grafisch
                                If InStr(InhProdCode, "U0557-1010") > 0 Then
                                    Dim IsGrafisch As String = GeneralFunctions.Emp(58).Substring(22, 1)
                                    Dim IsOov As Boolean = InStr(InhProdCode, "U0557-1010") > 0

                                    If GeneralFunctions.Leeftijd >= 60 Then
                                        If (IsOov) AndAlso (IsGrafisch = "1" Or IsGrafisch = "4") Then
                                            ' For product U0557-1010 from age 60, flag "1" divides
                                            ' by 0.9 and flag "4" by 0.85; the rounded result
                                            ' replaces InhUren.
                                            Dim slider As Integer = If(IsGrafisch = "1", 90, 85)
                                            InhUren = GeneralFunctions.AfrondXDec((InhUren * 100 / slider), 2)
                                            ByzVerm = "Generatiepact Grafisch"
                                        End If
                                    End If
                                End If

                                '20160511HistUren Waarden zijn nu bekend.
                                PsHUpt = PsHistUren(InhNr, 0) + InhUren

                                ' PsHUpt, just above, adds this slot's hours after all the raises
                                ' to PsHistUren(InhNr, 0). The flag set here repeats the kaldagen
                                ' condition used at the top of the slot.
                                Dim tbu As Boolean = False
                                If (Dmid Or Dmud) And CheckKaldagenVereist(Z) Then
                                    tbu = True
                                End If

                                ' BepaalUrenInTijdvak runs again here, after the hour raises, and
                                ' refreshes UUvast; only when kaldagen apply is that new UUvast
                                ' taken as the full-time hours.
                                BepaalUrenInTijdvak(True, True, tbu)

                                If (Dmid Or Dmud) And CheckKaldagenVereist(Z) Then
                                    'UUvast  bevat nu de uren voor de periode
                                    InhVTUren = UUvast
                                End If
                                'Voor de meubel geldt deze berekening
                                If SectorMeubel Or SectorHouthandel Then
                                    ' For SectorMeubel or SectorHouthandel, the full-time hours
                                    ' are rebuilt from days. The stretch runs from Emp(14) when
                                    ' Dmid is set (otherwise PerBeginDd) to Emp(19) when Dmud is
                                    ' set (otherwise PerDatum), and each counted day adds WG(18)
                                    ' divided by 5. With WG(18) = 38 and 20 days, that gives 7.6 ×
                                    ' 20 = 152.
                                    GeneralFunctions.Fase = 2010
                                    'voorbereiding
                                    '1.Uitgangspunt is wanneer iemand gedetacheerd wordt blijven dA-KINDEn en tranche-unie op het PK van meubel
                                    '2.Bepalen VT-uren op een tussenkomen in deze maand zoals voor deze maanden geldt bijvoorbeeld wanneer je in een andere maand detacheerd en deze werknemer ook uren werkt in april dan wordt vooraf voor een deel aangenomen dat hij de uren verdiend en havera kuren. Dit is volgens mij niet een juist theorie hierom moet de volgende berekening eronder aangepast worden naar de theorie hierboven beschreven onder 1 en 2.


                                    Dim Dmid1 As String = PerBeginDd
                                    If Dmid Then Dmid1 = GeneralFunctions.Emp(14)
                                    Dim Dmud1 As String = PerDatum
                                    If Dmud Then Dmud1 = GeneralFunctions.Emp(19)

                                    Dim AantalDagen As Double = BepaalDagenInEenTijdvak(GeneralFunctions.CDatum(Dmid1, "00/00/0000"), GeneralFunctions.CDatum(Dmud1, "00/00/0000"), 1, 1, 1, 1, 1, 0, 0)

                                    'het blijkt dat wij bij ZZP in Meubel ook deze VT UREN naar de UWV wilt sturen en bij detachering van een ZZP blijken de VT UREN kwartaal doorlopend te zijn dus zonder dat de detachering een nieuwe kwartaal berekening start. Dat betekend dat de VT UREN doorlopend dus ook tijdens de PK uren en contractsuren doorlopend zijn dus zelfs tijdens gedetacheerd zijn.

                                    InhVTUren = GeneralFunctions.AfrondXDec(((Val(GeneralFunctions.WG(18)) / 5) * AantalDagen), 2)

                                    ' When OntslagenVoorPeriode is set these sectors get 0
                                    ' full-time hours.
                                    If OntslagenVoorPeriode Then InhVTUren = 0

                                End If
                                ' PsHUvt adds the final full-time hours, after every adjustment
                                ' above, to PsHistUren(InhNr, 1).
                                PsHUvt = PsHistUren(InhNr, 1) + InhVTUren

                            End If

                            GeneralFunctions.Oude = GeneralFunctions.SL(6, 1)
                            GeneralFunctions.Oude = GeneralFunctions.SL(6, 2)

                            GeneralFunctions.Fase = 36
                            ' InhX receives the current offset Z before any calculation routine
                            ' below is called.
                            InhX = Z
                            VOLloon = Val(GeneralFunctions.Emp(57))

                            ' VOLloon starts from Emp(57). When NettoVolNaarVcr is not set, the
                            ' code below may compute Emp(57) and store it.
                            If Not NettoVolNaarVcr Then

                                Dim VolLoonBekend As Boolean = False
                                ' The five spaces appended to the fund's lvp6 column 13 keep
                                ' Substring(3, 1) in range even when that code has fewer than four
                                ' characters.
                                Dim CMP As String = GeneralFunctions.lvp6(InhFondsnr, 13) + Space(5)
                                Dim CSG As Integer = 0
                                ' The inner loop reuses Z1 and counts the slot number in CSG, 1 to
                                ' 30, in step with Z1. It looks for a slot with switch "J" and
                                ' either WG(Z1 + 17) above 10 or a fourth code character of "V" or
                                ' "X", where the employee has a "1" at that position in Emp(94) or
                                ' Emp(95), and stops at the first one.
                                For Z1 = 50 To 920 Step 30

                                    CSG += 1
                                    If GeneralFunctions.WG(Z1 + 1) = "J" And
                                        (Val(GeneralFunctions.WG(Z1 + 17)) > 10 Or CMP.Substring(3, 1) = "V" Or CMP.Substring(3, 1) = "X") Then
                                        If Mid(GeneralFunctions.Emp(94), CSG, 1) = "1" Or
                                           Mid(GeneralFunctions.Emp(95), CSG, 1) = "1" Then
                                            VolLoonBekend = True : Exit For
                                        End If
                                    End If

                                Next

                                GeneralFunctions.Fase = 37
                                ' For SectorZorg or SectorPFZW, the amount is computed only when
                                ' such a slot exists, VOLloon is still 0, VolLoonGedaan is not
                                ' set, and lsf holds "LEEG" at (1, 1) or lsfLaatste is below 2.
                                If (SectorZorg Or SectorPFZW) And VolLoonBekend Then
                                    If VOLloon = 0 Then
                                        ' Visual Basic names are not case-sensitive, so
                                        ' volloonGedaan set further down is the same flag as
                                        ' VolLoonGedaan tested here; once it is set, later slots
                                        ' skip this computation.
                                        If Not VolLoonGedaan Then
                                            'Hernaamd voor PFZW. Dit is nu nog alleen voor zorg
                                            GeneralFunctions.Fase = 38
                                            If UCase(GeneralFunctions.lsf(1, 1)) = "LEEG" Or GeneralFunctions.lsfLaatste < 2 Then
                                                Dim InclusiefVakantieToelage As Boolean = False
                                                If SectorZorg Or SectorPFZW Then InclusiefVakantieToelage = True

                                                ' The amount is stored with its decimal separator
                                                ' forced to a period, so the Val further down reads
                                                ' it whole. InclusiefVakantieToelage is True here
                                                ' because the enclosing branch already requires
                                                ' SectorZorg or SectorPFZW.
                                                GeneralFunctions.Emp(57) = BerekenVastOvereengekomenLoon(Val(GeneralFunctions.Emp(93)),
                                                                                           Val(GeneralFunctions.Emp(91)),
                                                                                           InclusiefVakantieToelage,
                                                                                           4).ToString.Replace(",", ".")
                                                'Bereken reguliere volloon EmpMnd, Deze wordt opgeslagen in Werknemer (tab LoonED).
                                                'in periode omringd door 2 perioden volledige ZW
                                                If Emp92wasnul Then
                                                    '20151006toegevoegd altijd Em92Ih = 1 voor bepalen VolLoonEmpMnd121102
                                                    GeneralFunctions.Emp(92) = "0"
                                                End If
                                                ' When Emp92wasnul is set, Emp(92) is saved as "0"
                                                ' and set back to "1" in memory right after
                                                ' SchrijfEmpStam, so the rest of the calculation
                                                ' still sees "1".
                                                GeneralFunctions.SchrijfEmpStam()
                                                If Emp92wasnul Then
                                                    GeneralFunctions.Emp(92) = "1"
                                                End If

                                                ' In interactive use the computed amount is shown in
                                                ' a message box; when Bulken is set no dialog is
                                                ' shown and the text goes to BulkTerugKoppeling
                                                ' instead.
                                                If Not GeneralFunctions.Bulken Then
                                                    MessBody = "LogiSal berekent een regelingloon voor voltijd op jaarbasis van " & GeneralFunctions.Emp(57)
                                                    MessBody += System.Environment.NewLine
                                                    MessBody += "Dit wordt opgeslagen in Werknemer (tab LoonED). U kunt het daar eventueel wijzigen. "
                                                    GeneralFunctions.Result = System.Windows.Forms.MessageBox.Show(MessBody, "Regelingloon", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)


                                                Else
                                                    BulkTerugKoppeling = "Regelingloon " & EmpNr & " vastgesteld " & GeneralFunctions.Emp(57)
                                                End If
                                                ' The result is also copied into SL(18, 8) and
                                                ' ByzVerm, and VOLloon is reread from the rewritten
                                                ' Emp(57).
                                                volloonGedaan = True
                                                VOLloon = Val(GeneralFunctions.Emp(57))
                                                GeneralFunctions.SL(18, 8) = GeneralFunctions.Emp(57)
                                                ByzVerm = "VOL = " & VOLloon.ToString("##,###,##0.00")
                                            End If
                                        End If
                                    End If


                                Else
                                    'weggehaald not secortho en schoonmaak
                                    'VOL naar eigendom werknemer en gaat dus daar vandaan
                                    GeneralFunctions.Fase = 55

                                    'VOL met PensioenDatum
                                    'VOL uit de Stam
                                    If ((Z >= 50 And Z <= 320) Or (Z >= 650 And Z <= 950)) And
                                        Val(GeneralFunctions.WG(Z + 17)) > 10 And VOLloon = 0 Then
                                        ' Outside those sectors, this path is limited to slots 1
                                        ' to 10 (Z 50 to 320) and 21 to 30 (Z 650 to 920) with
                                        ' WG(Z + 17) above 10 and VOLloon 0. VolLoonGedaan is set
                                        ' before anything is computed, so only the first such slot
                                        ' reached while the flag is unset tries, even if it then
                                        ' does not recompute.
                                        If VolLoonGedaan = False Then

                                            VolLoonGedaan = True
                                            'saverekenen vadered pensioendatum
                                            Dim OmNaameVolLoon As Boolean = False


                                            ' It recomputes when lsf holds "LEEG" at (1, 1) or
                                            ' lsfLaatste is below 2, or, in the period containing
                                            ' the birthday, when the age on PerDatum equals the
                                            ' start age in WG(Z + 13). Padding with two spaces
                                            ' keeps Substring(0, 2) in range for a shorter field.
                                            If UCase(GeneralFunctions.lsf(1, 1)) = "LEEG" Or GeneralFunctions.lsfLaatste < 2 Then
                                                OmNaameVolLoon = True
                                            ElseIf ConvertToInt32((GeneralFunctions.WG(Z + 13) & "  ").Substring(0, 2)) = GeneralFunctions.LeeftijdOpDatum(GeneralFunctions.Emp(10), PerDatum) And DezePeriodeJarig Then

                                                OmNaameVolLoon = True
                                            End If
                                            If OmNaameVolLoon Then
                                                ' Unlike the branch above, this call passes False as
                                                ' the third argument. The rest of the handling
                                                ' (message or bulk feedback, save with the Emp(92)
                                                ' swap, and copy into SL(18, 8) and ByzVerm) matches
                                                ' that branch.
                                                Dim VLnaam As String = BerekenVastOvereengekomenLoon(Val(GeneralFunctions.Emp(93)),
                                                                                       Val(GeneralFunctions.Emp(91)),
                                                                                       False,
                                                                                       4).ToString.Replace(",", ".")

                                                If Not GeneralFunctions.Bulken Then
                                                    MessBody = "LogiSal berekent een Vast-Overeengekomen-Loon (regelingloon) voor voltijd op jaarbasis van " & VLnaam
                                                    MessBody += System.Environment.NewLine
                                                    MessBody += "Dit wordt opgeslagen in Werknemer (tab LoonED). U kunt het daar eventueel wijzigen. "
                                                    MessBody += System.Environment.NewLine
                                                    GeneralFunctions.Result = System.Windows.Forms.MessageBox.Show(MessBody, "Vast Overeengekomen Loon", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                                                Else
                                                    BulkTerugKoppeling = "Vast Overeengekomen Loon " & EmpNr & " vastgesteld " & VLnaam
                                                End If
                                                GeneralFunctions.Emp(57) = VLnaam
                                                If Emp92wasnul Then
                                                    GeneralFunctions.Emp(92) = "0"
                                                End If
                                                GeneralFunctions.SchrijfEmpStam()
                                                If Emp92wasnul Then
                                                    GeneralFunctions.Emp(92) = "1"
                                                End If
                                                VOLloon = Val(GeneralFunctions.Emp(57))
                                                GeneralFunctions.SL(18, 8) = GeneralFunctions.Emp(57)
                                                ByzVerm = "VOL = " & VOLloon.ToString("##,###,##0.00")
                                            End If
                                        End If
                                    End If

                                End If

                            End If

                            ' WNS slots have their hours zeroed before A80BerekenenSocialeLasten
                            ' runs, and EmpDeel and WgDeel are rounded to two decimals right after
                            ' it.
                            If Left(GeneralFunctions.WG(Z + 2) & "   ", 3) = "WNS" Then
                                InhUren = 0.0
                                InhVTUren = 0.0
                                A80BerekenenSocialeLasten()

                                EmpDeel = GeneralFunctions.AfrondXDec(EmpDeel, 2)
                                WgDeel = GeneralFunctions.AfrondXDec(WgDeel, 2)
                            Else
                                ' A product field of exactly "SPAWW", in any letter case, goes to
                                ' a760BerekenSpaww. All others get their parameters from
                                ' VerzamelParametersInhouding(Z), and then the first matching
                                ' check below picks the routine.
                                If GeneralFunctions.WG(Z + 2).ToUpper() = "SPAWW" Then
                                    a760BerekenSpaww()
                                Else

                                    'verbinding tussen inhouding en FP

                                    VTparam = 0

                                    VerzamelParametersInhouding(Z)

                                    ' The checks run in a fixed order and only the first that
                                    ' holds is used: CheckOfRenlavioInhouding, CheckOfPpPfzw,
                                    ' CheckOfPfMeubel, isSectorGrafisch and CheckOfPeriodeVol.
                                    ' Only after those come RekenSoort and WG(Z + 12).
                                    If CheckOfRenlavioInhouding(Z) = True Then
                                        A740BerekenenAPGstart(Z)
                                        ' After A740BerekenenAPGstart, an SL(10, 10) of "ZKG"
                                        ' outside SectorSchoonmaak cuts the reported hours to 85
                                        ' percent in sector "057" and to 70 percent elsewhere, so
                                        ' 100 hours become 85 or 70. "VAD" for funds 376, 377 and
                                        ' 288 raises them by 100/90, so 100 hours become 111.11.
                                        If GeneralFunctions.SL(10, 10) = "ZKG" Then

                                            If SectorSchoonmaak = False Then

                                                If GeneralFunctions.SectorID = "057" Then
                                                    InhUren = GeneralFunctions.AfrondXDec(InhUren * 0.85, 2)
                                                Else
                                                    InhUren = GeneralFunctions.AfrondXDec(InhUren * 0.7, 2)
                                                End If
                                            End If
                                        ElseIf GeneralFunctions.SL(10, 10) = "VAD" And (InhFondsnr = 376 Or InhFondsnr = 377 Or InhFondsnr = 288) Then
                                            InhUren = GeneralFunctions.AfrondXDec(100 / 90 * InhUren, 2)
                                        End If

                                    ElseIf CheckOfPpPfzw(Z) = True Then
                                        'COA-meting: 28-8-2006
                                        A73BerekenenCumPfzw()
                                    ElseIf CheckOfPfMeubel(Z) = True Then
                                        'ontwikkeling 05062008

                                        SectorMeubel = True
                                        ' SectorMeubel, set True just above, stays True after this
                                        ' slot, so later slots in the loop also take the
                                        ' SectorMeubel branches for full-time hours.
                                        A73dBerekenenVCR()
                                    ElseIf isSectorGrafisch Then
                                        A73dBerekenenVCR()

                                    ElseIf CheckOfPeriodeVol(Z) = True Then
                                        A72BerekenenPeriodeVOL()
                                    Else
                                        ' Without a special check matching, RekenSoort "V" or "X"
                                        ' uses A72BerekenenPeriodeVOL and "C", "U" or "D" uses
                                        ' A73dBerekenenVCR. Any other value falls back to
                                        ' A70BerekenenPeriode, with True only when WG(Z + 12) is
                                        ' "M".
                                        If RekenSoort = "V" Then
                                            A72BerekenenPeriodeVOL()
                                        ElseIf RekenSoort = "C" Or RekenSoort = "U" Or RekenSoort = "D" Then
                                            A73dBerekenenVCR()
                                        ElseIf RekenSoort = "X" Then
                                            A72BerekenenPeriodeVOL()
                                        ElseIf GeneralFunctions.WG(Z + 12) = "M" Then
                                            A70BerekenenPeriode(True)
                                        Else
                                            A70BerekenenPeriode(False)
                                        End If
                                    End If
                                End If
                            End If

                            GeneralFunctions.Fase = 150

                            ' All amounts and bases are rounded to two decimals here, after the
                            ' routine has run, so every row written below shows the rounded
                            ' values.
                            Grondslag = GeneralFunctions.AfrondXDec(Grondslag, 2)
                            ByzGrSlag = GeneralFunctions.AfrondXDec(ByzGrSlag, 2)
                            wgGrondslag = GeneralFunctions.AfrondXDec(wgGrondslag, 2)
                            wgByzGrslag = GeneralFunctions.AfrondXDec(wgByzGrslag, 2)

                            EmpDeel = GeneralFunctions.AfrondXDec(EmpDeel, 2)
                            EmpByz = GeneralFunctions.AfrondXDec(EmpByz, 2)

                            WgDeel = GeneralFunctions.AfrondXDec(WgDeel, 2)
                            WGByz = GeneralFunctions.AfrondXDec(WGByz, 2)

                            InhGrondslagNa = GeneralFunctions.AfrondXDec(InhGrondslagNa, 2)
                            InhGrondslagVoor = GeneralFunctions.AfrondXDec(InhGrondslagVoor, 2)
                            InhFran = GeneralFunctions.AfrondXDec(InhFran, 2)

                            ' Z1 is recomputed because the inner search loop above may have
                            ' changed it. FrI keeps the slot's InhFran under the slot number.
                            Z1 = ConvertToInt32((Z - 20) / 30)
                            'waarde inhoudingfranchise overnemen eventuele correctie kan sneller herkend worden.
                            FrI(Z1) = InhFran

                            ' The employee percentage is always taken over. The employer
                            ' percentage is taken only when the product is not "WNSWE*" and SL(5,
                            ' 15) is "HOOG"; otherwise WgPercDP keeps the value it already had.
                            EmpPercDP = Perc1Em
                            If GeneralFunctions.WG(Z + 2) <> "WNSWE*" And GeneralFunctions.SL(5, 15) = "HOOG" Then
                                WgPercDP = Perc1Wg
                            End If

                            ' The start date column uses the slot's own start date when it falls
                            ' on or after PerBeginDd. Otherwise it uses Emp(14) when that lies
                            ' strictly inside the period and after the slot's start date, and in
                            ' all other cases the column stays empty.
                            If ConvDatum(InhDdAanvang) >= ConvDatum(PerBeginDd) Then
                                ddAanvangString = InhDdAanvang
                            ElseIf ConvDatum(GeneralFunctions.Emp(14)) > ConvDatum(PerBeginDd) And ConvDatum(GeneralFunctions.Emp(14)) < ConvDatum(PerDatum) Then
                                If ConvDatum(GeneralFunctions.Emp(14)) > ConvDatum(InhDdAanvang) Then
                                    ddAanvangString = GeneralFunctions.Emp(14)
                                End If
                            End If

                            ' The end date column prefers the slot's own end date. Otherwise it
                            ' uses Emp(19) when that is a valid date other than "00/00/0000" lying
                            ' after PerBeginDd and no later than PerDatum.
                            If GeneralFunctions.IsDatum(InhDdEind) Then
                                ddEindeString = InhDdEind
                            ElseIf GeneralFunctions.IsDatum(GeneralFunctions.Emp(19)) Then
                                If GeneralFunctions.Emp(19) <> "00/00/0000" Then
                                    If ConvDatum(GeneralFunctions.Emp(19)) > ConvDatum(PerBeginDd) And ConvDatum(GeneralFunctions.Emp(19)) <= ConvDatum(PerDatum) Then
                                        ddEindeString = GeneralFunctions.Emp(19)
                                    End If
                                End If
                            End If

                            ' SL(19, 15) is rewritten for each computed slot, so after the loop it
                            ' holds the PsHUpt of the last one.
                            GeneralFunctions.SL(19, 15) = DoubleToString(PsHUpt)

                            GeneralFunctions.Fase = 160
                            'Om LB-regeling beter te scheiden van andere apartere regelingen
                            If Schoon701(1) = "701" Then
                                ' When Schoon701(1) is "701", the three prepared rows Schoon201,
                                ' Schoon701 and Schoon721 are appended in that order, each filling
                                ' columns 1 to 15, instead of the slot's normal rows.
                                GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                For Q = 1 To 15
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, Q) = Schoon201(Q)
                                Next

                                GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                For Q = 1 To 15
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, Q) = Schoon701(Q)
                                Next
                                Schoon701(1) = ""
                                GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                For Q = 1 To 15
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, Q) = Schoon721(Q)
                                Next
                                Schoon721(1) = ""

                                GeneralFunctions.Oude = GeneralFunctions.SL(34, 1)
                                ' Schoon701 and Schoon721 are emptied so they are appended only
                                ' once, and Schoon201(1) becomes "stop". A later slot with lvp6
                                ' column 4 equal to RENLAVIO-FBORAS checks that marker and writes
                                ' no 700 row of its own.
                                Schoon201(1) = "stop"

                            Else

                                ' A row is written only for a non-zero amount. Columns: 1 row
                                ' code, 2 Grondslag, 3 EmpDeel, 4 EmpPercDP × 100, 5 description,
                                ' 6 and 7 dates, 8 days, 9 hours, 10 InhGrondslagVoor, 11
                                ' InhGrondslagNa, 12 full-time hours, 13
                                ' DezePeriodeAfwijkendeFactor with four decimals, 14 InhFran, 15
                                ' product code.
                                If EmpDeel <> 0 Then
                                    GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                    ' The row code is 200 plus the slot number, so slot 3 (Z =
                                    ' 110) writes 203. The 300, 700 and 800 rows of the same slot
                                    ' get 303, 703 and 803.
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(200 + ((Z - 20) / 30))
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = DoubleToString(Grondslag)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(EmpDeel)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = DoubleToString(EmpPercDP * 100)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z)
                                    ' Column 5 normally takes WG(Z); for WNS products, in any
                                    ' letter case, the product field itself is used instead.
                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 3)) = "WNS" Then
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z + 2)
                                    End If

                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = DoubleToDecs(DezePeriodeAfwijkendeFactor, 4)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                End If

                                GeneralFunctions.Fase = 162
                                ' EmpByz rows use ByzGrSlag in column 2, with the same percentage,
                                ' hours, days and dates as the 200 row.
                                If EmpByz <> 0 Then
                                    GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(300 + ((Z - 20) / 30))
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = DoubleToString(ByzGrSlag)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(EmpByz)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = DoubleToString(EmpPercDP * 100)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z)
                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 3)) = "WNS" Then
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z + 2)
                                    End If
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = DoubleToDecs(DezePeriodeAfwijkendeFactor, 4)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                End If

                                GeneralFunctions.Fase = 164

                                ' A 700 row is also written with a zero WgDeel when the fund's
                                ' lvp6 column 4 contains U0117-1144. The exception is
                                ' RENLAVIO-FBORAS after the Schoon rows have set the "stop"
                                ' marker.
                                If WgDeel <> 0 Or InStr(GeneralFunctions.lvp6(InhFondsnr, 4), "U0117-1144") > 0 Then
                                    If Not (Schoon201(1) = "stop" And GeneralFunctions.lvp6(InhFondsnr, 4) = "RENLAVIO-FBORAS") Then
                                        'Flex Pensioen wordt uitgevoerd als verdere file
                                        GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(700 + ((Z - 20) / 30))
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = DoubleToString(wgGrondslag)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(WgDeel)
                                        ' The employer percentage is written with four decimals
                                        ' here, so a WgPercDP of 0.0004 shows as 0.0400.
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = DoubleToDecs(WgPercDP * 100, 4)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z)
                                        If UCase(Left(GeneralFunctions.WG(Z + 2), 3)) = "WNS" Then
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z + 2)
                                        End If

                                        If UCase(Left(GeneralFunctions.WG(Z + 2), 6)) = "WNSWA*" Then
                                            ' For "WNSWA*" products, the twelve characters of WG(Z
                                            ' + 28) that start at "SRCODE=" are added to the
                                            ' description: the seven-character tag plus the five
                                            ' characters after it.
                                            Dim NP As Int32 = InStr(GeneralFunctions.WG(Z + 28), "SRCODE=")

                                            If NP > 0 Then
                                                GeneralFunctions.Oude = Mid(GeneralFunctions.WG(Z + 28), NP, 12)
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) += GeneralFunctions.Oude
                                            End If
                                        End If
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)



                                        ' For "WNSWE*", column 12 gets a text instead of hours.
                                        ' With SL(5, 15) "LAAG", the 24th and 28th characters of
                                        ' Emp(58) choose between AWFUitkering, AWFFlex and
                                        ' AWFVast, with the 24th tested first; any other SL(5, 15)
                                        ' gives AWFFlex. The description column is replaced to
                                        ' match.
                                        If UCase(Left(GeneralFunctions.WG(Z + 2), 6)) = "WNSWE*" Then
                                            If GeneralFunctions.SL(5, 15) = "LAAG" Then

                                                ' Emp(58) is padded with twenty spaces so
                                                ' Substring(23, 1) and Substring(27, 1) stay in
                                                ' range for a short field; a non-zero digit reads as
                                                ' True.
                                                Dim WAO_DAG As Boolean = Convert.ToBoolean(ConvertToInt32(( _
                                                     GeneralFunctions.Emp(58) + Space(20)).Substring(23, 1)))
                                                Dim FLEX As Boolean = Convert.ToBoolean(ConvertToInt32(( _
                                                     GeneralFunctions.Emp(58) + Space(20)).Substring(27, 1)))
                                                If WAO_DAG Then
                                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFUitkering"
                                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf-Uitkering (laag)"
                                                ElseIf FLEX Then
                                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFFlex"
                                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf (hoog)"
                                                Else
                                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFVast"
                                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf (laag)"
                                                End If
                                            Else
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFFlex"
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf (hoog)"
                                            End If
                                        End If
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = DoubleToDecs(DezePeriodeAfwijkendeFactor, 4)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                    End If

                                End If

                                GeneralFunctions.Fase = 166
                                ' WGByz gets its own row, with code 800 plus the slot number,
                                ' built like the 700 row, including the SRCODE and "WNSWE*"
                                ' handling.
                                If WGByz <> 0 Then
                                    GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(800 + ((Z - 20) / 30))
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = DoubleToString(wgByzGrslag)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(WGByz)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = DoubleToString(WgPercDP * 100)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z)
                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 3)) = "WNS" Then
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z + 2)
                                    End If
                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 6)) = "WNSWA*" Then
                                        Dim NP As Int32 = InStr(GeneralFunctions.WG(Z + 28), "SRCODE=")

                                        If NP > 0 Then
                                            GeneralFunctions.Oude = Mid(GeneralFunctions.WG(Z + 28), NP, 12)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) += GeneralFunctions.Oude
                                        End If
                                    End If

                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)

                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 6)) = "WNSWE*" Then
                                        If GeneralFunctions.SL(5, 15) = "LAAG" Then

                                            Dim WAO_DAG As Boolean = Convert.ToBoolean(ConvertToInt32(( _
                                                 GeneralFunctions.Emp(58) + Space(20)).Substring(23, 1)))
                                            Dim FLEX As Boolean = Convert.ToBoolean(ConvertToInt32(( _
                                                 GeneralFunctions.Emp(58) + Space(20)).Substring(27, 1)))
                                            If WAO_DAG Then
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFUitkering"
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf-Uitkering (laag)"
                                            ElseIf FLEX Then
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFFlex"
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf (hoog)"
                                            Else
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFVast"
                                                GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf (laag)"
                                            End If
                                        Else
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = "AWFFlex"
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = "AWf (hoog)"
                                        End If
                                    End If
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = DoubleToDecs(DezePeriodeAfwijkendeFactor, 4)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                End If

                                'toegevoegd werkgeverdeel ook getoond worden nadat alles is verwijd
                                If WgDeel = 0 And WGByz = 0 And InhGrondslagVoor <> 0 And CheckOfRenlavioInhouding(Z) = True Then
                                    ' A CheckOfRenlavioInhouding slot with an InhGrondslagVoor but
                                    ' no employer amount still gets a 700 row with a zero amount,
                                    ' so the employer side is listed as well.
                                    GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(700 + ((Z - 20) / 30))
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = DoubleToString(wgGrondslag)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(WgDeel)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = DoubleToDecs(WgPercDP * 100, 4)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z)
                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 3)) = "WNS" Then
                                        GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z + 2)
                                    End If
                                    If UCase(Left(GeneralFunctions.WG(Z + 2), 6)) = "WNSWA*" Then
                                        Dim NP As Int32 = InStr(GeneralFunctions.WG(Z + 28), "SRCODE=")

                                        If NP > 0 Then
                                            GeneralFunctions.Oude = Mid(GeneralFunctions.WG(Z + 28), NP, 12)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) += GeneralFunctions.Oude
                                        End If
                                    End If

                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = DoubleToDecs(DezePeriodeAfwijkendeFactor, 4)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                    GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                End If
                            End If
                        Else

                            'met header regel wordt bedoeld het overnemen van een inhouding met BJ

                            InhDagen = loonDagen
                            ' On the nominal path only hours and days are scaled by the factor;
                            ' the full-time hours keep their value.
                            If DezePeriodeAfwijkendeDagen Then
                                InhUren = GeneralFunctions.AfrondXDec(DezePeriodeAfwijkendeFactor * InhUren, 2)
                                InhDagen = GeneralFunctions.AfrondXDec(DezePeriodeAfwijkendeFactor * InhDagen, 2)
                            End If

                            'Let op aan een oproepkracht wordt de zwangerschapsgymnastiek wel uitgekeerd
                            Dim NeemAfbouw As Boolean = True
                            ' For these two product codes CheckUitzonderenRENLAVIOAfbouw can switch the
                            ' amount off entirely.
                            If GeneralFunctions.lvp6(InhFondsnr, 4).Trim = "RENLAVIO-COVAFB-AB" Or GeneralFunctions.lvp6(InhFondsnr, 4).Trim = "RENLAVIO-FYSAFB-AB" Then
                                If CheckUitzonderenRENLAVIOAfbouw() Then NeemAfbouw = False
                            End If
                            ' With NeemAfbouw False the slot writes no rows. Otherwise
                            ' BerekenenPartTimeFactDezePeriode runs again, so TVfactDP and
                            ' PTfactDP hold this period's values before they scale the amounts.
                            If NeemAfbouw Then
                                BerekenenPartTimeFactDezePeriode(False, False)

                                ' A zero or non-numeric WG(Z + 11) switches both factors to 1, so
                                ' the full amount is charged. These shared factors keep the value
                                ' 1 for the slots that follow until they are computed again.
                                If Val(GeneralFunctions.WG(Z + 11)) = 0 Then
                                    TVfactDP = 1
                                    PTfactDP = 1
                                End If

                                GeneralFunctions.Getal = PTfactDP
                                GeneralFunctions.Getal = TVfactDP
                                'aangepast aan Tranche
                                If GeneralFunctions.WG(Z + 7) = "BK" Then
                                    ' "BK" scales both amounts from WG(Z + 6) and WG(Z + 5) by
                                    ' TVfactDP and PTfactDP, and negates the employee amount: 10
                                    ' at factors 1 and 0.5 gives -5.
                                    EmpDeel = Val(GeneralFunctions.WG(Z + 6)) * -1 * TVfactDP * PTfactDP
                                    WgDeel = Val(GeneralFunctions.WG(Z + 5)) * TVfactDP * PTfactDP

                                ElseIf GeneralFunctions.WG(Z + 7) = "BU1" Then
                                    ' "BU1" multiplies by the hours in SL(15, 2), and "BU2" by
                                    ' SL(15, 2) plus SL(15, 4), rounding to two decimals before
                                    ' the sign change; 0.25 over 120 hours gives -30 for the
                                    ' employee.
                                    EmpDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 6)) * Val(GeneralFunctions.SL(15, 2)), 2) * -1
                                    WgDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 5)) * Val(GeneralFunctions.SL(15, 2)), 2)
                                ElseIf GeneralFunctions.WG(Z + 7) = "BU2" Then
                                    EmpDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 6)) * (Val(GeneralFunctions.SL(15, 2)) + Val(GeneralFunctions.SL(15, 4))), 2) * -1
                                    WgDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 5)) * (Val(GeneralFunctions.SL(15, 2)) + Val(GeneralFunctions.SL(15, 4))), 2)
                                ElseIf GeneralFunctions.WG(Z + 7) = "BD" Then
                                    ' "BD" multiplies by SL(3, 3) in the same way.
                                    EmpDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 6)) * Val(GeneralFunctions.SL(3, 3)), 2) * -1
                                    WgDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 5)) * Val(GeneralFunctions.SL(3, 3)), 2)
                                ElseIf GeneralFunctions.WG(Z + 7) = "BJ" And GeneralFunctions.WG(Z + 23) = "122" Then
                                    ' A "BJ" amount for fund "122" is charged in full, without
                                    ' factors, only when PerBeginDd starts with "01/01", and is
                                    ' zero in every other period. This test has to stay ahead of
                                    ' the general "BJ" branch, which would otherwise catch it.
                                    If PerBeginDd.Substring(0, 5) = "01/01" Then
                                        EmpDeel = Val(GeneralFunctions.WG(Z + 6)) * -1
                                        WgDeel = Val(GeneralFunctions.WG(Z + 5))
                                    Else
                                        EmpDeel = 0.0
                                        WgDeel = 0.0
                                    End If
                                ElseIf GeneralFunctions.WG(Z + 7) = "BJ" Then
                                    ' Other "BJ" amounts are multiplied by Fact and rounded, then
                                    ' scaled by TVfactDP and PTfactDP. With Fact 1/12, an amount
                                    ' of 600 becomes 50 before the factors.
                                    EmpDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 6)) * Fact, 2) * -1 * TVfactDP * PTfactDP
                                    WgDeel = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.WG(Z + 5)) * Fact, 2) * TVfactDP * PTfactDP
                                Else
                                    ' Any other code leaves "Niet gelukt" in Oude as a marker, and
                                    ' the test below then writes no rows for the slot.
                                    GeneralFunctions.Oude = "Niet gelukt"
                                End If

                                If GeneralFunctions.Oude <> "Niet gelukt" Then
                                    ' The employee row needs a "1" at the slot's position in
                                    ' Emp(95), and the employer row a "1" in Emp(94); a slot
                                    ' flagged on only one side writes only that side.
                                    If Mid(GeneralFunctions.Emp(95), ConvertToInt32((Z - 20) / 30), 1) = "1" Then
                                        If EmpDeel <> 0 Then
                                            GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                            ' Nominal rows have no base or percentage: column 2 is
                                            ' "0.00", column 4 is "0", column 13 is empty, and the
                                            ' description is WG(Z) followed by "Nominaal " and the
                                            ' code, for example ending in "Nominaal BK".
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(200 + ((Z - 20) / 30))
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = "0.00"
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(EmpDeel)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = "0"
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z) & "Nominaal " & GeneralFunctions.WG(Z + 7)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = ""
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                        End If
                                    End If

                                    If Mid(GeneralFunctions.Emp(94), ConvertToInt32((Z - 20) / 30), 1) = "1" Then
                                        If WgDeel <> 0 Then
                                            GeneralFunctions.SlLaatste = GeneralFunctions.SlLaatste + 1
                                            ' The employer row uses 700 plus the slot number, so
                                            ' slot 3 gives 703 here, as on the percentage path.
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 1) = DoubleToString(700 + ((Z - 20) / 30))
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 2) = "0.00"
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 3) = DoubleToString(WgDeel)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 4) = "0"
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 5) = GeneralFunctions.WG(Z) & "Nominaal " & GeneralFunctions.WG(Z + 7)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 6) = ddAanvangString
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 7) = ddEindeString
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 8) = DoubleToDecs(InhDagen, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 9) = DoubleToDecs(InhUren, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 10) = DoubleToString(InhGrondslagVoor) 'Totaalgrondslag1
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 11) = DoubleToString(InhGrondslagNa)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 12) = DoubleToDecs(InhVTUren, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 13) = ""
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 14) = DoubleToDecs(InhFran, 2)
                                            GeneralFunctions.SL(GeneralFunctions.SlLaatste, 15) = InhProdCode
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            Next

            ' Fase 996 is reached only when all thirty slots were passed without an exception.
            GeneralFunctions.Fase = 996        ' er is een nieuwe volgende inhouding

        Catch ex As Exception

            ' Fase is left at the last step number reached before the exception, and the module
            ' name is set here before ErPres is called.
            GeneralFunctions.ErModule = "JalleToN - ModBereek - A62BerekenenInhoudingenDetail"

            GeneralFunctions.ErPres()

        End Try

    End Sub

End Module
