' Loads an employee's fixed-width Emp record strings into the bank and social tabs of the employee
' form, and works out which AWF rate applies. SetTabBanken cuts each of six bank records into
' IBAN, BIC, description, print flag, beneficiary and place, and checks the IBAN first.
' SetTabSociaal maps the age, Emp fields and sociaalInformatie values onto checkboxes and combo
' indexes. AwfKeuze then reads those same controls, so its answer depends on SetTabSociaal having
' filled them. Both Set methods write progress into the shared Fase and ErBnaam fields, and each
' Catch puts its method name in ErModule before calling ErPres.
Imports SelnoDor

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    '29072019
    Private Sub SetTabBanken()
        Try

            ErBnaam = ""
            Fase = 0
            Dim indx As Integer = -1

            Fase = 16
            ' The five wage-code combos are filled before any record is read, because the
            ' SelectedIndex guards further down compare against their item counts.
            FillLoonCodes(cbo_LoonCodeTab2)
            FillLoonCodes(cbo_LoonCodeTab3)
            FillLoonCodes(cbo_LoonCodeTab4)
            FillLoonCodes(cbo_LoonCodeTab5)
            FillLoonCodes(cbo_LoonCodeTab6)

            Dim iban As String

            Fase = 17
            ' Each bank record is fixed-width: IBAN at 0–33, BIC at 34–44, description at 45–75,
            ' print flag at 76, beneficiary at 77–96 and place at 97–118. A record shorter than 97
            ' characters makes Substring throw, which jumps to the Catch and leaves all later
            ' accounts unfilled.
            If Emp(16).Substring(0, 34).Trim.Length > 0 Then
                iban = Emp(16).Substring(0, 34).Trim
                ' An IBAN that fails CheckIban is not shown. The user gets a notice, and both the
                ' account and the BIC are blanked.
                If CheckIban(iban, True) Then
                    lgs_Netto1RekNr.AddValue(Emp(16).Substring(0, 34).Trim, False)
                    txt_Netto1Bic.Text = Emp(16).Substring(34, 11).Trim
                Else
                    MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_Netto1RekNr.AddValue("", False)
                    txt_Netto1Bic.Text = ""
                End If
            Else
                lgs_Netto1RekNr.AddValue("", False)
                txt_Netto1Bic.Text = ""
            End If

            txt_Netto1Omschrijving.Text = Emp(16).Substring(45, 31).Trim
            ' The print-flag character goes through ConvertToInt32 and then Convert.ToBoolean, so
            ' any nonzero number checks the box and 0 leaves it clear.
            chk_Netto1Printen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(16).Substring(76, 1)))
            txt_Netto1Begunstigde.Text = Emp(16).Substring(77, 20).Trim
            ' The place is read only from records of at least 119 characters; for shorter records
            ' the textbox keeps its current text.
            If Emp(16).Length >= 119 Then txt_Netto1Woonplaats.Text = Emp(16).Substring(97, 22).Trim

            ' Fase is set to the Emp index of the record being parsed, so after an exception the
            ' value left in Fase identifies that record.
            Fase = 27
            If Emp(27).Substring(0, 34).Trim.Length > 0 Then
                iban = Emp(27).Substring(0, 34).Trim
                If CheckIban(iban, True) Then
                    lgs_Netto2RekNr.AddValue(Emp(27).Substring(0, 34).Trim, False)
                    txt_Netto2Bic.Text = Emp(27).Substring(34, 11).Trim
                Else
                    MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_Netto2RekNr.AddValue("", False)
                    txt_Netto2Bic.Text = ""
                End If
            Else
                lgs_Netto2RekNr.AddValue("", False)
                txt_Netto2Bic.Text = ""
            End If
            txt_Netto2Omschrijving.Text = Emp(27).Substring(45, 31).Trim
            chk_Netto2Printen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(27).Substring(76, 1)))
            txt_Netto2Begunstigde.Text = Emp(27).Substring(77, 20).Trim
            If Emp(27).Length >= 119 Then txt_Netto2Woonplaats.Text = Emp(27).Substring(97, 22).Trim

            ' The index from GetLoonCode is applied only when it does not exceed the last item
            ' index; otherwise the combo keeps its current selection. The first record, Emp(16),
            ' has no wage-code combo.
            indx = GetLoonCode(Emp(27))
            If (cbo_LoonCodeTab2.Items.Count - 1) >= indx Then cbo_LoonCodeTab2.SelectedIndex = indx

            Fase = 50
            If Emp(50).Substring(0, 34).Trim.Length > 0 Then
                iban = Emp(50).Substring(0, 34).Trim
                If CheckIban(iban, True) Then
                    lgs_Netto3RekNr.AddValue(Emp(50).Substring(0, 34).Trim, False)
                    txt_Netto3Bic.Text = Emp(50).Substring(34, 11).Trim
                Else
                    MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_Netto3RekNr.AddValue("", False)
                    txt_Netto3Bic.Text = ""
                End If
            Else
                lgs_Netto3RekNr.AddValue("", False)
                txt_Netto3Bic.Text = ""
            End If
            txt_Netto3Omschrijving.Text = Emp(50).Substring(45, 31).Trim
            chk_Netto3Printen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(50).Substring(76, 1)))
            txt_Netto3Begunstigde.Text = Emp(50).Substring(77, 20).Trim
            If Emp(50).Length >= 119 Then txt_Netto3Woonplaats.Text = Emp(50).Substring(97, 22).Trim

            indx = GetLoonCode(Emp(50))
            If (cbo_LoonCodeTab3.Items.Count - 1) >= indx Then cbo_LoonCodeTab3.SelectedIndex = indx

            Fase = 29
            If Emp(29).Substring(0, 34).Trim.Length > 0 Then
                iban = Emp(29).Substring(0, 34).Trim
                If CheckIban(iban, True) Then
                    lgs_LevensloopRekNr.AddValue(Emp(29).Substring(0, 34).Trim, False)
                    txt_LevensloopBic.Text = Emp(29).Substring(34, 11).Trim
                Else
                    MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_LevensloopRekNr.AddValue("", False)
                    txt_LevensloopBic.Text = ""
                End If
            Else
                lgs_LevensloopRekNr.AddValue("", False)
                txt_LevensloopBic.Text = ""
            End If
            txt_LevensloopOmschrijving.Text = Emp(29).Substring(45, 31).Trim
            chk_LevensloopPrinten.Checked = Convert.ToBoolean(ConvertToInt32(Emp(29).Substring(76, 1)))
            txt_LevensloopBegunstigde.Text = Emp(29).Substring(77, 20).Trim
            If Emp(29).Length >= 119 Then txt_LevensloopWoonplaats.Text = Emp(29).Substring(97, 22).Trim

            ' Records are not paired with combos in tab order: Emp(29) drives Tab5, while Emp(21)
            ' below drives Tab4.
            indx = GetLoonCode(Emp(29))
            If (cbo_LoonCodeTab5.Items.Count - 1) >= indx Then cbo_LoonCodeTab5.SelectedIndex = indx

            Fase = 21
            If Emp(21).Substring(0, 34).Trim.Length > 0 Then
                iban = Emp(21).Substring(0, 34).Trim
                If CheckIban(iban, True) Then
                    lgs_ReserveRekNr.AddValue(Emp(21).Substring(0, 34).Trim, False)
                    txt_ReserveBic.Text = Emp(21).Substring(34, 11).Trim
                Else
                    MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_ReserveRekNr.AddValue("", False)
                    txt_ReserveBic.Text = ""
                End If
            Else
                lgs_ReserveRekNr.AddValue("", False)
                txt_ReserveBic.Text = ""
            End If
            txt_ReserveOmschrijving.Text = Emp(21).Substring(45, 31).Trim
            chk_ReservePrinten.Checked = Convert.ToBoolean(ConvertToInt32(Emp(21).Substring(76, 1)))
            txt_ReserveBegunstigde.Text = Emp(21).Substring(77, 20).Trim
            If Emp(21).Length >= 119 Then txt_ReserveWoonplaats.Text = Emp(21).Substring(97, 22).Trim

            indx = GetLoonCode(Emp(21))
            If (cbo_LoonCodeTab4.Items.Count - 1) >= indx Then cbo_LoonCodeTab4.SelectedIndex = indx

            Fase = 12
            If Emp(12).Substring(0, 34).Trim.Length > 0 Then
                iban = Emp(12).Substring(0, 34).Trim
                If CheckIban(iban, True) Then
                    lgs_BankSpaarRekNr.AddValue(Emp(12).Substring(0, 34).Trim, False)
                    txt_BankSpaarBic.Text = Emp(12).Substring(34, 11).Trim
                Else
                    MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_BankSpaarRekNr.AddValue("", False)
                    txt_BankSpaarBic.Text = ""
                End If
            Else
                lgs_BankSpaarRekNr.AddValue("", False)
                txt_BankSpaarBic.Text = ""
            End If
            txt_BankSpaarOmschrijving.Text = Emp(12).Substring(45, 31).Trim
            chk_BankSpaarPrinten.Checked = Convert.ToBoolean(ConvertToInt32(Emp(12).Substring(76, 1)))
            txt_BankSpaarBegunstigde.Text = Emp(12).Substring(77, 20).Trim
            If Emp(12).Length >= 119 Then txt_BankSpaarWoonplaats.Text = Emp(12).Substring(97, 22).Trim

            indx = GetLoonCode(Emp(12))
            If (cbo_LoonCodeTab6.Items.Count - 1) >= indx Then cbo_LoonCodeTab6.SelectedIndex = indx

            Fase = 98
            ' This checkbox comes from sociaalInformatie, not from an Emp record.
            chk_Clieop03.Checked = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabBanken"
            ErPres()
        End Try
    End Sub
    '27072019
    Private Sub SetTabSociaal()
        Try
            ErBnaam = ""
            Fase = 0
            ' The age comes from Emp(10) through Leeftijd0101 and drives both visibility blocks
            ' below.
            Dim leeftijd As Integer = Leeftijd0101(Emp(10))
            ' For Emp(90) values 1 or 4, both youth checkboxes appear only below age 21 and are
            ' unchecked when hidden. For any other value both are hidden without changing their
            ' check state.
            If Val(Emp(90)) = 1 Or Val(Emp(90)) = 4 Then
                If leeftijd < 21 Then
                    chkUrenGrensAwf.Visible = True
                    chkJongereHoog.Visible = True
                Else
                    chkUrenGrensAwf.Visible = False
                    chkUrenGrensAwf.Checked = False
                    chkJongereHoog.Visible = False
                    chkJongereHoog.Checked = False
                End If
            Else
                chkUrenGrensAwf.Visible = False
                chkJongereHoog.Visible = False
            End If

            ' This age-only rule runs afterwards and overrides the visibility of chkJongereHoog
            ' set above. For example, with Emp(90) = 2 and age 19 the first block hides it, but
            ' this block shows it again.
            If leeftijd < 21 Then
                chkJongereHoog.Visible = True
            Else
                chkJongereHoog.Visible = False
                chkJongereHoog.Checked = False
            End If

            Fase = 34
            Oude = "vanstart"
            ' The combo Text is set to Emp(40) itself, not to the matching item's text. If Emp(40)
            ' is empty, Contains is true for the first item and Text becomes empty, so the
            ' fallback below selects item 0.
            For Each it As Object In cbo_AardArbVerh.Items
                If it.ToString.Contains(Emp(40)) Then
                    cbo_AardArbVerh.Text = Emp(40)
                    Exit For
                End If
            Next
            If cbo_AardArbVerh.Text = "" Then cbo_AardArbVerh.SelectedIndex = 0
            ' The stored invloedVerzekeringsPlicht value is used directly as the combo index.
            ' AwfKeuze treats indexes 4 and 5 as ruling out the low rate.
            Fase = 35
            'Invloed verzekering
            cbo_InvloedVerzekeringsPlicht.SelectedIndex = sociaalInformatie.invloedVerzekeringsPlicht
            'Contractduur
            Select Case sociaalInformatie.contractDuur
                ' Stored contractDuur values 2, 1 and 0 become combo indexes 0, 2 and 1. Stored 0
                ' lands on index 1, the index AwfKeuze requires for the low rate; any other stored
                ' value leaves the selection unchanged.
                Case 2
                    cboContractDuur.SelectedIndex = 0
                Case 1
                    cboContractDuur.SelectedIndex = 2
                Case 0
                    cboContractDuur.SelectedIndex = 1
            End Select

            'Schriftelijk arbeidsovereenkomst
            Select Case sociaalInformatie.SchriftelijkeAO
                ' Stored SchriftelijkeAO values 2, 1 and 0 become indexes 0, 1 and 2. Only stored
                ' 1 gives index 1, the index AwfKeuze accepts for the low rate.
                Case 2
                    cboAoSchr.SelectedIndex = 0
                Case 1
                    cboAoSchr.SelectedIndex = 1
                Case 0
                    cboAoSchr.SelectedIndex = 2
            End Select

            chkJaarurennorm.Checked = ConvertToBoolean(sociaalInformatie.Jaarurennorm)

            ' The final check states come from the flags at positions 6 and 26 of Emp(58),
            ' replacing any clearing done by the age rules above. Visibility is not changed here.
            chkUrenGrensAwf.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(6, 1)))
            chkJongereHoog.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(26, 1)))
            ' The stored codeLagerLoon value is used directly as the combo index.
            cbo_CodeLagerLoon.SelectedIndex = sociaalInformatie.codeLagerLoon

        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabSociaal"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With the uitzendbeding box checked, the label reads "BBL en uitzendbeding dus hoge tarief";
    ''' otherwise it reads "BBL dus lage tarief".
    ''' </summary>
    Private Sub SetBblLabelText()
        Dim regelingen As String = ""
        Dim awfTarief As String = ""
        'Als eerste BBL
        regelingen = "BBL"
        If ChkIsUitzendbeding.Checked Then
            regelingen = "BBL en uitzendbeding"
            awfTarief = "hoge"
        Else
            awfTarief = "lage"
        End If
        lblAwfFVH.Text = $"{regelingen} dus {awfTarief} tarief"
    End Sub

    'Bepalen of het lage awf tarief van toepassing is.
    Private Function AwfKeuze() As Boolean
        ' retValue starts False, so the high rate is returned by any path that does not set it and
        ' after an exception caught below.
        Dim retValue As Boolean = False
        ' BBL is recognised only when the combo text is exactly "83 BBL".
        Dim isBbl As Boolean = cbo_AardArbVerh.Text = "83 BBL"
        ' This value is read before the checkbox can be cleared below. It is used only in the BBL
        ' branch, where the box is never cleared.
        Dim hasUitzendBeding As Boolean = ChkIsUitzendbeding.Checked

        ' The two options exclude each other. For BBL, chkWgBetaling is hidden and cleared; for
        ' every other kind, ChkIsUitzendbeding is hidden and cleared. So the WgBetaling branch
        ' below can only be reached for non-BBL work.
        If isBbl Then
            chkWgBetaling.Checked = False
        End If
        chkWgBetaling.Visible = Not isBbl

        If Not isBbl Then
            ChkIsUitzendbeding.Checked = False
        End If
        ChkIsUitzendbeding.Visible = isBbl

        Try
            'Als wegbetaling gekozen is: lage tarief
            If chkWgBetaling.Checked Then
                lblAwfFVH.Text = "WgBetaling dus lage tarief"
                retValue = True
            ElseIf isBbl Then
                SetBblLabelText()
                ' For BBL the low rate applies unless the uitzendbeding box is checked, which
                ' matches the text SetBblLabelText writes.
                retValue = Not hasUitzendBeding
            Else
                ' Val returns 0 for an empty or non-numeric age, which fails the > 0 test. For
                ' example, age 19 with 12 hours per week gives the low rate, while 13 hours falls
                ' through to the contract test.
                If Val(lblLeeftijd.Text) < 21 And Val(lblLeeftijd.Text) > 0 And Val(lgs_UrenWeek.Text) <= 12 Then
                    lblAwfFVH.Text = "Jonger dan 21 met max 12 uren/week dus lage tarief"
                    retValue = True
                Else
                    'Vast contract en AO ja
                    Dim lageTarief As Boolean = False
                    ' The low rate for a fixed contract needs all three conditions: an invloed
                    ' index other than 4 or 5, contract index 1 (stored contractDuur 0) and
                    ' written-agreement index 1 (stored SchriftelijkeAO 1).
                    If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 4 And cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 5 Then
                        If cboContractDuur.SelectedIndex = 1 Then
                            If cboAoSchr.SelectedIndex = 1 Then
                                lageTarief = True
                            End If
                        End If
                    End If
                    If lageTarief Then
                        lblAwfFVH.Text = "Voldoet voor lage tarief (vast)"
                        retValue = True
                    Else
                        lblAwfFVH.Text = "Hoge tarief (Flex)"
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - Awfkeuze"
            ErPres()
        End Try
        ' True means the low AWF rate applies. lblAwfFVH has already been set to explain the
        ' choice on every path except an exception.
        Return retValue
    End Function
End Class
