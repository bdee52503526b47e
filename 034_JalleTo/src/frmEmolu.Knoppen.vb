' Handles the buttons, grid clicks and kilometre field of frmEmolu, which edits one person's
' wage-code rows. The rows live in the shared array Wlk. Column 1 holds a code whose value minus
' 100 indexes the LK table, column 2 an amount, column 3 a quantity and column 4 a rate or tag,
' and WlkLaatste counts the rows in use. Handlers change Wlk and then call FlexGridVul to refill
' the grid FG2, whose row i is read as Wlk row i + 1. Each handler sets Fase to the step reached,
' and on an exception it stores its own name in ErModule before calling ErPres.
Option Explicit On
Option Strict On

Imports SelnoDor.GeneralFunctions

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fase and ErBnaam are reset first, so a failure inside GaTerug is caught here with Fase at 0
    ''' and ErModule naming this handler.
    ''' </summary>
    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        Try
            ErBnaam = ""
            Fase = 0
            GaTerug()
            Exit Sub
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' The flag is raised before frmKies and this form are closed, so it is already True
            ' for any code that runs while they close.
            quitingApplication = True
            CloseForm("frmKies")
            Me.Close()
            Exit Sub
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds reservation release rows to Wlk after the user has gone through FrmReservering, and
    ''' warns first when existing net-wage rows would absorb such payments.
    ''' </summary>
    Private Sub CmdReser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReser.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim Ned, Nbr As Integer
            Dim TotaalNet As Double = 0

            ' NW and UW are zeroed for indices 0 to 30, a wider range than the 29 wage rows Wlk
            ' may hold.
            For Nbr = 0 To 30
                NW(Nbr) = 0
                UW(Nbr) = 0
            Next
            Ned = WlkLaatste

            ' Sums the amounts of existing rows whose LK flag string (column 4, at code minus 100)
            ' has "J" at position 13, 14 or 16; code 105, for example, reads LK(4, 5). A positive
            ' total shows the advice about paying reservations to net-wage earners on a separate
            ' specification.
            For Nbr = 1 To Ned
                Fase = 26
                If Mid(LK(4, ConvertToInt32(Wlk(1, Nbr)) - 100), 13, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, Nbr)) - 100), 14, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, Nbr)) - 100), 16, 1) = "J" Then
                    TotaalNet += Val(Wlk(2, Nbr))
                End If
            Next
            If TotaalNet > 0 Then
                Oude = "Bij een netto loon berekening verwerkt LogiSal alle bruto uitkeringen in het gewenste netto loon."
                Oude &= Environment.NewLine
                Oude &= "Dit geldt ook voor een reservering."
                Oude &= Environment.NewLine
                Oude &= "Wij adviseren u reserveringen (voor nettoloners) uit te keren op een aparte salarisspecificatie."
                Oude &= Environment.NewLine
                Oude &= "U gaat gewoon nog een keer dezelfde periode boeken en stelt loondagen en loon op nul."
                Oude &= Environment.NewLine
                Oude &= "Op die manier kunt u eenvoudig bijv. vakantiegeld uitkeren."
                MessKop = "Netto loon en reservering"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Try
                    Me.BringToFront()
                Catch
                End Try
            End If

            ' FrmReservering is modal, so the ResPay, ResStam and VrijValAlles values read below
            ' are used only after it closes.
            FrmReservering.ShowDialog()

            ' Wlk vullen uit Resstam
            If (WlkLaatste > 28) Then
                ' WlkLaatste above 28 means 29 rows are already in use, the most this form allows,
                ' so the handler stops without adding rows or calling FlexGridVul.
                MessKop = LI
                MessBody = "U kunt niet meer dan 29 looncodes per persoon benoemen. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Try
                    Me.BringToFront()
                Catch
                End Try
                Exit Sub
            End If

            ' Each of the nine reservations adds at most one row. It is skipped when VrijValAlles
            ' is True or ResPay is zero or "*". It is also skipped with a message when its target
            ' code ResStam(Ned, 15) already appears in column 1 of Wlk.
            For Ned = 1 To 9
                If VrijValAlles(Ned) = False AndAlso Not Val(ResPay(Ned)) = 0 And Not ResPay(Ned) = "*" Then
                    Oude = "ok"
                    For Nbr = 1 To WlkLaatste
                        If Wlk(1, Nbr) = ResStam(Ned, 15) Then Oude = "Fout"
                    Next

                    If Oude = "Fout" Then
                        Dim txt As String
                        txt = "Reservering " & DoubleToString(Ned) & " wil een vrijval boeken op looncode " & ResStam(Ned, 15)
                        txt &= ". Deze looncode is reeds in gebruik. De vrijval wordt NIET geboekt."
                        MessKop = "Fout in reserveringen."
                        MessBody = txt
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Try
                            Me.BringToFront()
                        Catch
                        End Try
                        Continue For
                    End If

                    ' Checked again for each reservation because every added row raises
                    ' WlkLaatste; once 29 rows exist, the remaining reservations are dropped after
                    ' a single message.
                    If WlkLaatste > 28 Then
                        MessKop = LI
                        MessBody = "U kunt niet meer dan 29 looncodes per persoon benoemen. "
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    ' ResStam column 9 decides how the row is built. Below 10, the ResPay text
                    ' becomes the amount directly; 16 or 17 treats it as a quantity times an
                    ' hourly rate; any other value adds no row.
                    If Val(ResStam(Ned, 9)) < 10 Then
                        'Geen onderhanden werk
                        WlkLaatste += 1
                        Wlk(1, WlkLaatste) = ResStam(Ned, 15)
                        Oude = ""
                        ' Every "-" is removed, so "-12,50" is stored as "12,50".
                        For Nbr = 1 To Len(ResPay(Ned))
                            If Not Mid(ResPay(Ned), Nbr, 1) = "-" Then Oude &= Mid(ResPay(Ned), Nbr, 1)
                        Next
                        Wlk(2, WlkLaatste) = Oude
                        Oude = ""
                        ' Column 4 tags the row with "Vrijval95" followed by the reservation
                        ' number.
                        Wlk(4, WlkLaatste) = "Vrijval95" & DoubleToString(Ned)
                    ElseIf (Val(ResStam(Ned, 9)) = 16 Or Val(ResStam(Ned, 9)) = 17) Then
                        Fase = 200
                        StatusEmolu = True
                        Fase = 202
                        BepaalUurLoon(False)
                        Fase = 204
                        ' After BepaalUurLoon(False), EmpUurL is replaced by a positive GAfwBUL
                        ' value when the code's LK flag has "J" at position 15. Failing that, a
                        ' positive GafwNUL value replaces it when position 16 is "J". The rate is
                        ' then rounded to two decimals.
                        If Val(GAfwBUL.Text) > 0 And Mid(LK(4, CInt(ResStam(Ned, 15)) - 100), 15, 1) = "J" Then
                            EmpUurL = Val(GAfwBUL.Text)
                        ElseIf Val(GafwNUL.Text) > 0 And Mid(LK(4, CInt(ResStam(Ned, 15)) - 100), 16, 1) = "J" Then
                            EmpUurL = Val(GafwNUL.Text)
                        End If
                        EmpUurL = AfrondXDec(EmpUurL, 2)
                        Fase = 212
                        WlkLaatste += 1
                        Wlk(1, WlkLaatste) = ResStam(Ned, 15)
                        Fase = 216
                        Oude = ""
                        For Nbr = 1 To Len(ResPay(Ned))
                            If Not Mid(ResPay(Ned), Nbr, 1) = "-" Then Oude &= Mid(ResPay(Ned), Nbr, 1)
                        Next
                        ' Commas become points because Val stops at a comma: "8,5" would read as
                        ' 8, while "8.5" reads as 8.5.
                        Oude = Oude.Replace(",", ".")
                        Fase = 218
                        ' The amount is rate times quantity. A rate of 20 and ResPay "8,5" give
                        ' 170 in column 2, the quantity "8.5" in column 3, and the rate followed
                        ' by the tag in column 4.
                        Wlk(2, WlkLaatste) = DoubleToDecs(EmpUurL * Val(Oude), 2)
                        Wlk(4, WlkLaatste) = DoubleToString(EmpUurL) & "Vrijval95" & DoubleToString(Ned)
                        Wlk(3, WlkLaatste) = Oude
                    End If
                End If
            Next
            FlexGridVul()
            Exit Sub
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdReser_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The dialog starts at the path held in Emp(51), and the chosen file is opened through
    ''' Process.Start with the program the system associates with it.
    ''' </summary>
    Private Sub CmdOBestje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOBestje.Click
        Try
            Fase = 0
            ErBnaam = ""
            cd1.Title = "Selecteer bestand"
            cd1.Filter = "Alle bestanden (*.*)|*.*"
            cd1.FilterIndex = 1
            cd1.FileName = Trim(Emp(51))
            Fase = 4
            If cd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                System.Diagnostics.Process.Start(cd1.FileName)
            End If
            Exit Sub
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdOBestje_Click"
            ErPres()
        End Try
    End Sub

    Private Sub ToevoegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToevoegenToolStripMenuItem.Click
        DoeLKtoevoeg()
    End Sub

    Private Sub FG2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG2.Click
        Try
            ' Any click on the grid raises this event, so the menu appears wherever the cursor is
            ' at that moment.
            MnuLKrechts.Show(System.Windows.Forms.Control.MousePosition)  'Toon Context Menu op Mouse Locatie
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - FG2-Click"
            ErPres()
        End Try
    End Sub

    Private Sub FG2_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FG2.CellMouseClick
        Try
            Fase = 0
            ErBnaam = ""
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right click on a data row moves the current cell to column 1 of that row
                ' before the menu opens, so menu actions apply to the clicked row. A header click
                ' (RowIndex -1) leaves the current cell unchanged.
                If e.RowIndex >= 0 Then FG2.CurrentCell = FG2.Rows.Item(e.RowIndex).Cells(1)
                FG2_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - FG2-CellMouseClick"
            ErPres()
        End Try
    End Sub

    Private Sub CmdWijzig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWijzig.Click
        EmoluWijzig()
    End Sub

    Private Sub CmdLeeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLeeg.Click
        DoeLeegKlik()
    End Sub

    Private Sub CmdWis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWis.Click
        KnopWisAktie()
    End Sub

    ''' <summary>
    ''' Runs the same action as the grid context menu's add item.
    ''' </summary>
    Private Sub CmdToevoeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdToevoeg.Click
        DoeLKtoevoeg()
    End Sub

    ''' <summary>
    ''' Applies the kilometre count in Gkms to rows whose LK type (column 3) is "20" or "21".
    ''' Nothing happens while StatusKnoppenAan is True. An empty field becomes "0", and a zero or
    ''' negative value changes no row.
    ''' </summary>
    Private Sub Gkms_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Gkms.LostFocus
        Try
            Fase = 0
            ErBnaam = ""
            Dim Nbr As Integer
            Dim Emol As Double = 0
            Dim Drie As Integer

            If StatusKnoppenAan = True Then Exit Sub

            Fase = 2
            If Trim(Gkms.Text) = "" Then Gkms.Text = "0"
            Fase = 4
            If Val(Gkms.Text) > 0 Then
                Fase = 8
                ' The selected grid row maps to Wlk row CurrentRow.Index + 1. If that row is a
                ' kilometre row, only it is updated; otherwise the loop below updates every
                ' kilometre row.
                If FG2.SelectedRows.Count > 0 AndAlso FG2.CurrentRow.Index + 1 <= WlkLaatste And FG2.CurrentRow.Index + 1 > 0 Then
                    If LK(3, ConvertToInt32(Wlk(1, FG2.CurrentRow.Index + 1)) - 100) = "20" Or LK(3, ConvertToInt32(Wlk(1, FG2.CurrentRow.Index + 1)) - 100) = "21" Then
                        Fase = 10
                        ' With a quantity present, column 2 divided by column 3 gives the per-km
                        ' rate: 30.00 over 100 km gives 0.30, and a new entry of 150 km then
                        ' yields 45.00. Without a quantity, column 2 is taken as the rate itself
                        ' and copied to column 4.
                        If Val(Wlk(3, FG2.CurrentRow.Index + 1)) > 0 Then
                            Fase = 12
                            Emol = Val(Wlk(2, FG2.CurrentRow.Index + 1)) / Val(Wlk(3, FG2.CurrentRow.Index + 1))
                            Emol = AfrondXDec(Emol, 2)
                            Wlk(3, FG2.CurrentRow.Index + 1) = Gkms.Text
                            Wlk(4, FG2.CurrentRow.Index + 1) = DoubleToDecs(Emol, 2)
                            Emol = AfrondXDec(Val(Gkms.Text) * Emol, 2)
                            Wlk(2, FG2.CurrentRow.Index + 1) = DoubleToDecs(Emol, 2)
                        Else
                            Fase = 16
                            Wlk(3, FG2.CurrentRow.Index + 1) = Gkms.Text
                            Wlk(4, FG2.CurrentRow.Index + 1) = Wlk(2, FG2.CurrentRow.Index + 1)
                            Emol = AfrondXDec(Val(Gkms.Text) * Val(Wlk(2, FG2.CurrentRow.Index + 1)), 2)
                            Wlk(2, FG2.CurrentRow.Index + 1) = DoubleToDecs(Emol, 2)
                        End If
                        Fase = 18
                        ' KmBelastOnbelast runs on each changed row before the grid is refilled.
                        KmBelastOnbelast(FG2.CurrentRow.Index + 1)
                        Fase = 20
                        FlexGridVul()
                        Exit Sub
                    End If
                End If
                Fase = 30 'Alle looncodes bijwerken
                Oude = ""
                Drie = 0
                Dim W_OK As Boolean = False
                For Nbr = 1 To WlkLaatste
                    Fase = 40
                    If LK(3, ConvertToInt32(Wlk(1, Nbr)) - 100) = "20" Or LK(3, ConvertToInt32(Wlk(1, Nbr)) - 100) = "21" Then
                        Fase = 44
                        W_OK = True
                        Drie = ConvertToInt32(Nbr)
                        If Val(Wlk(3, Drie)) > 0 Then
                            Fase = 46
                            Emol = Val(Wlk(2, Drie)) / Val(Wlk(3, Drie))
                            Emol = AfrondXDec(Emol, 2)
                            Wlk(3, Drie) = Gkms.Text
                            Wlk(4, Drie) = DoubleToDecs(Emol, 2)
                            Emol = AfrondXDec(Val(Gkms.Text) * Emol, 2)
                            Wlk(2, Drie) = DoubleToDecs(Emol, 2)
                        Else
                            Fase = 48
                            Wlk(3, Drie) = Gkms.Text
                            Wlk(4, Drie) = Wlk(2, Drie)
                            Emol = AfrondXDec(Val(Gkms.Text) * Val(Wlk(2, Drie)), 2)
                            Wlk(2, Drie) = DoubleToDecs(Emol, 2)
                        End If
                        Fase = 52
                        KmBelastOnbelast(Drie)
                    End If
                Next
                Fase = 60
                If W_OK = True Then
                    Fase = 64
                    FlexGridVul()
                    Exit Sub
                End If
                ' This point is reached only when no kilometre row exists, so Drie is still 0. A
                ' new row uses LK index 90 if its type is "20", or else the first index from 0 to
                ' 99 with type "20" or "21". The stored code is the index plus 100, so index 90
                ' becomes code 190, and AP(5) becomes its rate.
                If Drie = 0 Then
                    Fase = 66
                    If LK(3, 90) = "20" Then
                        Drie = 90
                    Else
                        Drie = -1
                        For Nbr = 0 To 99
                            If LK(3, Nbr) = "20" Or LK(3, Nbr) = "21" Then
                                Drie = ConvertToInt32(Nbr)
                                Exit For
                            End If
                        Next
                    End If
                    If Drie = -1 Then
                        Fase = 70
                        MessageBox.Show("Maak eerst bij LOONCODE een looncode met soort 20")
                        Me.Refresh()
                        Exit Sub
                    End If
                    Fase = 80
                    WlkLaatste += 1
                    Wlk(1, WlkLaatste) = DoubleToString(Drie + 100)
                    Wlk(2, WlkLaatste) = DoubleToString(AP(5))
                    Drie = WlkLaatste

                End If
                Fase = 90
                ' The last row gets the km count as quantity and its rate in column 4, so 150 km
                ' at AP(5) = 0.23 gives 34.50. SorteerWlk then reorders Wlk, so this row need not
                ' stay last.
                Wlk(3, WlkLaatste) = Gkms.Text
                Wlk(4, WlkLaatste) = Wlk(2, WlkLaatste)
                Wlk(2, WlkLaatste) = DoubleToDecs(Val(Gkms.Text) * Val(Wlk(2, WlkLaatste)), 2)
                SorteerWlk()
                FlexGridVul()
            End If
            Fase = 100

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - Gkms-lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub GZD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GZD.LostFocus


    End Sub

End Class
