' Event handlers for a pay-entry form in which the hours field drives recalculation of the
' pay-code rows held in the Wlk array, where column 1 is the code, 2 the amount, 3 the hours, 4 a
' saved earlier amount, and WlkLaatste is the last used row. Each code's behaviour is read from
' single characters of its LK(4, code - 100) record. On leaving the hours field, rows are removed,
' rescaled or offered for proportional adjustment, then FlexGridVul redraws the grid. Shared flags
' (StatusVan, PeriodeDubbel, Oude) and the baselines OudeUren and AantalUrenGotFocus decide what
' runs. Typed digits build a three-digit code buffer that KeyUp uses to pick a list entry.
Imports System.ComponentModel.DataAnnotations
Imports SelnoDor.GeneralFunctions
Imports LogiSal.LogiSalNumeriekFuncties
Imports System.Runtime.ExceptionServices

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form


    Private Sub Guren_LostFocus(sender As Object, e As EventArgs) Handles Guren.LostFocus
        Try
            Fase = 0
            ' Both tests are always evaluated because And does not short-circuit; OK abandons the
            ' handler with nothing recalculated, while Cancel lets processing continue with the
            ' suspect value.
            If Val(Emp(90)) < 5 And Val(Guren.Text) > 1000 Then
                MessBody = "Deze hoeveelheid uren lijkt niet correct. Svp opnieuw invoeren."
                MessKop = "Uren gewijzigd"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                If Antw = vbOK Then
                    Exit Sub
                End If

            End If

            ' Each of these flags is consumed once: it is cleared, the three baselines are synced
            ' to the current hours and no recalculation happens for this focus loss.
            If StatusVan = "VanDoeLkToevoeg" Then
                StatusVan = ""
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
                Exit Sub

            ElseIf StatusVan = "VanZdWijzig" Then
                StatusVan = ""
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
                Exit Sub
            ElseIf StatusVan = "VanFrmEmoluFormClosed" Then
                StatusVan = ""
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
                Exit Sub
            End If
            Fase = 0
            ErBnaam = ""
            Fase = 1
            ' PeriodeDubbel skips recalculation in the same way and is reset so only one focus
            ' loss is skipped.
            If PeriodeDubbel = True Then
                PeriodeDubbel = False
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
                Exit Sub
            End If
            ' Scratch copy used to compact the row table; it holds at most 30 rows, matching the
            ' clearing loop below.
            Dim eigenWlk(4, 30) As String

            Fase = 7
            If Trim(Guren.Text) = "" Then Guren.Text = "0"
            Fase = 11
            ' Zero hours entered through the key-press path drops every row whose code has J at
            ' position 12 or 14 and keeps the rest in order. Example: rows 101, 105, 120 where
            ' only 105 is flagged leave 101, 120 with WlkLaatste = 2.
            If Val(Guren.Text) = 0 And Oude = "VanGurenKeyPress" And WlkLaatste > 0 Then
                Fase = 13
                Oude = "" ' zodat hij bij afsluiten niet nog een keer gaat vragen naar bevestiging
                Dim wijziging As Boolean = False
                Dim j As Integer = 0
                For i As Integer = 1 To WlkLaatste
                    ' check of ar of anw of buitenlandse is.
                    ' Buitenlanders kunnen we niet checken want hebben geen burgerservicenummer, dus niet in lijst
                    If (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J") Or (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J") Then
                        Oude = ""
                    Else
                        j += 1
                        eigenWlk(1, j) = Wlk(1, i)
                        eigenWlk(2, j) = Wlk(2, i)
                        eigenWlk(3, j) = Wlk(3, i)
                        eigenWlk(4, j) = Wlk(4, i)
                    End If
                Next
                Fase = 15
                ' Rows 1 to 30 in columns 1 to 4 are blanked before the kept rows are copied back,
                ' so no stale rows remain past the new WlkLaatste; column 0 is not touched here.
                For i As Integer = 1 To 4
                    For y As Integer = 1 To 30
                        Wlk(i, y) = ""
                    Next
                Next

                Fase = 17
                For i As Integer = 1 To j
                    Wlk(1, i) = eigenWlk(1, i)
                    Wlk(2, i) = eigenWlk(2, i)
                    Wlk(3, i) = eigenWlk(3, i)
                    Wlk(4, i) = eigenWlk(4, i)
                Next i
                Fase = 19
                WlkLaatste = j
                FlexGridVul()
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
                Exit Sub
            End If
            Fase = 32
            lblPijl.Visible = False

            Fase = 41
            Dim i2 As Integer = 0
            ' The For bound is evaluated once, so when rows are removed inside the loop the guard
            ' below stops it at the shrinking WlkLaatste.
            For i As Integer = 1 To WlkLaatste
                Fase = 42
                If i > WlkLaatste Then Exit For
                Fase = 43
                ' Only codes with J at position 12 or 14 follow the hours field directly.
                If (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J") Or (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J") Then
                    Fase = 45
                    ' A row with zero hours has no per-hour rate to derive.
                    If Val(Wlk(3, i)) = 0 Then
                        If Val(Guren.Text) = 0 Then
                            ' Removal shifts every following row, columns 0 to 4, one place up; i
                            ' is then decremented so the row that moved into this slot is also
                            ' checked.
                            For k As Integer = i To WlkLaatste + 1
                                Wlk(0, k) = Wlk(0, k + 1)
                                Wlk(1, k) = Wlk(1, k + 1)
                                Wlk(2, k) = Wlk(2, k + 1)
                                Wlk(3, k) = Wlk(3, k + 1)
                                Wlk(4, k) = Wlk(4, k + 1)
                            Next k
                            WlkLaatste -= 1
                            i -= 1
                        Else
                            Wlk(3, i) = Guren.Text
                            ' The current amount is saved in column 4 before column 2 is replaced
                            ' by the Vermenigvuldig result of the new hours and that amount,
                            ' rounded to 2 decimals.
                            Wlk(4, i) = Wlk(2, i)
                            Wlk(2, i) = Vermenigvuldig(Guren.Text, Wlk(2, i), 2)
                        End If

                    Else
                        ' The rate is derived from the current amount and hours and rounded to 2
                        ' decimals before scaling. Example: amount 400 over 40 hours gives 10; new
                        ' hours 32 give 320.00.
                        Dim UnitWaarde As Double = AfrondXDec(Val(Wlk(2, i)) / Val(Wlk(3, i)), 2)
                        Wlk(3, i) = Guren.Text
                        Wlk(2, i) = DoubleToDecs(Val(Guren.Text) * UnitWaarde, 2)
                    End If
                End If
            Next i

            Fase = 4922
            ' UrenChanged is only ever set here, never cleared, so it stays true once any change
            ' is seen.
            If OudeUren <> Val(Guren.Text) Then UrenChanged = True
            Fase = 51
            ' Proportional adjustment is offered only when the hours differ from the value at
            ' focus entry and the old hours are above zero, which also prevents a division by zero
            ' below.
            If AantalUrenGotFocus <> Val(Guren.Text) Then

                Fase = 52
                If OudeUren > 0 Then
                    For i As Integer = 1 To WlkLaatste
                        Fase = 53
                        ' Candidates have J at position 11 or 13 and a position-30 character other
                        ' than 3, 2, D or Z; each one gets its own Yes/No question.
                        If (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 11, 1) = "J") Or (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 13, 1) = "J") Then
                            Fase = 54
                            If (Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1) <> "3" And Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1) <> "2" And Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1) <> "D" And Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1) <> "Z") Then
                                Fase = 55
                                MessBody = "Wilt u looncode " & Wlk(1, i) & " naar verhouding aanpassen?"
                                MessKop = "Uren gewijzigd"
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                Dim tijdelik As Double = OorsprUren
                                If Antw = vbYes Then
                                    ' Scales the amount by new hours over old hours. Example: 200
                                    ' at 40 hours changed to 30 hours becomes 150.00.
                                    Wlk(2, i) = DoubleToDecs(Val(Guren.Text) / OudeUren * Val(Wlk(2, i)), 2)
                                End If
                                Try
                                    ' Brings the form back to the front after the message box; any
                                    ' error from this is ignored so the loop carries on.
                                    BringToFront()
                                Catch ex As Exception
                                End Try

                            End If
                        End If
                    Next i
                End If
            End If
            Fase = 61
            ' Grid is redrawn once after all row changes, and the baselines below become the
            ' reference for the next focus change.
            FlexGridVul()
            Fase = 63

            Fase = 65
            Oude = ""
            Fase = 99
            AantalUrenGotFocus = Val(Guren.Text)
            UrenGotFocus = Val(Guren.Text)
            OudeUren = Val(Guren.Text)
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - Guren_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub lstLK_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstLK.KeyPress
        Try
            Fase = 0
            ErBnaam = ""

            ' Only digits are added to the buffer; any other key leaves it unchanged.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then getypteLooncode = getypteLooncode & CStr(e.KeyChar)

        Catch ex As Exception
            ErModule = "JalleToN-frmEmolue-lstLk_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lstLK_KeyUp(sender As Object, e As KeyEventArgs) Handles lstLK.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' The selection is cleared on every key release, not just when a code is completed.
            lstLK.SelectedIndex = -1
            ' Once three digits are collected, the buffer is always emptied, whether or not a
            ' match was found, so the next digit starts a new code.
            If getypteLooncode.Length = 3 Then
                ' Only values from 99 to 200 are searched; the first list item whose first three
                ' characters equal the buffer is selected and passed to LoonkodeLijstKlik.
                If Val(getypteLooncode) >= 99 And Val(getypteLooncode) < 201 Then
                    For Ken As Integer = 0 To lstLK.Items.Count - 1
                        If lstLK.Items(Ken).ToString.Substring(0, 3) = getypteLooncode Then
                            lstLK.SelectedIndex = Ken
                            LoonkodeLijstKlik(Ken)
                            Exit For
                        End If
                    Next
                End If
                getypteLooncode = ""
            End If
        Catch ex As Exception
            ErModule = "Berekenen - frmEmolu - lstLK_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub GAfwBUL_LostFocus(sender As Object, e As EventArgs) Handles GAfwBUL.LostFocus
        Try
            If Trim(GAfwBUL.Text) = "" Then GAfwBUL.Text = "0"
        Catch ex As Exception
            ErModule = "Berekenen - frmEmolu - GAfwBUL_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub GafwNUL_LostFocus(sender As Object, e As EventArgs) Handles GafwNUL.LostFocus
        Try

            ' Entering 999.99 acts as a switch rather than an amount: it sets
            ' LaatBerekeningNettoMinLoonZien for one calculation and puts the field back to 0.
            If GafwNUL.GetalAsDecimal = 999.99 Then
                MsgBox("Netto minimumloon staat voor 1 berekening op Laten Zien.")
                LaatBerekeningNettoMinLoonZien = True
                GafwNUL.Text = "0"
            End If

            If Trim(GafwNUL.Text) = "" Then GafwNUL.Text = "0"

        Catch ex As Exception
            ErModule = "Berekenen - frmEmolu - GafwNUL_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        ' A new ToolTip component is created on each call and attaches the texts to four buttons.
        Dim ToolTip As ToolTip = New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            ToolTip.SetToolTip(CmdReser, "Bijvoorbeeld als u vakantiegeld wilt uitkeren.")
            ToolTip.SetToolTip(cmdBoodschapje, "Bekijk notities en meldingen van deze werknemer.")
            ToolTip.SetToolTip(CmdOBestje, "Klik hier als u een bestand op uw computer wilt openen. Zie ook Werknemer tab Extra." & Environment.NewLine &
                            "  LogiSal onthoudt per werknemer welk bestand u het laatste heeft geopend.")
            ToolTip.SetToolTip(CmdLeeg, "Verwijder alle looncodes.")
        Catch ex As Exception
            ErModule = "Berekenen - frmEmolu - SetToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub FG2_MouseDown(sender As Object, e As MouseEventArgs) Handles FG2.MouseDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Emptying and adding stay available wherever the grid is clicked; the row-specific
            ' menu items depend on the hit test.
            LeegToolStripMenuItem.Enabled = True
            ToevoegenToolStripMenuItem.Enabled = True
            Dim E_CellHit = FG2.HitTest(e.X, e.Y)
            If E_CellHit.Type = DataGridViewHitTestType.Cell Or E_CellHit.Type = DataGridViewHitTestType.RowHeader Then
                WijzigenToolStripMenuItem.Enabled = True
                WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem.Enabled = True
                VerwijderenToolStripMenuItem.Enabled = True
                ' This extra menu item is shown only when BepaalDitIsVoller returns true and the
                ' office name, compared in upper case, matches a fixed value.
                If BepaalDitIsVoller() And instellingen.naamKantoor.ToUpper = "RALNENO" Then
                    WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Visible = True
                Else
                    WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Visible = False
                End If
            Else
                WijzigenToolStripMenuItem.Enabled = False
                WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem.Enabled = False
                VerwijderenToolStripMenuItem.Enabled = False
                WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Visible = False
            End If
        Catch ex As Exception
            ErModule = "Berekenen - frmEmolu - FG2_MouseDown"
            ErPres()
        End Try
    End Sub

    Private Sub FG2_SelectionChanged(sender As Object, e As EventArgs) Handles FG2.SelectionChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Edit and delete buttons follow whether the grid has a current row, so they are
            ' disabled when the grid is empty.
            If FG2.CurrentRow IsNot Nothing Then
                CmdWijzig.Enabled = True
                CmdWis.Enabled = True
            Else
                CmdWijzig.Enabled = False
                CmdWis.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "Berekenen - frmEmolu - FG2_SelectionChanged"
            ErPres()
        End Try
    End Sub


End Class
