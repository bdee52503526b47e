' Confirms an entry on the wage-code panel by writing a row into the shared Wlk table, either as a
' new row or as a change to the row selected in the grid FG2. For each row, Wlk(1) holds the list
' index plus 100, Wlk(2) the amount, Wlk(3) a day count or the value entered, and Wlk(4) the rate
' or hours. WlkLaatste is the last used row. The amount is computed from flags at fixed character
' positions in LK(4), the category number in LK(3) and the rate in LK(7). After each change the
' grid is refilled, and KnoppenAan closes the panel. Deleting a row goes through KnopWisAktie.
Option Explicit Off
Imports SelnoDor.GeneralFunctions
Imports LogiSal.Convert
Imports LogiSal.DigitsManipulation
Imports LogiSal.Rounding
Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form
#Region "#### (Velden)"
#End Region
#Region "#### (Methodes)"
    ''' <summary>
    ''' Runs in add mode while LKwijzig is False and in edit mode while it is True, then shares one
    ''' closing path at label 1000.
    ''' </summary>
    Private Sub cmdUitvoeren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUitvoeren.Click
        Try
            ' Fase is set again at each step, so its value when an exception is caught shows how
            ' far the handler got.
            Fase = 0
            ErBnaam = ""
            Dim Rwi As Integer
            Dim LKIdx As Integer
            Dim Bedrag As Double
            Dim Tarief As Double
            Bedrag = 0
            Tarief = 0
            Dim Burl As Double
            Burl = Val(GU2.Text)
            lblLaagsteUurloon.Visible = False

            Fase = 25
            If LKwijzig = False Then '- alles inleesbaar maken
                If lstLK.SelectedIndex = -1 Then
                    Oude = "Kies eerst een looncode"
                    MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Refresh()
                    lstLK.Focus()
                    Exit Sub
                End If

                ' Val returns 0 for blank or non-numeric text, so both are rejected here.
                If Val(GLK.Text) = 0 Then
                    Oude = "Vul eerst een waarde in"
                    MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    GLK.Focus()
                    Exit Sub
                End If

                Fase = 33
                ' The counter is raised before the limit check and lowered again on refusal, so a
                ' refused add leaves WlkLaatste unchanged.
                WlkLaatste = WlkLaatste + 1
                If WlkLaatste > 29 Then
                    Oude = "U kunt niet meer dan 29 looncodes per persoon benoemen"
                    MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Refresh()
                    WlkLaatste = WlkLaatste - 1
                    Exit Sub
                End If
                ' The stored code is the list index plus 100. Every later lookup subtracts 100 to
                ' get back to the LK column, so list index 3 is stored as "103".
                Wlk(1, WlkLaatste) = DoubleToString(lstLK.SelectedIndex + 100)
                LKIdx = lstLK.SelectedIndex + 100
                Wlk(2, WlkLaatste) = GLK.Text
                Wlk(0, WlkLaatste) = ""
                ' Character 30 of the flag string chooses a day rate. For example, 22 days in GLD
                ' times a value of 10 gives 220.00.
                If Mid(LK(4, ConvertToInt32(Wlk(1, WlkLaatste)) - 100), 30, 1) = "D" Then    ''dagloon
                    Bedrag = Val(GLD.Text) * Val(GLK.Text)
                    Bedrag = AfrondXDec(Bedrag, 2)
                    Wlk(3, WlkLaatste) = GLD.Text
                    Wlk(4, WlkLaatste) = GLK.Text
                    Wlk(2, WlkLaatste) = DoubleToString(Bedrag)
                ElseIf Mid(LK(4, ConvertToInt32(Wlk(1, WlkLaatste)) - 100), 30, 1) = "Z" Then ''zondaguurloon zondagdagen
                    ' Sunday days are taken off the worked days first, so with GLD 22, GZD 4 and
                    ' value 10 the result is 18 × 10 = 180.00.
                    Bedrag = (Val(GLD.Text) - Val(GZD.Text)) * Val(GLK.Text)
                    Bedrag = AfrondXDec(Bedrag, 2)
                    Wlk(3, WlkLaatste) = DoubleToDecs(Val(GLD.Text) - Val(GZD.Text), 2)
                    Wlk(4, WlkLaatste) = GLK.Text
                    Wlk(2, WlkLaatste) = DoubleToString(Bedrag)
                End If

                Fase = 45
                ' The checks run one after another, and each match overwrites Wlk(2) to Wlk(4), so
                ' when several match the last one wins.
                If Mid(LK(4, lstLK.SelectedIndex), 12, 1) = "J" Or Mid(LK(4, lstLK.SelectedIndex), 14, 1) = "J" Then
                    Fase = 57
                    Wlk(2, WlkLaatste) = DoubleToDecs(Val(GU2.Text) * Val(GLK.Text), 2)
                    Wlk(4, WlkLaatste) = GU2.Text
                    Wlk(3, WlkLaatste) = GLK.Text
                    Guren.Visible = True
                    lblUren.Visible = True
                End If

                If Mid(LK(4, lstLK.SelectedIndex), 15, 1) = "J" Or Mid(LK(4, lstLK.SelectedIndex), 16, 1) = "J" Then
                    Wlk(4, WlkLaatste) = GU2.Text
                    Wlk(3, WlkLaatste) = GLK.Text
                    ' The hours in GU2 times the value is scaled by the rate in LK(7). For
                    ' example, 8 × 10 × 1.5 gives 120.00.
                    Wlk(2, WlkLaatste) = rzDoubleToDecs(Val(GU2.Text) * Val(GLK.Text) * Val(LK(7, lstLK.SelectedIndex)), 2)
                    Oude = ""
                End If

                ''vakantiedagen
                If Val(LK(3, lstLK.SelectedIndex)) = 21 Then
                    ' Categories 21 and 20 (the next block) use hours × value with no rate and no
                    ' rounding call.
                    Wlk(4, WlkLaatste) = GU2.Text
                    Wlk(3, WlkLaatste) = GLK.Text
                    Wlk(2, WlkLaatste) = DoubleToString(Val(GU2.Text) * Val(GLK.Text))
                    Oude = ""
                End If
                ''feestdagen
                If Val(LK(3, lstLK.SelectedIndex)) = 20 Then
                    Wlk(4, WlkLaatste) = GU2.Text
                    Wlk(3, WlkLaatste) = GLK.Text
                    Wlk(2, WlkLaatste) = DoubleToString(Val(GU2.Text) * Val(GLK.Text))
                    Oude = ""
                End If
            Else ''LKwijzig = true
                ' In edit mode the value in GLK replaces the one in the row selected in the grid.
                Rwi = WlkLaatste
                Fase = 131
                Oude = ""
                ' A zero or blank value is taken as a request to delete, and the user confirms it
                ' here.
                If Val(GLK.Text) = 0 Then
                    Oude = "U heeft geen bedrag of 0 ingevuld" & Environment.NewLine & "Wilt u deze looncode verwijderen?"
                    Dim Antw As DialogResult = MessageBox.Show(Oude, LI, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Refresh()
                    Try
                        BringToFront()
                    Catch ex As Exception
                    End Try
                    If Antw = DialogResult.Yes Then
                        Oude = "wis"
                        LKwis = True
                        LKwijzig = False
                        ' This jump skips the recalculation and the grid refill. The closing path
                        ' then calls KnopWisAktie because LKwis is now True.
                        GoTo 1000
                    Else
                        LKwis = False
                        LKwijzig = True
                        Try
                            GLK.Focus()
                        Catch ex As Exception
                            Err.Clear()
                        End Try
                        ' Answering No keeps edit mode on so the user can type a new value.
                        Exit Sub
                    End If
                End If


                Fase = 139
                ' Grid rows count from 0 while Wlk rows count from 1, hence the +1.
                Rwi = FG2.CurrentCell.RowIndex + 1
                Fout = 0

                Fase = 1391
                ' The row is recalculated only for category 21 or when both the amount and the
                ' quantity are already non-zero. Otherwise the typed value is stored directly.
                If Val(LK(3, ConvertToInt32(Wlk(1, Rwi)) - 100)) = 21 Then Fout = 1
                Fase = 1392
                If Not (Val(Wlk(2, Rwi)) = 0) And Not (Val(Wlk(3, Rwi)) = 0) Then Fout = 1

                Fase = 140
                If Fout = 1 Then
                    LKIdx = ConvertToInt32(Wlk(1, FG2.CurrentRow.Index + 1)) - 100 ''lk
                    Tarief = Val(LK(7, LKIdx))
                    ' Day-based (D or Z) codes use days × value. Otherwise only a rate strictly
                    ' between 0 and 900 is multiplied in. Any other rate gives a plain
                    ' hours × value product, followed by the taxable/untaxable split.
                    If Mid(LK(4, LKIdx), 30, 1) = "D" Then    ''dagloon
                        Bedrag = AfrondXDec(Val(GLD.Text) * Val(GLK.Text), 2)
                        Wlk(3, Rwi) = GLD.Text
                        Wlk(4, Rwi) = GLK.Text
                        Wlk(2, Rwi) = DoubleToString(Bedrag)
                    ElseIf Mid(LK(4, LKIdx), 30, 1) = "Z" Then ''zondaguurloon zondagdagen
                        Bedrag = AfrondXDec((Val(GLD.Text) - Val(GZD.Text)) * Val(GLK.Text), 2)
                        Wlk(3, Rwi) = DoubleToDecs(Val(GLD.Text) - Val(GZD.Text), 2)
                        Wlk(4, Rwi) = GLK.Text
                        Wlk(2, Rwi) = DoubleToString(Bedrag)
                    ElseIf Tarief > 0 And Tarief < 900 Then
                        Fase = 143
                        Wlk(4, Rwi) = GU2.Text
                        Wlk(3, Rwi) = GLK.Text
                        Wlk(2, Rwi) = rzDoubleToDecs(Val(GU2.Text) * Val(GLK.Text) * Val(LK(7, LKIdx)), 2)
                        Oude = ""
                    Else
                        Fase = 145
                        Wlk(4, Rwi) = GU2.Text
                        Wlk(3, Rwi) = GLK.Text
                        Bedrag = AfrondXDec(Val(GU2.Text) * Val(GLK.Text), 2)

                        Wlk(2, Rwi) = DoubleToString(Bedrag)
                        Fase = 147
                        Rwi = ConvertToInt32(Rwi)
                        ' Only the plain hours × value branch then calls KmBelastOnbelast for that
                        ' row.
                        KmBelastOnbelast(Rwi)
                    End If
                Else
                    Fase = 149
                    ' Rows that were not recalculated take the typed text as their amount,
                    ' unchanged.
                    Wlk(2, FG2.CurrentRow.Index + 1) = GLK.Text
                End If

            End If

            Fase = 150

            Fout = 0
            ' The sign check applies only to positive values. Negative entries pass without a
            ' message.
            If (Val(GLK.Text) > 0) Then
                If LKwijzig = True Then
                    Rwi = FG2.CurrentRow.Index + 1
                Else
                    Rwi = WlkLaatste
                End If

                Fase = 151 ''Zoek LK van de WLK-regel
                LKIdx = ConvertToInt32(LK(3, ConvertToInt32(Wlk(1, Rwi)) - 100))
                Oude = LK(3, 0)
                ' Categories 11, 15 and 18, and the flag tests below, mark codes that must be
                ' entered as negative amounts.
                If LKIdx = 11 Or LKIdx = 15 Or LKIdx = 18 Then    ''belastbaar/onbelastbaar
                    Fout = 1
                End If
                If Fout = 0 Then

                    Fase = 152
                    ' A flag of "E" or "B" at character 28, or "2" at character 26, also marks
                    ' such a code.
                    If Mid(LK(4, ConvertToInt32(Wlk(1, Rwi)) - 100), 28, 1) = "E" Or Mid(LK(4, ConvertToInt32(Wlk(1, Rwi)) - 100), 28, 1) = "B" Or
                        Mid(LK(4, ConvertToInt32(Wlk(1, Rwi)) - 100), 26, 1) = "2" Then
                        Fout = 1
                    End If
                End If

                ' The warning does not undo anything: the row stays as stored and the grid is
                ' still refilled.
                If Fout = 1 Then
                    Oude = "Inhoudingen moet u negatief (met een MINteken) ingeven."
                    MessageBox.Show(Oude)
                End If
            End If
            Fase = 153
            LKwijzig = False
            Fase = 154
            ' FlexGridVul redraws the grid from Wlk, so the display catches up only after Wlk is
            ' complete.
            FlexGridVul()

1000:
            Fase = 171
            ' Both the normal path and the delete jump arrive here, so the panel is always closed
            ' and its inputs are cleared.
            KnoppenAan()
            Fase = 173
            lstLK.SelectedIndex = -1
            GLK.Text = ""

            Fase = 181
            ' On the delete path, KnopWisAktie removes the row that is selected in the grid.
            If LKwis = True Then
                Fase = 183
                Oude = ""
                KnopWisAktie()
            ElseIf LKtoevoeg = True Then
                Fase = 186
                Oude = ""
                Try
                    CmdToevoeg.Focus()
                Catch ex As Exception
                    Err.Clear()
                End Try

            Else

                Fase = 191
                Try
                    CmdToevoeg.Focus()
                Catch ex As Exception
                    Err.Clear()
                End Try

            End If

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdUitvoerenClick"
            ErPres()
        End Try

    End Sub

    '########################################################################################################################################
    Public Sub KnopWisAktie()
        ' Removes the selected grid row from Wlk by moving the rows below it up one place, then
        ' refills the grid.
        Try
            Dim Lopi As Integer
            Dim Grens As Integer
            '______________________________________________________________________________________________
            Fase = 0
            ErBnaam = ""
            Lopi = 0
            Fase = 2

            Grens = FG2.Rows.Count
            ' Lopi ends as the 1-based number of the first selected row. If no row is selected,
            ' the loop runs out and leaves Grens + 1.
            For Lopi = 1 To Grens
                If FG2.Rows(Lopi - 1).Selected = True Then
                    Exit For
                End If
            Next
            SelRow = Lopi
            '________
            Fase = 4
            ' This refuses both the no-selection case and any grid row past the last used Wlk row.
            If Lopi < 1 Or Lopi > WlkLaatste Then
                Oude = "Selecteer eerst een rij (een looncode) "
                MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Refresh()
                Try
                    FG2.Focus()
                Catch ex As Exception
                    Err.Clear()
                End Try
                Exit Sub
            End If

            '____________________________________________________________
            Fase = 6
            ' Each row takes the contents of the row below it. With WlkLaatste = 4 and row 2
            ' deleted, rows 3 to 6 move into rows 2 to 5, so the old last row is cleared by the
            ' empty row after it.
            For J As Integer = Lopi To WlkLaatste + 1
                Wlk(0, J) = Wlk(0, J + 1)
                Wlk(1, J) = Wlk(1, J + 1)
                Wlk(2, J) = Wlk(2, J + 1)
                Wlk(3, J) = Wlk(3, J + 1)
                Wlk(4, J) = Wlk(4, J + 1)
            Next J
            Fase = 8
            ' The count drops only after the move, so that the loop bound still covers the old
            ' last row.
            WlkLaatste = WlkLaatste - 1
            BezigMetLk = 1
            Fase = 10
            FlexGridVul()
            Try
                FG2.Focus()
            Catch ex As Exception
                Err.Clear()
            End Try

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - KnopWisAktie"
            ErPres()
        End Try
    End Sub
    '########################################################################################################################################
    Public Sub KnoppenAan()
        ' Turns the main buttons and input fields back on and hides the wage-code entry controls,
        ' so the panel opened for adding or changing a code is closed.
        Try
            Fase = 0
            ErBnaam = ""
            ' StatusKnoppenAan is True only while the controls are being switched and is set back
            ' to False at the end.
            StatusKnoppenAan = True
            CmdToevoeg.Enabled = True
            CmdWis.Enabled = True
            CmdWijzig.Enabled = True
            CmdLeeg.Enabled = True
            CmdBereken.Enabled = True
            CmdTerug.Enabled = True
            CmdExit.Enabled = True
            CmdOBestje.Enabled = True
            Cmd0BestjeWg.Enabled = True
            cmdBoodschapje.Enabled = True
            GLD.Enabled = True
            GZD.Enabled = True
            Gkms.Enabled = True
            GAfwBUL.Enabled = True
            GafwNUL.Enabled = True
            Guren.Enabled = True
            lstLK.Visible = False
            lblLKkies.Visible = False
            GLK.Visible = False
            GU2.Visible = False ''uren 
            lblGu2A.Visible = False
            lblGu2E.Visible = False
            cmdUitvoeren.Visible = False
            cmdCancel.Visible = False
            CmdReser.Enabled = True
            StatusKnoppenAan = False

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - KnoppenAan"
            ErPres()
        End Try

    End Sub

#End Region 'Methods
End Class
