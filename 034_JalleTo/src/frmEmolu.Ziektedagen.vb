' Recomputes the employee's wage-code rows in Wlk whenever the sick-days field GZD is validated,
' then offers to split pay onto a sickness wage code. A flag in LK picks the formula per row:
' day-salary rows use GLD times the rate, and sickness-pay rows use (GLD − GZD) times the rate.
' The sick-day count is then kept in ZD. A nonzero count can add the code held in WG(41): the
' form's controls are disabled and a percentage panel is shown. A menu item separately overwrites
' EMP(57) with text from an input box. Fase records progress for ErPres.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    Private Sub GZD_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GZD.Validating

        Try

            Fase = 0
            ErBnaam = ""

            LL.Items.Clear()

            Dim Som As Double = 0
            Dim Bed As Double = 0

            Fase = 3
            ' When StatusKnoppenAan is set, the method leaves here, after LL has already been
            ' cleared, and no row is recomputed.
            If StatusKnoppenAan Then
                Return
            End If

            ErBnaam = ""

            Fase = 5
            Fase = 4
            'GLD of GZD is veranderd, recompute looncodes
            'Bepaal welke looncodes berekend moeten worden op basis van Bruto-Loon(GLD) of van Ziekengeld(ZD)

            Fase = 127
            For i As Integer = 1 To WlkLaatste
                ' Wlk(1, i) holds a code number, and subtracting 100 gives its LK index, so code
                ' 105 reads character 30 of LK(4, 5). Rows whose flag is neither D nor Z are left
                ' as they are.
                Select Case Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1)
                    Case "D" 'Dag-salaris berekenen
                        ' Example: GLD 20 and rate 3.5 give 70.00 in column 2, and column 3 gets
                        ' the day count 20.
                        Som = Val(GLD.Text) * Val(Wlk(4, i))
                        Som = AfrondXDec(Som, 2)
                        Wlk(3, i) = GLD.Text
                        Wlk(2, i) = DoubleToDecs(Som, 2)

                    Case "Z" 'Ziektegeld berekenen
                        Bed = Val(Wlk(4, i))
                        ' A zero column 4 falls back to column 2, which this loop itself
                        ' overwrites, so that rate is put in front of column 4 (before a release
                        ' marker) for the next pass.
                        If Bed = 0 Then Bed = Val(Wlk(2, i)) : Wlk(4, i) = Wlk(2, i) & Mid(Wlk(4, i), InStr(Wlk(4, i) & "Vrijval", "Vrijval"))
                        ' Example: GLD 20, GZD 4 and rate 3.5 give (20 − 4) × 3.5 = 56.00 in
                        ' column 2, and column 3 gets 16.00.
                        Som = (Val(GLD.Text) - Val(GZD.Text)) * Bed
                        Som = AfrondXDec(Som, 2)
                        Wlk(3, i) = DoubleToDecs(Val(GLD.Text) - Val(GZD.Text), 2)
                        Wlk(2, i) = DoubleToDecs(Som, 2)
                End Select
            Next

            Fase = 131

            ZD = Val(GZD.Text) 'Nodig voor het Ziekteprocent bedrag (getest op # 0)
            ' With no sick days, the percentage is reset and no split is offered.
            If ZD = 0 Then
                PfzwZiekProc = 0
                Return
            End If
            Fase = 137

            ' WG(41) is padded so Left always has three characters to take. The first three
            ' characters are the code number and the last three are the default percentage, so
            ' "110 80" means code 110 at 80. The offer is skipped when that code is 0 or GLD is
            ' empty.
            If Val(Strings.Left(WG(41) + "   ", 3)) <> 0 And Val(GLD.Text) <> 0 Then 'Code niet actief indien GLD leeg
                Dim Kod_Gevonden_bij_werknemer_g As Boolean = False
                For i As Integer = 1 To WlkLaatste
                    If Val(Wlk(1, i)) = Val(Strings.Left(WG(41) + "   ", 3)) Then
                        Kod_Gevonden_bij_werknemer_g = True
                    End If
                Next
                Fase = 139
                If Not Kod_Gevonden_bij_werknemer_g Then 'Code niet aanwezig in looncodes van de medewerker, toevoegen
                    ' When the row count is above 29, a message is shown and the panel is not
                    ' opened, so no code is added.
                    If WlkLaatste > 29 Then
                        MessKop = LI
                        MessBody = "U kunt niet meer dan 29 looncodes per persoon benoemen"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Try : Me.BringToFront() : Catch ex As Exception : End Try
                        Exit Sub
                    End If
                    Fase = 141
                    ' Buttons, input fields and the grid are disabled so that only the percentage
                    ' panel can be used. Nothing in this method re-enables them.
                    CmdToevoeg.Enabled = False
                    CmdWis.Enabled = False
                    CmdWijzig.Enabled = False
                    CmdLeeg.Enabled = False
                    CmdBereken.Enabled = False
                    CmdTerug.Enabled = False
                    CmdExit.Enabled = False
                    cmdBoodschapje.Enabled = False
                    CmdOBestje.Enabled = False
                    Cmd0BestjeWg.Enabled = False


                    GLD.Enabled = False
                    GAfwBUL.Enabled = False
                    GafwNUL.Enabled = False
                    GZD.Enabled = False
                    Guren.Enabled = False
                    Gkms.Enabled = False

                    CmdReser.Enabled = False
                    CmdWis.Enabled = False
                    CmdWijzig.Enabled = False

                    lblIncLL.Enabled = False
                    FG2.Enabled = False

                    ChkVertrUitbetLoon.Enabled = False

                    Fase = 145
                    Oude = "U heeft ziektedagen ingegeven."
                    Oude &= vbCrLf
                    Oude &= "U kunt een evenredig deel van het bruto loon splitsen naar de looncode ziekengeld."
                    Oude &= vbCrLf
                    Oude &= "Hiernaast kunt u het percentage ziekengeld aangeven. Het loon over de ziektedagen wordt dan verlaagd naar het opgegeven percentage."
                    Oude &= vbCrLf
                    Oude &= "Als u niet wilt splitsen kiest u Annuleer."

                    ' The panel is prefilled with the default percentage taken from the last three
                    ' characters of WG(41).
                    GZiekProcent.Text = DoubleToString(Val(Strings.Right(WG(41), 3)))
                    lblZiekProcent.Text = Oude
                    lblZiekProcent.Visible = True
                    GZiekProcent.Visible = True
                    BtnZiekProcentOK.Visible = True
                    BtnZiekProcentAnn.Visible = True
                    GrpZiekProcent.Visible = True
                    Fase = 149
                    ' A failure to set focus is ignored, so the panel still stays shown.
                    Try : GZiekProcent.Focus() : Catch ex As Exception : End Try
                    Fase = 741
                End If
            End If

            Fase = 799
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - GZD-Validating"
            ErPres()
        End Try
    End Sub

    Private Sub WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Click
        Try
            ' The typed text is stored as it is. Cancel returns an empty string, which overwrites
            ' EMP(57).
            EMP(57) = Interaction.InputBox("Geef nieuw vast overeengekomen jaarloon in hele euro's ", "VOL")
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - WijzigenVastOvereengekomenLooneenmalig"
            ErPres()
        End Try
    End Sub
End Class
