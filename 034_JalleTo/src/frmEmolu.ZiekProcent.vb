' Handles the percentage panel on this form and prorates pay for part of a period. Both work on
' the shared Wlk pay-line table: column 1 holds a code, column 2 an amount, and WlkLaatste is the
' last used row. Confirming the panel takes the ZD share out of every eligible line and re-adds it
' as one line under the code in WG(41), at the entered percentage. It then drops zero lines, sorts
' and refreshes the grid; cancelling only restores the controls. A line is eligible when its
' code's entry in LK(4, code - 100) has J at certain character positions.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the percentage in GZiekProcent to the pay lines. A value outside 0 to 100 skips all
    ''' recalculation, but the panel is still closed, the controls re-enabled and
    ''' VraagPercentageRegelingLoon still called.
    ''' </summary>
    Private Sub BtnZiekProcentOK_Click(sender As Object, e As EventArgs) Handles BtnZiekProcentOK.Click
        Try
            Dim BedragPrestatieCode As Double = 0
            Dim ZiekProcent As Double = GZiekProcent.GetalAsDouble
            Dim Pntr As Integer

            Fase = 401
            ' The panel is hidden and the locked controls re-enabled before any calculation, so
            ' they are restored even when the input is rejected or an error is caught.
            GZiekProcent.Visible = False
            lblZiekProcent.Visible = False
            BtnZiekProcentOK.Visible = False
            BtnZiekProcentAnn.Visible = False
            GrpZiekProcent.Visible = False

            CmdToevoeg.Enabled = True
            CmdWis.Enabled = True
            CmdWijzig.Enabled = True
            CmdLeeg.Enabled = True
            CmdBereken.Enabled = True
            CmdTerug.Enabled = True
            CmdExit.Enabled = True
            cmdBoodschapje.Enabled = True
            CmdOBestje.Enabled = True
            Cmd0BestjeWg.Enabled = True
            GLD.Enabled = True
            GAfwBUL.Enabled = True
            GafwNUL.Enabled = True
            GZD.Enabled = True
            Guren.Enabled = True
            Gkms.Enabled = True
            CmdReser.Enabled = True
            CmdWis.Enabled = True
            CmdWijzig.Enabled = True
            lblIncLL.Enabled = True
            FG2.Enabled = True
            ChkVertrUitbetLoon.Enabled = True

            Fase = 402


            Fase = 403
            If (ZiekProcent >= 0 And ZiekProcent <= 100) Then
                Fase = 405
                BedragPrestatieCode = 0
                Fase = 407
                ' Sums the amounts of all lines whose LK entry has J at character 11 or 12. The
                ' code in Wlk(1) is offset by 100 to index LK, so code 101 reads LK(4, 1).
                For Pntr = 1 To WlkLaatste
                    If (Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 11, 1) = "J" Or Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 12, 1) = "J") Then
                        BedragPrestatieCode += Val(Wlk(2, Pntr))
                    End If
                Next

                Fase = 409
                ' Keeps the unconverted total as the base for each line's share below and for the
                ' whole-period result.
                Dim BedragPrestatieCodeOrg As Double = BedragPrestatieCode
                Fase = 411
                ' With no eligible amount Wlk is left unchanged, but the message below can still
                ' appear.
                If BedragPrestatieCode <> 0 Then
                    Dim TotaalZiekteLoon As Double 'totaal ziekteloon periode
                    ' When both day counts are known and differ, the amount is prorated directly:
                    ' 2000 over 20 loonDagen with ZD = 3 gives 300.00.
                    If (loonDagenVoorVerandering <> 0 And loonDagen <> 0) AndAlso loonDagenVoorVerandering <> loonDagen Then
                        Fase = 4110
                        TotaalZiekteLoon = AfrondXDec((BedragPrestatieCode / loonDagen) * (ZD), 2)
                        Fase = 4111
                    Else
                        Fase = 4112
                        ' Otherwise the amount is converted according to Emp(90) and character 4
                        ' of WG(43). For 0, 1 or 2 it is multiplied by 12 (by 4 when Emp(90) is
                        ' 3), divided by 261, AP(7) or 260, and multiplied by 5. Other settings
                        ' divide by GLD.Text and multiply by Emp(92). Any other Emp(90) leaves the
                        ' amount as summed.
                        If Val(Emp(90)) = 0 Then
                            Fase = 413
                            ' The padding guarantees a character 4; a short WG(43) yields a space
                            ' there and so takes the fallback branch.
                            If Mid$(WG(43) & "    ", 4, 1) = "0" Then
                                BedragPrestatieCode = (BedragPrestatieCode) * 12 / 261 * 5
                            ElseIf Mid$(WG(43) & "    ", 4, 1) = "1" Then
                                BedragPrestatieCode = (BedragPrestatieCode) * 12 / AP(7) * 5
                            ElseIf Mid$(WG(43) & "    ", 4, 1) = "2" Then
                                BedragPrestatieCode = (BedragPrestatieCode) * 12 / 260 * 5
                            Else
                                BedragPrestatieCode = (BedragPrestatieCode) / Val(GLD.Text) * Val(Emp(92))
                            End If
                        ElseIf Val(Emp(90)) = 2 Then
                            'dagloner
                            Fase = 415
                            BedragPrestatieCode = BedragPrestatieCode / Val(GLD.Text) * Val(Emp(92))
                        ElseIf Val(Emp(90)) = 3 Then
                            'Wekelijker
                            Fase = 417
                            If Mid$(WG(43) & "    ", 4, 1) = "0" Then
                                BedragPrestatieCode = (BedragPrestatieCode) * 4 / 261 * 5
                            ElseIf Mid$(WG(43) & "    ", 4, 1) = "1" Then
                                BedragPrestatieCode = (BedragPrestatieCode) * 4 / AP(7) * 5
                            ElseIf Mid$(WG(43) & "    ", 4, 1) = "2" Then
                                BedragPrestatieCode = (BedragPrestatieCode) * 4 / 260 * 5
                            Else
                                BedragPrestatieCode = (BedragPrestatieCode) / Val(GLD.Text) * Val(Emp(92))
                            End If
                        Else
                            Dim Temp As Double = Val(Emp(90))
                        End If

                        Fase = 419
                        ' The converted amount over Emp(92) times ZD gives the total. Example:
                        ' 2000 with character 4 = 0 becomes 2000*12/261*5 = 459.77, which over
                        ' Emp(92) = 5 is 91.95, and times ZD = 3 is 275.86. A zero Emp(92) makes
                        ' the total 0.
                        If Val(Emp(92)) = 0 Then
                            BedragPrestatieCode = 0
                        Else
                            BedragPrestatieCode = BedragPrestatieCode / Val(Emp(92))
                        End If
                        TotaalZiekteLoon = ZD * BedragPrestatieCode
                        ' At 100 percent over the full period the original sum is used, so
                        ' conversion rounding cannot leave a remainder on the lines.
                        If ZiekProcent = 100 And ZD = loonDagen Then
                            TotaalZiekteLoon = BedragPrestatieCodeOrg
                        End If
                        TotaalZiekteLoon = AfrondXDec(TotaalZiekteLoon, 2)
                    End If
                    Fase = 421
                    ' Each eligible non-zero line gives up its share: its amount minus
                    ' amount/BedragPrestatieCodeOrg times the total. One line of 2000 with a total
                    ' of 275.86 becomes 1724.14. A line reduced to zero is removed below.
                    For Pntr = 1 To WlkLaatste
                        If (Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 11, 1) = "J" Or Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 12, 1) = "J") Then
                            If Val(Wlk(2, Pntr)) <> 0 Then
                                BedragPrestatieCode = Val(Wlk(2, Pntr)) - ((Val(Wlk(2, Pntr)) / BedragPrestatieCodeOrg) * TotaalZiekteLoon)
                                BedragPrestatieCode = AfrondXDec(BedragPrestatieCode, 2)
                                Wlk(2, Pntr) = DoubleToDecs(BedragPrestatieCode, 2)
                            End If
                        End If
                    Next

                    BedragPrestatieCodeOrg = BedragPrestatieCode

                    Fase = 425
                    ' The percentage is applied only here, so the lines lose the full amount while
                    ' the added line carries the entered share: 275.86 at 70 percent gives 193.10.
                    TotaalZiekteLoon = TotaalZiekteLoon * ZiekProcent / 100
                    TotaalZiekteLoon = AfrondXDec(TotaalZiekteLoon, 2)
                    Fase = 427
                    ' A non-zero result is appended as a new last line, coded with the first three
                    ' characters of WG(41), space-padded to three.
                    If TotaalZiekteLoon <> 0 Then
                        TotaalZiekteLoon = AfrondXDec(TotaalZiekteLoon, 2)
                        WlkLaatste += 1
                        Wlk(1, WlkLaatste) = Strings.Left(WG(41) & "   ", 3)
                        Wlk(2, WlkLaatste) = (DoubleToString(TotaalZiekteLoon))
                    End If
                    Fase = 431
                    Dim PntrAantalPrest As Integer
                    ' Repeatedly finds the first line whose amount evaluates to zero, shifts every
                    ' column of the later rows up by one and shortens the table, until none is
                    ' left. Val also returns 0 for empty or non-numeric text, so such lines go
                    ' too.
                    Do
                        PntrAantalPrest = 0
                        For Pntr = 1 To WlkLaatste
                            If Val(Wlk(2, Pntr)) = 0 Then
                                PntrAantalPrest = Pntr
                                Exit For
                            End If
                        Next
                        Fase = 435
                        If PntrAantalPrest > 0 Then
                            For Pntr = PntrAantalPrest To WlkLaatste + 1
                                Wlk(0, Pntr) = Wlk(0, Pntr + 1)
                                Wlk(1, Pntr) = Wlk(1, Pntr + 1)
                                Wlk(2, Pntr) = Wlk(2, Pntr + 1)
                                Wlk(3, Pntr) = Wlk(3, Pntr + 1)
                                Wlk(4, Pntr) = Wlk(4, Pntr + 1)
                            Next
                            WlkLaatste -= 1
                        End If
                    Loop Until PntrAantalPrest = 0
                    Fase = 441
                    ' Sorting and refilling the grid come after all edits, so the display matches
                    ' the final Wlk contents.
                    SorteerWlk()
                    Fase = 445
                    FlexGridVul()
                    Fase = 449
                End If
                ' Any percentage below 100, even with no eligible lines, sets lstIncLL to its
                ' fourth entry and informs the user.
                If ZiekProcent < 100 Then
                    lstIncLL.SelectedIndex = 3
                    MessKop = "LogiSal Informatie"
                    MessBody = "Code incidenteel lager loon is gezet op Ziekte."
                    Antw = MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Runs after every confirmed input, valid or not. If Oude holds ForceClose at this
            ' point, the form goes back through GaTerug and the flag is cleared so it acts once.
            VraagPercentageRegelingLoon()
            If Oude = "ForceClose" Then
                GaTerug()
                Oude = ""
            End If

        Catch ex As Exception
            ' The error is reported and not rethrown, so Wlk may be left partly updated.
            ErModule = "Berekenen - frmEmolu - BtnZiekProcentOK_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Closes the panel and restores the same controls as the OK handler, without touching Wlk or
    ''' calling VraagPercentageRegelingLoon.
    ''' </summary>
    Private Sub BtnZiekProcentAnn_Click(sender As Object, e As EventArgs) Handles BtnZiekProcentAnn.Click
        Fase = 469
        GZiekProcent.Visible = False
        lblZiekProcent.Visible = False
        BtnZiekProcentOK.Visible = False
        BtnZiekProcentAnn.Visible = False
        GrpZiekProcent.Visible = False
        ChkVertrUitbetLoon.Enabled = True

        CmdToevoeg.Enabled = True
        CmdWis.Enabled = True
        CmdWijzig.Enabled = True
        CmdLeeg.Enabled = True
        CmdBereken.Enabled = True
        CmdTerug.Enabled = True
        CmdExit.Enabled = True
        cmdBoodschapje.Enabled = True
        CmdOBestje.Enabled = True
        Cmd0BestjeWg.Enabled = True
        GLD.Enabled = True
        GAfwBUL.Enabled = True
        GafwNUL.Enabled = True
        GZD.Enabled = True
        Guren.Enabled = True
        Gkms.Enabled = True
        CmdReser.Enabled = True
        CmdWis.Enabled = True
        CmdWijzig.Enabled = True
        lblIncLL.Enabled = True
        FG2.Enabled = True
    End Sub
    ''' <summary>
    ''' Lets the user pick any file, starting from the name in WG(38), and opens it with the program
    ''' the operating system associates with it.
    ''' </summary>
    Private Sub Cmd0BestjeWg_Click(sender As Object, e As EventArgs) Handles Cmd0BestjeWg.Click
        Try
            Fase = 0
            ErBnaam = ""
            cd1.Title = "Selecteer bestand"
            cd1.Filter = "Alle bestanden (*.*)|*.*"
            cd1.FilterIndex = 1
            cd1.FileName = Trim(WG(38))
            Fase = 4
            If cd1.ShowDialog() = DialogResult.OK Then
                Process.Start(cd1.FileName)  'Hier worden bestandjes uitgebeeld
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdOBestjeWg_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the pay for VoorstelLD days, rounded to 2 decimals, derived from one eligible Wlk
    ''' line. Returns 0 when there is nothing to prorate.
    ''' </summary>
    Private Function BerekenLoonBijInUitDienst(VoorstelLD As Double, Optional ffkaldag As Boolean = False) As Double
        Dim Bedrag As Double
        Dim GeenPoging As Boolean
        Dim BrutoLoonPerPeriodeEmpl As Double
        Dim InUitLoon As Double = 0

        Try
            Fase = 2
            ErBnaam = ""
            ' Skips the calculation when either day count is zero or the proposed days equal the
            ' full period; the result is then 0.
            If VoorstelLD = 0 Or loonDagen = 0 Then GeenPoging = True
            If VoorstelLD = loonDagen Then GeenPoging = True
            Fase = 4
            If GeenPoging = False Then
                BrutoLoonPerPeriodeEmpl = 0
                If WlkLaatste > 0 Then
                    ' Eligibility here also accepts J at characters 13 and 14. Only the first
                    ' eligible line is taken, and its row number is stored in bldiudPlek.
                    For Pntr As Integer = 1 To WlkLaatste
                        If (Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 11, 1) = "J" Or Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 12, 1) = "J" Or Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 13, 1) = "J" Or Mid$(LK(4, ConvertToInt32(Wlk(1, Pntr)) - 100), 14, 1) = "J") Then
                            BrutoLoonPerPeriodeEmpl += Val(Wlk(2, Pntr))
                            bldiudPlek = Pntr
                            Exit For
                        End If
                    Next
                End If
            End If

            If BrutoLoonPerPeriodeEmpl = 0 Then GeenPoging = True
            Fase = 6
            If GeenPoging = False Then
                If Val(Emp(90)) = 0 Then
                    ' With Emp(90) = 0 and ffkaldag, a base wage is used instead: Emp(91), or,
                    ' when that is zero, the line amount over Emp(93) times WG(18). The span runs
                    ' from Emp(14) when Dmid is set and to Emp(19) when Dmud is set, otherwise
                    ' over the whole period.
                    If ffkaldag Then
                        Dim VtkBasisLoon As Double = Val(Emp(91))
                        If VtkBasisLoon = 0 AndAlso Val(Emp(93)) <> 0 Then
                            VtkBasisLoon = (BrutoLoonPerPeriodeEmpl / Val(Emp(93))) * Val(WG(18))
                        End If
                        Dim pd As String = PerBeginDdVoorCorrInDienst
                        If Dmid Then pd = Emp(14)
                        Dim Pud As String = PerDatum
                        If Dmud Then Pud = Emp(19)

                        ' Both spans use the same call with identical flags, so dgVrWerk/dgPerWerk
                        ' scales the base. A base of 3000 at 15 of 30 days with Emp(93) equal to
                        ' WG(18) gives 1500.00.
                        Dim dgVrWerk As Double = BepaalDagenInEenTijdvak(ConvDatum(pd), ConvDatum(Pud), 1, 1, 1, 1, 1, 1, 1)
                        Dim dgPerWerk As Double = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 1, 1)

                        InUitLoon = AfrondXDec(VtkBasisLoon * dgVrWerk / dgPerWerk * (Val(Emp(93))) / (Val(WG(18))), 2)
                        Bedrag = InUitLoon
                        BerekenLoonBijInUitDienst = Bedrag
                        Exit Function
                    End If
                    ' The same conversion as in the OK handler, except that the fallback divides
                    ' by loonDagen rather than GLD.Text.
                    If Mid$(WG(43) & "    ", 4, 1) = "0" Then
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) * 12 / 261 * 5
                    ElseIf Mid$(WG(43) & "    ", 4, 1) = "1" Then
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) * 12 / AP(7) * 5
                    ElseIf Mid$(WG(43) & "    ", 4, 1) = "2" Then
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) * 12 / 260 * 5
                    Else
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) / loonDagen * Val(Emp(92))
                    End If
                ElseIf Val(Emp(90)) = 2 Then
                    'dagloner
                    BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) / loonDagen * Val(Emp(92))

                ElseIf Val(Emp(90)) = 3 Then
                    'Wekelijks arbeider
                    If Mid$(WG(43) & "    ", 4, 1) = "0" Then
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) * 4 / 261 * 5
                    ElseIf Mid$(WG(43) & "    ", 4, 1) = "1" Then
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) * 4 / AP(7) * 5
                    ElseIf Mid$(WG(43) & "    ", 4, 1) = "2" Then
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) * 4 / 260 * 5
                    Else
                        BrutoLoonPerPeriodeEmpl = (BrutoLoonPerPeriodeEmpl) / loonDagen * Val(Emp(92))
                    End If
                Else
                    Dim Temp As Double = Val(Emp(90))
                End If
                Fase = 151
                ' The converted amount over Emp(92) times VoorstelLD. With Emp(90) = 2, an amount
                ' of 3000, loonDagen 20 and Emp(92) 20 stays 3000, and 3000/20*12 days gives
                ' 1800.00.
                If Val(Emp(92)) = 0 Then
                    BrutoLoonPerPeriodeEmpl = 0

                Else
                    BrutoLoonPerPeriodeEmpl = BrutoLoonPerPeriodeEmpl / Val(Emp(92)) * VoorstelLD
                    BrutoLoonPerPeriodeEmpl = AfrondXDec(BrutoLoonPerPeriodeEmpl, 2)
                End If
                InUitLoon = BrutoLoonPerPeriodeEmpl
                Bedrag = InUitLoon
            Else
                Bedrag = 0
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - BerekenLoonBijInUitDienst"
            ErPres()
        End Try
        ' After a caught error, the value assigned so far is returned, which is 0 unless Bedrag
        ' was already set.
        BerekenLoonBijInUitDienst = Bedrag

    End Function
    Private Sub GZD_TextChanged(sender As Object, e As EventArgs) Handles GZD.TextChanged
    End Sub
End Class
