' Copies the advanced-settings form into the shared WG string array and handles a few of the
' form's buttons and check boxes. Each entry owns a block of 30 WG slots starting at 50 + InhNr *
' 30, so InhNr must point at the right entry before Vastleggen runs. Vastleggen builds
' fixed-layout codes from radio buttons, lists and text boxes and writes them to slots 50 to 79 of
' that block. CmdKopp1_Click saves the current entry, moves InhNr to the next one to link it, then
' steps back and reloads. The shared scratch string Oude is reused throughout, and
' ChkPTfactor_CheckedChanged reads it as a start-up marker.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmAdvanced
    Inherits Form

    ''' <summary>
    ''' Writes the current entry's form state into WG slots 50 to 79 of block InhNr. Fase is set to
    ''' a progress value before each stage and left at the last value reached. Any exception ends up
    ''' in the Catch, so slots written before a failure keep their new values.
    ''' </summary>
    Public Sub Vastleggen()
        Try

            Fase = 0 : ErBnaam = ""
            '12 nov2016
            Fase = 2
            WG(50 + InhNr * 30) = txtInhNaam.Text
            ' Slot 51 holds the active flag as "J" when checked and "N" when not.
            If Not (ChkAktief.Checked) Then
                WG(51 + InhNr * 30) = "N"
            Else
                WG(51 + InhNr * 30) = "J"
            End If
            Fase = 4
            ' List index 0, and any index above 5 or -1, falls through to "P". Only "P" makes the
            ' next block treat the entry as period based.
            If LstBP.SelectedIndex = 1 Then
                WG(57 + InhNr * 30) = "BK"
            ElseIf LstBP.SelectedIndex = 2 Then
                WG(57 + InhNr * 30) = "BD"
            ElseIf LstBP.SelectedIndex = 3 Then
                WG(57 + InhNr * 30) = "BU1"
            ElseIf LstBP.SelectedIndex = 4 Then
                WG(57 + InhNr * 30) = "BU2"
            ElseIf LstBP.SelectedIndex = 5 Then
                WG(57 + InhNr * 30) = "BJ"
            Else
                WG(57 + InhNr * 30) = "P"
            End If
            Fase = 6
            ' Period entries take their slot 55/56 amounts from GPrWg1/GPrEmp1 and also build the
            ' two period strings in slots 76 and 77. Other entries take slots 55/56 from
            ' GInhBedragWg/GInhBedragEmp and leave slots 76/77 unchanged.
            If Strings.Left(WG(57 + InhNr * 30), 1) = "P" Then
                WG(55 + InhNr * 30) = GPrWg1.Text
                WG(56 + InhNr * 30) = GPrEmp1.Text
                Fase = 61
                Oude = MebPrDD2.Text + "-" + BoekJaar
                Fase = 62
                If IsDatum(Oude) Then
                    '13-1-2014 nagekeken aan de hand van een probleem; wanneer tekst leeg is dan een nieuwe variable-setup
                    Fase = 63
                    ' The template is exactly 51 characters long, so this resets both period
                    ' strings when slot 76 is empty or too short for the fixed positions used
                    ' below.
                    If Len(WG(76 + InhNr * 30)) < 51 Then

                        WG(76 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                        WG(77 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"

                    End If

                    Fase = 631

                    ' Position 1 is the five-character "00/00" date. The date typed with dashes is
                    ' stored with slashes.
                    WG(76 + InhNr * 30) = VervangDeelString(WG(76 + InhNr * 30), 1, MebPrDD2.Text.Replace("-", "/"))
                    Oude = GPrWg2.Text
                    ' The template fields after "WG" and "EM" are seven characters wide (00.0000).
                    ' A six-character entry such as 5.1234 is padded to 05.1234.
                    If Len(Oude) = 6 Then
                        Oude = "0" + Oude
                    End If
                    ' Position 9 is where the WG value starts in the template, just after
                    ' "00/00=WG".
                    WG(76 + InhNr * 30) = VervangDeelString(WG(76 + InhNr * 30), 9, Oude)
                    Fase = 632
                    Oude = GPrEmp2.Text
                    If Len(Oude) = 6 Then
                        Oude = "0" + Oude
                    End If
                    ' Position 19 is where the EM value starts in the template, just after
                    ' "00/00=WG00.0000=EM".
                    WG(76 + InhNr * 30) = VervangDeelString(WG(76 + InhNr * 30), 19, Oude)
                    Fase = 633

                    Fase = 635
                    ' This check joins the text and the year with "/", while the slot 76 check
                    ' above joins them with "-".
                    If IsDatum(MebPrDd3.Text + "/" + BoekJaar) Then
                        ' Replaces only the first five characters, the date part, and keeps the
                        ' rest of the existing slot 77 string.
                        WG(77 + InhNr * 30) = MebPrDd3.Text + Strings.Right(WG(77 + InhNr * 30), Len(WG(77 + InhNr * 30)) - 5)
                        Fase = 636
                        Oude = GPrWg3.Text
                        If Len(Oude) = 6 Then
                            Oude = "0" + Oude
                        End If
                        WG(77 + InhNr * 30) = VervangDeelString(WG(77 + InhNr * 30), 9, Oude)
                        Fase = 637
                        Oude = GPrEmp3.Text
                        If Len(Oude) = 6 Then
                            Oude = "0" + Oude
                        End If
                        WG(77 + InhNr * 30) = VervangDeelString(WG(77 + InhNr * 30), 19, Oude)
                        Fase = 638
                    Else
                        ' If the second date is not valid, only slot 77 is reset. Slot 76 keeps
                        ' the values just written.
                        WG(77 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    End If

                Else

                    ' If the first date is not valid, both period strings go back to the empty
                    ' template.
                    WG(76 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    WG(77 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                End If
            Else
                Fase = 640
                WG(55 + InhNr * 30) = GInhBedragWg.Text
                WG(56 + InhNr * 30) = GInhBedragEmp.Text
            End If

            '20-1-2024 toegevoegd. In WAO basis scherm is de wgemptot omgezet naar 2 aparte velden laag en hoog.
            Dim waoLH$

            ' This runs after both branches above, so on the WAO basis screen the low/high
            ' selection overwrites whatever slot 55 was just given.
            If _isWaoBasisScreen Then
                waoLH = GetSelectedWaoLaagHoog()
                WG(55 + InhNr * 30) = waoLH
            End If

            Fase = 10
            ' The three spaces let Left(…, 3) work on an empty or short slot 52. Entries whose
            ' slot 52 starts with "WNS" keep their stored calculation method. The test sees slot
            ' 52 as it was before this call, because slot 52 is only rewritten further down.
            If Strings.Left(WG(52 + InhNr * 30) & "   ", 3) <> "WNS" Then
                If OptRekenMethode0.Checked Then
                    WG(62 + InhNr * 30) = "P"
                ElseIf OptRekenMethodeM.Checked Then
                    WG(62 + InhNr * 30) = "M"
                Else
                    WG(62 + InhNr * 30) = "C"
                End If
            End If
            Fase = 11
            ' SelectedIndex is stored as is, so a list with nothing selected stores -1.
            WG(58 + InhNr * 30) = IntegerToString(LstGrtWg.SelectedIndex)
            WG(59 + InhNr * 30) = IntegerToString(LstGrtNetto.SelectedIndex)
            WG(60 + InhNr * 30) = IntegerToString(LstGrtBalans.SelectedIndex)
            '2-7-07 aangepast rekening houdend met geboortedatum
            Oude = ""
            ' Builds a four-character age range from two-digit from and to ages. For example, from
            ' 18 with the to-age empty gives "1899", and from 18 with AG checked gives "18AG".
            If Len(GLeeftVan.Text) = 2 Then
                Oude = GLeeftVan.Text
            Else
                Oude = "00"
            End If
            If ChkAG.Checked Then
                Oude = Oude & "AG"
            Else
                If Len(GLeeftTM.Text) = 2 Then
                    Oude = Oude & GLeeftTM.Text
                Else
                    Oude = Oude & "99"
                End If
            End If
            WG(63 + InhNr * 30) = Oude
            ' The birth-year range is stored only when both years have four characters, for
            ' example "19602000". Otherwise the slot is cleared.
            If Len(GGebJVan.Text) = 4 And Len(GGebJtm.Text) = 4 Then
                WG(64 + InhNr * 30) = GGebJVan.Text & GGebJtm.Text
            Else
                WG(64 + InhNr * 30) = ""
            End If
            Dim temp2$
            temp2 = "NNN"
            ' Keeps the last three characters of an existing four-character slot 65 value, or
            ' starts from "NNN". The J/N prefix then makes the value four characters long again.
            If WG(65 + InhNr * 30).Length = 4 Then
                temp2 = Strings.Right(WG(65 + InhNr * 30), 3)
            End If

            If Me.ChkGehJa.Checked Then
                temp2 = "J" & temp2
            Else
                temp2 = "N" & temp2
            End If
            ' The chosen start option's two-letter code is written from position 2. Only the
            ' fourth character is carried over from the earlier value.
            If OptBeginBeginMaand.Checked Then
                temp2 = VervangDeelString(temp2, 2, "BB")
            ElseIf OptOpVerjaardag.Checked Then
                temp2 = VervangDeelString(temp2, 2, "CC")
            ElseIf OptBeginEindeMaand.Checked Then
                temp2 = VervangDeelString(temp2, 2, "DD")
            ElseIf OptOpEenJan.Checked Then
                temp2 = VervangDeelString(temp2, 2, "EE")
            Else
                temp2 = VervangDeelString(temp2, 2, "AA")
            End If
            WG(65 + InhNr * 30) = temp2
            'gewijzigd op 20/09/2009
            WG(61 + InhNr * 30) = "0"      '10-8-07 toegevoegd
            ' Part-time factor code: "0" when off. The first digit is 1, or 2 when chkPtBoven1 is
            ' checked. The second digit is 1 when ChkPtOU is checked. For example, PT plus Boven1
            ' without OU gives "20".
            If ChkPTfactor.Checked Then
                If Not (ChkPtOU.Checked) Then
                    WG(61 + InhNr * 30) = "10"
                    If chkPtBoven1.Checked Then WG(61 + InhNr * 30) = "20"
                Else
                    WG(61 + InhNr * 30) = "11"
                    If chkPtBoven1.Checked Then WG(61 + InhNr * 30) = "21"
                End If
            End If
            If ChkVakGeld.Checked Then WG(70 + InhNr * 30) = "1" Else WG(70 + InhNr * 30) = "0"
            If ChkByzBel.Checked Then WG(71 + InhNr * 30) = "1" Else WG(71 + InhNr * 30) = "0"
            If ChkFrJong.Checked Then WG(72 + InhNr * 30) = "1" Else WG(72 + InhNr * 30) = "0"
            ' Blocks 10 to 19 whose slot 52 is not "SPAWW" only get a WNS type code ending in "*".
            ' List index 1, or no selection, clears slot 52. All other blocks take the pension
            ' branch below, which fills slots 52 to 54, 66, 67, 74, 75, 78 and 79.
            If (ModWg.InhNr >= 10 And ModWg.InhNr < 20) And WG(52 + InhNr * 30) <> "SPAWW" Then
                If LstWnsSrt.SelectedIndex = 0 Then
                    WG(52 + InhNr * 30) = "WNSWE" & "*"
                ElseIf LstWnsSrt.SelectedIndex = 2 Then
                    WG(52 + InhNr * 30) = "WNSWAOBASIS" & "*"
                ElseIf LstWnsSrt.SelectedIndex = 3 Then
                    WG(52 + InhNr * 30) = "WNSWHK" & "*"
                ElseIf LstWnsSrt.SelectedIndex = 4 Then
                    WG(52 + InhNr * 30) = "WNSZVW" & "*"
                ElseIf LstWnsSrt.SelectedIndex = 5 Then
                    WG(52 + InhNr * 30) = "WNSZVWV" & "*"
                ElseIf LstWnsSrt.SelectedIndex = 6 Then
                    WG(52 + InhNr * 30) = "WNSUFO" & "*"
                Else
                    WG(52 + InhNr * 30) = ""
                End If
            Else
                Dim Gel$
                Dim g0%, j%
                Dim Fr$
                ' The franchise string is a two-letter period code, then the amount padded to 10
                ' characters, then the GFranM value times 100 padded to 10 characters. For
                ' example, JJ with 12500 and 2.5 gives "JJ00000125000000000250".
                If OptFran1.Checked Then
                    Fr = "JJ"
                ElseIf OptFran2.Checked Then
                    Fr = "TT"
                ElseIf OptFran3.Checked Then
                    Fr = "DD"
                ElseIf OptFran4.Checked Then
                    Fr = "U1"
                ElseIf OptFran5.Checked Then
                    Fr = "U2"
                Else
                    Fr = "NN"
                End If
                Oude = GFran.Text
                ' Text longer than 10 characters is reduced through Val, with any comma turned
                ' into a dot. The padding loops only lengthen a value and never cut it.
                If GFran.Text.Length > 10 Then
                    '2-7-07 veranderd van 0 in 10
                    Oude = Val(GFran.Text).ToString.Replace(",", ".")
                End If
                Do While Len(Oude) < 10
                    Oude = "0" & Oude
                Loop
                Fr = Fr + Oude

                Oude = Val(GFranM.Text) * 100
                Do While Len(Oude) < 10
                    Oude = "0" & Oude
                Loop
                Fr += Oude

                WG(52 + InhNr * 30) = txtPensAangNr.Text
                WG(53 + InhNr * 30) = Fr
                ' The maximum string in slot 54 follows the same layout as the franchise string,
                ' using the OptMD period choice with GMaxDL and GMaxlJaar.
                If OptMD1.Checked Then
                    Gel = "JJ"
                ElseIf OptMD2.Checked Then
                    Gel = "TT"
                ElseIf OptMD3.Checked Then
                    Gel = "DD"
                ElseIf OptMD4.Checked Then
                    Gel = "U1"
                ElseIf OptMD5.Checked Then
                    Gel = "U2"
                Else
                    Gel = "NN"
                End If
                Oude = GMaxDL.Text
                If GMaxDL.Text.Length > 10 Then
                    '2-7-07 veranderd van 0 in 10
                    Oude = Val(GMaxDL.Text).ToString.Replace(",", ".")
                End If
                Do While Len(Oude) < 10
                    Oude = "0" & Oude
                Loop
                Gel = Gel + Oude

                Oude = Val(GMaxlJaar.Text) * 100
                Do While Len(Oude) < 10
                    Oude = "0" & Oude
                Loop
                Gel = Gel & Oude
                WG(54 + InhNr * 30) = Gel

                ' Adding 10 marks the volume option in the stored grondslag number, so index 3
                ' with chkVol checked stores 13.
                g0 = lstGrondslag.SelectedIndex

                'Bruto uit vak, toegevoegd op 20/09/2009
                If chkVol.Checked Then g0 += 10
                WG(67 + InhNr * 30) = IntegerToString(g0)
                'op 20/09/09, als Ja, toegevoegd door opslag
                WG(74 + InhNr * 30) = GVolOpslag.Text

                'Vitaliteit
                WG(79 + InhNr * 30) = GVitaliteit.Text

                ' Rebuilds the period code from the same OptMD buttons. Slot 66 then gets the
                ' code, GMinL padded to 10 characters, and ten zeros, so it has the same
                ' 22-character shape as slots 53 and 54.
                If OptMD1.Checked Then
                    Gel = "JJ"
                ElseIf OptMD2.Checked Then
                    Gel = "TT"
                ElseIf OptMD3.Checked Then
                    Gel = "DD"
                ElseIf OptMD4.Checked Then
                    Gel = "U1"
                ElseIf OptMD5.Checked Then
                    Gel = "U2"
                Else
                    Gel = "NN"
                End If
                Oude = GMinL.Text
                Do While Len(Oude) < 10
                    Oude = "0" & Oude
                Loop
                Gel = Gel & Oude
                Gel = Gel & "0000000000"
                WG(66 + InhNr * 30) = Gel
                WG(75 + InhNr * 30) = GPggmFr.Text
                WG(78 + InhNr * 30) = Trim(WG(78 + InhNr * 30))
                ' The UITZCN tag is kept only for scheme 130 or 141 in slot 73. The value is
                ' forced to two characters: "7" becomes "07", and "123" keeps its last two, "23".
                If (Val(WG(73 + InhNr * 30)) = 130 Or Val(WG(73 + InhNr * 30)) = 141) Then
                    '20200510 toegevoegd
                    'uitzCN toevoegen
                    Oude = "00" & Trim(Me.GUitzCN.Text)
                    Oude = Strings.Right(Oude, 2)
                    ' The search is done on an upper-cased copy, so a tag in any letter case is
                    ' found. j + 7 is the first character after the seven-character "UITZCN=",
                    ' where the two-digit value is overwritten.
                    j = InStr(UCase(WG(78 + InhNr * 30)), "UITZCN=", vbBinaryCompare)
                    If j > 0 Then
                        WG(78 + InhNr * 30) = VervangDeelString(WG(78 + InhNr * 30), j + 7, Oude)
                    Else
                        WG(78 + InhNr * 30) &= "UITZCN=" & Oude
                    End If
                    WG(78 + InhNr * 30) = Trim(WG(78 + InhNr * 30))

                    '-------einde
                End If

            End If
            ' grondslagen opslaan
            Oude = ""
            ' Each of the ten ChG boxes adds one digit, in order 0 to 9. For example, only ChG0
            ' and ChG3 checked gives "1001000000" in slot 68.
            If ChG0.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG1.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG2.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG3.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG4.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG5.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If

            If ChG6.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG7.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG8.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChG9.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            WG(68 + InhNr * 30) = Oude
            Oude = ""
            ' Same ten-digit layout for the ChN boxes, stored in slot 69.
            If ChN0.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN1.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN2.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN3.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN4.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN5.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN6.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN7.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN8.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            If ChN9.Checked Then
                Oude &= "1"
            Else
                Oude &= "0"
            End If
            WG(69 + InhNr * 30) = Oude
        Catch ex As System.Exception
            ' Errors are not rethrown. ErModule names the routine before ErPres is called, and the
            ' caller continues as if the save had finished.
            ErModule = "WgMut - frmAdvanced - Sub Vastleggen" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Checking AG empties the to-age box, because Vastleggen stores "AG" in place of a to-age when
    ''' this box is checked.
    ''' </summary>
    Private Sub ChkAG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAG.CheckedChanged
        Try
            If ChkAG.Checked Then
                GLeeftTM.Text = ""
            End If
        Catch ex As System.Exception
            ErModule = "WgMut - frmAdvanced - ChkAG_CheckedChanged" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Links the next entry from the current one. An LVP list index of 0 sets the WNS type list to
    ''' index 7 and stops before anything is saved.
    ''' </summary>
    Private Sub CmdKopp1_Click(ByVal sender As System.Object, ByVal eolk As System.EventArgs) Handles CmdKopp1.Click
        Try
            Fase = 0 : ErBnaam = ""
            If (Me.LstLVP.SelectedIndex = 0) Then
                Me.LstWnsSrt.SelectedIndex = 7
                Exit Sub
            End If
            ' The current entry is saved under its own InhNr before InhNr is moved to the next
            ' block for KoppelLVP1.
            Vastleggen()
            InhNr += 1
            KoppelLVP1()
            ' The same test is repeated after linking. Leaving here skips the decrement below, so
            ' InhNr stays one higher than before the click.
            If (Me.LstLVP.SelectedIndex = 0) Then
                Me.LstWnsSrt.SelectedIndex = 7
                Exit Sub
            End If

            ' Steps back to the original block so VulDezeInh reloads the entry the user was
            ' editing.
            InhNr -= 1
            VulDezeInh()
        Catch ex As System.Exception
            ErModule = "WgMut - frmAdvanced - CmdKopp1_click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Only shows an information message about the fixed agreed wage.
    ''' </summary>
    Private Sub CmdVol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVol.Click
        Try
            Fase = 0 : ErBnaam = ""
            Oude = "Als u kiest voor Vast Overeengekomen Loon dan kunt u bij Werknemer tab LoonED het Vast Overeengekomen Loon laten berekenen of invullen."
            MessageBox.Show(Oude, "Vast overeengekomen loon", MessageBoxButtons.OK)
            ' Oude is shared scratch text, and ChkPTfactor_CheckedChanged tests it for "vanstart",
            ' so the message text is cleared after use.
            Oude = ""
        Catch ex As System.Exception
            ErModule = "WgMut - frmAdvanced - CmdVol_Click" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the OU box usable only while the part-time factor is on. Turning it off also unchecks
    ''' OU, which matches Vastleggen ignoring OU when the factor is off.
    ''' </summary>
    Private Sub ChkPTfactor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPTfactor.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            ' Either start-up marker, Oude set to "vanstart" or VanStart set, makes the handler do
            ' nothing, so the state of ChkPtOU is left as it was loaded.
            If Oude = "vanstart" Then Exit Sub
            If VanStart Then Exit Sub
            If Not (ChkPTfactor.Checked) Then
                ChkPtOU.Checked = False
                ChkPtOU.Enabled = False
            Else
                ChkPtOU.Enabled = True
            End If
        Catch ex As System.Exception
            ErModule = "WgMut - frmAdvanced - ChkPTFactor_Click" : ErPres()
        End Try
    End Sub

End Class
