' Manages the wage-code rows of the employee emoluments form, which are kept in the shared table
' Wlk(column, row) for rows 1 to WlkLaatste. Column 1 holds the list index plus 100, so LK(col,
' Wlk(1,n) - 100) fetches that code's definition; column 0 holds a custom description, and column
' 2 holds the amount, computed as column 4 times column 3. Choosing a code in lstLK is checked
' against the rows already in Wlk, and then GU2 or GLK is prefilled. Other routines split a row at
' the Ap(5) limit, clear the table, edit a row's description, or reset the entry state.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits row kmY in two when its rate is above Ap(5) and the user agrees. This applies only
    ''' when the first 13 characters of LK(4,91) match the fixed pattern, the row's code has type 20
    ''' and its flag string starts with nine zeros. Example: rate 0.25, Ap(5) 0.19 and quantity 100
    ''' give a new code-191 row with rate 0.06 and amount 6.00, while the original row keeps rate
    ''' 0.19 and amount 19.00.
    ''' </summary>
    Sub KmBelastOnbelast(ByVal kmY As Integer)
        Try

            Dim kmVer As String
            Dim sal As Double
            ' Fase is set as a step marker throughout, and ErModule names the routine before
            ' ErPres is called in each handler.
            Fase = 0
            ErBnaam = ""
            Fase = 1
            kmVer = ""
            sal = 0
            Fase = 3
            If Strings.Left(LK(4, 91), 13) = "0000101001NNJ" Then
                Fase = 56
                kmVer = "191"
                Fase = 7
                Oude = LK(4, ConvertToInt32(Wlk(1, kmY)) - 100)

                Oude = LK(3, ConvertToInt32(Wlk(1, kmY)) - 100)
                If Strings.Left(LK(4, ConvertToInt32(Wlk(1, kmY)) - 100), 9) = "000000000" And Val(LK(3, ConvertToInt32(Wlk(1, kmY)) - 100)) = 20 Then
                    Fase = 9
                    ' A zero quantity skips the question, so rows with no count are never split.
                    If Val(Wlk(4, kmY)) > Ap(5) And Val(Wlk(3, kmY)) <> 0 Then
                        Fase = 11
                        Oude = "Als dit een kilometervergoeding is dan kan LogiSal het bedrag hoger dan "
                        Oude = Oude & DoubleToString(Ap(5))
                        Oude = Oude & " voor u bruteren."
                        Oude = Oude & System.Environment.NewLine
                        Oude = Oude & "Wilt u dit?"
                        Fase = 13
                        MessKop = "Kilometervergoeding?"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' BringToFront can throw here, and that exception is swallowed on purpose
                        ' so a failure does not abort the split.
                        Try : Me.BringToFront() : Catch ex As Exception : End Try
                        Refresh()
                        If Antw = System.Windows.Forms.DialogResult.Yes Then
                            Fase = 15
                            sal = Val(Wlk(4, kmY)) - Ap(5)
                            Fase = 17
                            ' The new row is written one past WlkLaatste, and the counter is only
                            ' raised after every column is filled.
                            Wlk(1, WlkLaatste + 1) = kmVer
                            Fase = 19
                            Wlk(4, WlkLaatste + 1) = DoubleToString(sal)
                            Fase = 21
                            Wlk(2, WlkLaatste + 1) = DoubleToDecs(sal * Val(Wlk(3, kmY)), 2)
                            Fase = 23
                            Wlk(3, WlkLaatste + 1) = Wlk(3, kmY)
                            Fase = 25
                            ' The original row is capped after its quantity has been copied,
                            ' because the new row's amount uses Wlk(3, kmY) as it was.
                            Wlk(4, kmY) = DoubleToString(Ap(5))
                            Fase = 27
                            Wlk(2, kmY) = DoubleToDecs(Ap(5) * Val(Wlk(3, kmY)), 2)
                            Fase = 29
                            WlkLaatste = WlkLaatste + 1

                            ' Re-sorts the table so the new 191 row lands in order rather than at
                            ' the end.
                            SorteerWlk()

                        End If
                        Fase = 71
                    End If
                    Fase = 73


                End If
                Fase = 75
            Else
                Fase = 79


            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - KmBelastOnbelast"
            ErPres()
        End Try
    End Sub

    Private Sub VerwijderenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerwijderenToolStripMenuItem.Click
        KnopWisAktie()
    End Sub

    ''' <summary>
    ''' The list index passed here is not used by LoonkodeLijstKlik, which reads lstLK.SelectedIndex
    ''' itself.
    ''' </summary>
    Private Sub lstLK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLK.Click
        Try
            LoonkodeLijstKlik(lstLK.SelectedIndex)
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - lstLK_click"
            ErPres()
        End Try
    End Sub
    Public Sub LoonkodeLijstKlik(Optional ByVal Listnummer As Integer = 0)
        Dim k As Integer
        Try
            Fase = 0
            ErBnaam = ""
            ' Pads the description to at least five characters so that Left(...,5) can detect an
            ' all-blank code.
            If lstLK.SelectedIndex > 0 Then
                If Len(LK(2, lstLK.SelectedIndex)) < 5 Then LK(2, lstLK.SelectedIndex) = LK(2, lstLK.SelectedIndex) & "     "
                If LK(2, lstLK.SelectedIndex) = "" Or Strings.Left(LK(2, lstLK.SelectedIndex), 5) = "     " Then
                    Oude = "U kunt hier geen lege looncode kiezen."
                    MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Refresh()
                    Exit Sub
                End If
            End If
            Fase = lstLK.SelectedIndex
            Fout = 0
            ' A code counts as already present when any row stores the same list index plus 100.
            For k = 1 To WlkLaatste
                If Val(Wlk(1, k)) = lstLK.SelectedIndex + 100 Then Fout = 1
            Next
            If Fout = 1 Then
                Oude = "Deze looncode bestaat al voor deze werknemer"
                MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Refresh()
                Exit Sub
            End If

            If lstLK.SelectedIndex = -1 Then Exit Sub

            ' A code with flag J at position 15 needs a gross base, which is either a gross hourly
            ' override in GAfwBUL or an existing row whose code has J at position 11 or 12.
            ' Without one, the selection is cancelled.
            If Val(GAfwBUL.Text) = 0 AndAlso Mid(LK(4, lstLK.SelectedIndex), 15, 1) = "J" Then
                Fout = 1
                For k = 1 To WlkLaatste
                    If Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 11, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 12, 1) = "J" Then
                        Fout = 0
                    End If
                Next
                If Fout = 1 Then
                    Oude = "Er is geen BRUTO loon om BRUTO overuren over te berekenen." & System.Environment.NewLine & "U kunt eventueel links in het vakje AFW.BRUTO UURLOON invullen"
                    MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Refresh()
                    KnopCancelKlik()
                    Exit Sub
                End If
            End If

            ' Does the same check for net: flag 16 needs GafwNUL or an existing row with J at
            ' position 13 or 14.
            If Val(GafwNUL.Text) = 0 AndAlso Mid(LK(4, lstLK.SelectedIndex), 16, 1) = "J" Then
                Fout = 1
                For k = 1 To WlkLaatste
                    If Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 13, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 14, 1) = "J" Then
                        Fout = 0
                    End If
                Next
                If Fout = 1 Then
                    Oude = "Er is geen NETTO loon om NETTO overuren over te berekenen." & System.Environment.NewLine & "U kunt eventueel links in het vakje AFW.NETTO UURLOON invullen"
                    MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Refresh()
                    KnopCancelKlik()
                    Exit Sub
                End If
            End If
            ' Type 20 codes are prefilled with the same Ap(5) limit that KmBelastOnbelast uses for
            ' splitting.
            If Val(LK(3, lstLK.SelectedIndex)) = 20 Then
                GU2.AddValue(DoubleToString(Ap(5)))
                GU2.Visible = True
                lblGu2A.Visible = True : lblGu2E.Visible = True
            Else
                StatusEmolu = True
                Dim x As Double
                x = Val(LK(7, lstLK.SelectedIndex))
                ' A small positive factor below 0.02 in LK(7) together with a monthly wage
                ' prefills the monthly figure instead of an hourly rate.
                If x > 0 And x < 0.02 And Val(Fmaandloon) > 0 Then
                    Fase = 581
                    GU2.AddValue(maandloonMN)
                Else
                    ' A gross or net hourly override replaces the computed rate only when the code
                    ' carries the matching flag, at position 15 or 16.
                    BepaalUurLoon(False)
                    If Val(GAfwBUL.Text) > 0 And Mid(LK(4, lstLK.SelectedIndex), 15, 1) = "J" Then
                        EmpUurL = Val(GAfwBUL.Text)
                    ElseIf Val(GafwNUL.Text) > 0 And Mid(LK(4, lstLK.SelectedIndex), 16, 1) = "J" Then
                        EmpUurL = Val(GafwNUL.Text)
                    End If
                    If DitIsEenUurloner = False Then
                        If Val(Emp(90)) = 0 Then

                            If Mid(WG(43) & "    ", 7, 1) = "2" Then 'constante uurloon aan budget aanpassen

                                If loonDagen <> loonDagenVoorVerandering Then

                                    If Val(Emp(93)) <= 0 Then GoTo AftLbl6
                                    ' Derives the hourly rate from the monthly wage using weekly
                                    ' hours spread over 260 working days a year. Example: 40 hours
                                    ' gives 8 hours a day and 173.33 hours a month, so a monthly
                                    ' wage of 3000 gives 17.31 an hour. Hours of zero or less jump
                                    ' past this line to avoid dividing by zero.
                                    EmpUurL = Val(Fmaandloon) / ((Val(Emp(93)) / 5) * 260 / 12)
                                End If

                            End If
                        End If
                    End If
AftLbl6:
                    ' When WG(22) is set and the code has T at position 23, WG(22) acts as an
                    ' upper limit on the hourly rate.
                    If Val(WG(22)) <> 0 And Mid(LK(4, lstLK.SelectedIndex), 23, 1) = "T" Then
                        If Val(WG(22)) < EmpUurL Then EmpUurL = Val(WG(22))
                    End If
                    EmpUurL = AfrondXDec(EmpUurL, 2)
                    GU2.AddValue(DoubleToString(EmpUurL))
                End If

                ' GU2 is shown for codes that are overtime-related (J at 12, 14, 15 or 16) or of
                ' type 21.
                Fout = 0
                If Mid(LK(4, lstLK.SelectedIndex), 12, 1) = "J" Or Mid(LK(4, lstLK.SelectedIndex), 14, 1) = "J" Then Fout = 1
                If Mid(LK(4, lstLK.SelectedIndex), 15, 1) = "J" Or Mid(LK(4, lstLK.SelectedIndex), 16, 1) = "J" Then Fout = 1
                If Val(LK(3, lstLK.SelectedIndex)) = 21 Then Fout = 1
                If Val(LK(3, lstLK.SelectedIndex)) = 20 Then Fout = 1

                If Fout = 1 Then
                    GU2.Visible = True
                    lblGu2A.Visible = True : lblGu2E.Visible = True
                    Dim dd As Integer = 0
                    ' Counts existing overtime rows with a nonzero quantity. More than one shows
                    ' the lowest-hourly-rate label.
                    For k = 1 To WlkLaatste
                        If (Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 14, 1) = "J") Then
                            If Val(Wlk(3, k)) <> 0 Then dd += 1
                        End If
                    Next

                    If dd > 1 Then lblLaagsteUurloon.Visible = True
                Else
                    GU2.Visible = False
                    lblGu2A.Visible = False : lblGu2E.Visible = False : lblLaagsteUurloon.Visible = False
                End If
            End If
            ' The Else belongs to the innermost If. So when GLK is zero and the code has a default
            ' in LK(8), a code with a positive type puts it in GU2, and any other code puts it in
            ' GLK.
            If Val(GLK.Text) = 0 Then If Val(LK(8, lstLK.SelectedIndex)) <> 0 Then If Val(LK(3, lstLK.SelectedIndex)) > 0 Then GU2.Text = LK(8, lstLK.SelectedIndex) Else GLK.Text = LK(8, lstLK.SelectedIndex)

            GLK.Focus()

            Refresh()
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - Sub LoonkodeLijstKlik"
            ErPres()
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        KnopCancelKlik()
    End Sub
    ''' <summary>
    ''' Returns the form to its idle state: buttons are enabled, no code is selected, the amount is
    ''' reset and the change, delete and add modes are cleared.
    ''' </summary>
    Public Sub KnopCancelKlik()
        Try
            Fase = 0
            ErBnaam = ""
            KnoppenAan()
            lstLK.SelectedIndex = -1
            GLK.Text = "0.00"
            LKwijzig = False : LKwis = False : LKtoevoeg = False
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - KnopCancelKlik"
            ErPres()
        End Try
    End Sub

    Public Sub DoeLeegKlik()
        Try : Fase = 0
            ErBnaam = ""
            Fase = 431
            ErBnaam = ""
            Dim l As Integer
            Dim k As Integer
            ' Clears columns 0 to 3 of rows 0 to 30, then resets the row count before FlexGridVul
            ' redraws the grid.
            For l = 0 To 30
                For k = 0 To 3
                    Wlk(k, l) = ""
                Next
            Next
            WlkLaatste = 0
            BezigMetLk = 0

            Fase = 433
            FlexGridVul()
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - DoeLeegKlik"
            ErPres()
        End Try
    End Sub
    Private Sub LeegToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeegToolStripMenuItem.Click
        DoeLeegKlik()
    End Sub

    Private Sub WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            'Customerwijziging van de omschrijving die een gebruiker wil.
            Dim k As Integer
            Dim i As Integer
            Dim stk As String

            Fase = 0
            ErBnaam = ""
            ' Grid row i-1 maps to Wlk row i. If no row is selected, i ends one past the grid's
            ' row count and is then tested against 1 to WlkLaatste.
            For i = 1 To FG2.Rows.Count
                If FG2.Rows(i - 1).Selected = True Then Exit For
            Next
            SelRow = i
            If SelRow < 1 Or SelRow > WlkLaatste Then
                Oude = "Selecteer eerst een looncode door op het bedrag te klikken."
                MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Refresh()
                Exit Sub
            End If

            Fase = 10

            Dim nn As Integer
            Dim st As String
            nn = SelRow
            Oude = "Geef de omschrijving van deze looncode"
            ' The input box is prefilled with the code's standard description. Cancel returns an
            ' empty string, which empties the custom description when the standard one is not
            ' blank.
            stk = Interaction.InputBox(Oude, "Looncode", Trim(LK(2, ConvertToInt32(Wlk(1, nn)) - 100)))
            st = ""
            Fase = 15
            For k = 1 To Len(stk)
                ' Strips commas, double quotes (34) and semicolons (59) from the text.
                If Mid(stk, k, 1) <> "," And Asc(Mid(stk, k, 1)) <> 34 And Asc(Mid(stk, k, 1)) <> 59 Then
                    st = st & Mid(stk, k, 1)
                Else
                    Oude = ""
                End If
            Next k
            ' The text is stored even when it matches the standard description, as long as a
            ' custom one already exists, so a row can be set back to the standard wording.
            If st <> Trim(LK(2, ConvertToInt32(Wlk(1, nn)) - 100)) Or Wlk(0, nn) <> "" Then
                nn = SelRow
                Wlk(0, nn) = st
                FlexGridVul()
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdBoodschapje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBoodschapje.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The flag is set before FrmRTB opens modally with this form as owner.
            NotitieStatus = True
            Dim f As FrmRTB = New FrmRTB
            f.ShowDialog(Me)
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdBoodschapje_click"
            ErPres()
        End Try
    End Sub

    Private Sub Guren_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Guren.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Records the hours value at the moment of focus into three variables; Val gives 0 for
            ' text that is not numeric.
            AantalUrenGotFocus = Val(Guren.Text)
            UrenGotFocus = Val(Guren.Text)
            OudeUren = Val(Guren.Text)
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - Guren_GotFocus"
            ErPres()
        End Try
    End Sub

End Class
