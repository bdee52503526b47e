' Turns the string grid SL, for the period chosen on this form, into report objects attached to
' one employee: nine ReserveringVrijVal and nine ReserveringOpbouw slot totals, per-row grondslag
' lines with a period total, a cumulative total over selected grondslag entries, and miscellaneous
' header figures. The reservation methods read detail rows 20 up to SlLaatste - 1 and take their
' per-slot settings from ResStam, indexed 1 to 9. Every method clears the shared Fase and ErBnaam
' first. On any exception it sets ErModule and calls ErPres instead of rethrowing, so a failure
' leaves that method's list without its entry. GetGegevensGrondSlagenTotalen reads
' listGrondSlagen, so it counts only entries appended before it is called, such as those
' GetGegevensGrondSlagen adds.
Imports SelnoDor

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

#Region "Form Methods"

    ''' <summary>
    ''' Builds one objReserveringenVrijval from two passes over the detail rows and appends it only
    ''' when a slot ends non-zero. A slot index is the code minus 950, so code 950 gives index 0,
    ''' which matches no Select Case branch and is ignored.
    ''' </summary>
    Private Sub GetGegevensReserveringenVrijval(ByRef loonStaatWerkNemer As objWerkNemer)

        Dim lwNr As Integer
        Dim objReserveringVrijval As New objReserveringenVrijval

        Try

            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            With objReserveringVrijval
                ' Parsing to Integer and back drops leading zeros, e.g. "03" becomes "3". A
                ' non-numeric SL(1, 2) throws, and the catch then leaves the list unchanged.
                .periode = Integer.Parse(SL(1, 2)).ToString
                ' Detail rows run from index 20 up to, but not including, SlLaatste. Rows below 20
                ' hold the header cells read in GetGegevensDiversen.
                For sl1 = 20 To SlLaatste - 1
                    ' First pass: rows whose column 1 code lies in 950..959. Val returns 0 for
                    ' text without a leading number, so such rows fall outside the range instead
                    ' of throwing.
                    If Val(SL(sl1, 1)) >= 950 And Val(SL(sl1, 1)) < 960 Then
                        lwNr = ConvertToInt32(SL(sl1, 1)) - 950
                        ' Only slots whose ResStam column 9 value is 16 or more take column 4
                        ' here. E.g. code 953 with ResStam(3, 9) = "17" and column 4 = 25 lowers
                        ' ReserveringVrijVal3 by 25.
                        If Val(ResStam(lwNr, 9)) >= 16 Then
                            Select Case lwNr
                                Case 1
                                    .ReserveringVrijVal1 -= Val(SL(sl1, 4))
                                Case 2
                                    .ReserveringVrijVal2 -= Val(SL(sl1, 4))
                                Case 3
                                    .ReserveringVrijVal3 -= Val(SL(sl1, 4))
                                Case 4
                                    .ReserveringVrijVal4 -= Val(SL(sl1, 4))
                                Case 5
                                    .ReserveringVrijVal5 -= Val(SL(sl1, 4))
                                Case 6
                                    .ReserveringVrijVal6 -= Val(SL(sl1, 4))
                                Case 7
                                    .ReserveringVrijVal7 -= Val(SL(sl1, 4))
                                Case 8
                                    .ReserveringVrijVal8 -= Val(SL(sl1, 4))
                                Case 9
                                    .ReserveringVrijVal9 -= Val(SL(sl1, 4))
                                    Continue For

                            End Select
                        End If
                    End If
                Next

                For sl1 = 20 To SlLaatste - 1
                    ' Second pass: rows whose column 5 has at least three characters. Shorter
                    ' values are skipped entirely, including the ResStam matching further down.
                    If SL(sl1, 5).Length >= 3 Then
                        ' The last three characters are compared as text, which for three digits
                        ' orders like the numbers 950..959. E.g. "12955" gives "955" and slot 5.
                        If SL(sl1, 5).Substring(SL(sl1, 5).Length - 3) >= "950" And SL(sl1, 5).Substring(SL(sl1, 5).Length - 3) <= "959" Then
                            lwNr = ConvertToInt32(SL(sl1, 5).Substring(SL(sl1, 5).Length - 3)) - 950
                            Dim l As Double = ConvertToDouble(SL(sl1, 3))
                            ' For setting "11" the sign flips, so the subtraction below raises the
                            ' slot. Column 3 = 100 gives l = -100 and the slot rises by 100; for
                            ' any other setting it falls by 100.
                            If ResStam(lwNr, 9) = "11" Then
                                l = l * (-1)
                            End If

                            Select Case lwNr
                                Case 1
                                    .ReserveringVrijVal1 -= l
                                Case 2
                                    .ReserveringVrijVal2 -= l
                                Case 3
                                    .ReserveringVrijVal3 -= l
                                Case 4
                                    .ReserveringVrijVal4 -= l
                                Case 5
                                    .ReserveringVrijVal5 -= l
                                Case 6
                                    .ReserveringVrijVal6 -= l
                                Case 7
                                    .ReserveringVrijVal7 -= l
                                Case 8
                                    .ReserveringVrijVal8 -= l
                                Case 9
                                    .ReserveringVrijVal9 -= l
                            End Select
                        End If
                        ' For the same row, each ResStam entry qualifies when its column 1 is "J",
                        ' its column 9 value lies outside 16..19 and its column 15 value equals
                        ' the row's column 1 code. A qualifying entry takes the negated column 3
                        ' amount, unless the row's column 5 ended in 95x.
                        For i As Integer = 1 To 9
                            If ResStam(i, 1) = "J" Then
                                If Not (Val(ResStam(i, 9)) >= 16 And Val(ResStam(i, 9)) <= 19) Then
                                    If Val(SL(sl1, 1)) = Val(ResStam(i, 15)) Then
                                        ' Oude is declared outside this method, so this assignment
                                        ' overwrites the value it holds there.
                                        Oude = SL(sl1, 5).Substring(SL(sl1, 5).Length - 3, 2)
                                        If Oude <> "95" Then
                                            Select Case i
                                                Case 1
                                                    ' Adding the negated amount equals subtracting it:
                                                    ' column 3 = 40 lowers slot 1 by 40.
                                                    .ReserveringVrijVal1 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 2
                                                    .ReserveringVrijVal2 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 3
                                                    .ReserveringVrijVal3 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 4
                                                    .ReserveringVrijVal4 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 5
                                                    .ReserveringVrijVal5 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 6
                                                    .ReserveringVrijVal6 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 7
                                                    .ReserveringVrijVal7 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 8
                                                    .ReserveringVrijVal8 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                                Case 9
                                                    .ReserveringVrijVal9 += ConvertToDouble(SL(sl1, 3)) * (-1)
                                            End Select
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next

                ' An all-zero result appends nothing, so listReserveringenVrijval only receives
                ' objects with at least one non-zero slot.
                If .ReserveringVrijVal1 <> 0 Or .ReserveringVrijVal2 <> 0 Or .ReserveringVrijVal3 <> 0 Or
                    .ReserveringVrijVal4 <> 0 Or .ReserveringVrijVal5 <> 0 Or .ReserveringVrijVal6 <> 0 Or
                    .ReserveringVrijVal7 <> 0 Or .ReserveringVrijVal8 <> 0 Or .ReserveringVrijVal9 <> 0 Then
                    loonStaatWerkNemer.listReserveringenVrijval.Add(objReserveringVrijval)
                End If
            End With

        Catch ex As Exception
            ' On failure the partly filled object is discarded rather than appended.
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-GetGegevensReserveringenVrijval"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sums, per slot 1..9, the amounts on rows with codes 950..959 into one
    ''' objReserveringenOpbouw. Code 950 maps to index 0 and is ignored.
    ''' </summary>
    Private Sub GetGegevensReserveringenOpbouw(ByRef loonStaatWerkNemer As objWerkNemer)

        Dim objReserveringOpbouw As New objReserveringenOpbouw
        Dim lwNr As Integer

        Try

            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            With objReserveringOpbouw
                .periode = Integer.Parse(SL(1, 2)).ToString

                For sl1 = 20 To SlLaatste - 1
                    ' Convert.ToInt16 throws on empty or non-numeric codes, unlike Val in
                    ' GetGegevensReserveringenVrijval. One such row therefore ends the loop
                    ' through the catch, and nothing is appended.
                    If Convert.ToInt16(SL(sl1, 1)) >= 950 And Convert.ToInt16(SL(sl1, 1)) < 960 Then
                        lwNr = ConvertToInt32(SL(sl1, 1)) - 950

                        Select Case lwNr
                            Case 1
                                ' Slots with a ResStam column 9 value below 16 take only column 3;
                                ' the others take columns 2 and 3 together. E.g. column 2 = 40 and
                                ' column 3 = 10 add 10 for setting "12" but 50 for setting "16".
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw1 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw1 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 2
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw2 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw2 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 3
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw3 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw3 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 4
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw4 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw4 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 5
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw5 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw5 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 6
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw6 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw6 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 7
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw7 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw7 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 8
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw8 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw8 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                            Case 9
                                If ConvertToInt32(ResStam(lwNr, 9)) < 16 Then
                                    .ReserveringOpbouw9 += ConvertToDouble(SL(sl1, 3))
                                Else
                                    .ReserveringOpbouw9 += ConvertToDouble(SL(sl1, 2)) + ConvertToDouble(SL(sl1, 3))
                                End If
                                Continue For

                        End Select
                    End If
                Next

                ' Same non-zero rule as in GetGegevensReserveringenVrijval: an all-zero object is
                ' not appended.
                If .ReserveringOpbouw1 <> 0 Or .ReserveringOpbouw2 <> 0 Or .ReserveringOpbouw3 <> 0 Or
                   .ReserveringOpbouw4 <> 0 Or .ReserveringOpbouw5 <> 0 Or .ReserveringOpbouw6 <> 0 Or
                   .ReserveringOpbouw7 <> 0 Or .ReserveringOpbouw8 <> 0 Or .ReserveringOpbouw9 <> 0 Then
                    loonStaatWerkNemer.listReserveringenOpbouw.Add(objReserveringOpbouw)
                End If

            End With
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensReserveringenOpbouw"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one objGrondSlagTotaalPeriodes summing kostPrijs and the ten grondSlag fields over
    ''' every listGrondSlagen entry that FindPeriodeTotaal accepts. It is appended even when nothing
    ''' matches, with every total left at zero.
    ''' </summary>
    Private Sub GetGegevensGrondSlagenTotalen(ByRef loonStaatWerkNemer As objWerkNemer)

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            'ALLES
            Dim objGrondSlagTotaal As New objGrondSlagTotaalPeriodes
            objGrondSlagTotaal.omschrijving = "Totaal t/m deze periode"
            Dim loonStaatGrondSlagen As List(Of objGrondSlagen) =
                loonStaatWerkNemer.listGrondSlagen.FindAll(AddressOf FindPeriodeTotaal)
            For Each grondSlag As objGrondSlagen In loonStaatGrondSlagen
                objGrondSlagTotaal.kostPrijsTotaal += grondSlag.kostPrijs
                objGrondSlagTotaal.grondSlagTotaal1 += grondSlag.grondSlag1
                objGrondSlagTotaal.grondSlagTotaal2 += grondSlag.grondSlag2
                objGrondSlagTotaal.grondSlagTotaal3 += grondSlag.grondSlag3
                objGrondSlagTotaal.grondSlagTotaal4 += grondSlag.grondSlag4
                objGrondSlagTotaal.grondSlagTotaal5 += grondSlag.grondSlag5
                objGrondSlagTotaal.grondSlagTotaal6 += grondSlag.grondSlag6
                objGrondSlagTotaal.grondSlagTotaal7 += grondSlag.grondSlag7
                objGrondSlagTotaal.grondSlagTotaal8 += grondSlag.grondSlag8
                objGrondSlagTotaal.grondSlagTotaal9 += grondSlag.grondSlag9
                objGrondSlagTotaal.grondSlagTotaal10 += grondSlag.grondSlag10
            Next

            loonStaatWerkNemer.listGrondSlagenTotaal.Add(objGrondSlagTotaal)


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensGrondSlagenTotalen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Appends one objGrondSlagen per detail row except codes 410 and 411, then an optional subsidy
    ''' line, then a "Totaal deze periode" line carrying the running sums. Fase is set to 100, 300
    ''' and 400 as the method advances, so its value when an exception is caught marks the stage
    ''' reached.
    ''' </summary>
    Private Sub GetGegevensGrondSlagen(ByRef loonStaatWerkNemer As objWerkNemer)
        Dim loonCodeNum As Integer
        Dim totKps As Double = 0.0
        Dim totGs1 As Double = 0.0
        Dim totGs2 As Double = 0.0
        Dim totGs3 As Double = 0.0
        Dim totGs4 As Double = 0.0
        Dim totGs5 As Double = 0.0
        Dim totGs6 As Double = 0.0
        Dim totGs7 As Double = 0.0
        Dim totGs8 As Double = 0.0
        Dim totGs9 As Double = 0.0
        Dim totGs10 As Double = 0.0

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 100
            For sl1 As Integer = 20 To SlLaatste - 1
                ' A fresh object is made for every row; for the excluded codes it is simply
                ' dropped.
                Dim objGrondSlagen As New objGrondSlagen
                objGrondSlagen.periode = Integer.Parse(SL(1, 2)).ToString
                'zonder loncode 410 en 411
                If SL(sl1, 1) <> "410" And SL(sl1, 1) <> "411" Then
                    objGrondSlagen.loonCode = SL(sl1, 1)
                    ' Convert.ToInt16 throws on a non-numeric code, which ends the method through
                    ' the catch. Rows already appended stay in the list, but no total line is
                    ' added.
                    loonCodeNum = Convert.ToInt16(SL(sl1, 1))
                    ' Each code range fills the fields through its own helper. A code outside all
                    ' six ranges, such as 500, is still appended with only periode and loonCode
                    ' set, adding zero to the sums.
                    If loonCodeNum >= 100 And loonCodeNum < 200 Then GetGrondSlagen100to200(objGrondSlagen, sl1)
                    If loonCodeNum >= 200 And loonCodeNum < 300 Then GetGrondSlagen200to300(objGrondSlagen, sl1)
                    If loonCodeNum >= 300 And loonCodeNum < 400 Then GetGrondSlagen300to400(objGrondSlagen, sl1)
                    If (loonCodeNum >= 700 And loonCodeNum < 800) Then GetGrondSlagen700to800(objGrondSlagen, sl1)
                    If (loonCodeNum >= 800 And loonCodeNum < 900) Then GetGrondSlagen800to900(objGrondSlagen, sl1)
                    If loonCodeNum >= 950 And loonCodeNum < 960 Then GetGrondSlagen950to960(objGrondSlagen, sl1)
                    loonStaatWerkNemer.listGrondSlagen.Add(objGrondSlagen)

                    ' The sums collect in locals and are copied into the total line at the end.
                    totKps += objGrondSlagen.kostPrijs
                    totGs1 += objGrondSlagen.grondSlag1
                    totGs2 += objGrondSlagen.grondSlag2
                    totGs3 += objGrondSlagen.grondSlag3
                    totGs4 += objGrondSlagen.grondSlag4
                    totGs5 += objGrondSlagen.grondSlag5
                    totGs6 += objGrondSlagen.grondSlag6
                    totGs7 += objGrondSlagen.grondSlag7
                    totGs8 += objGrondSlagen.grondSlag8
                    totGs9 += objGrondSlagen.grondSlag9
                    totGs10 += objGrondSlagen.grondSlag10

                End If

            Next

            'adding subsidie to kosten in grondSlagen
            SelnoDor.GeneralFunctions.Fase = 300
            Dim objGrondSlagenSubsidie As New objGrondSlagen
            ' GetKostprijsSubsidies fills a separate object, appended only when its kostPrijs is
            ' non-zero. Its kostPrijs is then subtracted from the kostPrijs total, e.g. 1000 - 150
            ' = 850, while the ten base sums stay as they were.
            GetKostprijsSubsidies(objGrondSlagenSubsidie, 0)
            If objGrondSlagenSubsidie.kostPrijs <> 0 Then
                loonStaatWerkNemer.listGrondSlagen.Add(objGrondSlagenSubsidie)
                totKps -= objGrondSlagenSubsidie.kostPrijs
            End If


            'Totalen van de grondSlagen kalkuleren
            SelnoDor.GeneralFunctions.Fase = 400
            ' The total line is always appended last, even when no detail row qualified, in which
            ' case all its values are zero.
            Dim grondSlagenTotaal As New objGrondSlagen
            grondSlagenTotaal.omschrijving = "Totaal deze periode"
            grondSlagenTotaal.kostPrijs += totKps
            grondSlagenTotaal.grondSlag1 += totGs1
            grondSlagenTotaal.grondSlag2 += totGs2
            grondSlagenTotaal.grondSlag3 += totGs3
            grondSlagenTotaal.grondSlag4 += totGs4
            grondSlagenTotaal.grondSlag5 += totGs5
            grondSlagenTotaal.grondSlag6 += totGs6
            grondSlagenTotaal.grondSlag7 += totGs7
            grondSlagenTotaal.grondSlag8 += totGs8
            grondSlagenTotaal.grondSlag9 += totGs9
            grondSlagenTotaal.grondSlag10 += totGs10
            loonStaatWerkNemer.listGrondSlagen.Add(grondSlagenTotaal)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensGrondSlagen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads header cells from rows 1 to 15 of SL into one objLoonStaatDiversen, addressed as
    ''' SL(row, column), and appends it.
    ''' </summary>
    Private Sub GetGegevensDiversen(ByRef loonStaatWerkNemer As objWerkNemer)

        Dim objDiversen As New objLoonStaatDiversen

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            With objDiversen
                .periode = Integer.Parse(SL(1, 2)).ToString
                .afdeling = SL(1, 5)
                .PeriodeCum = ConvertToDouble(SL(3, 2))
                .ziekteDagen = ConvertToDouble(SL(3, 4))
                .kostPrijs = ConvertToDouble(SL(4, 1))
                .leefijd = ConvertToInt32(SL(4, 3))
                .uren = ConvertToDouble(SL(5, 4))
                .normUren = ConvertToDouble(SL(15, 2))
                .overUren = ConvertToDouble(SL(15, 4))
                .Contracturen = ConvertToDouble(SL(4, 6))
                .partTimeFactor = ConvertToDouble(SL(15, 3))
                .llverlofKorting = ConvertToDouble(SL(14, 5))
                ' These two values come from helper methods of the form rather than from SL cells.
                .tabelLhKortingTijdvak = GetTabelLoonheffingKorting()
                .sectorPercentage = GetSectorPercentage()
                ' The object is appended only after every field has converted. An exception in any
                ' conversion leaves listDiversen without an entry for this call.
                loonStaatWerkNemer.listDiversen.Add(objDiversen)
            End With

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensDiversen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

#End Region

End Class
