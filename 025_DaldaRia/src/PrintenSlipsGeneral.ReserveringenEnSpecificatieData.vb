' Turns the payslip calculation arrays into printable rows and report objects. Reservation and
' time-for-time balances are read for rows 1 to 9 of ResStam, matched against SL rows from 20
' onward by the code 950 plus the row number, and written to the ResM and tvtM matrices, whose
' counters ResMT and tvtMT set how far the later mapping loops go.
' GetSalarisDataToSalarisSpecificatie then copies PR, ResM and tvtM into lists on an
' objSalarisSpecificatie and appends it to the caller's list, so matrix rows only appear if the
' fillers ran first. Every method resets Fase and ErBnaam on entry and, on any exception, sets
' ErModule to its own name and calls ErPres.
Imports SelnoDor

Partial Module PrintenSlipsGeneral


    ''' <summary>
    ''' Writes one deduction row into PR only when Val(SL(19, 3)) is positive. The counter is ByRef
    ''' and moves on by 2, so the caller's next row follows it. For example, with printTeller 10 the
    ''' row goes to 12 and row 11 is left as it was. Columns 2 and 3 both get the amount and columns
    ''' 4 to 6 are cleared.
    ''' </summary>
    Private Sub GartenixVrijstellingForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            If Val(SL(19, 3)) > 0 Then
                ' Text shorter than five characters does not match and gets the 30% deduction
                ' line.
                If Left(SL(19, 5), 5) = "Prost" Then
                    printTeller += 2
                    PR(printTeller, 1) = "Vrijstelling 20%"
                    If Engels Then PR(printTeller, 1) = "Deduction 20%"
                Else
                    printTeller += 2
                    PR(printTeller, 1) = "Vrijstelling 30%"
                    If Engels Then PR(printTeller, 1) = "Deduction 30%"
                End If
                ' The comma is swapped for a period because Val only reads a period as the decimal
                ' separator, so "12,50" gives 12.5 instead of 12.
                PR(printTeller, 2) = FormatNumber(Val(SL(19, 3).Replace(",", ".")), 2)
                PR(printTeller, 3) = FormatNumber(Val(SL(19, 3).Replace(",", ".")), 2)
                PR(printTeller, 4) = ""
                PR(printTeller, 5) = ""
                PR(printTeller, 6) = ""
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GartenixVrijstellingForReport" : ErPres()
        End Try
    End Sub
    Private Sub ReserveringPerStukNaarPrintmatrix()
        Try
            Fase = 0 : ErBnaam = ""
            ' ResMT is not reset here, so new rows are appended after whatever count it holds on
            ' entry.
            For I = 1 To 9
                If ResStam(I, 1) = "J" Then
                    ' Both leading characters of Emp(110 + I) must be "J" and ResStam(I, 9) must
                    ' be under 16. TvtGegevensForReport takes the rows where that value is above
                    ' 15, so each row goes to at most one of the two matrices.
                    If ResStam(I, 5) = "J" And Mid(Emp(110 + I), 1, 1) = "J" And Mid(Emp(110 + I), 2, 1) = "J" AndAlso Val(ResStam(I, 9)) < 16 Then
                        ' Oude is used as a found flag ("nee"/"ja") that decides which fallback
                        ' passes below still run.
                        Oude = "nee"
                        For J = 20 To SlLaatste
                            If Val(SL(J, 1)) = 950 + I Then
                                ResMT += 1
                                ResM(1, ResMT) = ResStam(I, 2)
                                ResM(2, ResMT) = FormatNumber(Val(SL(J, 2).Replace(",", ".")), 2)
                                ResM(3, ResMT) = FormatNumber(Val(SL(J, 4).Replace(",", ".")), 2)
                                ResM(4, ResMT) = FormatNumber(Val(SL(J, 3).Replace(",", ".")), 2)
                                ResM(5, ResMT) = FormatNumber(ResC(I), 2)
                                Oude = "ja"
                            End If
                        Next J
                        If Oude = "nee" Then
                            For J = 20 To SlLaatste
                                If SL(J, 5).Length > 2 Then
                                    ' Padding by 13 spaces keeps Substring(10, 3) in range for any
                                    ' length. For a 5-character value the padded string is 18
                                    ' long, and characters 10 to 12 are spaces, so Val gives 0 and
                                    ' nothing matches. Only text of at least 11 characters can
                                    ' carry the code in positions 11 to 13.
                                    If Val(SL(J, 5).PadRight(SL(J, 5).Length + 13, " ").Substring(10, 3)) = 950 + I Then
                                        ResMT += 1
                                        ResM(1, ResMT) = ResStam(I, 2)
                                        ResM(2, ResMT) = FormatNumber(Val(SL(J, 2).Replace(",", ".")), 2)
                                        ResM(3, ResMT) = FormatNumber(Val(SL(J, 4).Replace(",", ".")), 2)
                                        ' The last character of SL(J, 5) is used as a ResStam row
                                        ' index. For cause 11 the grondslag column is replaced by
                                        ' column 2 minus column 3. For example, "100,00" and
                                        ' "40,00" give 60,00. Column 4 then shows column 3, while
                                        ' every other cause shows 0,00.
                                        If Val(ResStam(ConvertToInt32(SL(J, 5).Substring(SL(J, 5).Length - 1)), 9)) = 11 Then     'bij uitzend-vgl oproepkracht gebruikelijke arbeidsduur gebruiken 13 
                                            '                     veranderoorzaak 11 = Uitzendvergelijking oproepkr.
                                            Getal = (Val(SL(J, 3).Replace(",", ".")) - Val(SL(J, 2).Replace(",", "."))) * -1
                                            ResM(2, ResMT) = FormatNumber(Getal, 2)

                                            ResM(4, ResMT) = FormatNumber(Val(SL(J, 3).Replace(",", ".")), 2)
                                        Else
                                            ResM(4, ResMT) = FormatNumber(0, 2)
                                        End If

                                        ResM(5, ResMT) = FormatNumber(ResC(I), 2)
                                        Oude = "ja"
                                    End If
                                End If
                            Next J
                        End If
                        ' No SL row matched this row, so only a balance line is written: ResC(I)
                        ' plus Val of the third column of the last SL row.
                        If Oude = "nee" Then
                            ' For this description a line appears only when ResC(I) is positive.
                            ' Every other description always gets a line.
                            If ResStam(I, 2).Trim = "Lening/loonbeslag" Then
                                If ResC(I) > 0 Then
                                    ResMT += 1
                                    ResM(1, ResMT) = ResStam(I, 2)
                                    ResM(2, ResMT) = ""
                                    ResM(3, ResMT) = ""
                                    ResM(4, ResMT) = ""
                                    ResM(5, ResMT) = FormatNumber(ResC(I) + Val(SL(SlLaatste, 3)), 2)
                                End If
                            Else
                                ResMT += 1
                                ResM(1, ResMT) = ResStam(I, 2)
                                ResM(2, ResMT) = ""
                                ResM(3, ResMT) = ""
                                ResM(4, ResMT) = ""
                                ResM(5, ResMT) = FormatNumber(ResC(I) + Val(SL(SlLaatste, 3)), 2)
                            End If
                        End If
                    End If
                End If
            Next I
            ' For sector "035" the IKB rows are folded into one total line.
            If SectorID = "035" Then
                Dim aantalRegelsIKB As Integer = 0
                For J = 1 To 9
                    ' Ends as the highest ResStam row flagged "J" in column 30, not a count of
                    ' flagged rows. Rows 2 and 4 flagged gives 4, and 3 after the decrement below.
                    If ResStam(J, 30) = "J" Then aantalRegelsIKB = J
                Next
                aantalRegelsIKB -= 1
                ' Needs at least two rows to sum, and no more than ResM holds, so the loop below
                ' stays within filled rows.
                If aantalRegelsIKB > 1 And aantalRegelsIKB <= ResMT Then
                    'sommeren de IKB reserveringen en reken ze op als 1 regel.
                    Dim IKBBetrag As Double = 0
                    Dim BeBetalenIKB As Double = 0
                    ' Sums the first aantalRegelsIKB rows of ResM by position. These are not
                    ' necessarily the ResStam rows that were flagged.
                    For J = 1 To aantalRegelsIKB
                        IKBBetrag += Val(ResM(4, J).Replace(",", "."))
                        BeBetalenIKB += Val(ResM(5, J).Replace(",", "."))
                    Next J

                    Getal = BeBetalenIKB

                    ' Resetting the counter to 1 leaves only the total row for later loops. Rows
                    ' after the summed ones are no longer counted either.
                    ResMT = 1
                    ResM(1, ResMT) = "Totaal IKB"
                    ResM(2, ResMT) = ""
                    ResM(3, ResMT) = ""
                    ResM(4, ResMT) = FormatNumber(IKBBetrag, 2)
                    ResM(5, ResMT) = FormatNumber(BeBetalenIKB, 2)
                End If
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - ReserveringPerStukNaarPrintmatrix" : ErPres()
        End Try
    End Sub

    Private Sub TvtGegevensForReport()
        Try
            Fase = 0 : ErBnaam = ""
            ' Nothing is added unless snipAtvTvt is set. tvtMT is not reset here, so rows append
            ' to the current count.
            If snipAtvTvt Then
                For I = 1 To 9
                    If ResStam(I, 1) = "J" And ResStam(I, 5) = "J" And Mid(Emp(110 + I), 2, 1) = "J" Then
                        If Val(ResStam(I, 9)) > 15 Then
                            Oude = "nee"
                            For J = 20 To SlLaatste
                                If Val(SL(J, 1)) = 950 + I Then
                                    tvtMT += 1 : tvtM(tvtMT, 1) = ResStam(I, 2)
                                    ' Begin is ResC minus columns 2 and 3 plus column 4, so begin
                                    ' + bij - af equals the closing ResC. For example, ResC 40,
                                    ' columns 8, 2 and 5 give begin 35, bij 10, af 5 and closing
                                    ' 40.
                                    Getal = ResC(I) - Val(SL(J, 2).Replace(",", ".")) - Val(SL(J, 3).Replace(",", ".")) + Val(SL(J, 4).Replace(",", "."))
                                    tvtM(tvtMT, 2) = FormatNumber(Getal, 2)
                                    Getal = Val(SL(J, 2).Replace(",", ".")) + Val(SL(J, 3).Replace(",", "."))
                                    tvtM(tvtMT, 3) = FormatNumber(Getal, 2)
                                    tvtM(tvtMT, 4) = FormatNumber(Val(SL(J, 4).Replace(",", ".")), 2)
                                    tvtM(tvtMT, 5) = FormatNumber(ResC(I), 2)
                                    Oude = "ja"
                                End If
                            Next J
                            If Oude = "nee" Then
                                ' Unlike the reservation matrix, a row with no SL match is written
                                ' only when ResC(I) is non-zero.
                                If ResC(I) <> 0 Then
                                    tvtMT += 1
                                    tvtM(tvtMT, 1) = ResStam(I, 2)
                                    tvtM(tvtMT, 2) = ""
                                    tvtM(tvtMT, 3) = ""
                                    tvtM(tvtMT, 4) = ""
                                    tvtM(tvtMT, 5) = FormatNumber(ResC(I) + Val(SL(SlLaatste, 3)), 2)
                                End If
                            End If
                        End If
                    End If
                Next I
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - TvtGegevensForReport" : ErPres()
        End Try
    End Sub
    Public Sub PrintEen(salarisSpecificaties As List(Of objSalarisSpecificatie))
        Try
            Fase = 0 : ErBnaam = ""

            ' The whole list is handed to VoorElkeSlip. An exception from it ends in ErPres under
            ' this method's label.
            VoorElkeSlip(salarisSpecificaties)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintEen" : ErPres()
        End Try
    End Sub

    Private Sub GetZvwCumulatieven(ByRef salarisSpec As objSalarisSpecificatie, ByRef zvwNr As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            zvwNr = 0
            ' Steps through WG slots 52, 82 … 922. The last slot holding "WNSZVWV*" wins, and
            ' zvwNr becomes (I - 20) / 30: slot 50 gives 1 and slot 920 gives 30. The division is
            ' always exact, so the conversion loses nothing.
            For I = 50 To 920 Step 30
                If WG(I + 2) = "WNSZVWV*" Then
                    zvwNr = ConvertToInt32((I - 20) / 30)
                End If
            Next
            If zvwNr > 0 Then
                Dim fldNaam As String
                ' The 13th character of Emp(58) chooses the Dutch header. English output always
                ' uses the fixed header.
                If Emp(58).Substring(12, 1) = "1" Then
                    fldNaam = "PremieVervBel"
                Else
                    fldNaam = "Zvw-premie"
                End If

                salarisSpec.zvwCumHeader = If(Engels, "Health Ins Contr", fldNaam)

                ' The cumulative is Cum(32) plus the Emp entry at 130 + zvwNr, so zvwNr 3 reads
                ' Emp(133).
                salarisSpec.zvwCum = FormatNumber(Cum(32) + Val(Emp(130 + zvwNr)), 2)

                ' The cumulative block gets one more line only when a Zvw slot was found.
                salarisSpec.CumulatievenAantalRegels += 1
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GetZvwCumulatieven" : ErPres()
        End Try
    End Sub
    Private Sub GetSubsidieData(ByRef salarisSpecificatie As objSalarisSpecificatie)
        Try
            Fase = 0 : ErBnaam = ""
            ' Each of the three SL cells is checked on its own. Every non-zero value adds one
            ' named entry, and any one of them turns on the claim line.
            If Not Val(SL(14, 1)) = 0 Then
                Dim subsidieMttGeg = New objSubsidieGegevens With {
                        .naam = "Kort Handicap",
                        .subsidie = FormatNumber(SL(14, 1), 2)
                        }
                salarisSpecificatie.subsidieGegevens.Add(subsidieMttGeg)
                salarisSpecificatie.printClaimRegel = True
            End If
            If Not Val(SL(17, 2)) = 0 Then
                Dim subsidieMttGeg = New objSubsidieGegevens With {
                        .naam = "Kort 50+Uitk",
                        .subsidie = FormatNumber(SL(17, 2), 2)
                        }
                salarisSpecificatie.subsidieGegevens.Add(subsidieMttGeg)
                salarisSpecificatie.printClaimRegel = True

            End If
            If Not Val(SL(12, 5)) = 0 Then
                Dim subsidieMttGeg = New objSubsidieGegevens With {
                        .naam = "Kort Jongere",
                        .subsidie = FormatNumber(SL(12, 5), 2)
                        }
                salarisSpecificatie.subsidieGegevens.Add(subsidieMttGeg)
                salarisSpecificatie.printClaimRegel = True
            End If


        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GetSubsidieData" : ErPres()
        End Try
    End Sub
    Private Sub GetSalarisDataToSalarisSpecificatie(ByRef salarisSpecificaties As List(Of objSalarisSpecificatie),
                                                    ByRef salarisSpecificatie As objSalarisSpecificatie)
        Try
            Fase = 0 : ErBnaam = ""
            'omdat het eerste deel van de slipgegevens hangt van het lkc ( 1 t/m 9)
            For I = 1 To Regels - 1
                Dim slipGegeven = New objSlipGegevens With {
                    .omschrijving = PR(I, 1) & " ",
                    .heffingsLoon = FormatNumber(PR(I, 3), 2),
                    .grondslag = If(PR(I, 4) = "0,00", "", FormatNumber(PR(I, 4), 2)),
                    .percentageOfAantal = FormatNumber(PR(I, 5), 4, False, False, True, 2),
                    .brutoNetto = FormatNumber(PR(I, 6), 2)
                }
                ' A "1" in the seventh PR column marks the line to print in bold.
                If PR(I, 7) = "1" Then
                    slipGegeven.printVet = True
                End If
                salarisSpecificatie.slipGegevens.Add(slipGegeven)
            Next
            For I = 1 To ResMT
                Dim slipGegeven = New objReserveringenGegevens With {
                    .omschrijving = ResM(1, I),
                    .grondSlag = FormatNumber(ResM(2, I), 2),
                    .percentageOfBe = FormatNumber(ResM(3, I), 2),
                    .opbouw = FormatNumber(ResM(4, I), 2),
                    .cumulatieven = FormatNumber(ResM(5, I), 2)
                }
                salarisSpecificatie.reserveringenGegevens.Add(slipGegeven)
            Next
            For I = 1 To tvtMT
                Dim slipGegeven = New objSnipperUrenGegevens With {
                    .omschrijving = tvtM(I, 1),
                    .begin = FormatNumber(tvtM(I, 2), 2),
                    .bij = FormatNumber(tvtM(I, 3), 2),
                    .af = FormatNumber(tvtM(I, 4), 2),
                    .cumulatieven = FormatNumber(tvtM(I, 5), 2)
                }
                salarisSpecificatie.snipperUrenGegevens.Add(slipGegeven)

            Next
            ' The specification is appended to the caller's list only after all three sections are
            ' filled. An exception before this point leaves it out of the list.
            salarisSpecificaties.Add(salarisSpecificatie)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GetSalarisDataToSalarisSpecificatie" : ErPres()
        End Try
    End Sub
    Private Sub GetKostPrijsDataToSalarisSpecificatie(ByRef salarisSpecificaties As List(Of objSalarisSpecificatie),
                                                    ByRef salarisSpecificatie As objSalarisSpecificatie)
        Try
            Fase = 0 : ErBnaam = ""
            'Gevoelige lijst vullen van de kostPrijs anders geen StrCom !
            Oude = Concept(12, 0)
            ' Blanks out unset cells in columns 1 to 4 for every concept row before they are
            ' formatted.
            For I = 1 To ConceptLineNumber
                For J = 1 To 4
                    If Concept(I, J) = Nothing Then Concept(I, J) = ""
                Next J
            Next I

            For I = 1 To ConceptLineNumber
                ' Fase and ErBnaam are updated before each step, so when an exception reaches the
                ' catch they still hold the row and the value being processed.
                Fase = I
                Dim kostPrijsGegevens = New objKostPrijsGegevens()
                Oude = Concept(I, 0)
                ' In Visual Basic, comparing a String to Nothing with = is true for an empty
                ' string as well as for null. So rows with no label and an all-digit description
                ' are skipped.
                If Concept(I, 0) = Nothing And CheckAlleenCijfers(Concept(I, 1)) Then
                    Fase = 1112
                Else
                    ErBnaam = Concept(I, 0)
                    Fase = 105
                    ErBnaam = Concept(I, 0)
                    kostPrijsGegevens.label = Concept(I, 0)
                    Fase = 106
                    ErBnaam = I.ToString & " - " & Concept(I, 1)
                    kostPrijsGegevens.kpomschr = Concept(I, 1).Trim
                    Fase = 107
                    ErBnaam = Concept(I, 2)
                    kostPrijsGegevens.grondSlag = FormatNumber(Concept(I, 2), 2)
                    Fase = 108
                    ErBnaam = Concept(I, 3)
                    kostPrijsGegevens.bedrag = FormatNumber(Concept(I, 3), 2)
                    Fase = 109
                    ErBnaam = Concept(I, 4)
                    ' The percentage or count column keeps four decimals, while grondslag and
                    ' amount use two.
                    kostPrijsGegevens.percentageAantal = FormatNumber(Concept(I, 4), 4)
                    Fase = 111
                    salarisSpecificatie.kostPrijsGegevens.Add(kostPrijsGegevens)
                    Fase = 114
                End If
            Next I

            ' This appends the same specification object it was given. What the list holds
            ' therefore depends on the caller passing in a fresh one.
            salarisSpecificaties.Add(salarisSpecificatie)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - GetKostPrijsDataToSalarisSpecificatie" : ErPres()
        End Try
    End Sub
End Module
