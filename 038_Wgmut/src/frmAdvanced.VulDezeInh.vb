' Loads one deduction's settings from the shared WG string array into the controls of frmAdvanced.
' Each deduction number InhNr owns thirty consecutive WG slots, from 50 + InhNr * 30 to 79 + InhNr
' * 30, so InhNr 2 reads slots 110 to 139. Each slot holds either a plain value or a
' fixed-position coded string that is cut apart with Left, Mid and Right. VulDezeInh reads the
' slots in a fixed order and sets the checked, selected, text, enabled and visible states; for
' InhNr 10 to 19 it also switches the form to a reduced layout. It rewrites a few out-of-range
' slots in WG itself, and any exception ends the fill and goes to ErPres.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmAdvanced
    Inherits Form

    ''' <summary>
    ''' Fills every control for the deduction at InhNr, which must already point at the wanted
    ''' deduction. Fase is moved forward before each step, so its value shows how far the fill got
    ''' when an exception is raised.
    ''' </summary>
    Private Sub VulDezeInh()
        Try
            'inh veranderd

            Fase = 0
            ErBnaam = ""
            Fase = 2
            SStab1.SelectTab(0)

            ' Slot 50 holds the deduction name shown in the first tab.
            txtInhNaam.Text = WG(50 + InhNr * 30)

            ' Only an exact "N" marks the deduction inactive; an empty or any other value leaves
            ' it active.
            If WG(51 + InhNr * 30) = "N" Then ChkAktief.Checked = False Else ChkAktief.Checked = True

            Fase = 4
            ' Slot 57 holds the ceiling code. BK, BD, BU1, BU2 and BJ map to list positions 1 to
            ' 5; any other code, including the "P" percentage codes, selects position 0.
            If WG(57 + InhNr * 30) = "BK" Then
                LstBP.SelectedIndex = 1 ' kontminimale bedrag
            Else
                If WG(57 + InhNr * 30) = "BD" Then
                    LstBP.SelectedIndex = 2 ' min dient
                Else
                    If WG(57 + InhNr * 30) = "BU1" Then
                        LstBP.SelectedIndex = 3 ' min uitzend
                    Else
                        If WG(57 + InhNr * 30) = "BU2" Then
                            LstBP.SelectedIndex = 4 ' min uitzend
                        Else
                            If WG(57 + InhNr * 30) = "BJ" Then
                                LstBP.SelectedIndex = 5 ' max jonggehandic
                            Else
                                LstBP.SelectedIndex = 0 ' geen bedrplafond
                            End If
                        End If
                    End If
                End If
            End If
            TabProcentVisibles()
            Fase = 6
            ' Slots 55 and 56 fill the amount fields whatever the slot 57 code is. With a "P" code
            ' the same two values are also shown below as the first percentage pair.
            GInhBedragWg.Text = WG(55 + InhNr * 30)
            GInhBedragEmp.Text = WG(56 + InhNr * 30)
            Fase = 8
            ' A slot 57 code starting with "P" means percentages. Slots 76 and 77 then each hold
            ' an optional extra period: characters 1 to 5 are a day/month start date, 9 to 15 the
            ' employee percentage and 19 to 25 the employer percentage.
            If Strings.Left(WG(57 + InhNr * 30), 1) = "P" Then
                GPrWg1.Text = WG(55 + InhNr * 30)
                GPrEmp1.Text = WG(56 + InhNr * 30)
                ' The five date characters are joined with "/" and BoekJaar before the check, so
                ' "01/07" is tested as a date in the booking year. Without a valid second period
                ' the third is cleared as well and is never read.
                If IsDatum(Strings.Left(WG(76 + InhNr * 30), 5) + "/" + BoekJaar) Then
                    MebPrDD2.Text = Strings.Left(WG(76 + InhNr * 30), 5)
                    GPrWg2.Text = Mid(WG(76 + InhNr * 30), 9, 7)
                    GPrEmp2.Text = Mid(WG(76 + InhNr * 30), 19, 7)
                    If IsDatum(Strings.Left(WG(77 + InhNr * 30), 5) + "/" + BoekJaar) Then
                        MebPrDd3.Text = Strings.Left(WG(77 + InhNr * 30), 5)
                        GPrWg3.Text = Mid(WG(77 + InhNr * 30), 9, 7)
                        GPrEmp3.Text = Mid(WG(77 + InhNr * 30), 19, 7)
                    Else
                        MebPrDd3.Text = ""
                        GPrWg3.Text = ""
                        GPrEmp3.Text = ""
                        MebPrDd3.Text = ""
                    End If
                Else
                    GPrWg2.Text = ""
                    GPrEmp2.Text = ""
                    MebPrDd3.Text = ""
                    GPrWg3.Text = ""
                    GPrEmp3.Text = ""
                    MebPrDD2.Text = ""
                    MebPrDd3.Text = ""
                End If
            End If
            Fase = 10
            ' Three spaces are appended so a code shorter than three characters still compares
            ' safely. Codes starting with "WNS" skip this block and keep the labels and the option
            ' choice already on the form.
            If Strings.Left(WG(52 + InhNr * 30) + "   ", 3) <> "WNS" Then
                OptRekenMethode0.Text = "Periode (max niet over byzloon)"
                OptRekenMethodeM.Text = "Periode (max over gewoon en byzloon)"
                OptRekenMethode1.Text = "Cumulatieve berekening"
                ' Slot 62 picks the method: "P" gives period, "M" gives period over both wage
                ' kinds, and any other value, including empty, gives cumulative.
                If WG(62 + InhNr * 30) = "P" Then
                    OptRekenMethode0.Checked = True
                ElseIf WG(62 + InhNr * 30) = "M" Then
                    OptRekenMethodeM.Checked = True
                Else
                    OptRekenMethode1.Checked = True
                End If
            End If
            Fase = 812
            ' Slots 58 to 60 hold list positions stored as text and are applied directly as
            ' indexes.
            LstGrtWg.SelectedIndex = ConvertToInt32(WG(58 + InhNr * 30))
            LstGrtNetto.SelectedIndex = ConvertToInt32(WG(59 + InhNr * 30))
            LstGrtBalans.SelectedIndex = ConvertToInt32(WG(60 + InhNr * 30))
            Fase = 14
            ' The age range must be exactly 4 characters: "1823" means 18 to 23, and "18AG" means
            ' from 18 with ChkAG checked. Any other length clears GLeeftVan, GLeeftTM and ChkAG.
            If Len(WG(63 + InhNr * 30)) = 4 Then
                GLeeftVan.Text = Strings.Left(WG(63 + InhNr * 30), 2)
                If UCase(Strings.Right(WG(63 + InhNr * 30), 2)) = "AG" Then
                    ChkAG.Checked = True
                    GLeeftTM.Text = ""
                Else
                    GLeeftTM.Text = Strings.Right(WG(63 + InhNr * 30), 2)
                    ChkAG.Checked = False
                End If
            Else
                GLeeftVan.Text = ""
                GLeeftTM.Text = ""
                ChkAG.Checked = False
            End If
            Fase = 15
            ' Slot 64 holds two four-digit birth years, so "19601970" shows 1960 to 1970. Any
            ' length other than 8 clears both fields.
            If Len(WG(64 + InhNr * 30)) = 8 Then
                GGebJVan.Text = Strings.Left(WG(64 + InhNr * 30), 4)
                GGebJtm.Text = Strings.Right(WG(64 + InhNr * 30), 4)
            Else
                GGebJVan.Text = ""
                GGebJtm.Text = ""
            End If
            ' The first character of slot 65 drives ChkGehJa: only "N" clears it, so an empty slot
            ' leaves it checked.
            If Strings.Left(WG(65 + InhNr * 30), 1) = "N" Then
                ChkGehJa.Checked = False
            Else
                ChkGehJa.Checked = True
            End If

            ' The second character of slot 65 picks one of five moments: B, C, D or E select a
            ' fixed option, and anything else, including a missing character, selects
            ' OptOpPeriodedatum. Each branch sets all five options, so exactly one ends up
            ' checked.
            If Mid(WG(65 + InhNr * 30), 2, 1) = "B" Then
                OptBeginBeginMaand.Checked = True
                OptOpVerjaardag.Checked = False
                OptOpPeriodedatum.Checked = False
                OptBeginEindeMaand.Checked = False
                OptOpEenJan.Checked = False
            ElseIf Mid(WG(65 + InhNr * 30), 2, 1) = "C" Then
                OptOpVerjaardag.Checked = True
                OptBeginBeginMaand.Checked = False
                OptOpPeriodedatum.Checked = False
                OptBeginEindeMaand.Checked = False
                OptOpEenJan.Checked = False
            ElseIf Mid(WG(65 + InhNr * 30), 2, 1) = "D" Then
                OptOpVerjaardag.Checked = False
                OptBeginBeginMaand.Checked = False
                OptOpPeriodedatum.Checked = False
                OptBeginEindeMaand.Checked = True
                OptOpEenJan.Checked = False
            ElseIf Mid(WG(65 + InhNr * 30), 2, 1) = "E" Then
                OptOpVerjaardag.Checked = False
                OptBeginBeginMaand.Checked = False
                OptOpPeriodedatum.Checked = False
                OptBeginEindeMaand.Checked = False
                OptOpEenJan.Checked = True
            Else
                OptOpPeriodedatum.Checked = True
                OptBeginBeginMaand.Checked = False
                OptOpVerjaardag.Checked = False
                OptBeginEindeMaand.Checked = False
                OptOpEenJan.Checked = False
            End If
            Fase = 16
            ' Oude is set to "vanstart" and VanStart to True while the option buttons are set, and
            ' both are reset later in the method.
            Oude = "vanstart"
            VanStart = True
            ' The checks run in order, so a later match wins. "U2" first checks OptFran4 through
            ' the "U" test and then OptFran5. "M" selects the same option as "T". A prefix that
            ' matches none leaves the earlier selection on the form.
            If Strings.Left(WG(53 + InhNr * 30), 1) = "N" Then OptFran0.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 1) = "J" Then OptFran1.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 1) = "T" Then OptFran2.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 1) = "D" Then OptFran3.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 1) = "U" Then OptFran4.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 2) = "U1" Then OptFran4.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 2) = "U2" Then OptFran5.Checked = True
            If Strings.Left(WG(53 + InhNr * 30), 1) = "M" Then OptFran2.Checked = True

            ' Same mapping for slot 54, except that plain "U" and "M" select nothing here.
            If Strings.Left(WG(54 + InhNr * 30), 1) = "N" Then OptMD0.Checked = True
            If Strings.Left(WG(54 + InhNr * 30), 1) = "J" Then OptMD1.Checked = True
            If Strings.Left(WG(54 + InhNr * 30), 1) = "D" Then OptMD3.Checked = True
            If Strings.Left(WG(54 + InhNr * 30), 1) = "T" Then OptMD2.Checked = True
            If Strings.Left(WG(54 + InhNr * 30), 2) = "U1" Then OptMD4.Checked = True
            If Strings.Left(WG(54 + InhNr * 30), 2) = "U2" Then OptMD5.Checked = True
            Oude = ""
            Fase = 18

            If Val(WG(72 + InhNr * 30)) = 1 Then ChkFrJong.Checked = True Else ChkFrJong.Checked = False

            Oude = "vanstart"
            VanStart = True
            Fase = 20
            ' A slot 67 value above 10 carries the "vol" flag plus 10, so "13" selects position 3
            ' and checks chkVol. A value above 20 is rewritten in WG to "11", giving position 1.
            If Val(WG(67 + InhNr * 30)) > 10 Then
                If Val(WG(67 + InhNr * 30)) > 20 Then WG(67 + InhNr * 30) = "11"
                lstGrondslag.SelectedIndex = ConvertToInt32(WG(67 + InhNr * 30)) - 10
                chkVol.Checked = True
            Else
                lstGrondslag.SelectedIndex = ConvertToInt32(WG(67 + InhNr * 30))
                chkVol.Checked = False
            End If
            GVolOpslag.Text = WG(74 + InhNr * 30)
            ' A zero or non-numeric slot 79 is stored back in WG as "0" before it is shown.
            If Val(WG(79 + InhNr * 30)) = 0 Then WG(79 + InhNr * 30) = "0"
            GVitaliteit.Text = WG(79 + InhNr * 30)
            ' Oude is reused here as a scratch copy of the slot 52 code.
            Oude = WG(52 + InhNr * 30) + "   "
            ' RENLAVIO forces period calculation and locks the choice. This runs after the slot 62
            ' selection, so it overrides that selection.
            If Strings.Left(Oude, 8) = "RENLAVIO" Then
                OptRekenMethode0.Checked = True
                FraRM.Enabled = False
                OptRekenMethode0.Enabled = False
                OptRekenMethode1.Enabled = False
                OptRekenMethodeM.Enabled = False
            Else
                OptRekenMethode0.Enabled = True
                OptRekenMethode1.Enabled = True
                OptRekenMethodeM.Enabled = True
                FraRM.Enabled = True
            End If
            Fase = 33

            ' betreft sper min loon
            'wns op grond uren
            Dim Teller As Integer
            ' Deductions 10 to 19, other than SPAWW, use the reduced layout. Their figures come
            ' from AP(80) and AP(82) divided by 260 instead of from slots 53, 54 and 66.
            If InhNr >= 10 And InhNr < 20 And WG(52 + InhNr * 30) <> "SPAWW" Then
                ' Example: AP(80) = 52001 gives 200.0038..., which formats as "200.004" and is cut
                ' to six characters, "200.00".
                Getal = AP(80) / 260 ' actueel max dagloon
                Dim W As String = Format(Getal, "#.###")
                W = Strings.Left(W, 6)
                GFranM.Text = "0"
                Try
                    ' The first three characters of the code are dropped, so "WNSWE*" is compared
                    ' as "WE*". Only WE* gets a franchise, AP(82) / 260 rounded to two decimals. A
                    ' code shorter than three characters gives a negative length, which
                    ' Strings.Right rejects; the empty Catch then leaves the three fields
                    ' unchanged.
                    If Strings.Right(WG(52 + InhNr * 30), Len(WG(52 + InhNr * 30)) - 3) = "WA*" Then
                        GFran.Text = "0"
                        GMaxDL.Text = W
                        GMaxlJaar.Text = AP(80).ToString
                    ElseIf Strings.Right(WG(52 + InhNr * 30), Len(WG(52 + InhNr * 30)) - 3) = "WE*" Then
                        GFran.Text = DoubleToString(AfrondXDec(AP(82) / 260, 2))
                        GMaxDL.Text = W
                        GMaxlJaar.Text = AP(80).ToString
                    ElseIf Strings.Right(WG(52 + InhNr * 30), Len(WG(52 + InhNr * 30)) - 3) = "WAOBASIS*" Then
                        GFran.Text = "0"
                        GMaxDL.Text = W
                        GMaxlJaar.Text = AP(80).ToString
                    ElseIf Strings.Right(WG(52 + InhNr * 30), Len(WG(52 + InhNr * 30)) - 3) = "WHK*" Then
                        GFran.Text = "0"
                        GMaxDL.Text = W
                        GMaxlJaar.Text = AP(80).ToString
                    ElseIf Strings.Right(WG(52 + InhNr * 30), Len(WG(52 + InhNr * 30)) - 3) = "ZVW*" Then
                        GFran.Text = "0"
                        GMaxDL.Text = W
                        GMaxlJaar.Text = AP(80).ToString
                    ElseIf Strings.Right(WG(52 + InhNr * 30), Len(WG(52 + InhNr * 30)) - 3) = "ZVWV*" Then
                        GFran.Text = "0"
                        GMaxDL.Text = W
                        GMaxlJaar.Text = AP(80).ToString
                    Else
                        GFran.Text = "0"
                        GMaxDL.Text = "0"
                        GMaxlJaar.Text = "0"
                    End If
                Catch ex As Exception
                End Try
                '20171227 begin
                ChkPTfactor.Enabled = False
                ' Here amount, ceiling and franchise inputs are disabled, age and birth-year
                ' fields are hidden, and the WNS kind list replaces the pension number field.
                ChkPtOU.Enabled = False
                chkPtBoven1.Enabled = False
                LstBP.Enabled = False
                GMaxDL.Enabled = False
                GMinL.Enabled = False
                lblMDL.Enabled = False
                lblMinL.Enabled = False
                LblFr.Enabled = False
                lblFrM.Enabled = False
                GFran.Enabled = False
                GFranM.Enabled = False
                GLeeftTM.Visible = False
                GLeeftVan.Visible = False
                GGebJVan.Visible = False
                GGebJtm.Visible = False
                ChkVakGeld.Enabled = False
                ChkByzBel.Enabled = False
                FraVol.Visible = False
                OptFran0.Enabled = False
                OptFran1.Enabled = False
                OptFran2.Enabled = False
                OptFran3.Enabled = False
                OptFran4.Enabled = False
                OptFran5.Enabled = False
                OptMD0.Enabled = False
                OptMD1.Enabled = False
                OptMD2.Enabled = False
                OptMD3.Enabled = False
                OptMD4.Enabled = False
                OptMD5.Enabled = False
                GMaxlJaar.Enabled = False
                lblMlJ.Enabled = False
                LstWnsSrt.Visible = True
                lblWnsSrt.Visible = True
                lblPensAang.Visible = False
                txtPensAangNr.Visible = False
                '20171227 end
            Else
                ''20191118 oud mask
                Fase = 33
                ' Slot 53 layout: two type characters, a ten-digit amount in characters 3 to 12,
                ' an eight-digit integer part in 13 to 20, and the last two characters as
                ' decimals. "J1" + "0000012345" + "00001234" + "56" shows 12345 and 1234.56.
                Dim SoortFran As String = Strings.Left(WG(53 + InhNr * 30), 2)
                Oude = Mid(WG(53 + InhNr * 30), 3, 10)
                ' Leading zeros are stripped one at a time, so an amount made only of zeros ends
                ' up as an empty field, not "0".
                While Strings.Left(Oude, 1) = "0" : Oude = Strings.Right(Oude, Len(Oude) - 1) : End While
                GFran.Text = Oude
                GFranM.Text = Int(Val(Mid(WG(53 + InhNr * 30), 13, 8))) & "." & Strings.Right(WG(53 + InhNr * 30), 2)
                Dim SoortMD As String = Strings.Left(WG(54 + InhNr * 30), 2)
                Oude = Mid(WG(54 + InhNr * 30), 3, 10)
                While Strings.Left(Oude, 1) = "0" : Oude = Strings.Right(Oude, Len(Oude) - 1) : End While
                GMaxDL.Text = Oude
                ' The last ten characters of slot 54 are eight integer digits and two decimals, so
                ' "0000123456" shows 1234.56.
                Oude = Strings.Right(WG(54 + InhNr * 30), 10)
                GMaxlJaar.Text = Int(Val(Strings.Left(Oude, 8))) & "." & Strings.Right(Oude, 2)

                ' A slot 66 shorter than ten characters is replaced in WG by "DD" followed by
                ' zeros, so GMinL then shows empty.
                If Len(WG(66 + InhNr * 30)) < 10 Then WG(66 + InhNr * 30) = "DD00000000000000000000"
                Oude = Mid(WG(66 + InhNr * 30), 3, 10)
                While Strings.Left(Oude, 1) = "0" : Oude = Strings.Right(Oude, Len(Oude) - 1) : End While
                GMinL.Text = Oude

                Fase = 451
                ' The key is found without regard to case, and the two characters after "UITZCN="
                ' are taken. In "AB;UITZCN=07" Teller is 4 and Mid starts at 11, giving "07".
                Teller = InStr(UCase(WG(78 + InhNr * 30)), "UITZCN=")
                If Teller > 0 Then
                    Oude = Mid(WG(78 + InhNr * 30), Teller + 7, 2)
                    GUitzCN.Text = Oude
                Else
                    GUitzCN.Text = ""
                End If
                ''20191118
                txtPensAangNr.Text = WG(52 + InhNr * 30)


                ' Every control disabled or hidden in the reduced layout is restored here, so
                ' switching between deductions of both kinds leaves no stale state.
                ChkPTfactor.Enabled = True
                ChkPtOU.Enabled = True
                chkPtBoven1.Enabled = True
                LstBP.Enabled = True
                GMaxDL.Enabled = True
                GMinL.Enabled = True
                lblMDL.Enabled = True
                lblMinL.Enabled = True
                LblFr.Enabled = True
                lblFrM.Enabled = True
                GFran.Enabled = True
                GFranM.Enabled = True
                GLeeftTM.Visible = True
                GLeeftVan.Visible = True
                GGebJVan.Visible = True
                GGebJtm.Visible = True
                ChkVakGeld.Enabled = True
                ChkByzBel.Enabled = True
                FraVol.Visible = True
                ' SPAWW uses this full layout but still hides FraVol.
                If WG(52 + InhNr * 30) = "SPAWW" Then
                    FraVol.Visible = False
                End If
                OptFran0.Enabled = True
                OptFran1.Enabled = True
                OptFran2.Enabled = True
                OptFran3.Enabled = True
                OptFran4.Enabled = True
                OptFran5.Enabled = True
                OptMD0.Enabled = True
                OptMD1.Enabled = True
                OptMD2.Enabled = True
                OptMD3.Enabled = True
                OptMD4.Enabled = True
                OptMD5.Enabled = True
                GMaxlJaar.Enabled = True
                lblMlJ.Enabled = True
                LstWnsSrt.Visible = False
                lblWnsSrt.Visible = False
                lblPensAang.Visible = True
                txtPensAangNr.Visible = True
            End If
            Fase = 30
            ' Slot 61 encodes the part-time options: 0 clears everything. 10 and 20 clear ChkPtOU,
            ' and 11 and 21 check it. Any value above 11 checks chkPtBoven1, so 21 checks all
            ' three. Other non-zero values, such as 5, leave ChkPtOU as it was.
            If Val(WG(61 + InhNr * 30)) = 0 Then
                ChkPTfactor.Checked = False
                ChkPtOU.Checked = False
                ChkPtOU.Enabled = False
                chkPtBoven1.Enabled = False
            Else
                ChkPTfactor.Checked = True
                ChkPtOU.Enabled = True
                chkPtBoven1.Enabled = True
                If Val(WG(61 + InhNr * 30)) = 10 Or Val(WG(61 + InhNr * 30)) = 20 Then
                    ChkPtOU.Checked = False
                ElseIf Val(WG(61 + InhNr * 30)) = 11 Or Val(WG(61 + InhNr * 30)) = 21 Then
                    ChkPtOU.Checked = True
                End If
                '20171103
                If Val(WG(61 + InhNr * 30)) > 11 Then
                    chkPtBoven1.Checked = True
                Else
                    chkPtBoven1.Checked = False
                End If
            End If
            ''20201228 pfzw ekp eindeCN =1
            If SectorID = "035" Or PFZW = True Then
                chkPtBoven1.Visible = False
            End If

            Fase = 34
            GPggmFr.Text = WG(75 + InhNr * 30)
            Oude = ""
            Fase = 36
            If Val(WG(70 + InhNr * 30)) = 0 Then ChkVakGeld.Checked = False Else ChkVakGeld.Checked = True
            Fase = 37
            If Val(WG(71 + InhNr * 30)) = 1 Then ChkByzBel.Checked = True Else ChkByzBel.Checked = False
            Fase = 40
            ' Linear search for the slot 73 value in LvpZien(n, 0) for n = 1 to LvpLaatste; the
            ' loop stops at a match or when Teller reaches LvpLaatste + 1. With LvpLaatste = 3 and
            ' a match in row 2 the list shows position 2; no match gives position 0.
            Teller = 0
            Do
                Teller += 1
            Loop While Val(WG(73 + InhNr * 30)) <> Val(LvpZien(Teller, 0)) AndAlso Teller <> LvpLaatste + 1
            If Teller > LvpLaatste Then
                LstLVP.SelectedIndex = 0
            Else
                LstLVP.SelectedIndex = Teller
            End If
            Fase = 42
            ' Each of the ten characters of slot 69 drives one checkbox, and "1" or "5" checks it.
            ' Positions past the end of a short string yield "" through Mid and stay unchecked.
            ChN0.Checked = False : If Mid(WG(69 + InhNr * 30), 1, 1) = "1" Or Mid(WG(69 + InhNr * 30), 1, 1) = "5" Then ChN0.Checked = True
            ChN1.Checked = False : If Mid(WG(69 + InhNr * 30), 2, 1) = "1" Or Mid(WG(69 + InhNr * 30), 2, 1) = "5" Then ChN1.Checked = True
            ChN2.Checked = False : If Mid(WG(69 + InhNr * 30), 3, 1) = "1" Or Mid(WG(69 + InhNr * 30), 3, 1) = "5" Then ChN2.Checked = True
            ChN3.Checked = False : If Mid(WG(69 + InhNr * 30), 4, 1) = "1" Or Mid(WG(69 + InhNr * 30), 4, 1) = "5" Then ChN3.Checked = True
            ChN4.Checked = False : If Mid(WG(69 + InhNr * 30), 5, 1) = "1" Or Mid(WG(69 + InhNr * 30), 5, 1) = "5" Then ChN4.Checked = True
            ChN5.Checked = False : If Mid(WG(69 + InhNr * 30), 6, 1) = "1" Or Mid(WG(69 + InhNr * 30), 6, 1) = "5" Then ChN5.Checked = True
            ChN6.Checked = False : If Mid(WG(69 + InhNr * 30), 7, 1) = "1" Or Mid(WG(69 + InhNr * 30), 7, 1) = "5" Then ChN6.Checked = True
            ChN7.Checked = False : If Mid(WG(69 + InhNr * 30), 8, 1) = "1" Or Mid(WG(69 + InhNr * 30), 8, 1) = "5" Then ChN7.Checked = True
            ChN8.Checked = False : If Mid(WG(69 + InhNr * 30), 9, 1) = "1" Or Mid(WG(69 + InhNr * 30), 9, 1) = "5" Then ChN8.Checked = True
            ChN9.Checked = False : If Mid(WG(69 + InhNr * 30), 10, 1) = "1" Or Mid(WG(69 + InhNr * 30), 10, 1) = "5" Then ChN9.Checked = True
            Fase = 44
            ' Same character-by-character rule for slot 68 and the ChG boxes.
            ChG0.Checked = False : If Mid(WG(68 + InhNr * 30), 1, 1) = "1" Or Mid(WG(68 + InhNr * 30), 1, 1) = "5" Then ChG0.Checked = True
            ChG1.Checked = False : If Mid(WG(68 + InhNr * 30), 2, 1) = "1" Or Mid(WG(68 + InhNr * 30), 2, 1) = "5" Then ChG1.Checked = True
            ChG2.Checked = False : If Mid(WG(68 + InhNr * 30), 3, 1) = "1" Or Mid(WG(68 + InhNr * 30), 3, 1) = "5" Then ChG2.Checked = True
            ChG3.Checked = False : If Mid(WG(68 + InhNr * 30), 4, 1) = "1" Or Mid(WG(68 + InhNr * 30), 4, 1) = "5" Then ChG3.Checked = True
            ChG4.Checked = False : If Mid(WG(68 + InhNr * 30), 5, 1) = "1" Or Mid(WG(68 + InhNr * 30), 5, 1) = "5" Then ChG4.Checked = True
            ChG5.Checked = False : If Mid(WG(68 + InhNr * 30), 6, 1) = "1" Or Mid(WG(68 + InhNr * 30), 6, 1) = "5" Then ChG5.Checked = True
            ChG6.Checked = False : If Mid(WG(68 + InhNr * 30), 7, 1) = "1" Or Mid(WG(68 + InhNr * 30), 7, 1) = "5" Then ChG6.Checked = True
            ChG7.Checked = False : If Mid(WG(68 + InhNr * 30), 8, 1) = "1" Or Mid(WG(68 + InhNr * 30), 8, 1) = "5" Then ChG7.Checked = True
            ChG8.Checked = False : If Mid(WG(68 + InhNr * 30), 9, 1) = "1" Or Mid(WG(68 + InhNr * 30), 9, 1) = "5" Then ChG8.Checked = True
            ChG9.Checked = False : If Mid(WG(68 + InhNr * 30), 10, 1) = "1" Or Mid(WG(68 + InhNr * 30), 10, 1) = "5" Then ChG9.Checked = True
            Fase = 46
            ' Only the exact code "WNSZVW*" locks the employer percentage fields, and only
            ' "WNSZVWV*" locks the employee fields. Any other code re-enables them.
            If WG(52 + InhNr * 30) = "WNSZVW*" Then ' bij zvw geen gegevens uit wg 
                GPrEmp1.Enabled = False
                GPrEmp2.Enabled = False
                GPrEmp3.Enabled = False
            Else
                GPrEmp1.Enabled = True
                GPrEmp2.Enabled = True
                GPrEmp3.Enabled = True
            End If
            ''20171031
            If WG(52 + InhNr * 30) = "WNSZVWV*" Then ' bij zvw geen gegevens uit wg 
                GPrWg1.Enabled = False
                GPrWg2.Enabled = False
                GPrWg3.Enabled = False
            Else
                GPrWg1.Enabled = True
                GPrWg2.Enabled = True
                GPrWg3.Enabled = True
            End If

            ' The VUT checkbox, the PGGM franchise and ChkFrJong are shown only for deductions 0
            ' to 7.
            If InhNr >= 8 Then
                ChkVut50.Visible = False
                '20190920 
                LblPggmFr.Visible = False
                GPggmFr.Visible = False
                '20240429 aanp VUT wns 60%-tarieven
                ChkFrJong.Visible = False
            Else
                ChkVut50.Visible = True
                LblPggmFr.Visible = True
                GPggmFr.Visible = True
                ChkFrJong.Visible = True
            End If

            Fase = 200
            ' "WNSWA*" leaves LstWnsSrt unchanged, and position 1 is never chosen here. Any code
            ' not listed also keeps the current selection.
            If WG(52 + InhNr * 30) = "WNSWA*" Then '20241025 ipv LstWnsSrt.SelectedIndex = 0
            ElseIf WG(52 + InhNr * 30) = "WNSWE*" Then
                LstWnsSrt.SelectedIndex = 0
            ElseIf WG(52 + InhNr * 30) = "WNSWAOBASIS*" Then
                LstWnsSrt.SelectedIndex = 2
            ElseIf WG(52 + InhNr * 30) = "WNSWHK*" Then
                LstWnsSrt.SelectedIndex = 3
            ElseIf WG(52 + InhNr * 30) = "WNSZVW*" Then
                LstWnsSrt.SelectedIndex = 4
            ElseIf WG(52 + InhNr * 30) = "WNSZVWV*" Then
                LstWnsSrt.SelectedIndex = 5
            ElseIf WG(52 + InhNr * 30) = "WNSUFO*" Then
                LstWnsSrt.SelectedIndex = 6
            End If
            ' VanStart is cleared only after a full fill; the Catch below does not reset it.
            VanStart = False
        Catch e1 As Exception
            ' ErModule is set just before ErPres is called, so the failing routine can be
            ' identified together with the last Fase value.
            ErModule = "WgMut - frmAdvanced - Sub VulDezeInh"
            ErPres()
        End Try
    End Sub
End Class
