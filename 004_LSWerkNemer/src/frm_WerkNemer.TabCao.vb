' Drives the CAO and sector-pension part of the employee form, moving values between the employee
' record array Emp, the employer array WG and the form's controls. BepaalPensSysteem scans the
' employer's per-deduction blocks in WG and the employee's two switch strings Emp(94) and Emp(95)
' to set the Pens flags. SetTabCao loads sector-specific combos from Emp and olpInformatie, then
' uses the Pens flags to place and show the pension group boxes. The change handlers rewrite those
' switch strings, the income code Emp(70), the relationship kind Emp(40) and the CAO Emp(45) as
' the user edits, and most skip their work or prompts while FormLoad is set. Each method catches
' its exceptions, names itself in ErModule and calls ErPres instead of rethrowing, with Fase left
' at the last step reached.
Imports SelnoDor

Partial Public Class frm_WerkNemer
    Inherits Form

    '===================================================================================================================
    Private Sub cbo_InvloedVerzekeringsPlicht_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Reacts to a new insurance-obligation choice by rebuilding Emp(94) and Emp(95) one
        ' character per position in corrText and stamText, then writing both back whole. Both
        ' strings need at least 30 characters because positions 0 to 29 are read with Substring; a
        ' shorter string throws into the catch before Emp(94) and Emp(95) are replaced.
        Dim corrText As String = ""
        Dim stamText As String = ""
        Dim i As Integer
        Dim Index As Integer = 0
        Try
            ErBnaam = ""
            Fase = 0
            ' Skips every reaction while the form fills its controls, so loading a stored value
            ' neither prompts nor rewrites the record.
            If FormLoad Then Exit Sub
            ' Picking the index already stored in sociaalInformatie changes nothing; only AwfKeuze
            ' at the end still runs.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = sociaalInformatie.invloedVerzekeringsPlicht Then
            Else
                Fase = 555
                ' Index 3 is the DGA case from the prompt below; answering No leaves through Exit
                ' Sub before any change, so AwfKeuze is not called either.
                If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                    Fase = 653
                    If MessageBox.Show("U heeft deze werknemer DGA gemaakt." & Environment.NewLine _
                                       & "Voor een DGA die statutair bestuurder is, is de Zvw-bijdrage van " _
                                       & "toepassing." & Environment.NewLine _
                                       & "Wilt u dat SelnoDor nu de Zvw-bijdrage activeert en de Zvw-wg uitzet?" _
                                       & Environment.NewLine _
                                       & "Dan wordt ook de inkomenscode bij Fiscaal > Fiscale vragen op 17 gezet." _
                                       & Environment.NewLine _
                                       & "Lees meer over het instellen van Zvw-bijdrage: Druk op F2.",
                                       "DGA en Zvw", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then _
                                       Exit Sub
                    Fase = 657
                    ' The income code is written into Emp(70) first and the combo is then
                    ' resynchronised from it through SetInkomensCode.
                    Emp(70) = "17"
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))

                    ' Positions 10 to 19 are rebuilt from the employer: position i becomes 1 in
                    ' both strings exactly when WG(52 + i*30) holds WNSZVWV*, otherwise 0; all
                    ' other positions are copied unchanged. For example, i = 12 looks at WG(412).
                    For i = 0 To 29 Step 1
                        If i >= 10 And i <= 19 Then
                            If WG(52 + i * 30) = "WNSZVWV*" Then
                                corrText &= "1"
                                stamText &= "1"
                            Else
                                corrText &= "0"
                                stamText &= "0"
                            End If
                        Else
                            corrText &= Emp(94).Substring(i, 1)
                            stamText &= Emp(95).Substring(i, 1)
                        End If
                    Next
                    Emp(94) = corrText
                    Emp(95) = stamText

                    Fase = 271
                    ' Finds the first of 20 employer blocks, starting at WG(52) and spaced 30
                    ' apart, whose entry is WNSZVWV*; Index stays 0 when none matches, which skips
                    ' the next step.
                    For i = 1 To 20 Step 1
                        If WG(i * 30 + 22) = "WNSZVWV*" Then
                            Index = i
                            Exit For
                        End If
                    Next

                    Fase = 272
                    If Index <> 0 Then
                        ' The entry just before the name, WG(Index*30 + 21), is that block's J/N
                        ' switch; it is only ever turned on here, and SchrijfWgStam writes the
                        ' employer data only when the switch actually changed.
                        If WG(Index * 30 + 21) = "N" Then
                            WG(Index * 30 + 21) = "J"
                            SchrijfWgStam()
                        End If
                    End If
                    ' SetTabInstelling is called only after Emp(94) and Emp(95) have been written
                    ' back.
                    SetTabInstelling()
                    chk_ZwVerzekerd.Checked = False
                ElseIf cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Then
                    ' Index 1, family of the owner, keeps positions 10 to 19 only where WG(52 +
                    ' i*30) is WNSZVWV* or WNSZVW* and clears every other position in that range
                    ' to 0; unlike the DGA case it never sets a 1.
                    For i = 0 To 29 Step 1
                        If i >= 10 And i <= 19 Then
                            If WG(52 + i * 30) = "WNSZVWV*" Or WG(52 + i * 30) = "WNSZVW*" Then
                                corrText &= Emp(94).Substring(i, 1)
                                stamText &= Emp(95).Substring(i, 1)
                            Else
                                corrText &= "0"
                                stamText &= "0"
                            End If
                        Else
                            corrText &= Emp(94).Substring(i, 1)
                            stamText &= Emp(95).Substring(i, 1)
                        End If
                    Next
                    Emp(94) = corrText
                    Emp(95) = stamText
                    SetTabInstelling()
                    Fase = 657
                    ' Emp(70) is not changed in this branch; the combo is only resynchronised with
                    ' it, and the message leaves the Zvw choice and the income code to the user.
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                    MessageBox.Show("U heeft deze werknemer familie van DGA gemaakt." & Environment.NewLine _
                                     & "U dient te bepalen of Zvw-Wg of Zvw-Bijdrage van toepassing is." & Environment.NewLine _
                                     & "U regelt dat op de tab Instelling." & Environment.NewLine _
                                     & "U leest meer over het instellen van Zvw op F2." & Environment.NewLine _
                                     & "Als dit een fictieve dienstbetrekking is stelt u dat in op tab Sociaal " _
                                     & "Aard arbeidsverhouding." & Environment.NewLine _
                                     & "Controleer ook  de inkomenskode bij Fiscaal > Fiscale vragen.",
                                          "Familie van eigenaar")

                End If

                Fase = 700
                ' For any index other than 1, 2 or 3, a leftover income code 17 is set back to 15;
                ' for example, switching from 3 back to 0 after accepting the DGA prompt turns 17
                ' into 15, while indexes 1 to 3 keep the current code.
                If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 1 And
                                  cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 2 And
                                  cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 3 _
                         And Emp(70) = "17" Then
                    Emp(70) = "15"
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                End If

            End If
            ' Runs after every change outside loading, including a reselection of the stored
            ' index, but not after a No to the DGA prompt.
            AwfKeuze()
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_InvloedVerzekeringsPlicht_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub
    '===================================================================================================================
    Private Sub SetTabCao()
        ' Fills the CAO tab from the record only when Oude is vanEmplToForm; the layout and
        ' visibility part after that runs on every call.
        Try
            Fase = 200
            If Oude = "vanEmplToForm" Then

                cbo_Cao.Text = Emp(45)
                cbo_CaoInlener.Text = Emp(46)

                Fase = 210
                ' The single record field Emp(49) feeds three relation-number boxes, one per
                ' sector group.
                txt_RenlavioRelatienr.Text = Emp(49)

                txt_DetailHandelRelatieNummerPensioen.Text = Emp(49)
                txt_RenlavioNrSchoonmaak.Text = Emp(49)

                Fase = 240
                If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Or currentSector = eSector.sectorArchitect Then
                    Fase = 250
                    ' A CAO found at combo index 0 to 8 is selected directly; any other result,
                    ' such as a negative index, leaves the choice to BouwCaoActies.
                    Dim comboBoxIndex As Integer = GetIndex(olpInformatie.caoCode, cbo_BouwCao)

                    If comboBoxIndex >= 0 And comboBoxIndex < 9 Then
                        cbo_BouwCao.SelectedIndex = comboBoxIndex
                    Else
                        BouwCaoActies()
                    End If
                    lgs_BouwBeroepsCode.AddValue(olpInformatie.beroepenCode)
                ElseIf currentSector = eSector.sectorDetailHandel Then
                    Fase = 250
                    lgs_DetailHandelBeroepsCode.AddValue(olpInformatie.beroepenCode)
                ElseIf currentSector = eSector.sectorSchoonmaak Then
                    Fase = 260
                    cbo_SchoonmaakCao.SelectedIndex = GetIndex(olpInformatie.caoCode, cbo_SchoonmaakCao)


                    '19/11/2020
                    'Code Schoonmaak nu ook aanvullen. Het vullen van de olpInformatie-class is nu ook ingevoerd.
                    lgs_SchoonmaakBeroepsCode.AddValue(olpInformatie.beroepenCode)
                    cbo_SchoonmaakOlpCode.SelectedIndex = GetIndex(olpInformatie.olpCode, cbo_SchoonmaakOlpCode)

                ElseIf currentSector = eSector.sectorAgrarisch Then
                    Fase = 270
                    cbo_AgrarischCaoCode.SelectedIndex = GetIndex(olpInformatie.caoCode, cbo_AgrarischCaoCode)
                    ' A negative stored Colland code is written back as 0 before it is selected,
                    ' so the combo never receives a negative index from here.
                    If sociaalInformatie.codeCollandAgrarisch < 0 Then sociaalInformatie.codeCollandAgrarisch = 0
                    cbo_AgrarischCodeColland.SelectedIndex = sociaalInformatie.codeCollandAgrarisch
                ElseIf currentSector = eSector.sectorUitzend Then
                    Fase = 280
                    ' Emp(42) holds the agency phase as a combo index.
                    cbo_UitzendFaseFZ.SelectedIndex = ConvertToInt32(Emp(42))
                    ' Only CAO texts starting with 10 or 633 also fill the construction combos; an
                    ' exception there is discarded so the rest of the tab still loads.
                    If cbo_Cao.Text <> "" AndAlso (cbo_Cao.Text.StartsWith("10", StringComparison.Ordinal) OrElse cbo_Cao.Text.StartsWith("633", StringComparison.Ordinal)) Then
                        Try
                            'only to fill in all combos
                            cbo_BouwCao.SelectedIndex = GetIndex(olpInformatie.caoCode, cbo_BouwCao)
                            lgs_BouwBeroepsCode.AddValue(olpInformatie.beroepenCode)
                        Catch ex As Exception
                            Err.Clear()
                        End Try

                    End If
                Else
                    Try
                        ' In the remaining sectors the phase is set only for a positive Emp(42),
                        ' and any conversion or range error is ignored.
                        If Val(Emp(42)) > 0 Then cbo_UitzendFaseFZ.SelectedIndex = ConvertToInt32(Emp(42))
                    Catch ex As Exception
                        Err.Clear()
                    End Try
                End If

                Fase = 300
                'bouw Pensysteem

                cbo_BouwVerbijzonderingIkvCode.SelectedIndex = GetIndexIkvCode(olpInformatie.verbijzonderingIkvCode)
                cbo_BouwGemoedsBezwaarde.SelectedItem = ConvertToJaNee(olpInformatie.gemoedsBezwaard)
                cbo_BouwIndividueleVrijstelling.SelectedItem = ConvertToJaNee(olpInformatie.individueleVrijstelling)
                cbo_BouwSoortLoon.SelectedIndex = olpInformatie.soortLoonCode

                Fase = 310
                ' For a new employee with construction pension, BouwCaoActies runs after these
                ' fields have been filled.
                If NweEmp And PensBouw Then BouwCaoActies()
            End If

            Fase = 400
            ' Groups are laid out in two columns at x 10 and 370, with a second row at y 200 only
            ' when agency, construction and cleaning all apply. Only the first matching branch
            ' runs; a combination not listed, such as construction with cleaning but no agency,
            ' falls to the first single flag set, and the other groups keep their earlier
            ' location.
            If PensUitzend And PensBouw And PensSchoonmaak Then
                grpUitzend.Location = New System.Drawing.Point(10, 87)
                grpBouw.Location = New System.Drawing.Point(10, 200)
                grpSchoonmaak.Location = New System.Drawing.Point(370, 87)
            ElseIf PensUitzend And PensBouw Then
                grpUitzend.Location = New System.Drawing.Point(370, 87)
                grpBouw.Location = New System.Drawing.Point(10, 87)
            ElseIf PensUitzend And PensSchoonmaak Then
                grpUitzend.Location = New System.Drawing.Point(10, 87)
                grpSchoonmaak.Location = New System.Drawing.Point(370, 87)
            ElseIf PensUitzend And PensColland Then
                grpUitzend.Location = New System.Drawing.Point(10, 87)
                grpColland.Location = New System.Drawing.Point(370, 87)
            ElseIf PensUitzend And PensDetail Then
                grpUitzend.Location = New System.Drawing.Point(10, 87)
                grpDetail.Location = New System.Drawing.Point(370, 87)
            ElseIf PensUitzend Then
                grpUitzend.Location = New System.Drawing.Point(10, 87)
            ElseIf PensBouw Then
                grpBouw.Location = New System.Drawing.Point(10, 87)
            ElseIf PensColland Then
                grpColland.Location = New System.Drawing.Point(10, 87)
            ElseIf PensSchoonmaak Then
                grpSchoonmaak.Location = New System.Drawing.Point(10, 87)
            ElseIf PensDetail Then
                grpDetail.Location = New System.Drawing.Point(10, 87)
            End If
            Fase = 10
            ' Each group is shown or hidden on its own flag, independently of the layout branch
            ' above, so a group can be positioned yet stay hidden.
            If WerknemerGeneral.PensBouw = True Then
                grpBouw.Visible = True
            Else
                grpBouw.Visible = False
            End If

            Fase = 20
            If WerknemerGeneral.PensDetail = True Then
                grpDetail.Visible = True
            Else
                grpDetail.Visible = False
            End If

            Fase = 30

            Fase = 40
            If WerknemerGeneral.PensColland = True Then
                grpColland.Visible = True
            Else
                grpColland.Visible = False
            End If

            Fase = 50
            If WerknemerGeneral.PensSchoonmaak = True Then
                grpSchoonmaak.Visible = True
            Else
                grpSchoonmaak.Visible = False
            End If
            'bouw Pensysteem

            If SectorID = "035" Or WerknemerGeneral.SectorGrBlPl Or WerknemerGeneral.PensBouw Then
                cbo_BouwVerbijzonderingIkvCode.Visible = True
                lbl_BouwVerbijzonderingIkvCode.Visible = True
            Else
                cbo_BouwVerbijzonderingIkvCode.Visible = False
                lbl_BouwVerbijzonderingIkvCode.Visible = False
            End If

            Fase = 60

            ' uitzendTonen gathers three independent reasons to show grpUitzend: relationship
            ' index 6, a relationship text containing 82, or agency pension. The phase combo
            ' appears for the first and third reasons, the lender CAO combo only for the second.
            Dim uitzendTonen As Boolean = False

            If cbo_AardArbVerh.SelectedIndex = 6 Then
                lbl_uitzendFaseFZ.Visible = True
                cbo_UitzendFaseFZ.Visible = True
                uitzendTonen = True
            Else
                lbl_uitzendFaseFZ.Visible = False
                cbo_UitzendFaseFZ.Visible = False
            End If

            ' InStr reports a 1-based position, so any occurrence of 82 anywhere in the text
            ' counts, not only at the start.
            If InStr(cbo_AardArbVerh.Text, "82") > 0 Then
                lblCaoInlener.Visible = True
                cbo_CaoInlener.Visible = True
                uitzendTonen = True
            Else
                lblCaoInlener.Visible = False
                cbo_CaoInlener.Visible = False
            End If

            Fase = 66

            If PensUitzend Then
                lbl_uitzendFaseFZ.Visible = True
                cbo_UitzendFaseFZ.Visible = True
                uitzendTonen = True
            End If

            Fase = 68
            If uitzendTonen Then
                grpUitzend.Visible = True
            Else
                grpUitzend.Visible = False
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - SetTabCAO"
            ErPres()
        End Try
    End Sub
    '===================================================================================================================
    Private Sub BepaalPensSysteem()
        ' Recomputes every Pens flag from scratch: all are cleared first, so a flag from an
        ' earlier call is dropped once its condition no longer holds.
        Try
            PensBouw = False
            PensSchoonmaak = False
            PensZorg = False
            PensDetail = False
            PensUitzend = False
            PensColland = False

            Fase = 4
            ' Emp(40) is padded with two spaces before Substring(0, 2), so a short or empty text
            ' compares as not matching instead of throwing. Relationship index 6 or a code
            ' starting with 11 marks agency work, and index 10 or a code starting with 82 marks a
            ' hiring-in employee.
            Dim bestOpDerVermaning As Boolean = False
            Dim hulpInlener As Boolean = False

            'Eerst Uitzendwerknemers
            If cbo_AardArbVerh.SelectedIndex = 6 Or (Emp(40) & "  ").Substring(0, 2) = "11" Then bestOpDerVermaning = True
            Fase = 6

            'Een ZPP die inleent, kan worden geklassified als normale collega die ook uitzendt.
            If cbo_AardArbVerh.SelectedIndex = 10 Or (Emp(40) & "  ").Substring(0, 2) = "82" Then hulpInlener = True

            Fase = 10
            Dim codewerknemerOpWG As Integer
            Dim j As Integer = 0
            ' Walks 29 employer blocks of 30 entries, from WG(50) to WG(890). j counts blocks from
            ' 1, so block j is tied to character j-1 of Emp(94) and Emp(95), which therefore need
            ' at least 29 characters. Within a block, offset 23 holds the deduction code and
            ' offset 1 the J/N switch.
            Dim i As Integer = 50
            Do While i <= 900
                Fase = 12
                codewerknemerOpWG = ConvertToInt32(WG(i + 23))
                j += 1
                Fase = 20
                ' Each code group sets its flag only when the employer switch is J and either
                ' employee string has a 1 at that position. For example, block j = 3 at WG(110)
                ' with code 33 in WG(133), J in WG(111) and a 1 at position 2 sets PensSchoonmaak.
                If codewerknemerOpWG = 130 Or codewerknemerOpWG = 141 Then
                    If WG(i + 1) = "J" And (Emp(94).Substring(j - 1, 1) = "1" Or Emp(95).Substring(j - 1, 1) = "1") Then hulpInlener = True
                End If
                ' Re-evaluated on every pass, so a hiring-in code found even in the last block
                ' still sets PensUitzend; inside the loop flags are only ever set to True.
                If bestOpDerVermaning Or hulpInlener Then PensUitzend = True
                Fase = 30
                If codewerknemerOpWG = 33 Or codewerknemerOpWG = 57 Then
                    If WG(i + 1) = "J" And (Emp(94).Substring(j - 1, 1) = "1" Or Emp(95).Substring(j - 1, 1) = "1") Then PensSchoonmaak = True
                End If

                Fase = 40
                If codewerknemerOpWG = 37 Or codewerknemerOpWG = 288 Or codewerknemerOpWG = 293 Or
                codewerknemerOpWG = 292 Or
                (codewerknemerOpWG >= 232 And codewerknemerOpWG <= 269) Or
                (codewerknemerOpWG >= 376 And codewerknemerOpWG <= 381) Or
                (codewerknemerOpWG >= 393 And codewerknemerOpWG <= 397) Then
                    If WG(i + 1) = "J" And (Emp(94).Substring(j - 1, 1) = "1" Or Emp(95).Substring(j - 1, 1) = "1") Then PensBouw = True
                End If
                Fase = 50
                If codewerknemerOpWG = 103 Or codewerknemerOpWG = 119 Or codewerknemerOpWG = 226 _
                Or codewerknemerOpWG = 228 Or codewerknemerOpWG = 297 Or codewerknemerOpWG = 402 _
                Or codewerknemerOpWG = 404 Or codewerknemerOpWG = 604 Then
                    If WG(i + 1) = "J" And (Emp(94).Substring(j - 1, 1) = "1" Or Emp(95).Substring(j - 1, 1) = "1") Then PensZorg = True
                End If
                Fase = 60
                If codewerknemerOpWG = 39 Or codewerknemerOpWG = 42 Or codewerknemerOpWG = 156 Or codewerknemerOpWG = 168 _
                Or codewerknemerOpWG = 169 Or codewerknemerOpWG = 170 Or codewerknemerOpWG = 176 Or codewerknemerOpWG = 218 _
                Or codewerknemerOpWG = 385 Or codewerknemerOpWG = 602 Then
                    If WG(i + 1) = "J" And (Emp(94).Substring(j - 1, 1) = "1" Or Emp(95).Substring(j - 1, 1) = "1") Then PensDetail = True
                End If

                Fase = 70
                If codewerknemerOpWG = 29 Or codewerknemerOpWG = 505 Then
                    If WG(i + 1) = "J" And (Emp(94).Substring(j - 1, 1) = "1" Or Emp(95).Substring(j - 1, 1) = "1") Then PensColland = True
                End If
                i += 30
            Loop
            Fase = 25

        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - BepaalPensSysteem"
            ErPres()
        End Try
    End Sub
    '===================================================================================================================
    Private Sub cbo_AardArbVerh_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_AardArbVerh.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Index 3 only shows a reminder. Index 4 offers to switch off an intern's deductions
            ' and then always leaves early, so Emp(40) is not rewritten and AwfKeuze is not called
            ' for it.
            If (cbo_AardArbVerh.SelectedIndex = 3) Then
                If FormLoad = False Then MessageBox.Show("U dient ook artiest in te stellen op de tab Fiscaal.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If (cbo_AardArbVerh.SelectedIndex = 4) Then
                    If FormLoad = False Then
                        If MessageBox.Show("Een stagiair die werkt op basis van een arbeidsovereenkomst is geen stagiair." & Environment.NewLine _
                                              & "Een stagiair die geen reële beloning ontvangt, is alleen verzekerd voor de ZW." & Environment.NewLine _
                                              & "Derhalve is geen premie WE, WA en WAO verschuldigd over het loon van een stagiair." & Environment.NewLine _
                                              & "Wilt u dat SelnoDor deze inhoudingen nu uitzet?", "Stagiair", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            StagiaireInstellingenActies()
                            chk_ZwVerzekerd.Checked = True
                            MessageBox.Show("Denkt u aan het eventueel uitzetten van inhoudingen op tab Pensioen en Sociaal Fonds?", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                    Exit Sub
                Else
                    If cbo_AardArbVerh.SelectedIndex = 6 Then
                        ' Choosing index 6 raises an unset or zero agency phase to 1, while a
                        ' higher phase is kept.
                        If cbo_UitzendFaseFZ.SelectedIndex <= 1 Then
                            cbo_UitzendFaseFZ.SelectedIndex = 1
                        End If
                    End If
                End If
            End If

            ' Emp(40) still holds the previously stored text here, because it is overwritten only
            ' afterwards, so this reminder reacts to the old value, matched without regard to
            ' case.
            If InStr(Emp(40).ToLower, "stagiair") > 0 Then
                If FormLoad = False Then
                    MessageBox.Show("Deze werknemer stond op stagiair,." & Environment.NewLine &
                       "Denkt u aan de tab instelling voor de werknemersverzekeringen-schakelaar?",
                      "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Emp(40) = cbo_AardArbVerh.Text
            AwfKeuze()

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cbo_AardArbVerh_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    '===================================================================================================================
    Private Sub cmd_CAO_Click(sender As Object, e As EventArgs) Handles cmd_CAO.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' Copies the employer's CAO from WG(25) into the employee record and shows it as the
            ' combo text.
            Emp(45) = WG(25)
            cbo_Cao.Text = Emp(45)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_CAO_Click"
            ErPres()
        End Try
    End Sub
    '===================================================================================================================
    Private Sub cbo_Cao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_Cao.SelectedIndexChanged
        Try
            ' Keeps Emp(45) in step with the chosen CAO text; unlike most handlers here it has no
            ' FormLoad guard.
            Emp(45) = cbo_Cao.Text


        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - cbo_Cao_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    '===================================================================================================================
    Private Sub cbo_BouwVerbijzonderingIkvCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_BouwVerbijzonderingIkvCode.SelectedIndexChanged
        Try
            ' Refuses IKV choices that do not apply by putting the combo back to index 0, but only
            ' outside form loading.
            If FormLoad Then Exit Sub
            'Op bouw zegt ABP dat de optie "VAD-Ontwerpt gepensioneerde zelf diensttijd" niet van toepassing is voor werknemers 
            'die 55 jaar zijn of jonger. 
            ' Check hier de leeftijd en laat een foutmelding verschijnen indien leeftijd kleiner is dan is

            If cbo_BouwVerbijzonderingIkvCode.Text.Substring(0, 3) = "VAD" Then
                ' VAD is allowed only when the 55th birthday, taken from the birth date in
                ' Emp(10), falls on or before 1 January of ditJaar, so someone turning 55 during
                ' ditJaar is refused. The 01/01 date parses the same whether the culture reads day
                ' or month first, and if either date fails to parse, the choice is kept.
                Dim vBD As Date
                Dim vBD55 As Date
                If Date.TryParse(Emp(10), vBD) = True And Date.TryParse("01/01/" & ditJaar.ToString, vBD55) = True Then
                    vBD = vBD.AddYears(55)
                    If vBD55 < vBD Then
                        MessageBox.Show("Let op: Deze regeling geldt alleen voor werknemers die 55+ zijn. Uw keuze wordt geweigerd.", "VAD", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        cbo_BouwVerbijzonderingIkvCode.SelectedIndex = 0
                    End If

                End If

            End If

            ' For sector 035 the ULK and WGP prefixes are refused the same way. The
            ' three-character prefix checks expect every item text to have at least three
            ' characters.
            If SectorID = "035" Then
                If cbo_BouwVerbijzonderingIkvCode.Text.Substring(0, 3) = "ULK" Or cbo_BouwVerbijzonderingIkvCode.Text.Substring(0, 3) = "WGP" Then
                    MessageBox.Show("Let op: Deze optie is niet beschikbaar voor PFZW", "Verbijzondering IKV", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cbo_BouwVerbijzonderingIkvCode.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - cbo_BouwVerbijzonderingIkvCode_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub


End Class
