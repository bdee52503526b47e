' Shows and edits the looncodes of the emoluments form. FlexGridVul copies the shared Wlk slots
' into FG2 and reselects the current row. EmoluWijzig loads the selected slot into the GLK/GU2
' entry fields after Knoppenuit locks the rest of the form, and DoeLKtoevoeg locks the form the
' same way and focuses the code list with LKtoevoeg set. In Wlk, columns 0 to 4 hold text, code,
' quantity, amount and a Gu2 value; WlkLaatste is the count and BezigMetLk the 1-based current
' slot. Code data comes from LK at index code minus 100. GaTerug restores a pending slip-file
' copy, clears the slots and returns to frmKies.
Imports SelnoDor.GeneralFunctions
Imports System.Math
Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds FG2 from Wlk slots 1 to 30 and puts the selection back on slot BezigMetLk. It also
    ''' shows the hours field when any code in the slots marks an hourly worker.
    ''' </summary>
    Public Sub FlexGridVul()
        Dim RijNr As Integer
        Dim ER As String
        Dim LKtekst As String
        Dim HOEVEEL As String
        Dim BEDRAG As String
        Dim i As Integer
        Dim kol As Integer

        Try
            Fase = 0
            ErBnaam = ""
            ER = ""
            LKtekst = ""
            HOEVEEL = ""
            BEDRAG = ""

            Fase = 2

            kol = FG2.Rows.Count

            ' After a code is added or hours are imported, the code in the last slot is remembered
            ' before sorting, so BezigMetLk can follow it to its new slot. For example, code 140
            ' moving from slot 5 to slot 2 gives BezigMetLk 2. LKtoevoeg is reset, so the next
            ' refill keeps BezigMetLk as it is.
            Fase = 4
            Dim First_LK As String
            If LKtoevoeg = True Or UrenImport = True Then
                First_LK = Wlk(1, WlkLaatste)
                SorteerWlk()
                For i = 1 To WlkLaatste
                    If Wlk(1, i) = First_LK Then
                        BezigMetLk = i
                        Exit For
                    End If
                Next
                LKtoevoeg = False
            End If

            Fase = 11
            FG2.Rows.Clear()

            RijNr = 1
            Dim CntLooncodes As Integer = 0

            For RijNr = 1 To 30
                Oude = Wlk(0, RijNr)
                Oude = Wlk(1, RijNr)
                Oude = Wlk(2, RijNr)
                Oude = Wlk(3, RijNr)

                ' Slots whose code column is zero or empty are skipped, so FG2 only gets rows for
                ' filled slots.
                If Val(Wlk(1, RijNr)) <> 0 Then
                    ER = Wlk(1, RijNr)
                    ' Text typed into the slot wins; otherwise the code's name is taken from LK,
                    ' e.g. code 105 reads LK(2, 5).
                    If Wlk(0, RijNr) <> "" And Not IsNothing(Wlk(0, RijNr)) Then
                        LKtekst = Wlk(0, RijNr)
                    Else
                        LKtekst = Trim(LK(2, (ConvertToInt32(Wlk(1, RijNr)) - 100)))
                    End If
                    HOEVEEL = DoubleToDecs(Val(Wlk(2, RijNr)), 2)
                    BEDRAG = Wlk(3, RijNr)

                    FG2.Rows.Add(ER, LKtekst, HOEVEEL, BEDRAG)

                    CntLooncodes += 1
                End If
            Next

            ' More than nine rows during an hours import makes the grid wider.
            If CntLooncodes > 9 And UrenImport Then
                FG2.Width = 383
            End If

            ' If BezigMetLk is 0 the row index becomes -1, and the inner Catch swallows that
            ' exception, leaving nothing selected.
            If BezigMetLk <= FG2.Rows.Count Then
                Fase = 642
                ErBnaam = BezigMetLk.ToString()
                FG2.ClearSelection()
                Try
                    FG2.Rows(BezigMetLk - 1).Selected = True
                    FG2.CurrentCell = FG2.Rows(BezigMetLk - 1).Cells(0)
                Catch ex As Exception
                End Try
            Else
                Oude = ""
            End If

            Fase = 12 ' UrenLoner check
            DitIsEenUurloner = False
            ' Character 12 or 14 of a code's LK(4) flag string set to "J" marks the employee as an
            ' hourly worker; the first match ends the search.
            For RijNr = 1 To WlkLaatste
                If Val(Wlk(1, RijNr)) > 99 Then
                    If Mid(LK(4, (ConvertToInt32((Wlk(1, RijNr))) - 100)), 12, 1) = "J" Or Mid(LK(4, (ConvertToInt32((Wlk(1, RijNr))) - 100)), 14, 1) = "J" Then
                        DitIsEenUurloner = True
                        Exit For
                    End If
                End If
            Next

            If DitIsEenUurloner = True Then
                Guren.Visible = True
                lblUren.Visible = True
            Else
                lblPijl.Visible = False
            End If

        Catch ex As Exception
            ErModule = "Salbew - FrmEmolu - FlexGridVul"
            ErPres()
        End Try
    End Sub

    Private Sub WijzigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WijzigenToolStripMenuItem.Click
        EmoluWijzig()
    End Sub

    ''' <summary>
    ''' Puts the selected slot into edit mode. Codes whose value comes from a quantity and an amount
    ''' (Fout = 1) fill GU2 with the quantity and GLK with the amount; any other code edits its
    ''' quantity in GLK.
    ''' </summary>
    Public Sub EmoluWijzig()
        Dim xAantal As Double
        Dim xBedrag As Double
        Dim i As Integer
        Dim LsWLKsleut As Double
        Dim LsWUHKsl As Double

        Try
            Fase = 0
            ErBnaam = ""
            xAantal = 0
            xBedrag = 0

            LL.Items.Clear()

            Try
                ' Without a current cell, CurrentCell is Nothing and the resulting exception ends
                ' the method without editing.
                i = FG2.CurrentCell.RowIndex + 1
            Catch ex As Exception
                Exit Sub
            End Try

            BezigMetLk = FG2.CurrentCell.RowIndex + 1

            If i = 0 And WlkLaatste > 0 Then
                i = 1
            End If

            ' A row beyond WlkLaatste has no Wlk slot behind it, so the user is asked to pick a
            ' code first.
            If i > WlkLaatste Then
                Oude = "Selecteer eerst een looncode door op het bedrag te klikken."
                MessageBox.Show(Oude, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Exit Sub
            ElseIf i = 0 Then
                Exit Sub
            End If

            Fout = 0
            xAantal = 0

            Fout = 0
            ' Fout becomes 1 when the slot already has an amount, when flag character 15 or 16 of
            ' LK(4) is "J", or when the code type in LK(3) is 21.
            If Val(Wlk(3, i)) > 0 Then
                Fout = 1 'ile / bedrag komt uit Gu2
            End If
            If Mid(LK(4, (ConvertToInt32((Wlk(1, i))) - 100)), 15, 1) = "J" Or Mid(LK(4, (ConvertToInt32((Wlk(1, i))) - 100)), 16, 1) = "J" Then
                Fout = 1 'ile / bedrag komt uit Gu2
            End If

            If (Val(LK(3, (ConvertToInt32((Wlk(1, i))) - 100))) = 21) Then
                Fout = 1
            End If

            ' For type 5 or 6 codes with no quantity yet, LK(7) chooses the source. Above 0.02 and
            ' below 900, quantity = hourly wage × LK(7); below 0.02 the monthly wage is used. A
            ' value of exactly 0.02 fills nothing.
            If Fout = 1 And Val(Wlk(2, i)) = 0 And (Val(LK(3, (ConvertToInt32((Wlk(1, i))) - 100))) = 5 Or Val(LK(3, (ConvertToInt32((Wlk(1, i))) - 100))) = 6) Then 'Zyn aantal bereken en/of vullen gebeurtenis
                Fase = 601
                If Val(LK(7, (ConvertToInt32((Wlk(1, i))) - 100))) > 2 / 100 And Val(LK(7, (ConvertToInt32((Wlk(1, i))) - 100))) < 900 Then
                    BepaalUurLoon(False)
                    LsWLKsleut = Val(LK(7, (ConvertToInt32((Wlk(1, i))) - 100)))
                    LsWUHKsl = EmpUurL * LsWLKsleut
                    Wlk(2, i) = DoubleToDecs(LsWUHKsl, 4)
                ElseIf Val(LK(7, (ConvertToInt32((Wlk(1, i))) - 100))) < 2 / 100 Then
                    Wlk(2, i) = DoubleToDecs(maandloonMN, 4)
                End If
            End If

            If Fout = 1 Then 'ile / bedrag komt uit Gu2
                If Val(Wlk(3, i)) = 0 Then
                    ' An empty amount becomes "1" so the division below never divides by zero.
                    Wlk(3, i) = "1"
                End If

                If Val(Wlk(4, i)) <> 0 Then
                    GU2.Text = Wlk(4, i)
                Else
                    ' The GU2 value is quantity / amount, further divided by LK(7) when 0 < LK(7)
                    ' < 900. For example, 120 / 1 / 1.5 gives "80.00".
                    xAantal = Val(Wlk(2, i)) / Val(Wlk(3, i))
                    xBedrag = Val(LK(7, (ConvertToInt32((Wlk(1, i))) - 100)))

                    If xBedrag > 0 And xBedrag < 900 Then
                        xAantal = AfrondXDec((xAantal / xBedrag), 2)
                    Else
                        xAantal = AfrondXDec(xAantal, 2)
                    End If
                    GU2.AddValue(DoubleToDecs(xAantal, 2))
                End If

                GU2.Visible = True
                lblGu2A.Visible = True
                lblGu2E.Visible = True
                GLK.AddValue(Wlk(3, i))
                Knoppenuit()
                ' Knoppenuit shows the code list, so it is hidden again right after; only the
                ' existing code is edited here.
                lblLKkies.Visible = False
                lstLK.Visible = False
                LKwijzig = True
                Try
                    GLK.Focus()
                Catch ex As Exception
                    ' geen nodige actie, is bevestigt in Salbew....
                    Err.Clear()
                End Try
            Else
                Knoppenuit()
                GLK.AddValue(Wlk(2, i))
                lstLK.Visible = False
                lblLKkies.Visible = False
                LKwijzig = True
                Try
                    GLK.Focus()
                Catch ex As Exception
                    ' geen nodige actie, is bevestigt in Salbew....
                    Err.Clear()
                End Try
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - EmoluWijzig"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Disables every action button and input field except the code list and GLK, and shows the
    ''' execute and cancel buttons, so only one entry can be made at a time.
    ''' </summary>
    Public Sub Knoppenuit()

        Try
            Fase = 0
            ErBnaam = ""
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
            lstLK.Visible = True
            lstLK.Enabled = True
            lblLKkies.Visible = True
            GLK.Visible = True
            CmdReser.Enabled = False
            cmdUitvoeren.Visible = True
            cmdCancel.Visible = True

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - Knoppenuit"
            ErPres()
        End Try
    End Sub

Public Sub GaTerug()
        Dim BlnVerspringgWaarde As Boolean

        Try
            BlnVerspringgWaarde = False
            Fase = 0
            ErBnaam = ""

            HistLL = False
            HistZvwV = False
            HistZvw = False

            ' A pending slip-file change is undone by copying BWkopi over BWOrig, then both copies
            ' are deleted. The flag set here later sends focus to the period field on frmKies.
            If BoekWyzSlipfile = True Then
                FileIO.FileSystem.CopyFile(BWkopi, BWOrig, True)
                BlnVerspringgWaarde = True
                BoekWyzSlipfile = False
                Fase = 801
                Kill(BWkopi)

                Fase = 803
                Kill(BWkopi2)

                Fase = 500
            End If

            Fase = 300
            ' Clears columns 0 to 3 of slots 0 to 30 and their count, which GZD_Validating
            ' walks when the form closes.
            For k = 0 To 30
                For kk = 0 To 3
                    Wlk(kk, k) = ""
                Next
            Next
            WlkLaatste = 0

            Fase = 310
            NulstellenCum()

            Fase = 400
            ' The employee file name is built from Pad, WgNr and EmpNr as Pad\WgNr\WgNrEMEmpNr.dat
            ' before the open files are written.
            Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"

            SchrijfOpenBestandenFix(False, False)
            ErBnaam = ""
            Fase = 0
            CodIncLL = 0

            ' This form closes before frmKies is shown and brought to the front.
            Me.Close()

            frmKies.Visible = True
            frmKies.Show()
            frmKies.BringToFront()

            If BlnVerspringgWaarde = True Then
                frmKies.GPeriode.Focus()
            End If

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - GaTerug"
            ErPres()
        End Try
    End Sub

    Private Sub DoeLKtoevoeg()
        Try
            Fase = 0
            ErBnaam = ""
            ' StatusVan is set only while Knoppenuit and the focus change run. LKtoevoeg stays
            ' True, which makes the next FlexGridVul track the added code after sorting.
            StatusVan = "VanDoeLkToevoeg"
            LKtoevoeg = True
            getypteLooncode = ""
            Knoppenuit()
            lstLK.Focus()
            StatusVan = ""

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - cmdLKtoevoeg"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Formats a value with a dot as separator and pads zeros up to NrDecs (1 to 6). The value is
    ''' first rounded to two decimals, away from zero.
    ''' </summary>
    Public Shared Function rzDoubleToDecs(LsWaarde As Double, NrDecs As Integer) As String
        Dim LsResultaat As String = ""
        Dim LsPositie As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0

        LsWaarde = Round(LsWaarde * 100, 2, MidpointRounding.AwayFromZero) / 100
        LsWaarde = Round(LsWaarde, 2, MidpointRounding.AwayFromZero) 'Salbewg

        LsResultaat = Replace(DoubleToString(LsWaarde), ",", ".")
        LsPositie = InStr(LsResultaat, ".")

        ' With NrDecs 0 only a trailing dot is removed; existing decimals are kept, so 3.5 stays
        ' "3.5".
        If NrDecs = 0 Then
            If LsResultaat.IndexOf(".") = LsResultaat.Length - 1 Then
                rzDoubleToDecs = LsResultaat.Substring(0, LsResultaat.Length - 1)
            Else
                rzDoubleToDecs = LsResultaat
            End If
        Else
            If LsPositie < 1 Then
                LsResultaat = LsResultaat & "."
                For i = 1 To NrDecs
                    LsResultaat = LsResultaat & "0"
                Next
                rzDoubleToDecs = LsResultaat
                Exit Function
            End If



            ' j is the number of zeros still needed. For 3.5 with NrDecs 2, the dot is at position
            ' 2 of "3.5", so one decimal exists, j = 1 and the result is "3.50". A j outside 1 to
            ' 6 adds nothing.
            j = LsResultaat.Length - LsPositie
            j = NrDecs - j

            If j = 1 Then LsResultaat = LsResultaat & "0"
            If j = 2 Then LsResultaat = LsResultaat & "00"
            If j = 3 Then LsResultaat = LsResultaat & "000"
            If j = 4 Then LsResultaat = LsResultaat & "0000"
            If j = 5 Then LsResultaat = LsResultaat & "00000"
            If j = 6 Then LsResultaat = LsResultaat & "000000"
            rzDoubleToDecs = LsResultaat
        End If
    End Function
End Class
