' Builds one payslip specification for the current employee and employer from module-level arrays,
' then hands it on for reporting. VoorElkeSlip resets the running totals and reads bookings in
' order, updating cumulatives after each one, until it reaches the requested slip. It then creates
' an objSalarisSpecificatie and fills its header data through GetBasisGegevensForReport, which
' first calls SetWerkNemerNaamGegevens for the name fields. Characters of WG(40) act as switches
' that decide which optional rows appear. Each optional row raises basisGegevensAantalRegels or
' CumulatievenAantalRegels, so the counts match the rows that were filled.
Imports LogiSalDataClasses
Imports SelnoDor.GeneralFunctions

Partial Module PrintenSlipsGeneral
    Private Sub GetBasisGegevensForReport(ByRef salarisSpecificatie As objSalarisSpecificatie)
        Dim i As Integer
        Dim aantalCumulatieven As Integer
        Try
            ' Fase is a progress marker set before steps. Each catch block writes its method name
            ' to ErModule before calling ErPres.
            Fase = 999
            ErBnaam = ""
            salarisSpecificatie.werkGeversNaam = WG(1)
            salarisSpecificatie.werkGeverAdres = (WG(2) & " " & WG(3)).Trim
            salarisSpecificatie.werkGeverNummer = WgNr
            ' When the field equals the literal "0000 AA", only the next field is used, so that
            ' text never reaches the slip. The employee address below follows the same rule.
            If WG(4).Trim = "0000 AA" Then
                salarisSpecificatie.werkGeverPlaats = WG(5)
            Else
                salarisSpecificatie.werkGeverPlaats = WG(4) & " " & WG(5)
            End If
            salarisSpecificatie.werkNemerNummer = EmpNr
            SetWerkNemerNaamGegevens(salarisSpecificatie)

            ' In the demo build the real street address is replaced by a fixed text, but the city
            ' and email lines still come from Emp.
            If DemoVersie = True Then
                salarisSpecificatie.werkNemerAdres = "Demonstratiestraat 999"
            Else
                salarisSpecificatie.werkNemerAdres = Emp(3) & " " & Emp(4)
            End If
            If Emp(5).Trim = "0000 AA" Then
                salarisSpecificatie.werkNemerPlaats = Emp(6)
            Else
                salarisSpecificatie.werkNemerPlaats = Emp(5) & " " & Emp(6)
                ' No extra line is added when Emp(7) is Nothing or starts with NL, in any case.
                ' Otherwise the text after the first five characters goes on a new line. A value
                ' of five characters or fewer gives an empty second line.
                If Emp(7) = Nothing OrElse Emp(7).PadRight(2).Substring(0, 2).ToUpper = "NL" Then
                Else
                    salarisSpecificatie.werkNemerPlaats &= Environment.NewLine & Emp(7).PadRight(5).Substring(5)
                End If
            End If

            salarisSpecificatie.werkNemerEmail = Emp(26).Trim

            salarisSpecificatie.loonNummerHeader = If(Engels, "Employee Code", "Loonnummer")
            ' Concatenated without separators apart from "wn", so WgNr "12" and EmpNr "7" give
            ' "12wn7".
            salarisSpecificatie.loonNummer = WgNr & "wn" & EmpNr
            salarisSpecificatie.periodeDatumHeader = If(Engels, "Date", "Periodedatum")
            salarisSpecificatie.periodeDatum = SL(1, 3)
            salarisSpecificatie.periodeHeader = If(Engels, "Period", "Periode")
            salarisSpecificatie.periodeNummer = SL(1, 2)
            salarisSpecificatie.SlipSerial = SL(1, 9)
            salarisSpecificatie.periodeNummerDatum = MaakPeriodeString()

            salarisSpecificatie.ContractAwfHeader = If(Engels, "Contract", "Contract")
            ' Replace is case-sensitive, so "Bepaalde tijd" does not match inside "Onbepaalde
            ' tijd". Each phrase is translated by its own call.
            salarisSpecificatie.ContractAwf = If(Engels, SL(5, 13).Replace("Bepaalde tijd", "Fixed time").Replace("Onbepaalde tijd", "Indefinite").Replace("Schr", "Signed").Replace("Niet", "Not").Replace("Oproep", "CallIn"), SL(5, 13))

            salarisSpecificatie.basisGegevensAantalRegels += 1
            salarisSpecificatie.VolgnrEss = SL(1, 9)

            salarisSpecificatie.aantalLoonDagenHeader = If(Engels, "Days", "Aantal loondagen")
            salarisSpecificatie.aantalLoonDagen = FormatNumber(SL(3, 3), 2, False, False, False, 0)
            ' The row count is fixed at 4 here, and each optional row below adds one.
            salarisSpecificatie.basisGegevensAantalRegels = 4

            ' Each WG(40) check reads one zero-based character. Only "1" switches the row on.
            If WG(40).Substring(0, 1) = "1" Then
                salarisSpecificatie.aantalZiekteDagenHeader = If(Engels, "Sickness days", "Aantal ziektedagen")
                salarisSpecificatie.aantalZiekteDagen = FormatNumber(SL(3, 4), 2, False, False, False, 0)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            If WG(40).Substring(43, 1) = "1" Then
                salarisSpecificatie.aantalUrenHeader = If(Engels, "Hours", "Aantal verloonde uren")
                salarisSpecificatie.aantalUren = FormatNumber(SL(5, 4), 2, False, False, False, 0)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            If WG(40).Substring(8, 1) = "1" Then
                salarisSpecificatie.arbeidsduurHeader = If(Engels, "Working hours/week", "Contracturen/week")
                salarisSpecificatie.arbeidsduur = FormatNumber(SL(4, 2), 2, False, False, False, 0)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            ' The flag string is passed through AddCharToString with length 18 before character 17
            ' is read.
            If AddCharToString(WG(40), " ", 18).Substring(17, 1) = "1" Then
                salarisSpecificatie.partTimeFactorHeader = If(Engels, "Parttime factor", "Parttimefactor")
                ' The stored factor is scaled to a percentage, so 0.8 is shown as 80.00.
                salarisSpecificatie.partTimeFactor = FormatNumber(ConvertToDouble(SL(15, 3)) * 100, 2, False, False, False, 0)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            salarisSpecificatie.tabelLhKortingHeader = If(Engels, "Tax table/discount", "Tabel/lh-korting")
            salarisSpecificatie.tabelLhKorting = MaakTabelLoonHeffingString()
            salarisSpecificatie.basisGegevensAantalRegels += 1

            salarisSpecificatie.geboorteDatumHeader = If(Engels, "Date of birth", "Geboortedatum")
            ' The Dutch header gets a "differs" marker when the slip's birth date does not match
            ' the employee record. The English header stays the same.
            If SL(18, 2) = Emp(10) Then
            Else
                salarisSpecificatie.geboorteDatumHeader = If(Engels, "Date of birth", "Geboortedatum (wijkt af)")
            End If
            salarisSpecificatie.geboorteDatum = SL(18, 2)
            salarisSpecificatie.basisGegevensAantalRegels += 1

            ' Mid is one-based, so this reads zero-based character 40. It returns an empty string
            ' on a shorter flag string, so in that case the BSN row is shown. BSNess is filled
            ' either way.
            If Mid(WG(40), 41, 1) <> "1" Then
                salarisSpecificatie.BSNHeader = If(Engels, "Social security nr.", "BSN")
                salarisSpecificatie.BSN = Emp(9)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If
            salarisSpecificatie.BSNess = Emp(9)

            If WG(40).Substring(2, 1) = "1" Then
                salarisSpecificatie.beroepHeader = If(Engels, "Profession", "Beroep")
                salarisSpecificatie.beroep = Emp(13)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            If WG(40).Substring(3, 1) = "1" Then
                salarisSpecificatie.afdelingHeader = If(Engels, "Department", "Afdeling")
                ' The department text is looked up in Afd by the integer in SL(1, 5).
                salarisSpecificatie.afdeling = Afd(ConvertToInt32(SL(1, 5)))
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            ' A historical start date takes precedence unless it is empty or the all-zero date.
            ' Either branch adds exactly one row.
            If Emp(44).Length <> 0 And Emp(44) <> "00/00/0000" Then
                salarisSpecificatie.datumInDienstHeader = If(Engels, "Hist. employment", "Hist dd in dienst")
                salarisSpecificatie.datumInDienst = Emp(44)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            Else
                salarisSpecificatie.datumInDienstHeader = If(Engels, "Date employed", "Datum in dienst")
                salarisSpecificatie.datumInDienst = SL(10, 1)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If


            If WG(40).Substring(1, 1) = "1" And IsDatum(Emp(19)) = True Then
                salarisSpecificatie.datumUitDienstHeader = If(Engels, "End employment", "Datum uit dienst")
                salarisSpecificatie.datumUitDienst = Emp(19)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            ' Character 5 selects the pay row: B shows the base salary, U the hourly wage, and X
            ' both in one row. Y shows none. Any other value still adds one row.
            If WG(40).Substring(5, 1) <> "Y" Then
                If WG(40).Substring(5, 1) = "B" Then
                    salarisSpecificatie.basisSalarisHeader = If(Engels, "Base salary", "Basissalaris")
                    salarisSpecificatie.basisSalaris = FormatNumber(SL(4, 5), 2, False, False, False, 0)
                ElseIf WG(40).Substring(5, 1) = "U" Then
                    salarisSpecificatie.basisUurLoonHeader = If(Engels, "Base wage hour", "Basisuurloon")
                    salarisSpecificatie.basisUurLoon = FormatNumber(SL(5, 5), 2, False, False, False, 0)
                ElseIf WG(40).Substring(5, 1) = "X" Then
                    salarisSpecificatie.basisSalarisHeader = If(Engels, "Base salary", "Basissalaris")
                    salarisSpecificatie.basisSalaris = FormatNumber(SL(4, 5), 2, False, False, False, 0)
                    salarisSpecificatie.basisUurLoonHeader = If(Engels, "Base wage hour", "Basisuurloon")
                    salarisSpecificatie.basisUurLoon = FormatNumber(SL(5, 5), 2, False, False, False, 0)
                End If
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            If Val(WG(15)) = 1 Then
                salarisSpecificatie.minimumLoonHeader = If(Engels, "Minimum wage", "Minimumloon")
                salarisSpecificatie.minimumLoon = FormatNumber(SL(3, 1), 2, False, False, False, 0)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            ' The free field appears only when both its label Emp(22) and its value Emp(23) are
            ' non-blank.
            If Emp(22).Trim.Length <> 0 And Emp(23).Trim.Length <> 0 Then
                salarisSpecificatie.vrijVeldHeader = Emp(22)
                salarisSpecificatie.vrijVeld = Emp(23)
                salarisSpecificatie.basisGegevensAantalRegels += 1
            End If

            salarisSpecificatie.heffingsLoonCumHeader = If(Engels, "Tax Wage", "Heffingsloon")
            ' The year-to-date total adds two Emp values to Cum(34).
            salarisSpecificatie.heffingsLoonCum = FormatNumber(Cum(34) + Val(Emp(125)) + Val(Emp(175)), 2, False, False, False, 0)
            salarisSpecificatie.loonHeffingCumHeader = If(Engels, "Tax", "Loonheffing")
            ' Multiplication binds first, so only Val(Emp(102)) is negated. With Cum(37) = 500 and
            ' Emp(102) = "200", the result is 300.
            salarisSpecificatie.loonHeffingCum = FormatNumber(Cum(37) + Val(Emp(102)) * -1, 2, False, False, False, 0)

            ' Tax wage and tax always fill two rows, so the cumulative count restarts at 2.
            salarisSpecificatie.CumulatievenAantalRegels = 2

            If WG(40).Substring(4, 1) = "1" Then
                salarisSpecificatie.arbeidsKortingCumHeader = If(Engels, "Wagediscount", "Arbeidskorting")
                salarisSpecificatie.arbeidsKortingCum = FormatNumber(Cum(36) + Val(Emp(110)), 2, False, False, False, 0)
                salarisSpecificatie.CumulatievenAantalRegels += 1
            End If

            salarisSpecificatie.loonDagenCumHeader = If(Engels, "Days", "Loondagen")
            salarisSpecificatie.loonDagenCum = FormatNumber(Cum(35) + Val(Emp(107)), 2, False, False, False, 0)
            salarisSpecificatie.CumulatievenAantalRegels += 1

            ' Sickness days appear only when their flag is set and the cumulative is non-zero.
            If WG(40).Substring(0, 1) = "1" And Cum(40) <> 0 Then
                salarisSpecificatie.ziekteDagenCumHeader = If(Engels, "Sickness days", "Ziektedagen")
                salarisSpecificatie.ziekteDagenCum = FormatNumber(Cum(40), 2, False, False, False, 0)
                salarisSpecificatie.CumulatievenAantalRegels += 1
            End If

            If salarisSpecificatie.erIsZvwLaag Then
                ' aantalCumulatieven is passed ByRef. Its value, if any, names the one index the
                ' loop below skips. Without this call it stays 0, and no index in 1 to 30 is
                ' skipped.
                GetZvwCumulatieven(salarisSpecificatie, aantalCumulatieven)
            End If

            ' Each non-zero cumulative 1 to 30 becomes a row. Its label is WG(i * 30 + 20), so i =
            ' 1 reads WG(50) and i = 30 reads WG(920). The value is negated: with Cum(1) = -120.5
            ' and Emp(181) = "20", it shows 100.50.
            For i = 1 To 30
                If i <> aantalCumulatieven AndAlso Not Cum(i) = 0 Then
                    Dim l As New objCumulatievenOverig
                    l.header = WG(i * 30 + 20)
                    l.waarde = FormatNumber((Cum(i) + Val(Emp(180 + i))) * -1, 2, False, False, False, 0)
                    salarisSpecificatie.cumulatievenOverig.Add(l)
                    salarisSpecificatie.CumulatievenAantalRegels += 1
                End If
            Next
            If WG(26).Trim.Length > 0 Then
                salarisSpecificatie.boodschapWerkgever = WG(26).Trim
            End If

            If Emp(24).Trim.Length > 0 Then
                salarisSpecificatie.boodschapWerknemer = Emp(24).Trim
            End If

            If Emp(38).Trim.Length > 0 Then
                salarisSpecificatie.PdfWw = Emp(38).Trim
            End If

            ' Appending 35 spaces guarantees that index 34 exists, so a short flag string takes
            ' the Else branch instead of throwing.
            If (WG(40) & Space(35)).Substring(34, 1) = "0" Then
                salarisSpecificatie.EssEmpstatus = 0
            Else
                salarisSpecificatie.EssEmpstatus = sociaalInformatie.Less
            End If

            ' The customer number is fetched only when missing, before it is trimmed into
            ' SelnodorKlantNr.
            If LogiKlantnr = Nothing OrElse LogiKlantnr = "" Then
                BepaalKlantnr()
            End If
            salarisSpecificatie.EmpEmail = Emp(26).Trim
            ' These document fields use placeholders instead of blanks: "---" for names and a
            ' fixed date for dates.
            salarisSpecificatie.EmpFirstName = DashIfEmpty(Emp(30))
            salarisSpecificatie.EmpLastName = DashIfEmpty(Emp(1))
            salarisSpecificatie.EmpBirthDate = DateIfEmpty(Emp(10))

            salarisSpecificatie.BsnNr = Emp(9).Trim

            salarisSpecificatie.EmployerName = DashIfEmpty(WG(1))
            salarisSpecificatie.EmployerLoonhefNr = WG(12)

            salarisSpecificatie.SelnodorKlantNr = LogiKlantnr.Trim

            salarisSpecificatie.DocPeriod = SL(1, 2)
            salarisSpecificatie.EmpEmployedSince = DateIfEmpty(Emp(14))

            salarisSpecificatie.DocDate = DateIfEmpty(SL(1, 3))
            salarisSpecificatie.IsJaaropgave = False
            salarisSpecificatie.SlipSerial = SL(1, 9)
            salarisSpecificatie.SendSlipMethod = GetSlipMethod(WG(44))
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GetBasisGegevensForReport"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Nothing and whitespace-only strings both become "---". Any other text is returned trimmed.
    ''' </summary>
    Private Function DashIfEmpty(str As String) As String
        If If(str, "").Trim.Length = 0 Then
            Return "---"
        Else
            Return str.Trim
        End If
    End Function
    ''' <summary>
    ''' Nothing is treated as empty. Non-empty input is returned trimmed.
    ''' </summary>
    Private Function DateIfEmpty(dateString As String) As String
        dateString = If(dateString, "").Trim
        If dateString.Length = 0 Then
            Return "01/01/1900" '' must be parsable by term app
        Else
            Return dateString
        End If
    End Function
    ''' <summary>
    ''' Rebuilds all totals from the first booking for every slip requested, then appends the result
    ''' through the cost-price or salary path.
    ''' </summary>
    Public Sub VoorElkeSlip(ByRef salarisSpecificaties As List(Of objSalarisSpecificatie))
        Dim t As Integer ' Teller
        Dim BoekingenEinde As Boolean
        Dim erIsZvwLaag As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            ' Only the given leading ranges are cleared: 60 elements of ResM and tvtM, Cum(0) to
            ' Cum(40), and 1005 elements of Concept. Totals from an earlier employee would
            ' otherwise carry over.
            Array.Clear(ResM, 0, 60)
            Array.Clear(tvtM, 0, 60)
            Array.Clear(Cum, 0, 41)
            Array.Clear(Concept, 0, 1005)
            ResMT = 0
            tvtMT = 0
            ConceptLineNumber = 0
            BoeknEind = False
            Call LeesSlipFile(WgNr, EmpNr)
            ' BoeknEind ends the loop on the "LEEG" marker. The local BoekingenEinde records
            ' whether the loop ended without reaching the wanted slip.
            While Not BoeknEind
                t += 1
                Call LeesBoeking(t)
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                    BoekingenEinde = True
                Else
                    BoekingenEinde = False
                    ' The year is taken from the last four characters of the slip date, so
                    ' "15/03/2023" gives 2023. An older slip stops processing with a message.
                    If ConvertToInt32(SL(1, 3).Substring(SL(1, 3).Length - 4)) < ditJaar Then
                        MessageBox.Show("Deze versie van LogiSal kan geen slips van voor " & ditJaar.ToString & " printen.", "LogiSal versie conflict", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        BoekingenEinde = True
                        Exit While
                    End If
                    ' Cumulatives and reservations are updated for every booking up to and
                    ' including the wanted one, so the totals include the slip being printed.
                    Call CumulatievenBijwerken(erIsZvwLaag)
                    Call ReserveringenDoortellen()
                    Call VrijgevallenReserveringen()
                    Call ControleLoonCode143()
                    Fase = 1966
                    ' Booking numbers are compared with WensSlip. On a match the loop exits with
                    ' the current booking still loaded.
                    If SL(1, 4) = WensSlip Then
                        Exit While
                    End If
                End If
            End While
            ' Nothing is built or added when bookings ran out or the year check failed.
            If BoekingenEinde = True Then
                Exit Sub
            End If

            If onderdeelKostPrijs Then
                Call BrutoNettoBijwerken()
                Call KostPrijsGegevensBijwerken()
            Else
                Call Slipmaak()
            End If

            Dim salarisSpecificatie As New objSalarisSpecificatie ''must be filled with demographics anyway so that it can list in dashboard
            ' This must be set before GetBasisGegevensForReport, which reads it to decide on the
            ' Zvw cumulatives.
            salarisSpecificatie.erIsZvwLaag = erIsZvwLaag
            Call GetBasisGegevensForReport(salarisSpecificatie)

            If onderdeelKostPrijs Then
                ' The shared list and the new specification both go to the chosen path. The
                ' remaining calls only change salarisSpecificatie.
                Call GetKostPrijsDataToSalarisSpecificatie(salarisSpecificaties, salarisSpecificatie)
            Else
                Call GetSalarisDataToSalarisSpecificatie(salarisSpecificaties, salarisSpecificatie)
            End If
            Call LevensLoopKortingForReport(salarisSpecificatie)

            Call GetSubsidieData(salarisSpecificatie)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - VoorElkeSlip"
            Call ErPres()
        End Try
    End Sub
    Private Sub SetWerkNemerNaamGegevens(ByRef specificatie As objSalarisSpecificatie)
        '01-2015 derived from PrintenSlips.vb
        Dim NaamGroep(4) As String
        Try
            Dim Aanhef As String
            Dim EmpVoor As String
            Dim EmpAchter As String
            Fase = 0 : ErBnaam = ""
            Fase = 3 ' DM code uit Emp11
            ' The salutation comes from the second character of Emp(11): V or M select it, and any
            ' other code leaves it empty.
            If Emp(11).Substring(1, 1) = "V" Then
                Aanhef = "Mevr."
                If Engels = True Then
                    Aanhef = "Ms."
                End If
            ElseIf Emp(11).Substring(1, 1) = "M" Then
                Aanhef = "Dhr."
                If Engels = True Then
                    Aanhef = "Mr."
                End If
            Else
                Aanhef = ""
            End If

            Fase = 10 ' Naam verwerking in NAAMGROEP
            ' Emp(2) is reassigned in place, so later readers see the value returned by
            ' AddCharToString. The first ten characters are treated as the first name and the rest
            ' as the part stored as tussenvoegsel.
            Emp(2) = AddCharToString(Emp(2), " ", Emp(2).Length + 11)
            EmpVoor = Emp(2).Substring(0, 10).Trim
            EmpAchter = Mid(Emp(2), 11, Len(Emp(2)) - 10).Trim
            Fase = 20
            ' SV(23) chooses the order of the name parts. Format 5 is format 3 in upper case, and
            ' any unlisted value also falls back to format 3.
            Select Case Convert.ToSingle(SV(23))
                Case 1
                    NaamGroep(1) = Emp(1).Trim
                    NaamGroep(2) = EmpVoor
                    NaamGroep(3) = EmpAchter
                    NaamGroep(4) = ""
                Case 2
                    NaamGroep(1) = EmpVoor
                    NaamGroep(2) = EmpAchter
                    NaamGroep(3) = Emp(1).Trim
                    NaamGroep(4) = ""
                Case 3
                    NaamGroep(1) = Aanhef
                    NaamGroep(2) = Emp(1).Trim
                    NaamGroep(3) = EmpVoor
                    NaamGroep(4) = EmpAchter
                Case 4
                    NaamGroep(1) = Aanhef
                    NaamGroep(2) = EmpVoor
                    NaamGroep(3) = EmpAchter
                    NaamGroep(4) = Emp(1).Trim
                Case 5
                    NaamGroep(1) = Aanhef.ToUpper
                    NaamGroep(2) = Emp(1).ToUpper.Trim
                    NaamGroep(3) = EmpVoor.ToUpper
                    NaamGroep(4) = EmpAchter.ToUpper
                Case Else
                    NaamGroep(1) = Aanhef
                    NaamGroep(2) = Emp(1).Trim
                    NaamGroep(3) = EmpVoor
                    NaamGroep(4) = EmpAchter
            End Select

            specificatie.werkNemerAchterNaam = Emp(1).Trim
            specificatie.werkNemerTussenVoegsel = EmpAchter
            specificatie.werkNemerVoorNaam = EmpVoor
            ' Trim only removes outer spaces. An empty middle part, such as EmpAchter in format 2,
            ' leaves a double space inside the name.
            specificatie.werkNemerNaam = (NaamGroep(1) & " " & NaamGroep(2) & " " & NaamGroep(3) & " " & NaamGroep(4)).Trim

            ' BSN is filled only when it is empty or holds the text "nothing". It is skipped when
            ' zero-based flag 40 is "1", although BSNess is still set. GetBasisGegevensForReport
            ' assigns both fields again after this call.
            If specificatie.BSN = "nothing" Then
                specificatie.BSNess = Emp(9)
                If Mid(WG(40), 41, 1) = "1" Then
                Else
                    specificatie.BSN = Emp(9)
                End If
            End If
            If specificatie.BSN = "" Then
                specificatie.BSNess = Emp(9)
                If Mid(WG(40), 41, 1) = "1" Then
                Else
                    specificatie.BSN = Emp(9)
                End If
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - SetWerkNemerNaamGegevens"
            Call ErPres()
        End Try
    End Sub
End Module
