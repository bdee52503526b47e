' LatenZien turns the computed rows of GeneralFunctions.SL into two display grids, a set of
' reserve-booking controls and the header labels of the form. A flag character in WG(40) decides
' how the rows are gathered. When it is set, the 200–399 and 700–899 code ranges are merged slot
' by slot into a working copy. Otherwise the first 100 rows are copied as they are. Extra WKO rows
' are then inserted, FgNB and FGWG are filled in order, and up to four 95x reserve lines are shown
' with their hand amounts written back into SL. Progress is tracked in GeneralFunctions.Fase, and
' shared state is kept in GeneralFunctions and JalleToBas.
Imports SelnoDor
Imports SelnoDor.StaticData
Imports SelnoDor.Services

Partial Public Class FrmSlipZien
    Inherits Form

    ''' <summary>
    ''' Rebuilds both grids, the reserve controls and the labels on every call. It reads shared
    ''' state only, so those globals must already hold a finished calculation.
    ''' </summary>
    Private Sub LatenZien()
        Try
            ' Working copy of the slip rows. Rows 1–19 are header rows read by fixed position
            ' later (3,5), (5,6), (12,6..9) and (15,1). Line rows start at 20. Column 0 holds an
            ' optional label that replaces the table name for code 100–199 lines.
            Dim SlipLNg(150, 15) As String
            Dim SlipLg As Integer
            Dim SlipNb(,) As String
            ' Merge buffers indexed by slot number: a code minus 300 or 200 for HandSlipLg, and a
            ' code minus 800 or 700 for SlipNb2. Only slots 1 to 30 are read back when the merged
            ' rows are appended.
            Dim SlipNb2(30, 15) As String
            Dim i As Integer
            Dim Zm1 As Integer
            Dim Zr As Integer
            Dim VoorschotNw As Integer
            Dim HandSlipLg(30, 15) As String
            Dim OngBuitenl As Boolean
            Dim EvenSl As Boolean
            Dim TeBoekenHand As Integer
            Dim SubSoort As String

            ' All eight hand-booking boxes start disabled. Only the reserve section further down
            ' re-enables the ones it fills, so unused slots stay locked.
            GHandPlus0.Enabled = False
            GhandPlus1.Enabled = False
            GHandPlus2.Enabled = False
            GHandPlus3.Enabled = False

            GHandMin0.Enabled = False
            GHandMin1.Enabled = False
            GHandMin2.Enabled = False
            GHandMin3.Enabled = False

            ' Fase is advanced step by step, so its value when an exception reaches the Catch
            ' marks how far the method got.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            JalleToBas.SamenVoegen = False
            ' The padding with spaces lets Mid reach position 7 even when WG(40) is shorter. In
            ' that case the result is a space and merging stays off.
            If Mid(GeneralFunctions.WG(40) & "         ", 7, 1) = "1" Then
                JalleToBas.SamenVoegen = True
            End If

            GeneralFunctions.Fase = 2
            If JalleToBas.SamenVoegen Then
                GeneralFunctions.Fase = 101
                'Tabel Halen
                For i = 1 To 30
                    For Zr = 0 To 15
                        HandSlipLg(i, Zr) = ""
                        SlipNb2(i, Zr) = ""
                    Next
                Next

                GeneralFunctions.Fase = 103
                ' The first merge pass copies columns 2–5 of each 300–399 line into slot code−300.
                ' It must run before the 200 pass, because that pass adds onto these values.
                For i = 20 To GeneralFunctions.SlLaatste
                    If GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) >= 300 And GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) < 400 Then
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 300, 2) = GeneralFunctions.SL(i, 2)
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 300, 3) = GeneralFunctions.SL(i, 3)
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 300, 4) = GeneralFunctions.SL(i, 4)
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 300, 5) = GeneralFunctions.SL(i, 5)
                    End If
                Next

                GeneralFunctions.Fase = 113
                ' Adds columns 2 and 3 of each 200–299 line onto slot code−200 and overwrites
                ' columns 4 and 5. Example: code 305 with column 3 "100" and code 205 with column
                ' 3 "20" leave slot 5 with "120". Empty slots read as 0 through Val.
                For i = 20 To GeneralFunctions.SlLaatste
                    If GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) >= 200 And GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) < 300 Then
                        GeneralFunctions.Getal = Val(HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 200, 2))
                        GeneralFunctions.Getal += Val(GeneralFunctions.SL(i, 2))
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 200, 2) = GeneralFunctions.DoubleToString(GeneralFunctions.Getal)
                        GeneralFunctions.Getal = Val(HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 200, 3))
                        GeneralFunctions.Getal += Val(GeneralFunctions.SL(i, 3))
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 200, 3) = GeneralFunctions.DoubleToString(GeneralFunctions.Getal)
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 200, 4) = GeneralFunctions.SL(i, 4)
                        HandSlipLg(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 200, 5) = GeneralFunctions.SL(i, 5)
                    End If
                Next

                GeneralFunctions.Fase = 123
                ' Same pattern as the 300 pass, for the 800–899 lines into SlipNb2 at slot
                ' code−800. The 700 pass after it adds onto these values.
                For i = 20 To GeneralFunctions.SlLaatste
                    If GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) >= 800 And GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) < 900 Then
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 800, 2) = GeneralFunctions.SL(i, 2)
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 800, 3) = GeneralFunctions.SL(i, 3)
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 800, 4) = GeneralFunctions.SL(i, 4)
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 800, 5) = GeneralFunctions.SL(i, 5)
                    End If
                Next

                GeneralFunctions.Fase = 133
                ' Adds columns 2 and 3 of each 700–799 line onto the 800 values of the same slot,
                ' and columns 4 and 5 take the 700 line's text.
                For i = 20 To GeneralFunctions.SlLaatste
                    If GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) >= 700 And GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) < 800 Then
                        GeneralFunctions.Getal = Val(SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 700, 2))
                        GeneralFunctions.Getal += Val(GeneralFunctions.SL(i, 2))
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 700, 2) = GeneralFunctions.DoubleToString(GeneralFunctions.Getal)
                        GeneralFunctions.Getal = Val(SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 700, 3))
                        GeneralFunctions.Getal += Val(GeneralFunctions.SL(i, 3))
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 700, 3) = GeneralFunctions.DoubleToString(GeneralFunctions.Getal)
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 700, 4) = GeneralFunctions.SL(i, 4)
                        SlipNb2(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(i, 1)) - 700, 5) = GeneralFunctions.SL(i, 5)
                    End If
                Next

                GeneralFunctions.Fase = 153
                ' Header rows 1–19 are copied in columns 1–15 only. Column 0 of these rows is left
                ' empty in the working copy.
                For i = 1 To 19
                    For Zr = 1 To 15
                        SlipLNg(i, Zr) = GeneralFunctions.SL(i, Zr)
                    Next
                Next

                GeneralFunctions.Fase = 163
                ' Zm1 is the last filled row. Lines whose code reads below 200 are appended first,
                ' in their original order. A non-numeric code gives Val 0 and lands here as well.
                Zm1 = 19
                For i = 20 To GeneralFunctions.SlLaatste
                    If Val(GeneralFunctions.SL(i, 1)) < 200 Then
                        Zm1 = Zm1 + 1
                        For Zr = 0 To 15
                            SlipLNg(Zm1, Zr) = GeneralFunctions.SL(i, Zr)
                        Next
                    End If
                Next

                GeneralFunctions.Fase = 173
                ' A merged slot is appended only when its column 3 is nonzero, so a slot that sums
                ' to zero disappears. The row is renumbered into the 200 range, so slot 5 becomes
                ' code "205" even if it came from 305.
                For i = 1 To 30
                    If Val(HandSlipLg(i, 3)) <> 0 Then
                        Zm1 = Zm1 + 1
                        SlipLNg(Zm1, 1) = GeneralFunctions.DoubleToString(200 + i)
                        For Zr = 2 To 15
                            SlipLNg(Zm1, Zr) = HandSlipLg(i, Zr)
                        Next
                    End If
                Next

                GeneralFunctions.Fase = 179
                ' The merged 700/800 slots are appended after the 200 group, renumbered 700+i, and
                ' again only when the amount is nonzero.
                For i = 1 To 30
                    If Val(SlipNb2(i, 3)) <> 0 Then
                        Zm1 = Zm1 + 1
                        SlipLNg(Zm1, 1) = GeneralFunctions.DoubleToString(700 + i)
                        For Zr = 2 To 15
                            SlipLNg(Zm1, Zr) = SlipNb2(i, Zr)
                        Next
                    End If
                Next

                GeneralFunctions.Fase = 175
                ' Lines from 400 to 699 follow unchanged. The original 200–399 and 700–899 lines
                ' never reach SlipLNg; only their merged totals do.
                For i = 20 To GeneralFunctions.SlLaatste
                    If Val(GeneralFunctions.SL(i, 1)) >= 400 And Val(GeneralFunctions.SL(i, 1)) < 700 Then
                        Zm1 = Zm1 + 1
                        For Zr = 1 To 15
                            SlipLNg(Zm1, Zr) = GeneralFunctions.SL(i, Zr)
                        Next
                    End If
                Next

                GeneralFunctions.Fase = 187
                For i = 20 To GeneralFunctions.SlLaatste
                    ' Codes of 900 and above come last. The final order is: below 200, merged 2xx,
                    ' merged 7xx, 400–699, then 900 and up.
                    If Val(GeneralFunctions.SL(i, 1)) >= 900 Then
                        Zm1 = Zm1 + 1
                        For Zr = 1 To 15
                            SlipLNg(Zm1, Zr) = GeneralFunctions.SL(i, Zr)
                        Next
                    End If
                Next

                ' SlipLg marks the last row that the later passes read.
                SlipLg = Zm1

            Else
                GeneralFunctions.Fase = 191
                ' Without merging, the first 100 rows are copied in all 16 columns and SlipLg
                ' takes SL's own last index.
                For i = 1 To 100
                    For Zr = 0 To 15
                        SlipLNg(i, Zr) = GeneralFunctions.SL(i, Zr)
                    Next
                Next
                SlipLg = GeneralFunctions.SlLaatste
            End If

            GeneralFunctions.Fase = 300
            ' Every iteration first sets Fout to 1, so the flag ends at 1 exactly when the code of
            ' row SlipLg is blank. When SlipLg is below 20 the loop does not run and Fout keeps
            ' its earlier value.
            For i = 20 To SlipLg
                GeneralFunctions.Fout = 1
                If Trim(SlipLNg(i, 1)) <> "" Then
                    GeneralFunctions.Fout = 0
                End If
            Next

            ' Stops before either grid is touched and shows an error box. The booking buttons keep
            ' whatever state they already had.
            If GeneralFunctions.Fout = 1 Then
                GeneralFunctions.Oude = "Deze berekening kan niet gemaakt worden."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Vermoedelijk wordt hier gerekend naar een netto loon van NUL euro wat niet kan."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Maak eerst de netto-bruto berekening en maak dan een bruto-netto berekening waarbij u het voorschot aftrekt."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Bel anders de helpdesk 012-3456789"
                JalleToBas.MessKop = "Berekening gestopt"
                JalleToBas.MessBody = GeneralFunctions.Oude
                JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' resultList is a copy of SlipLNg with extra rows inserted. rlResultPtr is the write
            ' position, and copying stops once it reaches 150. Ordinary rows copy columns 0–14
            ' only.
            Dim resultList As String(,) = New String(150, 15) {}
            Dim rlResultPtr As Integer = -1
            Dim rlCurr As String = ""

            For i = 0 To UBound(SlipLNg)
                rlResultPtr = rlResultPtr + 1
                If (rlResultPtr + 1) > (UBound(resultList)) Then
                    Exit For
                End If
                For rlFld = 0 To 14
                    rlCurr = SlipLNg(i, rlFld)
                    resultList(rlResultPtr, rlFld) = rlCurr
                Next

                ' A row whose column 5 contains "WNSWAOBASIS*" gets a new row right after it.
                ' Every later row shifts down by one, and SlipLg grows so that the loops from 20
                ' to SlipLg still reach the last row.
                rlCurr = SlipLNg(i, 5)
                If (rlCurr <> Nothing) AndAlso rlCurr.Contains("WNSWAOBASIS*") Then
                    rlResultPtr = rlResultPtr + 1
                    For wnsRlFld = 1 To 15
                        resultList(rlResultPtr, wnsRlFld) = SlipLNg(i, wnsRlFld)
                    Next
                    SlipLg += 1
                    ' The inserted row keeps the source code in column 1 and the source column 2
                    ' as base. Column 3 becomes AP(43)/100 × base, rounded to two decimals.
                    ' Example: AP(43)=1.5 and base 2000 give 30.00. Column 5 is set to "WKO",
                    ' which the FGWG pass checks.
                    Dim AofPerc As Double = GeneralFunctions.AP(43) / 100
                    Dim wnsGebr As Double = Val(resultList(rlResultPtr, 2))
                    Dim wnsNet As String = GeneralFunctions.DoubleToDecs(AofPerc * wnsGebr, 2)

                    resultList(rlResultPtr, 2) = wnsGebr.ToString()
                    resultList(rlResultPtr, 3) = wnsNet
                    resultList(rlResultPtr, 4) = StaticData.DataFileMethods.GetFixValue(Enums.FixTypes.WgVastPercentage, Enums.FixValueTypes.AofPercAlgeheel)
                    resultList(rlResultPtr, 5) = "WKO"

                End If
            Next

            ' From here on SlipLNg is the expanded array, sized 151 by 16 like the original.
            SlipLNg = resultList

            'Vullen tbl
            GeneralFunctions.Fase = 301
            ' ReDim gives rows 0–100 and columns 0–6. The grids show columns 1–4 only: label,
            ' base, amount and percentage.
            ReDim SlipNb(100, 6)

            '1a
            Dim SlipRegel As Integer = 0
            Dim SlipKol As Integer = 0
            ' Zr is the next grid row. Each branch that skips a line undoes its increment with Zr
            ' − 1 before Continue For, so no blank rows are left behind.
            Zr = 0

            For i = 20 To SlipLg
                ' Only codes below 500 go into FgNB. The 180–199 range is held back for the
                ' pension block, and 400–499 shows only codes 410, 411 and 499.
                If GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) < 500 Then
                    GeneralFunctions.Fase = 303
                    Zr = Zr + 1
                    SlipRegel = Zr
                    SlipKol = 1
                    ' For codes 100–179, table entry LK(4, code−100) decides. Position 28 "T"
                    ' hides the line here; it appears in FGWG with a negated amount instead.
                    ' Position 24 "N" shows it, labelled by column 0 or the trimmed LK(2, …) name.
                    ' Anything else is skipped.
                    If GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) >= 100 And GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) < 180 Then
                        GeneralFunctions.Fase = 305
                        If Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100), 28, 1) = "T" Then
                            Zr = Zr - 1
                            Continue For
                        ElseIf Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100), 24, 1) = "N" Then
                            If SlipLNg(i, 0) = "" Then
                                SlipNb(SlipRegel, SlipKol) = Trim(GeneralFunctions.LK(2, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100))
                            Else
                                SlipNb(SlipRegel, SlipKol) = SlipLNg(i, 0)
                            End If
                        Else
                            Zr = Zr - 1
                            Continue For
                        End If
                    ElseIf GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) >= 180 And GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) < 200 Then
                        Zr = Zr - 1
                        Continue For
                    ElseIf GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) < 300 Then
                        GeneralFunctions.Fase = 307
                        Dim key = SlipLNg(i, 1)

                        Dim adds As Integer = (GeneralFunctions.ConvertToInt32(key) - 200) * 30
                        Dim keyint = 20 + adds
                        SlipNb(SlipRegel, SlipKol) = GeneralFunctions.WG(keyint)
                    ElseIf GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) < 400 Then
                        GeneralFunctions.Fase = 309
                        SlipNb(SlipRegel, SlipKol) = GeneralFunctions.WG(20 + ((GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 300) * 30))
                    ElseIf GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) = 410 Then
                        GeneralFunctions.Fase = 315
                        ' Code 410 is labelled by whether column 5 contains the lowercase text
                        ' "hand".
                        If InStr(SlipLNg(i, 5), "hand") > 0 Then
                            SlipNb(SlipRegel, SlipKol) = "LH handmatig"
                        Else
                            SlipNb(SlipRegel, SlipKol) = "LH tabel"
                        End If
                    ElseIf GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) = 411 Then
                        GeneralFunctions.Fase = 317
                        SlipNb(SlipRegel, SlipKol) = "LH bijzonder"
                    ElseIf GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) = 499 Then
                        GeneralFunctions.Fase = 317
                        SlipNb(SlipRegel, SlipKol) = "Netto verschil"
                    Else
                        Zr = Zr - 1
                        Continue For
                    End If

                    GeneralFunctions.Fase = 322
                    ' Column 2 (base) and column 4 (percentage, four decimals) are filled only
                    ' when nonzero. Column 3 (amount) is always filled, so a zero amount still
                    ' shows as formatted 0.
                    If Val(SlipLNg(i, 2)) <> 0 Then
                        GeneralFunctions.Fase = 324
                        SlipKol = 2
                        SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 2)), GeneralFunctions.FM)
                    End If

                    GeneralFunctions.Fase = 326
                    SlipKol = 3
                    SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 3)), GeneralFunctions.FM)
                    If Val(SlipLNg(i, 4)) <> 0 Then
                        GeneralFunctions.Fase = 328
                        SlipKol = 4
                        SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 4)), "#####0.0000")
                    End If
                End If
            Next

            '1b Pensioen
            GeneralFunctions.Fase = 401
            ' Pension block for codes 180–199. EvenSl adds one blank spacer row, and only before
            ' the first pension line, so no spacer appears when there are none.
            For i = 20 To SlipLg
                If Val(SlipLNg(i, 1)) >= 180 And Val(SlipLNg(i, 1)) < 200 Then
                    GeneralFunctions.Fase = 403
                    If EvenSl = False Then
                        Zr = Zr + 1
                        EvenSl = True
                    End If
                    Zr = Zr + 1
                    SlipRegel = Zr
                    SlipKol = 1
                    GeneralFunctions.Fase = 405
                    ' Same position-24 "N" test as the main block, but without the position-28
                    ' check and without trimming the LK(2) name. GoTo SkipRegel jumps to the label
                    ' just before Next, which acts as Continue For.
                    If Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100), 24, 1) = "N" Then
                        If SlipLNg(i, 0) = "" Then
                            SlipNb(SlipRegel, SlipKol) = GeneralFunctions.LK(2, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100)
                        Else
                            SlipNb(SlipRegel, SlipKol) = SlipLNg(i, 0)
                        End If
                    Else
                        Zr = Zr - 1
                        GoTo SkipRegel
                    End If

                    GeneralFunctions.Fase = 422
                    If Val(SlipLNg(i, 2)) <> 0 Then
                        GeneralFunctions.Fase = 424
                        SlipKol = 2
                        SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 2)), GeneralFunctions.FM)
                    End If

                    GeneralFunctions.Fase = 426
                    SlipKol = 3
                    SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 3)), GeneralFunctions.FM)
                    If Val(SlipLNg(i, 4)) <> 0 Then
                        GeneralFunctions.Fase = 428
                        SlipKol = 4
                        SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 4)), "#####0.0000")
                    End If
                End If
SkipRegel:
            Next

            '5a Netto
            GeneralFunctions.Fase = 501
            ' Leaves one blank row, then shows the net amount taken from header row 3, column 5.
            Zr = Zr + 2
            SlipKol = 1
            SlipRegel = Zr
            SlipNb(SlipRegel, SlipKol) = "Netto"
            GeneralFunctions.Fase = 503
            SlipKol = 3
            SlipRegel = Zr
            SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(3, 5)), GeneralFunctions.FM)

            ' The tenth character of WG(43) switches on the net minimum wage line, read from
            ' header row 15, column 1. A WG(43) shorter than ten characters makes Substring throw,
            ' which ends in the Catch.
            If GeneralFunctions.WG(43).Substring(9, 1) = "1" Then
                GeneralFunctions.Fase = 504
                Zr = Zr + 2
                SlipKol = 1
                SlipRegel = Zr
                SlipNb(SlipRegel, SlipKol) = "Netto minimumloon (normale uren)"
                SlipKol = 3
                SlipRegel = Zr

                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(15, 1)), GeneralFunctions.FM)
            End If

            FgNB.Rows.Clear()
            ' FgNB gets rows 1 to Zr+2, so two trailing blank rows are shown below the last line.
            For Zm1 = 1 To Zr + 2
                FgNB.Rows.Add(New Object() {SlipNb(Zm1, 1), SlipNb(Zm1, 2), SlipNb(Zm1, 3), SlipNb(Zm1, 4)})
            Next

            ' Clears columns 1–4 so the FGWG pass can reuse the same array. Stale text would
            ' otherwise show wherever that pass leaves a cell unset.
            For SlipRegel = 1 To 100
                For SlipKol = 1 To 4
                    SlipNb(SlipRegel, SlipKol) = ""
                Next
            Next

            GeneralFunctions.Fase = 505
            ' RegelPr is the net grid's row count; the offsets derived from it are kept in
            ' JalleToBas for use outside this method.
            JalleToBas.RegelPr = Zr + 2
            ' RegelPr is FgNB's row count. KPplek and, later, SUplek are fixed offsets from it,
            ' and RegelPr grows again once FGWG's size is known.
            JalleToBas.KPplek = JalleToBas.RegelPr + 3

            'Subs vormen
            GeneralFunctions.Fase = 507
            GeneralFunctions.Getal = 0
            ' Zr restarts at 0 for the FGWG grid. Getal sums column 3 of every line shown, with a
            ' sign depending on OngBuitenl.
            Zr = 0
            For i = 20 To SlipLg
                GeneralFunctions.Fase = 509
                Zr = Zr + 1
                SlipRegel = Zr
                SlipKol = 1
                ' IsWko picks out the rows inserted after each "WNSWAOBASIS*" line. It is tested
                ' only after the code-range branches, so it labels a row only when its code is not
                ' in 100–699.
                Dim IsWko As Boolean = (SlipLNg(i, 5) = "WKO")

                ' For codes 100–199, LK(4) position 28 "T" sets OngBuitenl, and such a line is
                ' always shown through the second branch. Position 18 "J" also shows the line. All
                ' other 1xx lines are skipped.
                If Val(SlipLNg(i, 1)) >= 100 And Val(SlipLNg(i, 1)) < 200 Then
                    If (Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100), 28, 1) = "T") Then
                        OngBuitenl = True
                    End If

                    If (Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100), 18, 1) = "J") Then
                        SlipNb(SlipRegel, SlipKol) = GeneralFunctions.LK(2, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100)
                    ElseIf (Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100), 28, 1) = "T") Then
                        SlipNb(SlipRegel, SlipKol) = GeneralFunctions.LK(2, GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 100)
                    Else
                        Zr = Zr - 1
                        Continue For
                    End If
                ElseIf Val(SlipLNg(i, 1)) >= 200 And Val(SlipLNg(i, 1)) < 700 Then
                    'handm en zvw passive nopay 0 to be skipped
                    Zr = Zr - 1
                    Continue For
                Else
                    ' This branch handles codes below 100 (non-numeric included, since Val gives
                    ' 0) and 700 and up. WKO rows always get the label "WKO" before any range
                    ' test.
                    If IsWko Then
                        SlipNb(SlipRegel, 1) = "WKO"
                    ElseIf Val(SlipLNg(i, 1)) < 800 Then
                        ' A 700–799 code takes its label from WG(20 + (code−700)×30); code 702
                        ' gives WG(80). WG(nr2+2) decides whether the employer record is loaded.
                        ' When that record has an AOF basis, the label gets either the tariff name
                        ' or "Uitkering -> hoog" in brackets.
                        Dim nr2 As Integer = 20 + ((GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 700) * 30)
                        Dim wgr = GeneralFunctions.WG(nr2)
                        SlipNb(SlipRegel, SlipKol) = wgr
                        Dim nr2plus = nr2 + 2

                        If Methods.IsWaoBasisLine(GeneralFunctions.WG, nr2plus) Then
                            Dim empResult = New EmployerService(GeneralFunctions.Pad).GetEmployer(GeneralFunctions.WgNr)
                            If empResult.HasAofBasis Then
                                Dim uitk = If(Methods.IsEmpUitkering(GeneralFunctions.Emp), "Uitkering -> hoog", empResult.AofTarifName)

                                If uitk.Length > 0 Then
                                    wgr &= " (" & uitk & ")"
                                End If

                                SlipNb(SlipRegel, SlipKol) = wgr
                            End If
                        End If

                        'Aof per percentage Afdrukken WKO bij AwF
                        GeneralFunctions.Fase = 5011
                        ' A label containing "AWF" in any letter case is replaced by the row's
                        ' column 5 text.
                        If InStr(SlipNb(SlipRegel, SlipKol).ToUpper, "AWF") > 0 Then
                            SlipNb(SlipRegel, SlipKol) = SlipLNg(i, 5)
                        End If
                    ElseIf Val(SlipLNg(i, 1)) < 900 Then
                        ' Codes 800–899 use the same WG stride from 800, followed by the same AWF
                        ' replacement.
                        SlipNb(SlipRegel, SlipKol) = GeneralFunctions.WG(20 + ((GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 800) * 30))

                        'Aof per percentage Afdrukken WKO bij AwF
                        GeneralFunctions.Fase = 5011
                        If InStr(SlipNb(SlipRegel, SlipKol).ToUpper, "AWF") > 0 Then
                            SlipNb(SlipRegel, SlipKol) = SlipLNg(i, 5)
                        End If
                    ElseIf Val(SlipLNg(i, 1)) >= 950 And Val(SlipLNg(i, 1)) <= 959 Then
                        JalleToBas.ResNr = GeneralFunctions.ConvertToInt32(SlipLNg(i, 1)) - 950
                        If GeneralFunctions.ResStam(JalleToBas.ResNr, 13) = "W" And Val(GeneralFunctions.ResStam(JalleToBas.ResNr, 9)) < 16 Then
                            SlipNb(SlipRegel, SlipKol) = GeneralFunctions.ResStam(JalleToBas.ResNr, 2)
                        Else
                            Zr = Zr - 1
                            Continue For
                        End If
                    Else
                        Zr = Zr - 1
                        Continue For
                    End If

                End If

                If Val(SlipLNg(i, 2)) <> 0 Then
                    SlipKol = 2
                    SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 2)), GeneralFunctions.FM)
                End If

                SlipKol = 3
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 3)), GeneralFunctions.FM)
                ' A flagged line is shown negated and subtracted from Getal, and the flag is then
                ' cleared so only that one line is affected. Example: a normal 100 followed by a
                ' flagged 40 gives Getal = 60.
                If OngBuitenl Then
                    SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 3)) * -1, GeneralFunctions.FM)
                End If

                If Val(SlipLNg(i, 4)) <> 0 Then
                    SlipKol = 4
                    SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(i, 4)), "#####0.0000")
                End If

                If OngBuitenl Then
                    GeneralFunctions.Getal = GeneralFunctions.Getal - Val(SlipLNg(i, 3))
                    OngBuitenl = False
                Else
                    GeneralFunctions.Getal = GeneralFunctions.Getal + Val(SlipLNg(i, 3))
                End If


            Next

            '5b Luk-Kort-vak
            GeneralFunctions.Fase = 601
            ' SUplek is set here and again to the same value after the subsidy rows. It depends
            ' only on RegelPr.
            JalleToBas.SUplek = JalleToBas.RegelPr + 2
            GeneralFunctions.Fase = 605

            'Totaal ex sub
            Zr = Zr + 2
            SlipRegel = Zr
            SlipKol = 1
            SlipNb(SlipRegel, SlipKol) = "Totaal excl subs"
            SlipRegel = Zr
            SlipKol = 3
            SlipNb(SlipRegel, SlipKol) = Format(GeneralFunctions.Getal, GeneralFunctions.FM)

            'Subsidies tijdens rekenen toevoegen
            If Val(SlipLNg(12, 6)) <> 0 Then
                Zr = Zr + 1
                SlipRegel = Zr
                SlipKol = 1
                SlipNb(SlipRegel, SlipKol) = "LKV Oudere"
                SlipKol = 2
                SlipNb(SlipRegel, SlipKol) = Format(GeneralFunctions.AP(120), GeneralFunctions.FM)
                SlipKol = 3
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(12, 6)), GeneralFunctions.FM)
                SlipKol = 4
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(5, 6)), GeneralFunctions.FM)
                GeneralFunctions.Getal = GeneralFunctions.Getal - Val(SlipLNg(12, 6))
            End If

            If Val(SlipLNg(12, 7)) <> 0 Then
                Zr = Zr + 1
                SlipRegel = Zr
                SlipKol = 1
                SlipNb(SlipRegel, SlipKol) = "LKV AGH"
                SlipKol = 2
                SlipNb(SlipRegel, SlipKol) = Format(GeneralFunctions.AP(122), GeneralFunctions.FM)
                SlipKol = 3
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(12, 7)), GeneralFunctions.FM)
                SlipKol = 4
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(5, 6)), GeneralFunctions.FM)
                GeneralFunctions.Getal = GeneralFunctions.Getal - Val(SlipLNg(12, 7))
            End If

            If Val(SlipLNg(12, 8)) <> 0 Then
                Zr = Zr + 1
                SlipRegel = Zr
                SlipKol = 1
                SlipNb(SlipRegel, SlipKol) = "LKV Doelgroep"
                SlipKol = 2
                SlipNb(SlipRegel, SlipKol) = Format(GeneralFunctions.AP(124), GeneralFunctions.FM)
                SlipKol = 3
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(12, 8)), GeneralFunctions.FM)
                SlipKol = 4
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(5, 6)), GeneralFunctions.FM)
                GeneralFunctions.Getal = GeneralFunctions.Getal - Val(SlipLNg(12, 8))
            End If

            If Val(SlipLNg(12, 9)) <> 0 Then
                Zr = Zr + 1
                SlipRegel = Zr
                SlipKol = 1
                SlipNb(SlipRegel, SlipKol) = "LKV Herplaatst"
                SlipKol = 2
                SlipNb(SlipRegel, SlipKol) = Format(GeneralFunctions.AP(126), GeneralFunctions.FM)
                SlipKol = 3
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(12, 9)), GeneralFunctions.FM)
                SlipKol = 4
                SlipNb(SlipRegel, SlipKol) = Format(Val(SlipLNg(5, 6)), GeneralFunctions.FM)
                GeneralFunctions.Getal = GeneralFunctions.Getal - Val(SlipLNg(12, 9))
            End If

            JalleToBas.SUplek = JalleToBas.RegelPr + 2

            '5c Totaal
            GeneralFunctions.Fase = 701
            ' One blank row is left, then the total including subsidies, using Getal after all
            ' subsidy deductions.
            Zr = Zr + 2
            SlipRegel = Zr
            SlipKol = 1
            SlipNb(SlipRegel, SlipKol) = "Totaal incl subs"
            SlipRegel = Zr
            SlipKol = 3
            SlipNb(SlipRegel, SlipKol) = Format(GeneralFunctions.Getal, GeneralFunctions.FM)

            ' RegelPr grows to FgNB rows + FGWG rows + 2.
            JalleToBas.RegelPr = JalleToBas.RegelPr + Zr + 2

            FGWG.Rows.Clear()
            ' Unlike FgNB, FGWG gets exactly rows 1 to Zr, with no trailing blanks.
            For Zm1 = 1 To Zr
                FGWG.Rows.Add(New Object() {SlipNb(Zm1, 1), SlipNb(Zm1, 2), SlipNb(Zm1, 3), SlipNb(Zm1, 4)})
            Next

            For SlipRegel = 1 To 100
                For SlipKol = 1 To 4
                    SlipNb(SlipRegel, SlipKol) = ""
                Next
            Next

            ' BoekWyz2 van toepassing alleen bij watcomerrors
            GeneralFunctions.Fase = 713
            For SlipRegel = 1 To 100
                For SlipKol = 1 To 4
                    SlipNb(SlipRegel, SlipKol) = ""
                Next
            Next

            GeneralFunctions.Fase = 5122
            ' BoekWyz2 is honoured once and then reset. For 95x rows of BW whose reserve has
            ' ResStam column 9 in 16–19, columns 3 and 4 are copied onto the SlipLNg row with the
            ' same code text. The loop tests at the end, so BW(20) is read even when SlLaatste is
            ' below 20.
            If JalleToBas.BoekWyz2 Then
                i = 19
                TeBoekenHand = 0
                GeneralFunctions.Fase = 5125
                Do
                    i = i + 1
                    If Microsoft.VisualBasic.Left(JalleToBas.BW(i, 1), 2) = "95" Then
                        VoorschotNw = GeneralFunctions.ConvertToInt32(JalleToBas.BW(i, 1)) - 950
                        If Val(GeneralFunctions.ResStam(VoorschotNw, 9)) >= 16 And Val(GeneralFunctions.ResStam(VoorschotNw, 9)) <= 19 Then
                            'Loonstaat afdrukken is VoorschotNw
                            GeneralFunctions.Fase = 5131
                            TeBoekenHand = 0
                            For Zm1 = 20 To SlipLg
                                If SlipLNg(Zm1, 1) = JalleToBas.BW(i, 1) Then
                                    '' Boekwysering toevoegen
                                    SlipLNg(Zm1, 3) = JalleToBas.BW(i, 3)
                                    SlipLNg(Zm1, 4) = JalleToBas.BW(i, 4)
                                End If
                            Next
                        End If

                    End If
                Loop Until i >= GeneralFunctions.SlLaatste
                JalleToBas.BoekWyz2 = False
            End If

            ' Fase 709 Voorschot eerst berekenen en onder scherm zetten
            GeneralFunctions.Fase = 709
            ' TeBoekenHand counts the 95x lines whose reserve has ResStam column 9 in 16–19. Only
            ' the first four fill control sets 0–3, and later ones are counted but not shown.
            TeBoekenHand = 0
            For Zm1 = 20 To SlipLg
                If Microsoft.VisualBasic.Left(SlipLNg(Zm1, 1), 2) = "95" Then
                    GeneralFunctions.Fase = 7091
                    Dim sl1 = SlipLNg(Zm1, 1)
                    Dim sl2 = SlipLNg(Zm1, 2)
                    VoorschotNw = GeneralFunctions.ConvertToInt32(sl1) - 950
                    Dim vorschNw = VoorschotNw
                    Dim resstam2 = GeneralFunctions.ResStam(vorschNw, 2)
                    Dim resstam9 = GeneralFunctions.ResStam(vorschNw, 9)
                    If Val(resstam9) >= 16 And Val(resstam9) <= 19 Then
                        GeneralFunctions.Fase = 7093
                        TeBoekenHand = TeBoekenHand + 1
                        'Loonstaat afdrukken is VoorschotNw
                        GeneralFunctions.Oude = JalleToBas.ResPay(9)
                        ' tijdens rekenen niet meer gebruikt

                        If TeBoekenHand < 5 Then
                            GeneralFunctions.Fase = 7095
                            If TeBoekenHand = 1 Then
                                lblTvtOm0.Text = VoorschotNw & "-" & resstam2
                                lblTvtBegin0.Text = JalleToBas.CumSn(vorschNw).ToString()
                                lblAutoPlus0.Text = sl2
                                GHandPlus0.Text = SlipLNg(Zm1, 3)
                                GHandPlus0.Enabled = True
                                GHandMin0.Enabled = True
                            ElseIf TeBoekenHand = 2 Then
                                lblTvtOm1.Text = VoorschotNw & "-" & resstam2
                                lblTvtBegin1.Text = JalleToBas.CumSn(vorschNw).ToString()
                                lblAutoPlus1.Text = sl2
                                GhandPlus1.Text = SlipLNg(Zm1, 3)
                                GhandPlus1.Enabled = True
                                GHandMin1.Enabled = True
                            ElseIf TeBoekenHand = 3 Then
                                lblTvtOm2.Text = VoorschotNw & "-" & resstam2
                                lblTvtBegin2.Text = JalleToBas.CumSn(vorschNw).ToString()
                                lblAutoPlus2.Text = sl2
                                GHandPlus2.Text = SlipLNg(Zm1, 3)
                                GHandPlus2.Enabled = True
                                GHandMin2.Enabled = True
                            ElseIf TeBoekenHand = 4 Then
                                lblTvtOm3.Text = VoorschotNw & "-" & resstam2
                                lblTvtBegin3.Text = JalleToBas.CumSn(vorschNw).ToString()
                                lblAutoPlus3.Text = sl2
                                GHandPlus3.Text = SlipLNg(Zm1, 3)
                                GHandPlus3.Enabled = True
                                GHandMin3.Enabled = True
                            End If

                            ' The hand amount in column 3 is written back to the first SL row
                            ' whose code equals "95" followed by the reserve number, so reserve 3
                            ' matches "953".
                            For Zr = 1 To GeneralFunctions.SlLaatste
                                If GeneralFunctions.SL(Zr, 1) = "95" & VoorschotNw Then
                                    GeneralFunctions.SL(Zr, 3) = SlipLNg(Zm1, 3)
                                    Exit For
                                End If
                            Next

                            ' A nonzero ResPay for the reserve becomes column 4 with its sign
                            ' flipped. Otherwise column 4 keeps the value from the slip, or from
                            ' BW when BoekWyz2 applied.
                            If Val(JalleToBas.ResPay(vorschNw)) <> 0 Then
                                SlipLNg(Zm1, 4) = GeneralFunctions.DoubleToString(Val(JalleToBas.ResPay(vorschNw)) * -1)
                                GeneralFunctions.Oude = ""
                            End If
                            If TeBoekenHand = 1 Then
                                GHandMin0.Text = SlipLNg(Zm1, 4)
                            ElseIf TeBoekenHand = 2 Then
                                GHandMin1.Text = SlipLNg(Zm1, 4)
                            ElseIf TeBoekenHand = 3 Then
                                GHandMin2.Text = SlipLNg(Zm1, 4)
                            ElseIf TeBoekenHand = 4 Then
                                GHandMin3.Text = SlipLNg(Zm1, 4)
                            End If
                            For Zr = 1 To GeneralFunctions.SlLaatste
                                If GeneralFunctions.SL(Zr, 1) = "95" & VoorschotNw Then
                                    GeneralFunctions.SL(Zr, 4) = SlipLNg(Zm1, 4)
                                    Exit For
                                End If
                            Next

                            ' End balance = CumSn + auto (col 2) + hand plus (col 3) − col 4,
                            ' rounded to cents. Example: 500 + 50 + 20 − (−30) = 600 when ResPay
                            ' was 30. Str puts a leading space before positive values.
                            GeneralFunctions.Getal = JalleToBas.CumSn(vorschNw)
                            GeneralFunctions.Getal = GeneralFunctions.Getal + Val(SlipLNg(Zm1, 2)) + Val(SlipLNg(Zm1, 3)) - Val(SlipLNg(Zm1, 4))
                            GeneralFunctions.Getal = Math.Round(GeneralFunctions.Getal, 2)

                            If TeBoekenHand = 1 Then
                                lblTvtEind0.Text = Str(GeneralFunctions.Getal)
                            ElseIf TeBoekenHand = 2 Then
                                lblTvtEind1.Text = Str(GeneralFunctions.Getal)
                            ElseIf TeBoekenHand = 3 Then
                                lblTvtEind2.Text = Str(GeneralFunctions.Getal)
                            ElseIf TeBoekenHand = 4 Then
                                lblTvtEind3.Text = Str(GeneralFunctions.Getal)
                            End If

                        End If
                    End If
                End If
            Next
            GeneralFunctions.Fase = 728

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' "vanconcept" in Oude stops the method before the title and labels change. The marker
            ' is cleared first so it works only once.
            If GeneralFunctions.Oude = "vanconcept" Then
                GeneralFunctions.Oude = ""
                Exit Sub
            End If

            ' The title combines the year, the employee number and the trimmed Emp(1).
            Me.Text = "Salarisberekening " & GeneralFunctions.ditJaar.ToString & "  Nr. " & GeneralFunctions.EmpNr & " " & Trim(GeneralFunctions.Emp(1))

            lblPer.Text = GeneralFunctions.SL(1, 2) & "  (" & GeneralFunctions.DoubleToString(JalleToBas.PerTel) & ")"
            lblPerDat.Text = GeneralFunctions.SL(1, 3)

            ' Characters 3–5 of SL(2,1) choose the table abbreviation. If none of the listed codes
            ' match, character 4 equal to "2" gives "G", and anything else gives "W".
            If Mid(GeneralFunctions.SL(2, 1), 3, 3) = "220" Then
                GeneralFunctions.Oude = "Art"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 3, 3) = "221" Then
                GeneralFunctions.Oude = "ArB"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 3, 3) = "220" Then
                GeneralFunctions.Oude = "Aan"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 3, 3) = "940" Then
                GeneralFunctions.Oude = "Ano"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 3, 3) = "226" Then
                GeneralFunctions.Oude = "Byz"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 3, 3) = "227" Then
                GeneralFunctions.Oude = "Byz"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 3, 3) = "228" Then
                GeneralFunctions.Oude = "Byz"
            ElseIf Mid(GeneralFunctions.SL(2, 1), 4, 1) = "2" Then
                GeneralFunctions.Oude = "G"
            Else
                GeneralFunctions.Oude = "W"
            End If

            ' A period suffix is appended: "-dag" when SL(19,4) contains "TD=" or TabelChange is
            ' set, "-kw" for "Student", or else a suffix from Emp(90) values 0–4. Other Emp(90)
            ' values add nothing. Example: "221", Emp(90)=1 and LHkorting 1 give "ArB-wk/Ja".
            If InStr(GeneralFunctions.SL(19, 4), "TD=") > 0 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-dag"
            ElseIf JalleToBas.TabelChange Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-dag"
            ElseIf GeneralFunctions.SL(2, 8) = "Student" Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-kw"
            ElseIf Val(GeneralFunctions.Emp(90)) = 0 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-mnd"
            ElseIf Val(GeneralFunctions.Emp(90)) = 1 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-wk"
            ElseIf Val(GeneralFunctions.Emp(90)) = 2 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-4w"
            ElseIf Val(GeneralFunctions.Emp(90)) = 3 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-kw"
            ElseIf Val(GeneralFunctions.Emp(90)) = 4 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "-d"
            End If
            If JalleToBas.LHkorting = 1 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude & "/Ja"
            Else
                GeneralFunctions.Oude = GeneralFunctions.Oude & "/Nee"
            End If

            ' SubSoort defaults to "NL" and Emp(69) values 1 and 2 change it. The first two
            ' letters of Emp(7) override both. The length check keeps Substring from throwing on a
            ' short or empty Emp(7).
            SubSoort = "NL"
            If Val(GeneralFunctions.Emp(69)) = 1 Then
                SubSoort = "LK"
            ElseIf Val(GeneralFunctions.Emp(69)) = 2 Then
                SubSoort = "DL"
            End If
            If GeneralFunctions.Emp(7).Length >= 2 Then
                If GeneralFunctions.Emp(7).Substring(0, 2) = "BE" Then
                    SubSoort = "BE"
                ElseIf GeneralFunctions.Emp(7).Substring(0, 2) = "SR" Then
                    SubSoort = "SA"
                ElseIf GeneralFunctions.Emp(7).Substring(0, 2) = "AW" Then
                    SubSoort = "SA"
                End If
            End If

            lblTijdvak.Text = GeneralFunctions.Oude & "/" & SubSoort
            lblDagen.Text = GeneralFunctions.DoubleToString(Val(GeneralFunctions.SL(3, 3)))
            lblZiekte.Text = GeneralFunctions.DoubleToString(Val(GeneralFunctions.SL(3, 4)))
            lblUrenDP.Text = GeneralFunctions.DoubleToDecs(Val(GeneralFunctions.SL(15, 2)), 2)
            lblOveruren.Text = GeneralFunctions.DoubleToString(Val(GeneralFunctions.SL(15, 4)))
            lblLft.Text = GeneralFunctions.DoubleToString(Val(GeneralFunctions.SL(4, 3)))

            If JalleToBas.RechtAowPerDatum Then
                lblAowRechtEindMnd.Text = "Aow"
            Else
                lblAowRechtEindMnd.Text = ""
            End If

            lblPTfact.Text = GeneralFunctions.SL(15, 3)
            lblByz2.Text = JalleToBas.ByzVerm
            ' When ByzVerm is blank, lblByz2 shows "AK = " plus SL(5,1). The tenth character of
            ' SL(2,7) equal to "1" overrides both, and the PMA marker is also stored in ByzVerm.
            If Trim(JalleToBas.ByzVerm) = "" Then
                lblByz2.Text = "AK = " & GeneralFunctions.SL(5, 1)
            End If
            If Mid(GeneralFunctions.SL(2, 7), 10, 1) = "1" Then
                JalleToBas.ByzVerm = ">>>>> PMA"
                lblByz2.Text = JalleToBas.ByzVerm
            End If

            'update Reserveringen
            ModBereek.ReserveringenTijdBijImport()

            ' The notice about days booked on a run with only special wages appears at most once
            ' while UBLgezien stays False. It needs days in SL(3,3) > 0, SL(8,5) > 0 and SL(6,5) =
            ' 0.
            If UBLgezien = False Then
                If (Val(GeneralFunctions.SL(3, 3)) > 0) And (Val(GeneralFunctions.SL(8, 5)) > 0) And (Val(GeneralFunctions.SL(6, 5)) = 0) Then
                    GeneralFunctions.Oude = "U verloont uitsluitend bijzonder loon maar boekt WEL loondagen."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "Dat voegt een tijdvak toe en verhoogt derhalve franchises en maximumdaglonen voor de werknemersverzekeringen."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    JalleToBas.MessKop = "Tijdvakcontrole"
                    JalleToBas.MessBody = GeneralFunctions.Oude
                    JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                UBLgezien = True
            End If

            'FASE 786
            GeneralFunctions.Fase = 786
            ' For this sector, column 15 of rows 20 onward is searched for two marker strings. The
            ' second is only looked for when the first is found. When both occur, an error box is
            ' shown and Oude is set to "FOUTEBOEL", but the buttons are still enabled below.
            If JalleToBas.SectorUitzend Then
                Dim precisieposSearch As Integer = 0
                Dim betaalPosSearch As Integer = 0
                For Zr = 20 To GeneralFunctions.SlLaatste
                    precisieposSearch = InStr(GeneralFunctions.SL(Zr, 15), "U0551-1116")
                    If precisieposSearch > 0 Then
                        Exit For
                    End If
                Next
                If precisieposSearch > 0 Then
                    For Zr = 20 To GeneralFunctions.SlLaatste
                        betaalPosSearch = InStr(GeneralFunctions.SL(Zr, 15), "U0551-1117")

                        If betaalPosSearch > 0 Then
                            Exit For
                        End If
                    Next
                    If betaalPosSearch > 0 Then
                        GeneralFunctions.Oude = "U past in deze boeking zowel StiPP Basis als StiPP Plus toe. Dat is niet goed. "
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Dat kunt u duidelijk zien op de tab Kostprijs."
                        JalleToBas.MessKop = "Uitzend Basis en Plus"
                        JalleToBas.MessBody = GeneralFunctions.Oude
                        JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GeneralFunctions.Oude = "FOUTEBOEL"
                    End If
                End If
            End If

            GeneralFunctions.Fase = 781
            SStab1.SelectedTab = TabPage1

            ' NettoMinLoonNietBoeken disables the four booking buttons for this display only. The
            ' flag is reset, so the next call enables them again.
            If JalleToBas.NettoMinLoonNietBoeken Then
                'Niet boeken nog bevestigd
                JalleToBas.NettoMinLoonNietBoeken = False
                CmdVolg.Enabled = False
                CmdBenA.Enabled = False
                cmdBoekEnPrint.Enabled = False
                CmdBoekEinde.Enabled = False
            Else
                CmdVolg.Enabled = True
                CmdBenA.Enabled = True
                cmdBoekEnPrint.Enabled = True
                CmdBoekEinde.Enabled = True
            End If

        Catch ex As Exception
            ' Any exception in the steps above lands here. The module name is set and ErPres is
            ' called, with Fase still holding the last step reached.
            GeneralFunctions.ErModule = "JalleToN - FrmSlipZien - LatenZien"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
