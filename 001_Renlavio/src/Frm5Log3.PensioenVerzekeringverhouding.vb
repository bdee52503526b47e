' Writes the pensioenVerzekeringverhouding XML blocks for one employee and aangifte period, and
' holds a few helpers for the same export. RenlavioPensVerzVerhouding first sets the reference
' age. It then totals the employee's slip lines (SL) per product slot into the shared PA and ddPa
' arrays. Finally it writes one block per relevant product through the shared Writer. The slots
' must be cleared and refilled from SL before the output loop reads them, and several shared
' fields (Oude, HistDdPvvAanvang, the Pa*Tot arrays) carry values across calls. The other members
' return the verbijzondering code, a timestamp and the start date of the income relationship in
' yyyy-mm-dd form.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GTV is the period index used throughout PA, ddPa, UrenExclOU and similar arrays; EmpT and EN
    ''' select the employee in those arrays.
    ''' </summary>
    Sub RenlavioPensVerzVerhouding(ByVal GTV As Integer)
        'Aanleveren pensioenverzekeringsverhouding
        Try
            Dim GebrLeeftijd As Integer
            Dim Premie, Premiegrsl, ProdLoon, Uren, Dagen As Double
            Dim IPVanafDatum, IPTotDatum As String
            Dim PaPremieTot As Double
            Dim e As Integer

            ErBnaam = ""
            Fase = 1

            'Leeftijd van de werknemer op de peildatum bepalen
            Fase = 167
            ' The reference date starts as the period start from LaTV. It is moved forward to
            ' Emp(19) when that date lies after it, so the age is taken at the later of the two.
            Dim IpPeildatum As String = LaTV(AangifteTijdvak, 1)
            Fase = 1671
            If IsDatum(Emp(19)) Then         '19 = indiensttredingsdatum CAO
                'De peildatum IKV bepalen als DatumInDienst groter is dan (aangifte)tijdvak Vanaf
                Dim VermijdLft1Jaar As Integer
                ' DateDiff gives peildatum minus Emp(19) in days. A positive result means Emp(19)
                ' is earlier, so with the comparison below the peildatum is replaced whenever this
                ' value is positive.
                VermijdLft1Jaar = ConvertToInt32(CDec(DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(IpPeildatum, "00/00/0000"))))
                Fase = 1672
                If VermijdLft1Jaar > 0 Then           'indiensttredingsdatum na peildatum waardoor deze leeftijd gebruikt wordt
                    IpPeildatum = Emp(19)
                End If
            End If
            Fase = 1673
            Leeftijd = LeeftijdOpDatum(Emp(10), IpPeildatum)               '10 = geboortedatum
            Fase = 1674
            GebrLeeftijd = LeeftijdEindMaand(Emp(10), IpPeildatum)
            If Leeftijd <> GebrLeeftijd Then
                Fase = 1675
            End If

            Fase = 170
            'Bepalen van PA-gegevens
            Fase = 172
            ' Resets slots 1 to 150 for this employee and period, because the slip loop below adds
            ' and subtracts into column 1 and takes maxima into columns 2 and 3, which must start
            ' from zero.
            For f = 1 To 150        ' 120 omgezet naar 150
                PA(f, 1, EmpT, GTV) = 0
                PA(f, 2, EmpT, GTV) = 0
                PA(f, 3, EmpT, GTV) = 0
                PA(f, 4, EmpT, GTV) = 0
                PA(f, 5, EmpT, GTV) = 0
                ddPa(f, 0, EmpT, GTV) = ""
                ddPa(f, 1, EmpT, GTV) = ""
            Next

            Fase = 173
            ' "LEEG" or a blank first cell means there are no slip lines to read.
            If SL(1, 1) <> "LEEG" And SL(1, 1).Trim <> "" Then
                e = 19
                ' Rows 20 onward are scanned, because e is incremented before use. The loop relies
                ' on a row whose first column is "EINDESLIP" to stop.
                Do While SL(e + 1, 1) <> "EINDESLIP"
                    e += 1
                    ' Only line codes 200 to 899 are examined. Codes 400 to 699 pass this test but
                    ' add nothing below, because both inner conditions exclude them.
                    If ConvertToInt32(SL(e, 1)) > 199 And ConvertToInt32(SL(e, 1)) < 900 Then
                        Fase = 174
                        Dim x As Integer = ConvertToInt32(SL(e, 1).Substring(1, 2))

                        For h2 = 1 To PCodelaatste
                            Fase = 176
                            ' Each slip line is credited to every product slot whose ProductCode
                            ' equals the line's column 15.
                            If SL(e, 15) = ProductCode(h2) Then
                                Fase = 178
                                ' Codes 200 to 399 lower the column 1 total and codes 700 to 899
                                ' raise it. For example, a 250 line of 30 and a 750 line of 80
                                ' leave 50.
                                If Val(SL(e, 1)) >= 200 And Val(SL(e, 1)) < 400 Then
                                    Fase = 180
                                    ' For VAD with RENLAVIO-ML-AB the amount is grossed up by 100/90
                                    ' and rounded to 2 decimals, e.g. 45.00 becomes 50.00.
                                    If SL(10, 10) = "VAD" And SL(e, 15) = "RENLAVIO-ML-AB" Then
                                        PA(h2, 1, EmpT, GTV) -= AfrondXDec(Val(SL(e, 3)) * 100 / 90, 2)
                                    Else
                                        PA(h2, 1, EmpT, GTV) -= Val(SL(e, 3))
                                    End If
                                ElseIf Val(SL(e, 1)) >= 700 And Val(SL(e, 1)) < 900 Then
                                    Fase = 182
                                    If SL(10, 10) = "VAD" And SL(e, 15) = "RENLAVIO-ML-AB" Then
                                        PA(h2, 1, EmpT, GTV) += AfrondXDec(Val(SL(e, 3)) * 100 / 90, 2)
                                    Else
                                        PA(h2, 1, EmpT, GTV) += Val(SL(e, 3))
                                    End If
                                End If

                                'En nu de premiegrondslag en aantal uren.
                                Fase = 184
                                ' VB evaluates And before Or, so this reads as code 200 to 399, or
                                ' code 700 to 899.
                                If Val(SL(e, 1)) >= 200 And Val(SL(e, 1)) < 400 Or Val(SL(e, 1)) >= 700 And Val(SL(e, 1)) < 900 Then
                                    Fase = 186
                                    ' Columns 2 and 3 keep the highest value seen over the
                                    ' matching lines. Columns 4 and 5 and the ddPa dates are
                                    ' overwritten, so the last matching line wins.
                                    If Val(SL(e, 10)) > PA(h2, 2, EmpT, GTV) Then PA(h2, 2, EmpT, GTV) = Val(SL(e, 10))
                                    Fase = 188
                                    If Val(SL(e, 2)) > PA(h2, 3, EmpT, GTV) Then
                                        PA(h2, 3, EmpT, GTV) = Val(SL(e, 2))
                                    End If
                                    PA(h2, 4, EmpT, GTV) = Val(SL(e, 9))
                                    PA(h2, 5, EmpT, GTV) = Val(SL(e, 8))

                                    UrenExclOU(EN, GTV) = Val(SL(e, 9))
                                    UrenInclOU(EN, GTV) = Val(SL(e, 9))
                                    AantSV(1, EN, GTV) = Val(SL(e, 8))

                                    If EmpNr = "1143" Then Oude = ""
                                    ddPa(h2, 0, EmpT, GTV) = SL(e, 6)
                                    ddPa(h2, 1, EmpT, GTV) = SL(e, 7)
                                End If

                            End If
                        Next
                    End If
                Loop

            End If
            'En dan nu uit tabel PA
            Fase = 201
            ' Second pass: one XML block is written for each slot that has an amount, or that must
            ' be reported with zeros.
            For h2 = 1 To PCodelaatste
                PaPremieTot = 0
                ' The test is on h1: this sums columns 1 and 2 of every PPA-A and PPA-B
                ' product slot.
                For h1 = 1 To PCodelaatste
                    ' The sum does not depend on h2, so it has the same value on every pass of the
                    ' outer loop.
                    If ProductCode(h1) = "RENLAVIO-PPA-A" Or ProductCode(h1) = "RENLAVIO-PPA-B" Then
                        PaPremieTot += PA(h1, 1, EmpT, GTV) + PA(h1, 2, EmpT, GTV)
                    End If
                Next

                Dim IsRelevantProduct As Boolean = False
                'Eerst even kijken of dit product van belang is. Indien dit zo is gaan we verder, zo niet gaan we door met de product-loop (h2)
                If PA(h2, 1, EmpT, GTV) <> 0 Or PA(h2, 2, EmpT, GTV) <> 0 Then
                    IsRelevantProduct = True
                ElseIf instellingen.keuzeMenu = "81" AndAlso (sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5) AndAlso (ProductCode(h2) = "RENLAVIO-PPA-A" Or ProductCode(h2) = "RENLAVIO-PPA-B") AndAlso PaPremieTot = 0 Then
                    'Juist voor BB-werknemers alle relevante regeling opgeven met nul loon en nul premie
                    If Leeftijd < 21 Then
                        If ProductCode(h2) = "RENLAVIO-PPA-A" Then IsRelevantProduct = True
                    Else
                        If ProductCode(h2) = "RENLAVIO-PPA-B" Then IsRelevantProduct = True
                    End If
                End If

                If Not IsRelevantProduct Then Continue For

                Fase = 172
                Fout = 0
                Fase = 191
                Dim prodwork = ProductCode(h2)
                ' InStr is 1-based, so Substring(prodStreepje) starts just after the dash.
                ' "RENLAVIO-PPA-A" gives "PPA", and "RENLAVIO-PPA" also gives "PPA".
                Dim prodStreepje = InStr(prodwork, "-", CompareMethod.Binary)
                Dim prodStreepje2 = InStr(prodStreepje + 1, prodwork, "-", CompareMethod.Binary)
                Dim productCodeGoed As String

                If prodStreepje2 > 0 Then
                    productCodeGoed = Mid(prodwork, prodStreepje + 1, prodStreepje2 - prodStreepje - 1)
                Else
                    ' With no dash at all, InStr returns 0 and Substring(0) gives the whole code.
                    productCodeGoed = prodwork.Substring(prodStreepje)
                End If

                Fase = 193
                If EmpNr = "1143" Then Oude = ""
                Fase = 195
                ' Premie comes from column 1 (the net slip total). Premiegrsl comes from column 2
                ' (highest slip column 10). ProdLoon comes from column 3 (highest slip column 2).
                ' All three are rounded to 2 decimals.
                Premie = AfrondXDec(PA(h2, 1, EmpT, GTV), 2)
                AfrondXDec(PA(h2, 6, EmpT, GTV), 2)
                Premiegrsl = AfrondXDec(PA(h2, 2, EmpT, GTV), 2)
                ProdLoon = AfrondXDec(PA(h2, 3, EmpT, GTV), 2)
                Uren = PA(h2, 4, EmpT, GTV)
                Dagen = PA(h2, 5, EmpT, GTV)

                Fase = 196
                If EmpNr = "1143" Then Oude = ""
                IPVanafDatum = ddPa(h2, 0, EmpT, GTV)
                IPTotDatum = ddPa(h2, 1, EmpT, GTV)

                Fase = 198
                ' Premiegrsl is accumulated into PaProdloonTot and column 3 into PaGrondslagTot.
                ' This matches how the two values are written to productLoon and premiegrondslag
                ' below.
                PaProdloonTot(h2) += Premiegrsl
                PaGrondslagTot(h2) += AfrondXDec(PA(h2, 3, EmpT, GTV), 2)
                PaUrenTot(h2) += Uren

                'start: XmlPensioenVerzekeringVerhouding
                Writer.WriteLine(Tabs(5) + "<pensioenVerzekeringverhouding>")

                Writer.WriteLine(Tabs(6) + "<productkeuze>{0}</productkeuze>", productCodeGoed)

                'Oppassen met de productvariant !!!!!!!
                Fase = 204
                If prodStreepje2 > 0 Then
                    ' The variant is the last two characters, with a leading dash dropped.
                    ' "RENLAVIO-PPA-A" gives "A" and "RENLAVIO-ML-AB" gives "AB".
                    Oude = Strings.Right(prodwork, 2)
                    If Oude.Substring(0, 1) = "-" And Oude.Length >= 2 Then Oude = Oude.Substring(1)
                    Writer.WriteLine(Tabs(6) + "<productvariant>{0}</productvariant>", Oude)
                End If

                Fase = 205
                ' The "A" test reads Oude, which at this point holds the variant from the branch
                ' above.
                If productCodeGoed = "PPA" And Oude = "A" Then
                    ErZijnAspiranten = True
                End If

                'Ingangsdatum
                Fase = 206
                Dim dVoorPvvAanvang As String = ""
                Dim gepasteDatum As String = ""

                ' Start date priority: the slip date for this slot, then the cached
                ' HistDdPvvAanvang, then a computed date. Only the computed date is cached. Each
                ' dd/mm/yyyy value is rearranged into yyyy-mm-dd by position.
                If IsDatum(IPVanafDatum) Then
                    dVoorPvvAanvang = Strings.Right(IPVanafDatum, 4) + "-" + Mid(IPVanafDatum, 4, 2) + "-" + Strings.Left(IPVanafDatum, 2)           '2010-01-01
                ElseIf IsDate(HistDdPvvAanvang(h2, EN)) Then
                    dVoorPvvAanvang = HistDdPvvAanvang(h2, EN)
                Else
                    gepasteDatum = DatumVanIngangLeeftijd(GTV)
                    If gepasteDatum = "" Then
                        ' Without an age-based date, the start is the later of LaTV(0, 0) and
                        ' Emp(14).
                        dVoorPvvAanvang = LaTV(0, 0)
                        If CDatum(Emp(14), "00/00/0000") > CDatum(dVoorPvvAanvang, "00/00/0000") Then dVoorPvvAanvang = Emp(14)      'Emp(14) = datum in dienst in digitale lonen
                    Else
                        dVoorPvvAanvang = gepasteDatum
                        ' Characters 7 to 10 of dd/mm/yyyy are the year. Only a hire date in
                        ' ditJaar can override an earlier age-based date.
                        If Emp(14).Substring(6, 4) = ditJaar.ToString Then
                            If CDatum(gepasteDatum, "00/00/0000") < CDatum(Emp(14), "00/00/0000") Then
                                dVoorPvvAanvang = Emp(14)
                            End If
                        End If
                    End If
                    dVoorPvvAanvang = Strings.Right(dVoorPvvAanvang, 4) + "-" + Mid(dVoorPvvAanvang, 4, 2) + "-" + Strings.Left(dVoorPvvAanvang, 2)           '2010-01-01
                    HistDdPvvAanvang(h2, EN) = dVoorPvvAanvang ' datum omgekeerd opschrijven
                End If


                Writer.WriteLine(Tabs(6) + "<datumAanvang>{0}</datumAanvang>", dVoorPvvAanvang)

                Fase = 2066    'datumEinde
                ' The end date is the earliest of IPDatumEinde, the slot's slip end date and SL(1,
                ' 3). Oude is reused here as scratch.
                Oude = IPDatumEinde

                'De laagste van de einddatum van de aangifte en de pensioenfondsdatum ddPa(h2, 1, EmpT, GTV)
                If IsDatum(IPTotDatum) AndAlso CDatum(IPTotDatum, "00/00/0000") < CDatum(Oude, "00/00/0000") Then Oude = IPTotDatum

                Fase = 2067     'Einddatum einde tijdvak als einde is op of voor de peildatum IKV
                If IsDatum(SL(1, 3)) AndAlso CDatum(SL(1, 3), "00/00/0000") < CDatum(Oude, "00/00/0000") Then Oude = SL(1, 3).Replace("/", "-")
                ' Replacing "/" by "-" keeps every character position, so the Right, Mid and Left
                ' rearrangement below still works.
                IPTotDatum = Oude.Replace("/", "-")

                Fase = 2068    'datumEinde      2015-01-01
                ' datumEinde is written only when the slip gave this slot an end date, even though
                ' the value itself may come from the other two sources.
                If ddPa(h2, 1, EmpT, GTV).Trim <> "" Then
                    Dim gepDat As String = Strings.Right(IPTotDatum, 4) + "-" + Mid(IPTotDatum, 4, 2) + "-" + Strings.Left(IPTotDatum, 2)           '2010-01-01
                    Writer.WriteLine(Tabs(6) + "<datumEinde>{0}</datumEinde>", gepDat)
                End If

                'AANGS
                Writer.WriteLine(Tabs(6) + "<pensioenVerzekeringPeriode>")

                Fase = 2071
                Dim dDDaanvang As String = Strings.Right(IPDatumAanvang, 4) + "-" + Mid(IPDatumAanvang, 4, 2) + "-" + Strings.Left(IPDatumAanvang, 2)           '2010-01-01
                Dim ddd As Date = CDatum(dDDaanvang, "00/00/0000")
                Dim nieuwjaarsdag As Date = CDatum("01/01/" + ditJaar.ToString, "00/00/0000")
                ' A period start from 2 to 9 January is moved to 1 January when the period code
                ' exceeds 40. Convert.ToSByte throws for non-numeric codes or values above 127,
                ' which ends the loop through the Catch.
                If ddd <> nieuwjaarsdag And ddd.Month = 1 And ddd.Day < 10 And Convert.ToSByte(TijdvakcodeDezeAangifte) > 40 Then
                    dDDaanvang = ditJaar.ToString & "-01-01"
                End If
                Writer.WriteLine(Tabs(7) + "<datumAanvang>{0}</datumAanvang>", dDDaanvang)
                ' productLoon is filled from Premiegrsl and premiegrondslag from ProdLoon, as
                ' totalled above.
                Writer.WriteLine(Tabs(7) + "<productLoon>{0}</productLoon>", Mooigetal(Premiegrsl))

                Writer.WriteLine(Tabs(7) + "<premiegrondslag>{0}</premiegrondslag>", Mooigetal(ProdLoon))
                Writer.WriteLine(Tabs(7) + "<premie>{0}</premie>", Mooigetal(Premie))

                ' Hours and days are left out for keuzeMenu "81". Days are also left out for
                ' SectorID "018", and they are written as a whole number.
                If instellingen.keuzeMenu <> "81" Then
                    'bij BB-werknemers zijn uren en dagen niet verplicht
                    Writer.WriteLine(Tabs(7) + "<uren>{0}</uren>", Mooigetal(Uren))
                    If SectorID <> "018" Then Writer.WriteLine(Tabs(7) + "<dagen>{0}</dagen>", DoubleToDecs(Dagen, 0))
                End If

                'Einde aangs
                Writer.WriteLine(Tabs(6) + "</pensioenVerzekeringPeriode>")
                'einde: pensioenverzekeringverhouding
                Writer.WriteLine(Tabs(5) + "</pensioenVerzekeringverhouding>")
                'end: XmlPensioenVerzekeringVerhouding

            Next

        Catch ex As Exception
            ' An exception ends the whole product loop, so blocks not yet written for this
            ' employee are skipped. Fase still holds the last step reached.
            ErModule = "APGolp - Frm5Log3 - Sub RenlavioPensVerzVerhouding"
            ErPres()
        End Try

    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Shared state is cleared before the selection form is shown and this form closes.
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns a three-letter verbijzondering code, defaulting to "WNE". ErIsIetsAanTeLeveren
    ''' chooses between the configured code and the slip data.
    ''' </summary>
    Function VerbiInkVerh(ByVal ErIsIetsAanTeLeveren As Boolean) As String
        ' Set before the Try, so "WNE" is also returned when an exception is caught.
        VerbiInkVerh = "WNE"
        Try
            Dim VerbijzonderingCode As String
            Fase = 715
            VerbijzonderingCode = ""
            VerbijzonderingCode = "WNE"
            Fase = 716
            ' This rewrites the shared olpInformatie value. "VAD" is therefore turned into "NVT"
            ' for later callers too, unless the CAO code is 0002 or 0003.
            If olpInformatie.caoCode <> "0002" And olpInformatie.caoCode <> "0003" AndAlso olpInformatie.verbijzonderingIkvCode = "VAD" Then olpInformatie.verbijzonderingIkvCode = "NVT"

            Fase = 717

            Dim einde As Boolean = False

            If Not ErIsIetsAanTeLeveren Then
                ' Any three-character configured code other than NVT or VKW is used as is.
                If olpInformatie.verbijzonderingIkvCode.Length = 3 And olpInformatie.verbijzonderingIkvCode.ToUpper <> "NVT" And olpInformatie.verbijzonderingIkvCode.ToUpper <> "VKW" Then VerbijzonderingCode = olpInformatie.verbijzonderingIkvCode : einde = True
            Else
                ' The AndAlso guards the Nothing case before Length is read. A slip value such as
                ' "vad" is returned as "VAD".
                If SL(10, 10) <> Nothing AndAlso (SL(10, 10).Length = 3 And SL(10, 10).ToUpper <> "NVT" And SL(10, 10).ToUpper <> "VKW") Then VerbijzonderingCode = SL(10, 10).ToUpper : einde = True
                ' The SL(11, 7) values 3 and 4 or 5 are mutually exclusive, so at most one of DGA
                ' and OPK applies, and only when no slip code was taken.
                If Not einde AndAlso Val(SL(11, 7)) = 3 Then VerbijzonderingCode = "DGA"
                'hieronder conform aanpassing december 2016
                If Not einde AndAlso (Val(SL(11, 7)) = 4 Or Val(SL(11, 7)) = 5) Then VerbijzonderingCode = "OPK"
            End If
            Fase = 7166
            VerbiInkVerh = VerbijzonderingCode


        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Function VerbiInkVerh"
            ErPres()
        End Try
    End Function
    ''' <summary>
    ''' Builds a yyyy-mm-ddThh:mm:ss timestamp from the current clock, or returns "" on failure.
    ''' </summary>
    Function DatumTijdVoorXml() As String
        DatumTijdVoorXml = ""

        Try
            Dim Yr, Mo, Da, Ho, Mi, Se As String
            Yr = Year(Now).ToString + "-"
            ' Adding 100 forces three digits so Right(…, 2) keeps a leading zero. Month 3 becomes
            ' "103" and then "03".
            Mo = IntegerToString(Month(Now) + 100)
            Da = IntegerToString(Now.Day + 100)
            Fase = 9
            Ho = IntegerToString(TimeOfDay.Hour + 100)
            Mi = IntegerToString(TimeOfDay.Minute + 100)
            Se = IntegerToString(TimeOfDay.Second + 100)
            DatumTijdVoorXml = Yr + Strings.Right(Mo, 2) + "-" + Strings.Right(Da, 2) + "T" + Strings.Right(Ho, 2) + ":" + Strings.Right(Mi, 2) + ":" + Strings.Right(Se, 2)
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub DatumTijdInXml"
            ErPres()
        End Try

    End Function
    ''' <summary>
    ''' Returns the employee's start date for the given employee and period as yyyy-mm-dd, or "" on
    ''' failure.
    ''' </summary>
    Function DatumAanvangInkVerhoudingEmp(ByVal daEN As Integer, daGTV As Integer) As String

        DatumAanvangInkVerhoudingEmp = ""

        Try
            'hier wordt DatumAanvangInkVerhoudingEmp aangemaakt voor een emp
            If Not IsDatum(Did(daEN, daGTV)) Then
                Did(daEN, daGTV) = Emp(14) 'Emp(14) = datum in dienst in digitale lonen
            End If

            DatumAanvangInkVerhoudingEmp = Strings.Right(Did(daEN, daGTV), 4) + "-" + Mid(Did(daEN, daGTV), 4, 2) + "-" + Strings.Left(Did(daEN, daGTV), 2)           '2010-01-01
        Catch es As Exception
            ErModule = "APGolp - FrmLog3 - DatumAanvangInkVerhoudingEmp"
            ErPres()
        End Try

    End Function

End Class
