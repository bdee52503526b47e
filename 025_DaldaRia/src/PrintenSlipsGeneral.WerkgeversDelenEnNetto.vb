' Fills the print matrix PR row by row from the slip matrix SL for the payslip report, using the
' lookup tables WG, Emp, LK and ResStam for labels and flags. Every routine receives the row
' counter printTeller ByRef, so rows written by one call are not overwritten by the next. Most
' routines advance the counter before writing, BijzondereVergoedingenForReport writes first and
' then advances, and NettoGegevensForReport and OfficieelNettForReport write into the current row.
' The two employer-part routines share inhNr and the global Getal, so an 8xx line can be merged
' into the row of the 7xx line just before it. Amounts are parsed with Val after turning decimal
' commas into periods and printed with FormatNumber to two decimals.
Imports System.Security.Cryptography
Imports C1.C1Report
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Math
Imports SelnoDor.GeneralFunctions
Partial Module PrintenSlipsGeneral

    ''' <summary>
    ''' Adds one row for a wage-tax slip line and picks its label by the code in SL column 1. Codes
    ''' 401, 402, 410, 411 and 499 get their own label, and any other code keeps "Onbekende post".
    ''' The Engels flag replaces the Dutch text where an English label exists.
    ''' </summary>
    Private Sub LoonheffingsGegevensForReport(ByRef printTeller As Integer, slipTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 21

            ' The counter is advanced before writing, so the caller's current row is left as it
            ' was.
            printTeller += 1
            PR(printTeller, 1) = "Onbekende post"
            If Val(SL(slipTeller, 1)) = 401 Then
                PR(printTeller, 1) = "Bruteringstoeslag"
            End If
            If Val(SL(slipTeller, 1)) = 402 Then
                PR(printTeller, 1) = "Brut.toeslag byz."
            End If
            Fase = 22
            If Val(SL(slipTeller, 1)) = 410 Then
                ' The text "hand" anywhere in column 5 of the slip line selects the manual
                ' wage-tax label instead of the table label.
                If SL(slipTeller, 5).IndexOf("hand") <> -1 Then
                    PR(printTeller, 1) = "Loonheffing handmatig"
                    If Engels = True Then PR(printTeller, 1) = "Income tax by hand"
                Else
                    PR(printTeller, 1) = "Loonheffing tabel"
                    If Engels = True Then PR(printTeller, 1) = "Income tax"
                End If
                ' Arbeidskorting Office Starten
                If WG(40) IsNot Nothing Then
                    ' When the fifth character of WG(40) is "1", the label instead shows the
                    ' amount from SL(5,1), formatted to two decimals.
                    If WG(40).Substring(4, 1) = "1" Then
                        PR(printTeller, 1) = "Loonheffing tabel (Arbeidskorting=" & FormatNumber(Val(SL(5, 1).Replace(",", ".")), 2, False, False, False) & ")"
                        If Engels = True Then PR(printTeller, 1) = "Income tax (Discount = " & FormatNumber(Val(SL(5, 1).Replace(",", ".")), 2, False, False, False) & ")"
                    End If

                End If
            End If
            'Arbeidskorting Office Stoppen
            Fase = 23
            ' This test sits outside the 410 block, so " (voordeelregel)" is appended to whatever
            ' label was chosen for any code. It needs the sixteenth character of WG(40) to be 1
            ' and SL(3,2) to be 10. PadRight(16) keeps Substring(15,1) in range when WG(40) is
            ' shorter.
            If WG(40) IsNot Nothing AndAlso Val(WG(40).PadRight(16).Substring(15, 1)) = 1 AndAlso Val(SL(3, 2)) = 10 Then 'Afwijkend Voordeelregel
                PR(printTeller, 1) = PR(printTeller, 1) & " (voordeelregel)"
            End If

            Fase = 24
            If Val(SL(slipTeller, 1)) = 411 Then
                PR(printTeller, 1) = "Loonheffing bijzonder"
                If Engels = True Then PR(printTeller, 1) = "Income tax extra"
            End If
            Fase = 25
            If Val(SL(slipTeller, 1)) = 499 Then
                PR(printTeller, 1) = "Afrondingsverschil"
            End If
            ' Val reads only a period as a decimal point, so commas are replaced first. For
            ' example, "12,50" becomes 12.5, whereas Val("12,50") would give 12.
            If Val(SL(slipTeller, 2).Replace(",", ".")) <> 0 Then
                PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False)
            End If
            Fase = 26
            If Val(SL(slipTeller, 4)) <> 0 Then
                PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 2, False, False, False)
            End If
            ' Column 6 is always filled from SL column 3, even when that amount is zero.
            PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
            Fase = 27
            ' For codes 401 and 402, the column 3 amount is also copied into columns 2 and 3.
            If Val(SL(slipTeller, 1)) = 401 Or Val(SL(slipTeller, 1)) = 402 Then
                PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
                PR(printTeller, 2) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - LoonheffingsGegevensForReport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds a row for a 7xx employer-part line only when the fifth character of its column 5 flags
    ''' is "1". The line's code is returned in inhNr so that WerkgeversDelenBijzonderForReport can
    ''' merge the matching 8xx line into this row.
    ''' </summary>
    Private Sub WerkgeversDelenVoorSvwLoonForReport(ByRef printTeller As Integer, slipTeller As Integer, ByRef inhNr As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            ' Getal records whether a row was added, so the label and inhNr are set only in that
            ' case.
            Getal = 0
            Fase = 22
            ' Mid is 1-based and returns an empty string on a short string, so a short flag field
            ' adds no row instead of failing.
            If Mid(SL(slipTeller, 5), 5, 1) = "1" Then
                printTeller += 1
                Getal = 1
                PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
                PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False)
                If Val(SL(slipTeller, 4)) <> 0 Then
                    PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 2, False, False, False)
                End If
                ' The marker "WNSZVW*" in the flags also puts the column 3 amount into column 6.
                If SL(slipTeller, 5).IndexOf("WNSZVW*") <> -1 Then
                    PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
                End If
            End If
            Fase = 23
            If Getal <> 0 Then
                ' Each 7xx code owns a 30-entry block in WG, and the label is the entry at offset
                ' 20 of that block. For example, code 703 reads WG((703 - 700) * 30 + 20) =
                ' WG(110).
                PR(printTeller, 1) = WG(((ConvertToInt32(SL(slipTeller, 1))) - 700) * 30 + 20)
                inhNr = ConvertToInt32(SL(slipTeller, 1))
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - WerkgeversDelenVoorSvwLoonForReport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Handles an 8xx employer-part line in one of two ways. When SamenVoegen is set and inhNr
    ''' holds the code 100 lower (for example 703 for 803), the line is added to the existing row,
    ''' which is not advanced. In that case it is summed with slip line slipTeller - 1, which must
    ''' therefore be the 7xx line. Otherwise a new row is added in the same way as in
    ''' WerkgeversDelenVoorSvwLoonForReport.
    ''' </summary>
    Private Sub WerkgeversDelenBijzonderForReport(ByRef printTeller As Integer, slipTeller As Integer, ByRef inhNr As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 21
            If SamenVoegen = True And inhNr = Val(SL(slipTeller, 1)) - 100 Then
                Getal = 0 : Fase = 23

                If SL(slipTeller, 5).PadRight(5).Substring(4, 1) = "1" Then
                    Getal = 1
                    Dim doubleValue As Double
                    ' The row written by the 7xx call is overwritten with the sum of both lines.
                    ' For example, 12,34 and 5,66 give 18.00 in column 3. Column 5 is not touched
                    ' here.
                    doubleValue = Val(SL(slipTeller, 3).Replace(",", ".")) + Val(SL(slipTeller - 1, 3).Replace(",", "."))
                    ' The sum is rounded to two decimals so that floating-point noise from adding
                    ' two parsed values does not reach the report.
                    doubleValue = Math.Round(doubleValue, 2)
                    PR(printTeller, 3) = FormatNumber(doubleValue, 2, False, False, False)
                    doubleValue = Val(SL(slipTeller, 2).Replace(",", ".")) + Val(SL(slipTeller - 1, 2).Replace(",", "."))
                    doubleValue = Math.Round(doubleValue, 2)
                    PR(printTeller, 4) = FormatNumber(doubleValue, 2, False, False, False)
                    If SL(slipTeller, 5).IndexOf("WNSZVW*") <> -1 Then
                        doubleValue = Val(SL(slipTeller - 1, 3).Replace(",", ".")) + Val(SL(slipTeller, 3).Replace(",", "."))
                        PR(printTeller, 6) = FormatNumber(doubleValue, 2, False, False, False)
                    End If

                End If
            Else
                Getal = 0 : Fase = 25
                If SL(slipTeller, 5).PadRight(5).Substring(4, 1) = "1" Then
                    printTeller += 1
                    Getal = 1
                    PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
                    PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False)
                    If Val(SL(slipTeller, 4)) <> 0 Then
                        PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 2, False, False, False)
                    End If
                End If
                Fase = 26
                If Getal <> 0 Then
                    ' The label uses the same WG block as the matching 7xx code: 803 reads WG((803
                    ' - 800) * 30 + 20) = WG(110), just as 703 does.
                    PR(printTeller, 1) = WG(((ConvertToInt32(SL(slipTeller, 1))) - 800) * 30 + 20)
                End If
            End If
            ' inhNr is cleared on both paths, so any 7xx row can be merged with at most one
            ' following line.
            inhNr = 0
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - WerkgeversDelenBijzonderForReport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the current row for a special-allowance line and then advances the counter, even when
    ''' nothing was written. It returns True when at least one column was filled. The LK tables are
    ''' indexed by the code minus 100.
    ''' </summary>
    Private Function BijzondereVergoedingenForReport(ByRef printTeller As Integer, slipTeller As Integer) As Boolean
        Dim ToevoegenDezeRegel As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""

            ' The label and the amount columns are filled only when character 24 of the LK(4)
            ' entry is not "J" and character 28 is not "T".
            If LK(4, (ConvertToInt32(SL(slipTeller, 1))) - 100).Substring(23, 1) <> "J" And LK(4, (ConvertToInt32(SL(slipTeller, 1))) - 100).Substring(27, 1) <> "T" Then
                PR(printTeller, 1) = LK(2, ConvertToInt32(SL(slipTeller, 1)) - 100).Trim
                If Len(SL(slipTeller, 5)) > 10 Then
                    ' Text after the first ten flag characters overrides the LK label, unless it
                    ' is a three-character code starting with "9". For example,
                    ' "0000100000Reiskosten" gives the label "Reiskosten", while a ten-character
                    ' flag field followed by "912" keeps the LK label.
                    Oude = Right(SL(slipTeller, 5), Len(SL(slipTeller, 5)) - 10)
                    If Not (Oude.Length = 3 And Oude.Substring(0, 1) = "9") Then PR(printTeller, 1) = Oude
                End If
                'Brutoloon
                If Val(SL(slipTeller, 2)) <> 0 Then
                    PR(printTeller, 4) = FormatNumber(Val(SL(slipTeller, 2).Replace(",", ".")), 2, False, False, False)
                End If
                If Val(SL(slipTeller, 4)) <> 0 Then
                    PR(printTeller, 5) = FormatNumber(Val(SL(slipTeller, 4).Replace(",", ".")), 2, False, False, False)
                End If
                If SL(slipTeller, 5).Length >= 10 Then
                    'Uitkering
                    If SL(slipTeller, 5).Substring(9, 1) = "1" Then
                        PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
                    End If
                End If
                ToevoegenDezeRegel = True
            End If
            ' This check is independent of the LK test above. A fifth flag character of "1" fills
            ' column 3 and marks the row for inclusion even when the label part was skipped.
            If SL(slipTeller, 5).Length >= 5 Then
                If SL(slipTeller, 5).Substring(4, 1) = "1" Then
                    PR(printTeller, 3) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")), 2, False, False, False)
                    ToevoegenDezeRegel = True
                End If
            End If
            printTeller += 1
            Return ToevoegenDezeRegel
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - BijzondereVergoedingenForReport"
            ErPres()
            Return ToevoegenDezeRegel
        End Try
    End Function
    Private Sub NettogegevensBouwForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            '  is er sector nummer in opgenomen
            Dim iSectInd As Integer
            Dim iPos As Integer
            Dim iBDNr As Integer
            ' Dat is logischerwijs het eerste vakje in het eerste gevulde loonart (1000)
            ' Zodat als die is afgelopen de sectoren en bouwdoelen letterlijk af is afgehandeld
            ' 08-11-2016
            For i As Integer = 20 To SlLaatste
                ' SectorID comes from the first slip line from row 20 onward whose flags contain
                ' "SRCODE=". The three characters after it are taken, and if no line matches,
                ' SectorID keeps whatever value it already had.
                iSectInd = SL(i, 5).IndexOf("SRCODE=")
                If iSectInd <> -1 Then
                    SectorID = SL(i, 5).Substring(iSectInd + 7, 3)
                    Exit For
                End If
            Next

            ' Construction-purpose rows are added only for sector "003" or when WG(73) equals 393.
            If SectorID = "003" Or Val(WG(73)) = 393 Then
                For i As Integer = 20 To SlLaatste
                    If SL(i, 5).Length >= 13 Then
                        If SL(i, 5).IndexOf("095") <> -1 Then  'alleen ook steeds doorhalen
                            ' The thirteenth flag character is the digit of the purpose number,
                            ' and it indexes both ResStam and Emp(110 + n).
                            iBDNr = ConvertToInt32(SL(i, 5).Substring(12, 1))
                            ' A row is added only when both reservation flags in ResStam and the
                            ' first two characters of Emp(110 + n) are all "J".
                            If ResStam(iBDNr, 1) = "J" And ResStam(iBDNr, 5) = "J" And Emp(110 + iBDNr).Substring(0, 1) = "J" And Emp(110 + iBDNr).Substring(1, 1) = "J" Then
                                iPos = ConvertToInt32(ResStam(iBDNr, 15))
                                printTeller += 1
                                ' The label joins the LK(2) text for the wage code stored in
                                ' ResStam(n, 15), with 100 subtracted as in the other LK lookups,
                                ' and the reservation's own text.
                                PR(printTeller, 1) = LK(2, iPos - 100).Trim & " " & ResStam(iBDNr, 24).Trim
                                PR(printTeller, 6) = FormatNumber(SL(i, 3), 2, False, False, False)
                            End If
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - NettogegevensBouwForReport"
            ErPres()
        End Try
    End Sub
    Private Sub LevensLoopKortingForReport(ByRef salarisSpecificatie As objSalarisSpecificatie)
        Try
            Fase = 0
            ErBnaam = ""

            ' The field is set only when SL(18,5) is longer than two characters; otherwise it
            ' keeps its previous value.
            If SL(18, 5).Length > 2 Then

                salarisSpecificatie.levensVerloopKorting = SL(18, 5)
            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - LevensLoopKortingForReport"
            ErPres()
        End Try
    End Sub
    Private Sub NettoGegevensForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            ' The first 34 characters of Emp(16) hold the account name. PadRight(34) keeps
            ' Substring in range when the field is shorter.
            Oude = Emp(16).PadRight(34).Substring(0, 34).Trim
            If Oude.Length <> 0 Then
                PR(printTeller, 1) = "Netto " & Oude
                ' Character 77 set to "1" appends characters 46 to 76 of Emp(16) to the label.
                If Mid(Emp(16), 77, 1) = "1" Then
                    Oude = Mid(Emp(16), 46, 31)
                    Oude = Trim(Oude)
                    PR(printTeller, 1) = PR(printTeller, 1) & " " & Oude
                End If

                If Engels = True Then PR(printTeller, 1) = "Net salary " & Oude
            Else
                PR(printTeller, 1) = "Netto totaal in Euro"
                If Engels = True Then PR(printTeller, 1) = "Net salary in Euro"
            End If
            PR(printTeller, 6) = FormatNumber(Val(SL(3, 5).Replace(",", ".")), 2, False, False, False)
            '1 nov2012
            PR(printTeller - 1, 3) = FormatNumber(Val(SL(6, 5).Replace(",", ".")) + Val(SL(8, 5).Replace(",", ".")), 2, False, False, False)
            PR(printTeller, 7) = "1"
        Catch ex As Exception
            ErModule = "PrintenSlips-PrintenSlipsGeneral-NettoGegevensForReport"
            ErPres()
        End Try
    End Sub

    Private Sub NettoGegevensTweedeDerdeForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            ' The second and third net accounts (Emp(27), Emp(50)) have the layout of Emp(16); each
            ' is paid from the slip line whose code stands at characters 120 to 122.
            For Each bankRegel As String In {Emp(27), Emp(50)}
                ' The code uses If(bankRegel, "") to turn a missing entry into an empty string,
                ' and PadRight(122) keeps every Substring below in range. Assigning to the loop
                ' variable changes only this local copy, not Emp.
                bankRegel = If(bankRegel, "").PadRight(122)
                If bankRegel.Substring(0, 34).Trim.Length = 0 Then Continue For
                For slipTeller As Integer = 20 To SlLaatste
                    ' Only the first slip line whose code matches the account's code adds a row,
                    ' and an account with no matching line adds none.
                    If SL(slipTeller, 1) = bankRegel.Substring(119, 3) Then
                        printTeller += 1
                        PR(printTeller, 1) = If(Engels, "Net salary ", "Netto ") & bankRegel.Substring(0, 34).Trim
                        ' Substring(76, 1) and Substring(45, 31) are the same positions that
                        ' Mid(…, 77, 1) and Mid(…, 46, 31) read in NettoGegevensForReport.
                        If bankRegel.Substring(76, 1) = "1" Then PR(printTeller, 1) &= " " & bankRegel.Substring(45, 31).Trim
                        ' Slip amounts for these codes are deductions, so the sign is flipped.
                        PR(printTeller, 6) = FormatNumber(Val(SL(slipTeller, 3).Replace(",", ".")) * -1, 2, False, False, False)
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            ErModule = "PrintenSlips-PrintenSlipsGeneral-NettoGegevensTweedeDerdeForReport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the label and column 6 of the current row without advancing the counter. The
    ''' amount is the net pay from SL(3,8).
    ''' </summary>
    Private Sub OfficieelNettForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            PR(printTeller, 1) = "Netto loon in Euro"
            If Engels = True Then PR(printTeller, 1) = "Net salary in Euro"
            PR(printTeller, 6) = FormatNumber(Val(SL(3, 8).Replace(",", ".")), 2, False, False, False)

        Catch ex As Exception
            ErModule = "PrintenSlips-PrintenSlipsGeneral-OfficieelNettForReport"
            ErPres()
        End Try
    End Sub
    Private Sub BankSparenForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            ' A row is added only when the bank-saving amount in SL(17,1) is not zero.
            If Val(SL(17, 1)) <> 0 Then
                printTeller += 1
                Oude = AddCharToString(Emp(12), " ", Emp(12).Length + 18, StartPosition.Right, 0).Substring(0, 34).Trim
                If Len(Oude) <> 0 Then
                    Oude = AddCharToString(Emp(12), " ", Emp(12).Length + 18, StartPosition.Right, 0).Substring(0, 34).Trim
                    PR(printTeller, 1) = "Netto " & Oude
                    ' As with Emp(16), character 77 of Emp(12) set to "1" appends characters 46 to
                    ' 76 to the label.
                    If Mid(Emp(12), 77, 1) = "1" Then
                        Oude = Mid(Emp(12), 46, 31)
                        Oude = Trim(Oude)
                        PR(printTeller, 1) = PR(printTeller, 1) & " " & Oude
                    End If

                    If Engels = True Then PR(printTeller, 1) = "Banksaving " & Oude
                Else
                    PR(printTeller, 1) = "Banksparen"
                    If Engels = True Then PR(printTeller, 1) = "Banksaving"
                End If
                PR(printTeller, 6) = FormatNumber(Val(SL(17, 1).Replace(",", ".")), 2, False, False, False)
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - BankSparenForReport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes nothing to PR. It returns True as soon as any of reservations 1 to 9 is active in
    ''' both ResStam flags and in the second character of Emp(110 + i), and also has a type value
    ''' from 16 through 19. It returns False when none match or when an error occurs.
    ''' </summary>
    Private Function SnipperUrenNaarPrintMatrix() As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            For i As Integer = 1 To 9
                If ResStam(i, 1) = "J" AndAlso (ResStam(i, 5) = "J" And Mid(Emp(110 + i), 2, 1) = "J") AndAlso (Val(ResStam(i, 9)) >= 16 And Val(ResStam(i, 9)) <= 19) Then Return True
            Next i

            Return False
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - SnipperUrenNaarPrintMatrix"
            ErPres()
            Return False
        End Try
    End Function
    Private Sub KostenBeschikkingArtiestForReport(ByRef printTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            '  KK en NBK alleen printen bij Artiesten
            If Val(SL(15, 5)) <> 0 AndAlso (Val(Emp(72)) = 1 Or Val(Emp(76)) = 1) Then

                ' The counter is advanced by two, so one row is skipped before this row is
                ' written.
                printTeller += 2
                PR(printTeller, 1) = "Artiest aftrek"
                If Engels = True Then PR(printTeller, 1) = "Artist deduct"
                PR(printTeller, 2) = FormatNumber(Val(SL(15, 5).Replace(",", ".")), 2, False, False, False)
                PR(printTeller, 3) = FormatNumber(Val(SL(15, 5).Replace(",", ".")), 2, False, False, False)
                ' Columns 4 to 6 are blanked, so any earlier values in this row do not print
                ' beside the deduction.
                PR(printTeller, 4) = ""
                PR(printTeller, 5) = ""
                PR(printTeller, 6) = ""

            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - KostenBeschikkingArtiestForReport"
            ErPres()
        End Try
    End Sub

End Module
