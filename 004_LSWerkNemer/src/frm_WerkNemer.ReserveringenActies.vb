' Shows one reservation's settings for an employee on the form. It combines the reservation's
' master row in ResStam with the employee's fixed-position string in Emp(110 + index). The master
' row decides which controls are visible and enabled. The employee string decides the checkbox
' states, the list selection, an optional deviating amount or percentage, and the opening balance.
' The index shown is then kept in VorigeReservering.
Option Strict On

Imports LogiSal.SharedClass
Imports SelnoDor
Imports C1.Win.C1Report
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub ReserveringenActies(ReserveringIndex As Integer)
        Try
            ErBnaam = ""
            Fase = 0
            ' A "J" in column 1 of the master row shows the options group. Otherwise the "no
            ' reservation" label is moved onto the group's position so it takes its place.
            If ResStam(ReserveringIndex, 1) = "J" Then
                grb_ReserveringenOpties.Visible = True
                lbl_GeenReservering.Visible = False
            Else
                grb_ReserveringenOpties.Visible = False
                lbl_GeenReservering.Visible = True
                lbl_GeenReservering.Top = grb_ReserveringenOpties.Top
                lbl_GeenReservering.Left = grb_ReserveringenOpties.Left
            End If
            ' An empty employee string means no settings are stored yet, so defaults apply, with
            ' accrual switched on.
            If Emp(110 + ReserveringIndex).Length <= 0 Then
                chk_ReserveringPrinten.Checked = False
                chk_ReserveringToepassen.Checked = False
                chk_ReserveringVrijval.Checked = False
                lst_LoonCodeBouwL.SelectedIndex = 0
                chk_ReserveringOpbouw.Checked = True
            Else
                ' Flags sit at fixed positions: position 0 is apply, position 1 is print, position
                ' 2 is release. For example, "JNJ" checks apply and release and leaves print
                ' unchecked.
                If Emp(110 + ReserveringIndex).Substring(1, 1) = "J" Then
                    chk_ReserveringPrinten.Checked = True
                Else
                    chk_ReserveringPrinten.Checked = False
                End If
                If Emp(110 + ReserveringIndex).Substring(0, 1) = "J" Then
                    chk_ReserveringToepassen.Checked = True
                Else
                    chk_ReserveringToepassen.Checked = False
                End If
                If Emp(110 + ReserveringIndex).Substring(2, 1) = "J" Then
                    chk_ReserveringVrijval.Checked = True
                Else
                    chk_ReserveringVrijval.Checked = False
                End If
                If Val(Emp(110 + ReserveringIndex).Substring(3, 2)) > 0 Then
                    ' Positions 3–4 hold a two-digit code, and the list index is that value plus
                    ' one. For example, "05" selects index 6, while "00" or a non-number selects
                    ' index 0.
                    lst_LoonCodeBouwL.SelectedIndex = ConvertToInt32(Val(Emp(110 + ReserveringIndex).Substring(3, 2)) + 1)
                Else
                    lst_LoonCodeBouwL.SelectedIndex = 0
                End If
                ' Positions 5–9 equal to "00999" mark accrual as switched off.
                If Emp(110 + ReserveringIndex).Substring(5, 5) = "00999" Then
                    chk_ReserveringOpbouw.Checked = False
                Else
                    chk_ReserveringOpbouw.Checked = True
                End If
            End If
            ' Column 5 of the master row decides whether the print option can be changed at all.
            If ResStam(ReserveringIndex, 5) = "J" Then
                chk_ReserveringPrinten.Enabled = True
            Else
                chk_ReserveringPrinten.Enabled = False
            End If
            ' Column 9 of the master row is the type. Above 15, the accrual checkbox is shown and
            ' the wage-code list is hidden. Otherwise the list is shown only in the construction,
            ' finishing or temp-agency sectors.
            If Val(ResStam(ReserveringIndex, 9)) > 15 Then
                chk_ReserveringOpbouw.Visible = True
            Else
                chk_ReserveringOpbouw.Visible = False
            End If
            If Val(ResStam(ReserveringIndex, 9)) > 15 Then
                lst_LoonCodeBouwL.Visible = False
                lbl_LoonCodeBouwL.Visible = False
            Else
                If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Or currentSector = eSector.sectorUitzend Then
                    lst_LoonCodeBouwL.Visible = True
                    lbl_LoonCodeBouwL.Visible = True
                Else
                    lst_LoonCodeBouwL.Visible = False
                    lbl_LoonCodeBouwL.Visible = False
                End If
            End If
            lgs_ReserveringPB.Reset()
            Dim AcoType As Integer = ConvertToInt32(Val(ResStam(ReserveringIndex, 9)))
            ' Types 11–15 work with an amount, and every other type works with a percentage. The
            ' default from column 10 is shown in the label.
            If chk_ReserveringOpbouw.Checked = True Then
                If AcoType >= 11 And AcoType <= 15 Then
                    lbl_ReserveringPB.Text = "Bedrag = " + ResStam(ReserveringIndex, 10) + " Eventueel afwijkend bedrag vd werknemer:"
                    If Emp(110 + ReserveringIndex).Length >= 17 Then
                        Dim PersoneelBedrag As String = Emp(110 + ReserveringIndex).Substring(10, 7)
                        ' Positions 10–16 hold five whole digits and two decimals. For example,
                        ' "0012345" is shown as "123.45".
                        lgs_ReserveringPB.AddValue(Val(PersoneelBedrag.Substring(0, 5)).ToString + "." + PersoneelBedrag.Substring(PersoneelBedrag.Length - 2, 2))
                    End If
                Else
                    lbl_ReserveringPB.Text = "% = " + ResStam(ReserveringIndex, 10) + " Eventueel afwijkend % vd werknemer:"
                    If Emp(110 + ReserveringIndex).Length > 10 Then
                        Dim PersoneelPercentage As String = Emp(110 + ReserveringIndex).Substring(5, 5)
                        ' Positions 5–9 hold three whole digits and two decimals. For example,
                        ' "01250" is shown as "12.50".
                        lgs_ReserveringPB.AddValue(Val(PersoneelPercentage.Substring(0, 3)).ToString + "." + PersoneelPercentage.Substring(PersoneelPercentage.Length - 2, 2))
                    End If
                End If
            Else
                lbl_ReserveringPB.Text = "% = " + ResStam(ReserveringIndex, 10) + " Eventueel afwijkend % vd werknemer:"
            End If
            lgs_ReserveringBegin.Reset()
            If Emp(110 + ReserveringIndex).Length > 0 Then
                Dim BegindSaldo As Double
                ' Positions 17–23 hold the opening balance in cents, and a trailing "-" makes it
                ' negative. For example, "0012345" ending in "-" gives -123.45.
                If Emp(110 + ReserveringIndex).Substring(Emp(110 + ReserveringIndex).Length - 1, 1) = "-" Then
                    Dim PSVal As String = Emp(110 + ReserveringIndex).Substring(17, 7)
                    BegindSaldo = Val(PSVal) / 100 * (-1)
                Else
                    BegindSaldo = Val(Emp(110 + ReserveringIndex).Substring(17, 7)) / 100
                End If
                lgs_ReserveringBegin.AddValue(BegindSaldo)
            End If
            ' Type 11 never uses the accrual checkbox, so it is hidden and cleared. This happens
            ' after the label above was already chosen from its earlier state.
            If AcoType = 11 Then
                chk_ReserveringOpbouw.Visible = False
                chk_ReserveringOpbouw.Checked = False
            End If
            If AcoType > 15 Then
                lst_LoonCodeBouwL.Visible = False
                lbl_LoonCodeBouwL.Visible = False
            Else
                ' This second check only turns the list on for construction sectors. The
                ' temp-agency visibility set earlier is left as it was.
                If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                    lst_LoonCodeBouwL.Visible = True
                    lbl_LoonCodeBouwL.Visible = True
                End If
            End If
            VorigeReservering = ReserveringIndex
        Catch ex As Exception
            ' Any exception records this module name before ErPres reports it. VorigeReservering
            ' is then left unchanged.
            ErModule = "frm_Werknemer - ReserveringsActies" : ErPres()
        End Try
    End Sub

End Class
