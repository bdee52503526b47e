' Turns one employee's payroll data for a chosen period into report figures: reservation balances
' read from fixed-width strings in Emp, base amounts per wage-component line, and statutory
' payroll totals. Each wage line is a row teller in SL, where column 1 holds the wage-component
' code, column 3 the amount and column 5 a string of one-character flags. The line's code minus
' 100 selects a column of the LK table, whose rows 2, 3, 4 and 7 supply the description, a type
' number, a 31-position flag string and a kind code. The totals methods add to the object passed
' in rather than resetting it, so handling a row twice counts its amount twice. Every method
' catches its own exceptions, stores its name in ErModule and calls ErPres, so a failure leaves a
' partly filled object and is not passed to the caller.
Imports SelnoDor.GeneralFunctions
Partial Public Class frm_03KeuzePeriode
    Inherits Form

    ''' <summary>
    ''' Builds one reservation record labelled "Begin" from Emp(111) to Emp(119), one slot per
    ''' reservation field, and appends it to the employee's list. A slot string shorter than 24
    ''' characters is skipped, so its field keeps the value the new object starts with. The
    ''' 24-character minimum keeps both Substring(17, 6) and the last-seven-characters read in
    ''' range.
    ''' </summary>
    Private Sub GetCumulatievenReserveringenOpbouw(ByRef loonStaatWerkNemer As objWerkNemer)
        Dim cc02 As String
        Dim grondSlagReserveringenOpbouw As New objReserveringenOpbouw
        Try
            Fase = 0
            ErBnaam = ""
            grondSlagReserveringenOpbouw.periode = "Begin"


            For teller = 1 To 9
                If Emp(110 + teller).Length >= 24 Then
                    Select Case teller
                        Case 1
                            ' A trailing "-" marks a negative amount. Negative amounts are read
                            ' from the 6 digits at position 17, positive ones from the last 7
                            ' characters. Both are in cents: "012345-" gives -123.45.
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw1 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                ' Worked example: a slot ending in "0098765" sets the field to
                                ' 987.65.
                                grondSlagReserveringenOpbouw.ReserveringOpbouw1 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 2
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw2 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw2 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 3
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw3 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw3 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 4
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw4 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw4 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 5
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw5 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw5 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 6
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw6 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw6 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 7
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw7 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw7 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 8
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw8 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw8 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                        Case 9
                            If Emp(110 + teller).Substring(Emp(110 + teller).Length - 1) = "-" Then
                                cc02 = Emp(110 + teller).Substring(17, 6)
                                grondSlagReserveringenOpbouw.ReserveringOpbouw9 = (ConvertToDouble(cc02) / 100) * -1
                            Else
                                grondSlagReserveringenOpbouw.ReserveringOpbouw9 = ConvertToDouble(Emp(110 + teller).Substring(Emp(110 + teller).Length - 7)) / 100
                            End If
                    End Select
                End If
            Next
            ' The record is added only after all nine slots have been parsed, so an exception in
            ' any slot adds no record at all.
            loonStaatWerkNemer.listReserveringenOpbouw.Add(grondSlagReserveringenOpbouw)
        Catch ex As Exception
            ' Fase was set to 0 above, so the error report does not identify the slot that failed.
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetCumulatievenReserveringenOpbouw"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Recognises the summary row of the base-amount list. It returns True only when the
    ''' description is exactly "Totaal deze periode" and False for every other description. It also
    ''' returns False when an exception is caught.
    ''' </summary>
    Private Function FindPeriodeTotaal(ByVal grondSlag As objGrondSlagen) As Boolean
        Dim periodeTotaalFound As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            Select Case grondSlag.omschrijving
                Case "Totaal deze periode"
                    periodeTotaalFound = True
                Case Else
                    periodeTotaalFound = False
            End Select
            Return periodeTotaalFound
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - FindPeriodeTotaal"
            ErPres()

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Handles a statutory wage line in the 800 range. Depending on the code passed in, it adds the
    ''' line's amount from SL column 3 to the deductions total.
    ''' </summary>
    Private Sub GetWettelijkeLoonstaat800to900(ByRef loonStaatWettelijk As objWettelijkeLoonStaat, ByVal teller As Integer, ByVal code As Integer)
        Try
            ' Fase holds the SL row index, so the row is known to the error report if the
            ' conversion below fails.
            Fase = teller
            ErBnaam = ""
            Select Case code - 800 + 40
                Case Is <= 30
                    loonStaatWettelijk.inhouding += ConvertToDouble(SL(teller, 3))
            End Select
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetWettelijkeLoonstaat800to900"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Handles a statutory wage line in the 700 range in the same way as the 800 range: depending
    ''' on the code passed in, it adds the SL column 3 amount to the deductions total.
    ''' </summary>
    Private Sub GetWettelijkeLoonstaat700to800(ByRef loonStaatWettelijk As objWettelijkeLoonStaat, ByVal teller As Integer, ByVal code As Integer)
        Try
            Fase = teller
            ErBnaam = ""
            Select Case code - 700 + 40
                Case Is <= 30
                    loonStaatWettelijk.inhouding += ConvertToDouble(SL(teller, 3))
            End Select
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetWettelijkeLoonstaat700to800"
            ErPres()
        End Try
    End Sub

    Private Sub GetWettelijkeLoonstaat300to400(ByRef loonStaatWettelijk As objWettelijkeLoonStaat, ByVal teller As Integer, ByVal code As Integer)
        Try
            Fase = teller
            ErBnaam = ""
            ' Codes 300 to 330 count as deductions, because for those codes code - 300 is 30 or
            ' less; code 331 gives 31 and is skipped.
            Select Case code - 300
                Case Is <= 30
                    loonStaatWettelijk.inhouding += ConvertToDouble(SL(teller, 3))
            End Select

            ' Positions 4 and 9 of the flag string must both be "1" for the amount to count as a
            ' deductible item. PadRight makes a short flag string compare as a space instead of
            ' throwing, so "1111" fails this test silently.
            If SL(teller, 5).PadRight(5).Substring(4, 1) = "1" And
                SL(teller, 5).PadRight(10).Substring(9, 1) = "1" Then
                loonStaatWettelijk.aftrekPosten += ConvertToDouble(SL(teller, 3))
            End If
            ' Any flag string that contains "WNSZVW" counts toward the employee's health-insurance
            ' contribution total. This test is separate from the deduction and deductible-item
            ' tests above, so one amount can be added to all three totals.
            If SL(teller, 5).IndexOf("WNSZVW") <> -1 Then
                loonStaatWettelijk.bijdrageZvw += ConvertToDouble(SL(teller, 3))
            End If
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetWettelijkeLoonstaat300to400"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same three independent tests as the 300 range. Here the deductions window covers
    ''' codes 200 to 230.
    ''' </summary>
    Private Sub GetWettelijkeLoonstaat200to300(ByRef loonStaatWettelijk As objWettelijkeLoonStaat, ByVal teller As Integer, ByVal code As Integer)
        Try
            Fase = teller
            ErBnaam = ""

            If SL(teller, 5).IndexOf("WNSZVW") <> -1 Then
                loonStaatWettelijk.bijdrageZvw += ConvertToDouble(SL(teller, 3))
            End If

            If SL(teller, 5).PadRight(5).Substring(4, 1) = "1" And
                SL(teller, 5).PadRight(10).Substring(9, 1) = "1" Then
                loonStaatWettelijk.aftrekPosten += ConvertToDouble(SL(teller, 3))
            End If

            ' For a code of 200 or more, only 200 to 230 give a value of 30 or less here.
            Select Case code - 200
                Case Is <= 30
                    loonStaatWettelijk.inhouding += ConvertToDouble(SL(teller, 3))
            End Select

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetWettelijkeLoonstaat200to300"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sorts a wage-component line into the statutory totals. It uses the line's own flag in SL
    ''' column 5 and the component's settings in LK, reached through the line code minus 100. For
    ''' example, code 105 reads LK column 5.
    ''' </summary>
    Private Sub GetWettelijkeLoonstaat100to200(ByRef loonStaatWettelijk As objWettelijkeLoonStaat, ByVal teller As Integer, ByVal code As Integer)
        Try
            Fase = teller
            ErBnaam = ""
            Dim lK05 As String
            ' The Length check stops an empty flag string from throwing before the first flag is
            ' tested.
            If SL(teller, 5).Length > 0 Then
                If SL(teller, 5).Substring(0, 1) = "1" Then
                    loonStaatWettelijk.grondSlagLoon += ConvertToDouble(SL(teller, 3))
                End If
            End If
            ' LK row 7 holds a kind code. Values above 900 take the deduction path below, and
            ' every other value goes through wage classification.
            Dim soortCode As Integer = ConvertToInt32(LK(7, ConvertToInt32(SL(teller, 1)) - 100))
            ' Padding to 31 characters lets every flag test below read positions up to 30 without
            ' throwing on a short LK string.
            lK05 = LK(4, ConvertToInt32(SL(teller, 1)) - 100).PadRight(31)
            Select Case soortCode
                Case Is > 900
                    Select Case code - 100
                        Case Is <= 30
                            ' In this path, a deduction needs both a code from 100 to 130 and
                            ' position 23 of the component flags set to "N".
                            If lK05.Substring(23, 1) = "N" Then
                                loonStaatWettelijk.inhouding += ConvertToDouble(SL(teller, 3))
                            End If
                    End Select
                    If lK05.Substring(4, 1) = "1" And
                        lK05.Substring(9, 1) = "1" Then
                        loonStaatWettelijk.aftrekPosten += ConvertToDouble(SL(teller, 3))
                    End If
                    Exit Select
                Case Else
                    ' Type 15 in LK row 3 puts the whole amount into deductible items and skips
                    ' the wage classification and money-wage tests below.
                    Select Case ConvertToInt32(LK(3, ConvertToInt32(SL(teller, 1)) - 100))
                        Case 15
                            loonStaatWettelijk.aftrekPosten += ConvertToDouble(SL(teller, 3))
                        Case Else
                            ' The classification cascade assigns each amount to exactly one of
                            ' these totals: ordinary wage, special wage, net or other. The first
                            ' matching test wins: any "J" in positions 10 to 13 makes it ordinary
                            ' wage, even when position 30 is "1".
                            If lK05.Substring(10, 1) = "J" Or
                                lK05.Substring(11, 1) = "J" Or
                                lK05.Substring(12, 1) = "J" Or
                                lK05.Substring(13, 1) = "J" Then
                                loonStaatWettelijk.loonGewoon += ConvertToDouble(SL(teller, 3))
                            Else
                                If lK05.Substring(30, 1) = "1" Then
                                    loonStaatWettelijk.loonBijzonder += ConvertToDouble(SL(teller, 3))
                                Else
                                    ' At this point position 30 is not "1". Requiring "0" excludes
                                    ' a padded space, so a component flag string shorter than 31
                                    ' characters falls through to the net and other tests.
                                    If lK05.Substring(14, 1) = "J" And
                                        lK05.Substring(30, 1) = "0" Then
                                        loonStaatWettelijk.loonGewoon += ConvertToDouble(SL(teller, 3))
                                    Else
                                        ' Kinds "2" and "3" in position 25 both add the amount
                                        ' with its sign reversed. A line of 40.00 therefore lowers
                                        ' the net total by 40.00.
                                        If lK05.Substring(25, 1) = "2" Then
                                            loonStaatWettelijk.netto += ConvertToDouble(SL(teller, 3)) * -1
                                        Else
                                            If lK05.Substring(25, 1) = "3" Then
                                                loonStaatWettelijk.netto += ConvertToDouble(SL(teller, 3)) * -1
                                            Else
                                                loonStaatWettelijk.overig += ConvertToDouble(SL(teller, 3))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Besides the classification above, an amount can also count as wage
                            ' in money. Positions 4 and 9 must both be "1", and position 27 must
                            ' be neither "E" nor "F".
                            If lK05.Substring(4, 1) = "1" And
                                lK05.Substring(9, 1) = "1" And
                                lK05.Substring(27, 1) <> "E" And
                                lK05.Substring(27, 1) <> "F" And
                                ConvertToDouble(LK(3, ConvertToInt32(SL(teller, 1)) - 100)) <> 15 Then
                                loonStaatWettelijk.loonInGeld += ConvertToDouble(SL(teller, 3))
                            End If
                            ' Position 27 "F" counts as wage in money without needing positions 4
                            ' and 9.
                            If lK05.Substring(27, 1) = "F" Then
                                loonStaatWettelijk.loonInGeld += ConvertToDouble(SL(teller, 3))
                            End If
                            ' For kinds W, A, E and V in position 27, the sign decides the total.
                            ' For example, 25.00 goes to other wage and -25.00 to deductible
                            ' items. Zero also goes to deductible items, where it changes nothing.
                            If lK05.Substring(27, 1) = "W" Or
                                lK05.Substring(27, 1) = "A" Or
                                lK05.Substring(27, 1) = "E" Or
                                lK05.Substring(27, 1) = "V" Then
                                If ConvertToDouble(SL(teller, 3)) > 0 Then
                                    loonStaatWettelijk.loonAnders += ConvertToDouble(SL(teller, 3))
                                Else
                                    loonStaatWettelijk.aftrekPosten += ConvertToDouble(SL(teller, 3))
                                End If
                            End If

                    End Select
            End Select

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetWettelijkeLoonstaat100to200"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills one base-amount record for SL row teller with the employee number, name, component
    ''' description, cost-price amount and ten base amounts. Assignments run in order, so an
    ''' exception leaves every field from the failing step onward unset.
    ''' </summary>
    Private Sub GetGrondSlagen100to200(ByRef loonStaatGrondSlagen As objGrondSlagen, ByVal teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            loonStaatGrondSlagen.Emp = EmpNr
            ' Commas are removed first and the first five remaining characters are dropped. A name
            ' shorter than that after removal makes Substring throw, leaving the remaining fields
            ' unset.
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)
            loonStaatGrondSlagen.omschrijving = LK(2, ConvertToInt32(SL(teller, 1)) - 100)
            Dim dblTemp As Double = ConvertToDouble(SL(teller, 3))

            ' The LK flag string is not padded here, so one shorter than 28 characters throws
            ' before any base amount is set. Position 27 "T" stores the amount negated. Otherwise
            ' position 17 "J" stores it as is, and with neither flag kostPrijs keeps the value it
            ' already had.
            If LK(4, ConvertToInt32(SL(teller, 1)) - 100).Substring(27, 1) = "T" Then
                loonStaatGrondSlagen.kostPrijs = dblTemp * -1
            Else
                If LK(4, ConvertToInt32(SL(teller, 1)) - 100).Substring(17, 1) = "J" Then
                    loonStaatGrondSlagen.kostPrijs = dblTemp
                End If
            End If

            ' Base amounts 1 to 10 map to flag positions 0 to 9 of SL column 5. Each gets the full
            ' amount when its flag is "1" and 0 otherwise. For example, flags "1000100000" with an
            ' amount of 50 set base amounts 1 and 5 to 50. A flag string shorter than 10
            ' characters throws partway through this sequence.
            loonStaatGrondSlagen.grondSlag1 = If(SL(teller, 5).Substring(0, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag2 = If(SL(teller, 5).Substring(1, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag3 = If(SL(teller, 5).Substring(2, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag4 = If(SL(teller, 5).Substring(3, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag5 = If(SL(teller, 5).Substring(4, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag6 = If(SL(teller, 5).Substring(5, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag7 = If(SL(teller, 5).Substring(6, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag8 = If(SL(teller, 5).Substring(7, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag9 = If(SL(teller, 5).Substring(8, 1) = "1", dblTemp, 0)
            loonStaatGrondSlagen.grondSlag10 = If(SL(teller, 5).Substring(9, 1) = "1", dblTemp, 0)
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGrondSlagen100to200"
            ErPres()
        End Try
    End Sub

End Class
