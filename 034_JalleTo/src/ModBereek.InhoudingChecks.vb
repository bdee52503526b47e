' Helper routines for deduction calculation. They narrow a period to the hire and leave dates to
' get a part-period factor, test product and fund codes held in WG and InhProdCode, and compute a
' contribution base for one deduction slot when employment starts or ends inside the period. The
' members read and write module-level state instead of taking it as parameters, so callers must
' set values such as InhX, InhProdCode, InhFondsnr, PerBeginDd and PerDatum first. Most members
' catch every exception, name themselves in ErModule, call ErPres, and return whatever was built
' so far. WG is read in blocks 30 elements apart, which is why offsets such as nrInh + 2 and (InhX
' - 20) / 30 appear.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports JalleTo.JalleToBas
Partial Module ModBereek


    ''' <summary>
    ''' Returns the share of the reference period (PerBeginDd to PerDatum) covered by the given
    ''' range after it is narrowed to Emp(14) and Emp(19). The share is capped at 1, and the
    ''' function also sets DezePeriodeAfwijkendeDagen.
    ''' </summary>
    Public Function BepaalDezePeriodeAfwijkendeFactor(ByVal DeetIn As DateTime, ByVal DeetEind As DateTime) As Double
        ' bepaal de afwijkende factor voor deze periode ten opzicht van de uitgangsperiode
        Dim Factor As Double = 0.0
        Dim PerDagenRooster As Integer = 0
        Dim PerMaandIn As Integer = 0
        ' PerWerkdagen starts at 0 and only changes when both counts are nonzero, so a zero in
        ' either count gives a factor of 0.
        Dim PerWerkdagen As Double

        Try

            ' controleer de in- en uitdienstdatum
            ErBnaam = "*#* " & DeetIn.ToString & " - " & DeetEind.ToString

            ' controleer de begindatum met de indienstdatum
            Dim DtInDienst As DateTime = ConvDatum(Emp(14))
            ' Only a hire date strictly inside the range moves the start.
            If DtInDienst > DeetIn And DtInDienst < DeetEind Then
                DeetIn = DtInDienst
            End If

            'controleer de einddatum met de uidienstdatum
            If IsDatum(Emp(19)) Then
                Dim DtUitDienst As DateTime = ConvDatum(Emp(19))
                ' The leave date is compared against the possibly moved start, so the end only
                ' moves when it lies strictly between the new start and DeetEind.
                If DtUitDienst > DeetIn And DtUitDienst < DeetEind Then
                    DeetEind = DtUitDienst
                End If
            End If
            Dim AantalDagen As Double = 0
            Dim RefDagen As Double = 0

            ' A range that is empty or reversed after narrowing gives factor 0.
            If DeetIn < DeetEind Then '55.13
                ' Emp(86) is used only when it is exactly 28 characters with a nonzero numeric
                ' value. It is cut into seven 4-character numbers, each divided by 100, so "0800"
                ' becomes 8.
                If Len(Emp(86)) = 28 And Not Val(Emp(86)) = 0 Then
                    ' er is een indicatie rooster opgegeven 475.12
                    AantalDagen = BepaalRoosterUren(DeetIn, DeetEind, Val(Left(Emp(86), 4)) / 100, Val(Mid(Emp(86), 5, 4)) / 100, Val(Mid(Emp(86), 9, 4)) / 100, Val(Mid(Emp(86), 13, 4)) / 100, Val(Mid(Emp(86), 17, 4)) / 100, Val(Mid(Emp(86), 21, 4)) / 100, Val(Mid(Emp(86), 25, 4)) / 100)
                    ' The same seven values are applied to the reference period, so both counts
                    ' use one schedule.
                    RefDagen = BepaalRoosterUren(ConvDatum(PerBeginDd), ConvDatum(PerDatum), Val(Left(Emp(86), 4)) / 100, Val(Mid(Emp(86), 5, 4)) / 100, Val(Mid(Emp(86), 9, 4)) / 100, Val(Mid(Emp(86), 13, 4)) / 100, Val(Mid(Emp(86), 17, 4)) / 100, Val(Mid(Emp(86), 21, 4)) / 100, Val(Mid(Emp(86), 25, 4)) / 100)
                Else
                    ' sectorDetailhandel switches the last two arguments of
                    ' BepaalDagenInEenTijdvak from 0 to 1, for both the range and the reference
                    ' period.
                    If sectorDetailhandel Then
                        PerDagenRooster = 1
                        PerMaandIn = 1
                    Else
                        PerDagenRooster = 0
                        PerMaandIn = 0
                    End If
                    ' Here the counts pass through ConvertToInt32, whereas the BepaalRoosterUren
                    ' results above are used as returned.
                    AantalDagen = ConvertToInt32(BepaalDagenInEenTijdvak(DeetIn, DeetEind, 1, 1, 1, 1, 1, PerDagenRooster, PerMaandIn))
                    RefDagen = ConvertToInt32(BepaalDagenInEenTijdvak(ConvDatum(PerBeginDd), ConvDatum(PerDatum), 1, 1, 1, 1, 1, PerDagenRooster, PerMaandIn))
                End If

                If Not AantalDagen = 0 And Not RefDagen = 0 Then
                    ' Example: 11 days in the range against 22 in the reference period gives 0.5.
                    ' A range that counts more days than the reference is cut back to 1.
                    PerWerkdagen = AantalDagen / RefDagen
                    If PerWerkdagen > 1 Then PerWerkdagen = 1
                End If
            Else
                PerWerkdagen = 0
            End If


            ' Any value below 1, including 0, becomes the factor and marks the period as
            ' deviating.
            If PerWerkdagen < 1 Then
                ' er is sprake van afwijkende factor
                Factor = PerWerkdagen
                DezePeriodeAfwijkendeDagen = True
                ' When WG(21) starts with "1", verjaard is positive, and the age from
                ' LeeftijdEindVolgendeMaand equals the last two digits of WG(63), the flag is
                ' cleared. The fractional factor is still returned.
                If Left(WG(21), 1) = "1" And verjaard > 0 And LeeftijdEindVolgendeMaand(Emp(10), PerDatum) = Val(Right(WG(63), 2)) Then
                    ' loon berekenen over de gehele periode
                    DezePeriodeAfwijkendeDagen = False
                End If
            Else
                Factor = 1
            End If


        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BepaalDezePeriodeAfwijkendeFactor"
            ErPres()
        End Try
        ' After an exception, the value built so far is returned; this is 0 if the failure came
        ' before the factor was set.
        Return Factor
    End Function

    ''' <summary>
    ''' Returns True when InhProdCode contains either listed code, or when WG(nrInh + 23) has the
    ''' numeric value 511. The second test alone is enough.
    ''' </summary>
    Public Function CheckOfPpPfzw(ByVal nrInh As Integer) As Boolean
        Dim ppPFZW As Boolean = False
        Try
            Dim Grs As Integer = InStr(InhProdCode, "U0536-1001")
            ' The second code is only searched when the first is absent.
            If Grs < 1 Then Grs = InStr(InhProdCode, "U0536-1002")
            If Not Grs = 0 Then
                ppPFZW = True
            End If
            If Val(WG(nrInh + 23)) = 511 Then ppPFZW = True
            Fase = 111
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckOfPpPfzw"
            ErPres()
        End Try
        Return ppPFZW
    End Function

    ''' <summary>
    ''' Scans the ten WG positions 52, 82, … up to 322. It returns True when any of them contains
    ''' "EIVP" and the element just before it is exactly "J".
    ''' </summary>
    Public Function CheckIsEI() As Boolean
        Dim check As Boolean = False

        ' ##### Check op eindheffing #####
        Try
            For var As Integer = 52 To 322 Step 30
                If (InStr(WG(var), "EIVP") > 0 And WG(var - 1) = "J") Then
                    check = True
                End If
            Next
        Catch
            ' Unlike the other checks, this one does not call ErPres. Any exception, such as an
            ' index outside WG, makes the result False even if a match was already found.
            check = False
        End Try

        Return check
    End Function

    ''' <summary>
    ''' Returns True when ffinhCode contains a listed fund code at character 4 or later, unless
    ''' sociaalInformatie.invloedVerzekeringsPlicht is 4 or 5.
    ''' </summary>
    Public Function FondsenObvCU(ByVal ffinhCode As String) As Boolean
        Dim lvpCU As Boolean = False
        Try

            Dim lvpFonds(10) As String
            lvpFonds(1) = "S0056-1125"
            lvpFonds(2) = "U0141-1160"
            lvpFonds(3) = "U0141-1037"
            lvpFonds(4) = ""
            lvpFonds(5) = ""
            lvpFonds(6) = ""
            lvpFonds(7) = ""
            lvpFonds(8) = ""
            lvpFonds(9) = ""
            lvpFonds(10) = ""

            Dim NrFondsen As Integer = 10

            Dim LvpEnZo As Boolean = False
            For frx As Integer = 1 To NrFondsen
                ' InStr is 1-based, so "> 3" ignores a match starting in the first three
                ' characters. The loop stops at the first match.
                If InStr(ffinhCode, lvpFonds(frx)) > 3 Then LvpEnZo = True : Exit For
            Next

            If LvpEnZo Then
                lvpCU = True
                ' The insurance-obligation value only matters once a code has matched.
                If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then lvpCU = False
            Else
                lvpCU = False
            End If

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - FondsenObvCU"
            ErPres()
        End Try
        Return lvpCU
    End Function

    ''' <summary>
    ''' Returns True as soon as WG(nrInh + 2) contains any listed code, or when isSectorGrafisch is
    ''' set. Otherwise the untouched kaldagen gives False, which is also the result after an
    ''' exception.
    ''' </summary>
    Public Function CheckKaldagenVereist(ByVal nrInh As Integer) As Boolean
        Dim kaldagen As Boolean = False
        Try
            ' Haal uit werkgevers gegevens
            If InStr(WG(nrInh + 2), "U0131-1017") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0131-1022") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0131-1024") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0149-1008") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0149-1006") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0131-1018") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0131-1023") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0131-1019") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0051-1011") > 0 Then Return True
            If InStr(WG(nrInh + 2), "S0006-1012") > 0 Then Return True

            ' U0557-1001 Bibliotheken, Informatie- en Archiefsector - ABU (sep 2023/leeftijd ijd 2024)
            If InStr(WG(nrInh + 2), "U0557-1001") > 0 Then Return True
            ' U0557-1002 Bibliotheken, Informatie- en Archiefsector - NU'91 (sep 2023/leeftijd ijd 2024)
            If InStr(WG(nrInh + 2), "U0557-1002") > 0 Then Return True
            ' U0557-1003 Bibliotheken, Informatie- en Archiefsector - AOB (sep 2023/leeftijd ijd 2024)
            If InStr(WG(nrInh + 2), "U0557-1003") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0145-1106") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0145-1179") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0149-1006") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0149-1007") > 0 Then Return True
            If InStr(WG(nrInh + 2), "U0048-1084") > 0 Then Return True

            ' U0122-1050 Transport - Vervoer KNV - deelnemers(vanaf 1 jan 2024)
            If InStr(WG(nrInh + 2), "U0122-1050") > 0 Then Return True

            ' Haal uit sectorfunctie (indien sector = Grafisch)
            If isSectorGrafisch Then Return True
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckKaldagenVereist"
            ErPres()
        End Try
        Return kaldagen
    End Function

    ''' <summary>
    ''' Returns True when WG(nrInh + 17) is above 10 and Emp(57) is positive.
    ''' </summary>
    Public Function CheckOfPeriodeVol(ByVal nrInh As Integer) As Boolean
        Dim VollePeriode As Boolean = False
        Try
            ' A stored 99 is rewritten in WG itself as "11". It therefore counts as above 10 here,
            ' and every later reader of that element sees 11.
            If Val(WG(nrInh + 17)) = 99 Then WG(nrInh + 17) = "11"
            If Val(WG(nrInh + 17)) > 10 And Val(Emp(57)) > 0 Then VollePeriode = True
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckOfPeriodeVol"
            ErPres()
        End Try
        Return VollePeriode
    End Function

    ''' <summary>
    ''' Decides whether the current deduction counts as a RENLAVIO deduction. The lvp6 lookup is
    ''' only reached when InhFondsnr is 0, and a match writes the row number back into InhFondsnr.
    ''' </summary>
    Public Function CheckOfRenlavioInhouding(ByVal nrInh As Integer) As Boolean
        Dim InhRenlavio As Boolean = False
        Try
            Dim Vergelijk As String = "", frdo As Integer = 0

            ' Fase is advanced through 0, 3, 9, 14, 16 and 99, so its value after a failure shows
            ' how far the check got.
            Fase = 0
            Vergelijk = WG(nrInh + 2)
            frdo = InhFondsnr
            Fase = 3
            ' A product code starting with "RENLAVIO-" decides the result without looking up the fund
            ' table.
            If InhProdCode.Length > 4 AndAlso InhProdCode.Substring(0, 4) = "RENLAVIO-" Then
                ' inhouding beheerd vanuit RENLAVIO
                InhRenlavio = True
            End If
            If InhRenlavio = False Then
                Fase = 9
                ' A nonzero InhFondsnr skips the lookup, so the result stays whatever the
                ' product-code test gave.
                If frdo = 0 Then
                    If Vergelijk.Length < 4 Then
                        InhRenlavio = False
                    Else
                        Fase = 14
                        If Vergelijk.Substring(0, 4) = "RENLAVIO-" Then
                            Fase = 16
                            ' Rows 1 to LvpLaatste are compared in order against column 3, and the
                            ' first exact match wins.
                            For Frx As Integer = 1 To LvpLaatste
                                If lvp6(Frx, 3) = Vergelijk Then
                                    frdo = Frx
                                    InhFondsnr = Frx
                                    Exit For
                                End If
                            Next
                            If frdo > 0 Then InhRenlavio = True
                        Else
                            InhRenlavio = False
                        End If
                    End If
                End If
            End If
            Fase = 99
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - CheckOfRenlavioInhouding"
            ErPres()
        End Try
        Return InhRenlavio
    End Function

    ''' <summary>
    ''' Computes the base and the employee and employer shares for deduction slot InhX when
    ''' employment starts or ends inside the period. Results go to module-level values such as
    ''' PTfactor, SL(15, 3), InhGrondslagNa, EmpDeel, WgDeel, Grondslag and wgGrondslag.
    ''' </summary>
    Public Sub A750BerekenenTaxiBijInUitDienst()
        ' routine voor berekening van taxi bij in- of uitdienst binnen de periode
        Try
            Dim nX As Integer
            Dim Amount As Double
            Dim PeriodeBeginDatum As String, PeriodeEindDatum As String
            Dim PeriodeAantalDagen As Double, RefDagen As Double

            Fase = 0
            ErBnaam = ""
            ' nX is only passed to GrondslagVOORnaarSL16; the other steps read InhX directly.
            nX = InhX

            PeriodeBeginDatum = PerBeginDdVoorCorrInDienst
            PeriodeEindDatum = PerDatum
            ' Dmid and Dmud replace the period edges with the dates in Emp(14) and Emp(19). The
            ' reference count below always uses the unadjusted period.
            If Dmid Then PeriodeBeginDatum = Emp(14)
            If Dmud Then PeriodeEindDatum = Emp(19)


            'bepaal het periode aantal dagen (aangepaste in-uit-datum) en de referentie aantal dagen
            PeriodeAantalDagen = BepaalDagenInEenTijdvak(ConvDatum(PeriodeBeginDatum), ConvDatum(PeriodeEindDatum), 1, 1, 1, 1, 1, 0, 0)
            RefDagen = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)

            ' With no days, PTfactor becomes 0, while PTfactDP and PTfactorOU keep their earlier
            ' values.
            If PeriodeAantalDagen = 0 Then
                ' Geen dagen voor berekening
                PTfactor = 0
            Else
                'If rekent uur vierkant OU met OU 11 af dan factor berekenen met uitgangswaarde werknemer(SL5/4)
                If Val(WG(61)) = 11 Then
                    ' SL(5, 4) is used when WG(61) is 11, otherwise SL(15, 2). Example: WG(18) =
                    ' 40 gives 8 per day, 160 over 20 days, so a value of 80 yields 0.5.
                    PTfactor = Math.Round(Val(SL(5, 4)) / ((Val(WG(18)) / 5) * PeriodeAantalDagen), 4)
                Else
                    PTfactor = Math.Round(Val(SL(15, 2)) / ((Val(WG(18)) / 5) * PeriodeAantalDagen), 4)
                End If

                PTfactor = Math.Round(PTfactor, 4)
                PTfactDP = PTfactor
                PTfactorOU = PTfactor
            End If

            ' toekenning in- en uitdienstfactor
            SL(15, 3) = Str(PTfactor)


            'berekening grondslag
            '                  aantal draaien uitgangssituatie(WG18) / 12
            If Val(Emp(57)) > 0 And Not Val(Emp(93)) = 0 Then
                ' andersom geredeneerd
                Amount = Math.Round(Val(Emp(57)) / Val(Emp(93)) * Val(WG(18)) / 12, 4)
            Else
                '         aantal draaien referentieperiode/5       Rekens aantal dagen    /12
                Dim Tmp As Double = ((Val(WG(18)) / 5) * AP(7)) / 12
                '               uurloon* tmp * OU
                Amount = EmpUurL * Tmp * 1.08
            End If

            'onderstaande niet meenemen als geen norm bedrag is ingevuld
            If DoeWetAanpakSchijnconstructies = False Then
                ' Deze gaat alleen mee bij volledige periode
                InhGrondslagVoor = Amount
                ' The pre-cap base is stored only when DoeWetAanpakSchijnconstructies is False.
                ' That base is Emp(57) / Emp(93) × WG(18) / 12 when both are usable, e.g. 2000 /
                ' 160 × 40 / 12 ≈ 41.6667. Otherwise it is EmpUurL × (WG(18) / 5 × AP(7)) / 12 ×
                ' 1.08.
                GrondslagVOORnaarSL16(InhGrondslagVoor, nX)
            End If

            'check op maxnorm
            If UCase(Left(WG(InhX + 4), 1)) = "D" Then
                ' With a first character "D", a daily amount is read from character 3 onwards and
                ' multiplied by 21.67. With "J", a yearly amount is divided by 12, but only when
                ' Emp(90) is 0.
                MaxGrSl = 21.67 * Val(Mid(WG(InhX + 4), 3, 10))
            ElseIf UCase(Left(WG(InhX + 4), 1)) = "J" Then
                If Val(Emp(90)) = 0 Then MaxGrSl = Val(Mid(WG(InhX + 4), 3, 10)) / 12
            End If

            ' When neither branch sets MaxGrSl, its earlier value applies. A value of 0 or less
            ' means no cap.
            If MaxGrSl > 0 Then
                If Amount > MaxGrSl Then Amount = MaxGrSl
            End If

            '484.16
            ' bepalingen van PTfranculs en PTfranchiseGrdsl gebeurt voorafgaande aan routine
            Dim PTfranculs As Double = Math.Round(Val(Mid(WG(InhX + 3), 3, 10)) / 12, 4)
            ' Let op:  Werktoerslag zit in de PTfactor
            InhFran = PTfranculs
            ' Example: a base of 500, a franchise of 120 (1440 / 12) and a factor of 0.5 give 190.
            ' A base below the franchise turns negative. The next step rescales by
            ' PeriodeAantalDagen / RefDagen and rounds to 2 decimals.
            Amount = Math.Round((Amount - PTfranculs) * PTfactor, 4)

            ' correctie om verschillende grondslagen voor premie en aft heffing te voorkomen
            Amount = Math.Round(Amount / RefDagen * PeriodeAantalDagen, 2)


            'opslag grondslag in hulpvariabele (correcties nadien komen in wgGrondslag)
            InhGrondslagNa = Amount

            Fase = 72
            ' The flag position is (InhX - 20) / 30, so InhX 50 reads character 1 and InhX 80
            ' character 2. A "1" in Emp(95) sets the employee share (stored negative), and a "1"
            ' in Emp(94) sets the employer share; without it, EmpDeel or WgDeel keeps its earlier
            ' value.
            If Mid(Emp(95), CInt((InhX - 20) / 30), 1) = "1" Then EmpDeel = (Perc1Em * Amount * -1)
            If Mid(Emp(94), CInt((InhX - 20) / 30), 1) = "1" Then WgDeel = (Perc1Wg * Amount)


            ' Grondslag and wgGrondslag both receive the same final amount.
            Grondslag = Amount
            wgGrondslag = Grondslag

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenenTaxiBijInUitDienst"
            ErPres()
        End Try
    End Sub

End Module
