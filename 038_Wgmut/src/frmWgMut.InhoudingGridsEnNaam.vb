' Event handlers for the employer-maintenance form keep three kinds of data in sync with shared
' arrays as the user leaves or clicks controls: reservation settings, deduction grids and the
' employer name entries. Reservation controls copy their value into the ResStam row selected by
' ResNr when they lose focus. The three deduction grids show a fund tooltip on click and open
' frmAdvanced on double-click, with InhNr pointing at a block of 10 entries per grid. The name and
' search-name boxes rewrite this employer's entry in WGdex and save it through SchrijfWgDex. Other
' fields only check their input and pull focus back when it is rejected.
Imports System.Resources
Imports SelnoDor
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    Private Sub ComResLkInh_LostFocus(sender As Object, e As System.EventArgs) Handles ComResLkInh.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            If ComResLkInh.Text = "" Then
                ' An empty combo text stores "0" instead of an offset index, so a cleared choice
                ' is told apart from the first item.
                ResStam(ResNr, 14) = "0"
            Else
                ' Items are stored as index plus 100, so the first item is stored from 100, the
                ' second from 101, and so on.
                ResStam(ResNr, 14) = SelnoDor.GeneralFunctions.IntegerToString(ComResLkInh.SelectedIndex + 100)
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ComResLkInh_LostFocus"
            ErPres()
        End Try

    End Sub

    Private Sub ComResLkInh_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComResLkInh.SelectedIndexChanged
    End Sub

    Private Sub ComResLkUitk_LostFocus(sender As Object, e As System.EventArgs) Handles ComResLkUitk.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            If ComResLkUitk.Text = "" Then
                ' Same scheme as the deduction combo but written to column 15: "0" when empty,
                ' otherwise index plus 100.
                ResStam(ResNr, 15) = "0"
            Else
                ResStam(ResNr, 15) = SelnoDor.GeneralFunctions.IntegerToString(ComResLkUitk.SelectedIndex + 100)
            End If


        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ComResLkUitk_LostFocus"
            ErPres()
        End Try

    End Sub


    Private Sub ComResLkUitk_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComResLkUitk.SelectedIndexChanged
    End Sub

    Private Sub ComResOpbouw_LostFocus(sender As Object, e As System.EventArgs) Handles ComResOpbouw.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ' Index plus 1 is stored, so the first item gives 1; with no selection the index is -1
            ' and 0 is converted.
            ResStam(ResNr, 9) = SelnoDor.GeneralFunctions.IntegerToString(ComResOpbouw.SelectedIndex + 1)
            ' Called only after column 9 has been written, so the reservation work sees the new
            ' choice.
            ReserveringDoen()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ComResOpbouw_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub FgP_Click(sender As Object, e As System.EventArgs) Handles FgP.Click
        Try

            ' Fase is raised between steps, so when an exception occurs it holds the value of the
            ' last step reached.
            Fase = 0 : ErBnaam = ""

            ' RSP is set from the clicked row even when the row test below fails, so it can hold 0
            ' or less for an invalid row.
            RSP = FgP.CurrentRow.Index + 1
            Fase = 1

            If FgP.CurrentRow.Index >= 0 And FgP.CurrentRow.Index < 10 Then

                Fase = 2
                Dim I As Integer
                Dim V As Integer
                I = FgP.CurrentRow.Index + 1
                V = 270 + I * 22
                Fase = 4
                ' Each grid row owns a 30-wide slot in WG, and the value at offset 43 selects the
                ' lvp6 row; pension row index 0 reads WG(73).
                I = ConvertToInt32(WG(43 + I * 30))
                Fase = 5

                Oude = "Gekoppeld met fonds: " & lvp6(I, 2)

                Fase = 6
                ToolTip1.Show(Oude, Me, 250, V, 2000)
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - FgP_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FgP_DoubleClick(sender As Object, e As System.EventArgs) Handles FgP.DoubleClick
        Try

            Fase = 0 : ErBnaam = ""
            ' Only the first 10 rows open the editor, matching the 10 entries reserved per grid in
            ' InhNr.
            If FgP.CurrentRow.Index >= 0 And FgP.CurrentRow.Index < 10 Then

                Fase = 3
                RSP = FgP.CurrentRow.Index + 1

                Fase = 6
                ' The grid is filled before and after the dialog, so edits made in frmAdvanced
                ' show at once.
                FlexGridPensioenVul()

                Fase = 9
                ' Pension rows use InhNr 0 to 9; the WNV grid adds 10 and the social grid adds 20.
                InhNr = RSP - 1
                frmAdvanced.ShowDialog()

                Fase = 14
                FlexGridPensioenVul()

                ' All three row selections go back to 1 after the dialog, so a later fill does not
                ' keep pointing at the edited row.
                RSO = 1 : RSP = 1 : RSW = 1
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - FgP_DoubleClick"
            ErPres()
        End Try
    End Sub


    Private Sub FGsf_Click(sender As Object, e As System.EventArgs) Handles FGsf.Click
        Try

            Fase = 0 : ErBnaam = ""

            RSO = FGsf.CurrentRow.Index + 1

            Fase = 3

            If FGsf.CurrentRow.Index >= 0 And FGsf.CurrentRow.Index < 10 Then
                Dim I As Integer
                Dim V As Integer
                I = FGsf.CurrentRow.Index + 1
                V = 270 + I * 22

                ' Social rows start 20 slots further into WG; row index 0 becomes 21 and reads
                ' WG(673).
                I = I + 20
                I = ConvertToInt32(WG(43 + I * 30))

                Oude = "Gekoppeld met fonds: " & lvp6(I, 2)
                ToolTip1.Show(Oude, Me, 250, V, 2000)
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Fgsf_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FGsf_DoubleClick(sender As Object, e As System.EventArgs) Handles FGsf.DoubleClick
        Try

            Fase = 0 : ErBnaam = ""

            If FGsf.CurrentRow.Index >= 0 And FGsf.CurrentRow.Index < 10 Then

                RSO = FGsf.CurrentRow.Index + 1
                FlexGridSociaalVul()

                ' Social entries occupy InhNr 20 to 29, matching the offset of 20 used in
                ' FGsf_Click.
                InhNr = RSO - 1 + 20
                frmAdvanced.ShowDialog()
                FlexGridSociaalVul()

                RSO = 1 : RSP = 1 : RSW = 1
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - FgSF_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub FGW_Click(sender As Object, e As System.EventArgs) Handles FGW.Click
        Try

            Fase = 0 : ErBnaam = ""

            RSW = FGW.CurrentRow.Index + 1

            Fase = 3

            If FGW.CurrentRow.Index >= 0 And FGW.CurrentRow.Index < 10 Then
                Dim I As Integer
                Dim V As Integer

                I = FGW.CurrentRow.Index + 1
                V = 270 + I * 22

                ' WNV rows start 10 slots further into WG; row index 2 gives I = 3, V = 336, then
                ' I = 13 and WG(433).
                I = I + 10
                I = ConvertToInt32(WG(43 + I * 30))

                Oude = "Gekoppeld met fonds: " & lvp6(I, 2)

                ' When the linked fund name contains AWF in any case, the fund name is replaced by
                ' a note that only the fixed-contract percentage is shown.
                If InStr(lvp6(I, 2).ToUpper(), "AWF") > 0 Then
                    Oude = "Deze AWf is zowel voor Vast als voor Flex. U ziet alleen het % voor Vast."
                End If

                ToolTip1.Show(Oude, Me, 250, V, 2000)

            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - FgW_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FGW_DoubleClick(sender As Object, e As System.EventArgs) Handles FGW.DoubleClick
        Try
            If FGW.CurrentRow.Index >= 0 And FGW.CurrentRow.Index < 10 Then
                RSW = FGW.CurrentRow.Index + 1
                FlexGridWNVVul()

                ' WNV entries occupy InhNr 10 to 19, between the pension and social blocks.
                InhNr = RSW - 1 + 10
                frmAdvanced.ShowDialog()
                FlexGridWNVVul()

                RSO = 1 : RSP = 1 : RSW = 1
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - FgW_DoubleClick"
            ErPres()
        End Try
    End Sub


    Private Sub txtNaam_Click(sender As Object, e As System.EventArgs) Handles txtNaam.Click
        Try
            ' While a new name still has to be written to the index, a click clears the selection
            ' and leaves the caret at the start.
            If NweWgNaamNogNaarIndex Then
                txtNaam.Select(0, 0)
            End If
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub txtNaam_Enter(sender As Object, e As System.EventArgs) Handles txtNaam.Enter
        Try
            Fase = 0 : ErBnaam = ""
            ' SelectAll is posted with BeginInvoke so it runs after WinForms has finished handling
            ' the focus change, which would otherwise undo the selection.
            Me.BeginInvoke(New Action(Sub() txtNaam.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub txtNaam_GotFocus(sender As Object, e As System.EventArgs) Handles txtNaam.GotFocus
        Try

            Fase = 0 : ErBnaam = ""

            ' Stores the name as it was on entry; the LostFocus handler compares against WG(1)
            ' rather than this value.
            OudeWgNaam = txtNaam.Text
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtNaamGotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtNaam_LostFocus(sender As Object, e As System.EventArgs) Handles txtNaam.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            Dim I As Integer
            Dim Gevonden As String = ""

            ' The text is passed through TekstControle with a length of 50 before any comparison.
            txtNaam.Text = TekstControle(txtNaam.Text, 50)

            ' A name equal to the stored name WG(1) leaves the index untouched.
            If txtNaam.Text.Trim = WG(1).Trim Then
                Exit Sub
            End If

            If NweWgNaamNogNaarIndex Then
                ' The flag is cleared before the search, so the index is rewritten at most once,
                ' even when the lookup fails.
                NweWgNaamNogNaarIndex = False
                For I = 1 To WGDexlaatste
                    ' Index entries start with a three-character number compared by numeric value,
                    ' so an entry beginning "007" matches WgNr "7".
                    If Val(Microsoft.VisualBasic.Left(WGdex(I), 3)) = Val(WgNr) Then
                        Gevonden = "OK"
                        Exit For
                    End If
                Next

                If Not Gevonden = "OK" Then
                    Oude = "Werkgevernummer niet gevonden"
                    MessKop = "Fout"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Exit Sub
                End If

                WGdex(I) = WgNr & " " & txtNaam.Text.Trim

                ' A werkGeverVolgorde setting with numeric value 0 sorts with True and any other
                ' value sorts with False; the sort runs before the index is written.
                If Val(instellingen.werkGeverVolgorde) = 0 Then
                    WerkGeverSorteer(True)
                Else
                    WerkGeverSorteer(False)
                End If

                ' Written after sorting, so the saved index is already in the chosen order.
                SchrijfWgDex()

            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtNaamLostFocus"
            ErPres()
        End Try

    End Sub

    Private Sub txtZoeknaam_Enter(sender As Object, e As System.EventArgs) Handles txtZoeknaam.Enter
        Try
            Fase = 0 : ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtZoeknaam.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub


    Private Sub txtZoeknaam_GotFocus(sender As Object, e As System.EventArgs) Handles txtZoeknaam.GotFocus
        Try
            Fase = 0 : ErBnaam = ""
            OudeZkNaam = txtZoeknaam.Text
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtZoekNaamGotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtZoeknaam_LostFocus(sender As Object, e As System.EventArgs) Handles txtZoeknaam.LostFocus
        Try
            Fase = 0 : ErBnaam = ""
            Dim I As Integer
            Dim Gevonden As String = ""

            ' Search names are passed to TekstControle with a limit of 20.
            txtZoeknaam.Text = TekstControle(txtZoeknaam.Text, 20)

            ' Only a changed, non-blank search name is processed; a blank field leaves the entry
            ' as it is.
            If txtZoeknaam.Text.Trim <> OudeZkNaam.Trim AndAlso txtZoeknaam.Text.Trim <> "" Then
                For I = 1 To WGDexlaatste
                    If Val(Microsoft.VisualBasic.Left(WGdex(I), 3)) = Val(WgNr) Then
                        Gevonden = "OK"
                        Exit For
                    End If
                Next

                If Not Gevonden = "OK" Then
                    Oude = "Werkgevernummer niet gevonden"
                    MessKop = "Fout"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Exit Sub
                End If

                ' The search name takes the same WGdex slot as the name, untrimmed, and no re-sort
                ' takes place before saving.
                WGdex(I) = WgNr & " " & txtZoeknaam.Text

                SchrijfWgDex()
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtZoekNaamLostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtZoeknaam_MouseHover(sender As Object, e As System.EventArgs) Handles txtZoeknaam.MouseHover
        Try

            Fase = 0 : ErBnaam = ""

            Dim V As Point
            V = System.Windows.Forms.Cursor.Position
            ' The tooltip is placed one and a half cursor heights below the pointer, then
            ' converted to form coordinates for Show.
            V.Y = V.Y + CInt(Me.Cursor.Size.Height * 1.5)

            Dim Tekst As String = "Als u dit veld leeg laat dan wordt de naam als zoeknaam genomen."
            ToolTip1.Show(Tekst, Me, Me.PointToClient(V), 2000)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtZoeknaam_MouseHover"
            ErPres()
        End Try
    End Sub

    Private Sub txtZoeknaam_TextChanged(sender As Object, e As System.EventArgs) Handles txtZoeknaam.TextChanged
    End Sub

    Private Sub GIntPolis_LostFocus(sender As Object, e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            Fout = 0
            ' Accepts exactly two characters with a leading "0" and a last digit of 8 or lower:
            ' "05" passes, "09" and "5" fail.
            If Len(GIntPolis.Text) <> 2 Then
                Fout = 1
            ElseIf Microsoft.VisualBasic.Left(GIntPolis.Text, 1) <> "0" Then
                Fout = 1
            ElseIf Val(Microsoft.VisualBasic.Right(GIntPolis.Text, 1)) > 8 Then
                Fout = 1
            Else
                Fout = 0
            End If
            If Fout = 1 Then
                Call MessageBox.Show("Code = 01 of 02 of 03 of 04 of 05 of 06 of 07 of 08 of 00", "Bedrijftakcode Interpolis")
                ' Focus returns to the field, so the user stays on it until the code is accepted.
                GIntPolis.Focus()
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GInterpolis-LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub GResProc_LostFocus(sender As Object, e As System.EventArgs) Handles GResProc.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ' Reservation fields are copied as raw text into their ResStam columns without any
            ' check.
            ResStam(ResNr, 10) = GResProc.Text
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GResProc-LostFocus"
            ErPres()
        End Try
    End Sub


    Private Sub GResProc_TextChanged(sender As Object, e As System.EventArgs) Handles GResProc.TextChanged
    End Sub

    Private Sub GResVrijPer_LostFocus(sender As Object, e As System.EventArgs) Handles GResVrijPer.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ResStam(ResNr, 23) = GResVrijPer.Text

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GResVrijPer-LostFocus"
            ErPres()
        End Try

    End Sub


    Private Sub GResVrijPer_TextChanged(sender As Object, e As System.EventArgs) Handles GResVrijPer.TextChanged
    End Sub


    Private Sub GResBedrag_LostFocus(sender As Object, e As System.EventArgs) Handles GResBedrag.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ResStam(ResNr, 11) = GResBedrag.Text

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GResBedrag-LostFocus"
            ErPres()
        End Try
    End Sub


    Private Sub GResBedrag_TextChanged(sender As Object, e As System.EventArgs) Handles GResBedrag.TextChanged
    End Sub

    Private Sub GResVloer_LostFocus(sender As Object, e As System.EventArgs) Handles GResVloer.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ResStam(ResNr, 12) = GResVloer.Text

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GResVloer-LostFocus"
            ErPres()
        End Try
    End Sub


    Private Sub GResVloer_TextChanged(sender As Object, e As System.EventArgs) Handles GResVloer.TextChanged
    End Sub

    Private Sub GResPlafond_LostFocus(sender As Object, e As System.EventArgs) Handles GResPlafond.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ResStam(ResNr, 18) = GResPlafond.Text

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GResPlafond-LostFocus"
            ErPres()
        End Try

    End Sub


    Private Sub GResPlafond_TextChanged(sender As Object, e As System.EventArgs) Handles GResPlafond.TextChanged
    End Sub

    Private Sub GUren_LostFocus(sender As Object, e As System.EventArgs) Handles GUren.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ' Val gives 0 for empty or non-numeric text, so those inputs are rejected just like
            ' zero or negative hours.
            If Val(GUren.Text) <= 0 Then
                Call MessageBox.Show("Aantal uren mag geen nul zijn. Advies is het aantal uren van een gewone werkweek conform CAO.")
                GUren.Focus()
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GUren-LostFocus"
            ErPres()
        End Try
    End Sub


    Private Sub GZD_LostFocus(sender As Object, e As System.EventArgs) Handles GZD.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ' Only wage codes from 100 to 199 inclusive are accepted; 99, 200 and an empty field
            ' all trigger the message.
            If Val(GZD.Text) < 100 Or Val(GZD.Text) > 199 Then
                Call MessageBox.Show("Voer de loonkode in waarmee u het ziekengeld wilt verlonen. Standaard is dit 103.")

                GZD.Focus()
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GZD_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub GZD_TextChanged(sender As Object, e As System.EventArgs) Handles GZD.TextChanged
    End Sub

    Private Sub GZP_LostFocus(sender As Object, e As System.EventArgs) Handles GZP.LostFocus
        Try

            Fase = 0 : ErBnaam = ""

            ' Percentages above 100 only trigger a warning; focus is not returned, so the value
            ' stays in the field.
            If Val(GZP.Text) > 100 Then
                Call MessageBox.Show("Voer het percentage ziekengeld in. Maximaal 100%.")
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GZP_Lostfocus"
            ErPres()
        End Try

    End Sub


    Private Sub GZP_TextChanged(sender As Object, e As System.EventArgs) Handles GZP.TextChanged
    End Sub

    Private Sub MebLBnr_Enter(sender As Object, e As System.EventArgs) Handles MebLBnr.Enter
        Try
            Fase = 0 : ErBnaam = ""
            ' Uses the same posted SelectAll as the name fields, so the whole field is selected on
            ' entry.
            Me.BeginInvoke(New Action(Sub() MebLBnr.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

End Class
