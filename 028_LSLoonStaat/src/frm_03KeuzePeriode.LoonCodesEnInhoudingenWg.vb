' Fills an objWerkNemer for one period from values read out of SelnoDor.GeneralFunctions.SL. One
' method appends mutation lines, one appends a single obj10LoonCodes of summed wage-code amounts,
' and one appends a single objInhoudingenWg of summed employer deductions. Each method takes the
' period from SL(1, 2), scans rows from 20 upward and picks rows by the code in column 1: 100 to
' 199 for wage codes, 700 to 899 for employer deductions. None of them depends on another's
' output. All of them reset the shared Fase and ErBnaam, and each traps any exception, reports it
' through ErPres and returns normally.
Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

#Region "Mutaties"

    ''' <summary>
    ''' Appends to listMutaties in this order: a negated education reduction, a negated extra
    ''' reduction, one line per wage-code row and finally the net wage line. An exception jumps to
    ''' the Catch, so lines already added stay in the list while later ones, including the net wage
    ''' line, are missing.
    ''' </summary>
    Private Sub GetGegevensMutaties(ByRef loonStaatWerkNemer As objWerkNemer)

        Try
            ' Fase is reset to 0 and not changed again in this method, so an error reported from
            ' here carries step 0.
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim L As Integer

            ' --> eerst de vermindering voor onderwijs opnemen als vermindering
            If SelnoDor.GeneralFunctions.SL(11, 5).Length > 0 And SelnoDor.GeneralFunctions.SL(11, 5) <> "0" Then
                ' The line is only added when SL(11, 5) is neither empty nor the text "0"; a value
                ' such as "0.00" still passes the text test and is added.
                Dim objVermOnderwijs As New objMutaties
                ' Parsing and re-formatting drops leading zeros and surrounding spaces from the
                ' period text, so "03" becomes "3". Text that isn't a whole number throws and ends
                ' the method in the Catch before this line is added.
                objVermOnderwijs.periode = Integer.Parse(SelnoDor.GeneralFunctions.SL(1, 2)).ToString
                objVermOnderwijs.datum = SelnoDor.GeneralFunctions.SL(1, 3)
                objVermOnderwijs.omschrijving = "Verm Onderwijs"
                ' The amount is negated so the reduction reads as a deduction: a value of 125.5 is
                ' stored as -125.5.
                objVermOnderwijs.bedrag = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(11, 5)) * -1
                loonStaatWerkNemer.listMutaties.Add(objVermOnderwijs)
            End If

            ' --> dan nog Extra vermindering
            If Len(SelnoDor.GeneralFunctions.SL(12, 5)) > 0 And SelnoDor.GeneralFunctions.SL(12, 5) <> "0" Then
                ' Same rule as the education reduction, read from row 12 instead of row 11; Len
                ' returns 0 for Nothing, so an unset value counts as empty and is skipped.
                Dim objVermExtra As New objMutaties
                objVermExtra.periode = Integer.Parse(SelnoDor.GeneralFunctions.SL(1, 2)).ToString
                objVermExtra.datum = SelnoDor.GeneralFunctions.SL(1, 3)
                objVermExtra.omschrijving = "Verm Extra"
                objVermExtra.bedrag = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(12, 5)) * -1
                loonStaatWerkNemer.listMutaties.Add(objVermExtra)
            End If

            ' --> alle andere mutaties ophalen
            For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste - 1
                ' Rows run from 20 up to SlLaatste - 1. Convert.ToInt16 throws on text that isn't
                ' a whole number within Int16 range, which abandons the remaining rows and the net
                ' wage line.
                L = Convert.ToInt16(SelnoDor.GeneralFunctions.SL(teller, 1))
                ' Only codes 100 to 199 become mutation lines; every other code, including the 700
                ' and 800 ranges summed by GetGegevensInhoudingenWerkGever, is skipped here.
                If L >= 100 And L < 200 Then
                    ' --> mutatie toevoegen
                    Dim objMutaties As New objMutaties
                    objMutaties.periode = Integer.Parse(SelnoDor.GeneralFunctions.SL(1, 2)).ToString
                    objMutaties.datum = SelnoDor.GeneralFunctions.SL(1, 3)
                    ' The code is stored from the parsed number, so a column-1 text of "0105" is
                    ' stored as "105".
                    objMutaties.loonCode = L.ToString
                    ' The description is read from LK at index code - 100, so code 105 reads LK(2,
                    ' 5) and code 199 reads LK(2, 99).
                    objMutaties.omschrijving = SelnoDor.GeneralFunctions.LK(2, SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) - 100)
                    ' Column 3 gives the amount and column 4 the count or percentage, both kept
                    ' with their sign as read, unlike the two reductions above.
                    objMutaties.bedrag = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                    objMutaties.aantalPercentage = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                    loonStaatWerkNemer.listMutaties.Add(objMutaties)
                End If
            Next teller

            ' --> het netto loon nog als laatste regel toevoegen
            Dim objMutatie As New objMutaties

            ' When no step fails, the net wage line is the last entry added, so code reading
            ' listMutaties finds it at the end.
            objMutatie.periode = Integer.Parse(SelnoDor.GeneralFunctions.SL(1, 2)).ToString

            objMutatie.datum = SelnoDor.GeneralFunctions.SL(1, 3)
            objMutatie.omschrijving = "Netto loon"
            ' The net amount is read from the fixed position SL(3, 5); it is not recomputed from
            ' the lines added above.
            objMutatie.bedrag = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(3, 5))
            loonStaatWerkNemer.listMutaties.Add(objMutatie)

        Catch ex As Exception
            ' ErModule names the failing method before ErPres runs. The exception is not rethrown,
            ' so the caller cannot tell from the return that the list is incomplete.
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensMutaties"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

#End Region

#Region "Loon Codes"

    ''' <summary>
    ''' Builds one obj10LoonCodes for the period. For each of the ten header slots it holds the
    ''' summed amount and summed count of every row whose code matches that header's first three
    ''' characters, and the object is then appended to listLoonCodes. Slots whose header is unset or
    ''' shorter than three characters are left untouched.
    ''' </summary>
    Private Sub GetGegevensLoonCodes(ByRef loonStaatWerkNemer As objWerkNemer, ByVal loonCodeHeaders As obj10LoonCodesHeaders)

        ' The object is created outside the Try but only added to the list as the Try's last step,
        ' so any failure leaves listLoonCodes without an entry for this period.
        Dim objLoonCodesStaat As New obj10LoonCodes

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Fase moves through 3, then 101 to 110, then 281, so the value it holds when ErPres
            ' reports shows which header slot was being summed.
            SelnoDor.GeneralFunctions.Fase = 3
            objLoonCodesStaat.periode = Integer.Parse(SelnoDor.GeneralFunctions.SL(1, 2)).ToString

            SelnoDor.GeneralFunctions.Fase = 101
            ' When a String is compared with Nothing, Nothing is treated as an empty string, so
            ' this test skips both an unset header and an empty one.
            If loonCodeHeaders.loonCode1Header <> Nothing Then
                ' Headers of one or two characters are skipped as well, since Substring(0, 3)
                ' needs at least three characters.
                If loonCodeHeaders.loonCode1Header.Length >= 3 Then
                    ' The scan includes row SlLaatste itself.
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        ' The numeric range test comes first, but the match below compares text,
                        ' so a row counts only when its column-1 text equals the header's first
                        ' three characters exactly. With header "105 Overuren", a row coded "105"
                        ' matches while "0105" does not.
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode1Header.Substring(0, 3) Then
                                ' Several rows with the same code add up: two rows of 50 and 75
                                ' under code 105 give loonCode1 = 125, and lcAant1 becomes the sum
                                ' of their column-4 values.
                                objLoonCodesStaat.loonCode1 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant1 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            ' Slots 2 to 10 follow slot 1 exactly, each with its own header and fields. If two
            ' headers begin with the same code, both slots receive the same totals.
            SelnoDor.GeneralFunctions.Fase = 102
            If loonCodeHeaders.loonCode2Header <> Nothing Then
                If loonCodeHeaders.loonCode2Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode2Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode2 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant2 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 103
            If loonCodeHeaders.loonCode3Header <> Nothing Then
                If loonCodeHeaders.loonCode3Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode3Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode3 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant3 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 104
            If loonCodeHeaders.loonCode4Header <> Nothing Then
                If loonCodeHeaders.loonCode4Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode4Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode4 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant4 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 105
            If loonCodeHeaders.loonCode5Header <> Nothing Then
                If loonCodeHeaders.loonCode5Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode5Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode5 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant5 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 106
            If loonCodeHeaders.loonCode6Header <> Nothing Then
                If loonCodeHeaders.loonCode6Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode6Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode6 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant6 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 107
            If loonCodeHeaders.loonCode7Header <> Nothing Then
                If loonCodeHeaders.loonCode7Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode7Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode7 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant7 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 108
            If loonCodeHeaders.loonCode8Header <> Nothing Then
                If loonCodeHeaders.loonCode8Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode8Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode8 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant8 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 109
            If loonCodeHeaders.loonCode9Header <> Nothing Then
                If loonCodeHeaders.loonCode9Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode9Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode9 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant9 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 110
            If loonCodeHeaders.loonCode10Header <> Nothing Then
                If loonCodeHeaders.loonCode10Header.Length >= 3 Then
                    For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                        If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                            If SelnoDor.GeneralFunctions.SL(teller, 1) = loonCodeHeaders.loonCode10Header.Substring(0, 3) Then
                                objLoonCodesStaat.loonCode10 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                                objLoonCodesStaat.lcAant10 += SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 4))
                            End If
                        End If
                    Next teller
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 281
            ' Exactly one entry is appended per call, holding all ten slots.
            loonStaatWerkNemer.listLoonCodes.Add(objLoonCodesStaat)

        Catch ex As Exception
            ' The exception is reported and not rethrown. The half-filled object is dropped
            ' because the Add above was not reached.
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensLoonCodes"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

#End Region

#Region "Inhoudingen Werkgever"

    ''' <summary>
    ''' Sums employer deductions into up to thirty numbered fields of a single objInhoudingenWg and
    ''' appends it to listInhoudingenWg. Amounts come from two sources: rows coded in the 700 or 800
    ''' range, and wage-code rows whose LK(3, ...) value is "16" and whose LK(7, ...) number is
    ''' above 900.
    ''' </summary>
    Private Sub GetGegevensInhoudingenWerkGever(ByRef loonStaatWerkNemer As objWerkNemer)

        Dim objInhoudingenWg As New objInhoudingenWg
        Dim intInehoudingWgNr As Integer = 1            '.... het inhoudingsnummer van de Werkgever!
        Dim dblInhoudWg As Double = 0

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The period is set before any rows are read, so a parse failure here ends the method
            ' with nothing appended.
            objInhoudingenWg.periode = Integer.Parse(SelnoDor.GeneralFunctions.SL(1, 2)).ToString

            ' The Do loop runs twice, with iStart 700 and then 800. After the second pass iStart
            ' becomes 900 and the While test ends the loop.
            Dim iStart As Integer = 700
            Do
                For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                    ' x is read for every row in both passes, so each row is looked at twice but
                    ' only counts in the pass whose hundred it falls in.
                    Dim x As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1))
                    ' The amount is re-read for every row before the range test, so a discount
                    ' added below never carries over to another row.
                    dblInhoudWg = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))

                    ' --> als het inhouden op WnSWAOBasis betreft (SV-inhoudingen op max bedrag!), dan moet behalve het bedrag ook de korting tot max. gedeeltelijk plichtig
                    '     opgenomen worden!
                    If (SelnoDor.GeneralFunctions.SL(teller, 5)).ToLower.Contains("wnswaobasis*") = True Then
                        ' Contains does a literal match, so the asterisk must appear in SL(teller,
                        ' 5) itself: "WnSWAOBasis*" in any letter case qualifies, while
                        ' "WnSWAOBasis" without it does not. The column-14 value is then added to
                        ' the amount, so 200 with a column-14 value of 35 gives 235.
                        Dim dblKorting As Double = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 14))         ' --> de korting tot max.
                        dblInhoudWg += dblKorting
                    End If

                    ' Only codes iStart + 1 to iStart + 30 land in a field. iStart itself gives
                    ' slot 0, and codes from iStart + 31 upward give slots with no Case, so they
                    ' add nothing.
                    If x >= iStart And x < (iStart + 100) Then
                        ' Codes 705 and 805 both map to slot 5, so the 700 and 800 ranges add into
                        ' the same thirty fields.
                        intInehoudingWgNr = x - iStart
                        Select Case intInehoudingWgNr
                            Case 1 : objInhoudingenWg.inhouding1Wg += dblInhoudWg
                            Case 2 : objInhoudingenWg.inhouding2Wg += dblInhoudWg
                            Case 3 : objInhoudingenWg.inhouding3Wg += dblInhoudWg
                            Case 4 : objInhoudingenWg.inhouding4Wg += dblInhoudWg
                            Case 5 : objInhoudingenWg.inhouding5Wg += dblInhoudWg
                            Case 6 : objInhoudingenWg.inhouding6Wg += dblInhoudWg
                            Case 7 : objInhoudingenWg.inhouding7Wg += dblInhoudWg
                            Case 8 : objInhoudingenWg.inhouding8Wg += dblInhoudWg
                            Case 9 : objInhoudingenWg.inhouding9Wg += dblInhoudWg
                            Case 10 : objInhoudingenWg.inhouding10Wg += dblInhoudWg
                            Case 11 : objInhoudingenWg.inhouding11Wg += dblInhoudWg
                            Case 12 : objInhoudingenWg.inhouding12Wg += dblInhoudWg
                            Case 13 : objInhoudingenWg.inhouding13Wg += dblInhoudWg
                            Case 14 : objInhoudingenWg.inhouding14Wg += dblInhoudWg
                            Case 15 : objInhoudingenWg.inhouding15Wg += dblInhoudWg
                            Case 16 : objInhoudingenWg.inhouding16Wg += dblInhoudWg
                            Case 17 : objInhoudingenWg.inhouding17Wg += dblInhoudWg
                            Case 18 : objInhoudingenWg.inhouding18Wg += dblInhoudWg
                            Case 19 : objInhoudingenWg.inhouding19Wg += dblInhoudWg
                            Case 20 : objInhoudingenWg.inhouding20Wg += dblInhoudWg
                            Case 21 : objInhoudingenWg.inhouding21Wg += dblInhoudWg
                            Case 22 : objInhoudingenWg.inhouding22Wg += dblInhoudWg
                            Case 23 : objInhoudingenWg.inhouding23Wg += dblInhoudWg
                            Case 24 : objInhoudingenWg.inhouding24Wg += dblInhoudWg
                            Case 25 : objInhoudingenWg.inhouding25Wg += dblInhoudWg
                            Case 26 : objInhoudingenWg.inhouding26Wg += dblInhoudWg
                            Case 27 : objInhoudingenWg.inhouding27Wg += dblInhoudWg
                            Case 28 : objInhoudingenWg.inhouding28Wg += dblInhoudWg
                            Case 29 : objInhoudingenWg.inhouding29Wg += dblInhoudWg
                            Case 30 : objInhoudingenWg.inhouding30Wg += dblInhoudWg
                        End Select
                    End If
                Next teller

                iStart += 100
            Loop While iStart <= 800

            ' --> ook inhoudingen van de Werkgever opvragen, die op een loon code zijn gezet. Hoofdstuk 16!
            For teller = 20 To SelnoDor.GeneralFunctions.SlLaatste
                ' The second source covers wage-code rows only, in the same 100 to 199 range as
                ' the mutations, and uses column 3 without the column-14 discount.
                If SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) >= 100 And SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) < 200 Then
                    '.... is het een inhouding op een loon code? Dan checken of deze een inhouding is ten laste van de Werkgever!
                    Dim intNr As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.LK(7, SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) - 100))
                    ' The value at LK(7, code - 100) must exceed 900 to count. For code 112 a
                    ' value of "903" gives slot 3, while values above 930 have no Case and are
                    ' ignored.
                    If intNr > 900 Then
                        ' The value at LK(3, code - 100) must equal the text "16" exactly, so
                        ' "016" or " 16" is not accepted.
                        If SelnoDor.GeneralFunctions.LK(3, SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.SL(teller, 1)) - 100) = "16" Then
                            intInehoudingWgNr = intNr - 900
                            dblInhoudWg = SelnoDor.GeneralFunctions.ConvertToDouble(SelnoDor.GeneralFunctions.SL(teller, 3))
                            '.... is het een inhouding van de Werkgever!
                            Select Case intInehoudingWgNr
                                ' These amounts add onto the totals from the 700 and 800 passes,
                                ' so slot 3 can hold a 703 row, an 803 row and a wage-code row
                                ' with 903 together.
                                Case 1 : objInhoudingenWg.inhouding1Wg += dblInhoudWg
                                Case 2 : objInhoudingenWg.inhouding2Wg += dblInhoudWg
                                Case 3 : objInhoudingenWg.inhouding3Wg += dblInhoudWg
                                Case 4 : objInhoudingenWg.inhouding4Wg += dblInhoudWg
                                Case 5 : objInhoudingenWg.inhouding5Wg += dblInhoudWg
                                Case 6 : objInhoudingenWg.inhouding6Wg += dblInhoudWg
                                Case 7 : objInhoudingenWg.inhouding7Wg += dblInhoudWg
                                Case 8 : objInhoudingenWg.inhouding8Wg += dblInhoudWg
                                Case 9 : objInhoudingenWg.inhouding9Wg += dblInhoudWg
                                Case 10 : objInhoudingenWg.inhouding10Wg += dblInhoudWg
                                Case 11 : objInhoudingenWg.inhouding11Wg += dblInhoudWg
                                Case 12 : objInhoudingenWg.inhouding12Wg += dblInhoudWg
                                Case 13 : objInhoudingenWg.inhouding13Wg += dblInhoudWg
                                Case 14 : objInhoudingenWg.inhouding14Wg += dblInhoudWg
                                Case 15 : objInhoudingenWg.inhouding15Wg += dblInhoudWg
                                Case 16 : objInhoudingenWg.inhouding16Wg += dblInhoudWg
                                Case 17 : objInhoudingenWg.inhouding17Wg += dblInhoudWg
                                Case 18 : objInhoudingenWg.inhouding18Wg += dblInhoudWg
                                Case 19 : objInhoudingenWg.inhouding19Wg += dblInhoudWg
                                Case 20 : objInhoudingenWg.inhouding20Wg += dblInhoudWg
                                Case 21 : objInhoudingenWg.inhouding21Wg += dblInhoudWg
                                Case 22 : objInhoudingenWg.inhouding22Wg += dblInhoudWg
                                Case 23 : objInhoudingenWg.inhouding23Wg += dblInhoudWg
                                Case 24 : objInhoudingenWg.inhouding24Wg += dblInhoudWg
                                Case 25 : objInhoudingenWg.inhouding25Wg += dblInhoudWg
                                Case 26 : objInhoudingenWg.inhouding26Wg += dblInhoudWg
                                Case 27 : objInhoudingenWg.inhouding27Wg += dblInhoudWg
                                Case 28 : objInhoudingenWg.inhouding28Wg += dblInhoudWg
                                Case 29 : objInhoudingenWg.inhouding29Wg += dblInhoudWg
                                Case 30 : objInhoudingenWg.inhouding30Wg += dblInhoudWg
                            End Select
                        End If
                    End If
                End If
            Next teller

            '.... toevoegen aan lijst
            loonStaatWerkNemer.listInhoudingenWg.Add(objInhoudingenWg)

        Catch ex As Exception
            ' The exception is reported and not rethrown. The Add to listInhoudingenWg is the
            ' Try's last step, so a failure leaves no entry for this period.
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensInhoudingenWerkGever"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

#End Region

End Class
