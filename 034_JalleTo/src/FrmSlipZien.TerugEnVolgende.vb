' Handles leaving the slip view (back, other employee, next employee) and the manual plus and
' minus fields of display rows 0 to 3. Going back restores the reservation arrays and Wlk from
' saved copies, optionally copies BWkopi2 over BWOrig, and shows frmEmolu again. The
' other-employee path copies BWkopi over BWOrig, deletes both copies, saves and returns to
' frmKies. The next path books first, finds the following EmpDex entry and reopens frmEmolu for
' it, or falls back to the other-employee path at the end of the list. Each LostFocus handler
' recomputes its row's end total and stores the typed amount in SL.
Option Strict Off
Option Explicit On
Partial Public Class FrmSlipZien
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105 ' Functieresultaat nooit gebruikt
#Disable Warning BC42105 ' Functieresultaat nooit gebruikt
#Disable Warning BC42105 ' Functieresultaat nooit gebruikt
#Disable Warning BC42105 ' Functieresultaat nooit gebruikt
#Disable Warning BC42105 ' Functieresultaat nooit gebruikt
#Disable Warning BC42105 ' Functieresultaat nooit gebruikt
#Disable Warning BC42105 ' Functieresultaat nooit gebruikt

    ''' <summary>
    ''' Returns to frmEmolu after undoing the reservation and working-array changes. The order
    ''' matters: ReserveringenTerug must run before the message check and the VVAlleEmps update,
    ''' because both read the restored VrijValAlles.
    ''' </summary>
    Private Sub KnopTerugKlik()
        Try
            ' Fase is raised step by step, so at the moment of an exception its value shows the
            ' last step reached.
            Fase = 0 : ErBnaam = ""

            Fase = 699

            ' Only when BoekWyzSlipfile is set is BWOrig overwritten from BWkopi2; the True
            ' argument allows replacing an existing file.
            If BoekWyzSlipfile = True Then
                My.Computer.FileSystem.CopyFile(BWkopi2, BWOrig, True)
                Fase = 700
            End If

            Fase = 705
            Dim C As Integer
            ' For each index 1 to 30 with a nonzero NW value, rows 2 and 3 of Wlk get the text
            ' forms of NW and UW; indexes where NW is 0 are left as they were.
            For C = 1 To 30
                If NW(C) <> 0 Then
                    Wlk(2, C) = DoubleToString(NW(C))
                    Wlk(3, C) = DoubleToString(UW(C))
                End If
            Next C

            Fase = 707
            ReserveringenTerug()

            Fase = 709
            Fout = 0
            Dim E As Integer
            ' After ReserveringenTerug every ResPay entry is "0", so Val gives 0 and it never
            ' equals "*". The message therefore appears only if a restored VrijValAlles flag is
            ' True.
            For E = 1 To 9
                If VrijValAlles(E) = True Then Fout = 1
                If Val(ResPay(E)) <> 0 Then Fout = 1
                If ResPay(E) = "*" Then Fout = 1
            Next E
            Fase = 711
            If Fout = 1 Then
                Fout = 0
                BoodschapTekst = "Reserveringen worden teruggezet."
                frmBoodschap.ShowDialog()
            End If

            Dim G, H As Integer

            ' With CheckVVAAisAan on, VVAlleEmps mirrors the restored VrijValAlles flags for 1 to
            ' 9; otherwise all nine are cleared, so the next restore starts with no flags set.
            If CheckVVAAisAan = True Then
                For G = 1 To 9
                    If VrijValAlles(G) = True Then VVAlleEmps(G) = True
                    If VrijValAlles(G) = False Then VVAlleEmps(G) = False
                Next G
            Else
                For H = 1 To 9
                    VVAlleEmps(H) = False
                Next H
            End If

            Fase = 712
            Dim I, J As Integer
            ' Copies the whole 5 by 31 block (indices 0-4 by 0-30) from KopWlk into Wlk, so every
            ' Wlk cell in that range, including rows 2 and 3 written above, ends up equal to the
            ' saved copy.
            For I = 0 To 4
                For J = 0 To 30
                    Wlk(I, J) = KopWlk(I, J)
                Next J
            Next I

            WlkLaatste = KopWlkLaatste
            Fase = 714

            AutoVrijvalRes()

            Fase = 717
            VanBereken = True
            Application.OpenForms("frmEmolu").Visible = True

            ' throughCode is True only while Me.Close runs and is lowered right after.
            throughCode = True
            quitingApplication = False
            Me.Close()
            throughCode = False

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - KnopTerugKlik"
            Call ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Resets ResC from ResCRes, clears ResPay to "0" and UurVerhogingVakDagenGedaan, and sets each
    ''' VrijValAlles(1..9) to match VVAlleEmps. Indexes 1 to 9 are used throughout.
    ''' </summary>
    Sub ReserveringenTerug() 'Reserveringen Terugzetten
        Try
            Fase = 0 : ErBnaam = ""

            Dim ii As Integer

            For ii = 1 To 9
                ResC(ii) = ResCRes(ii)
            Next ii

            For ii = 1 To 9
                VrijValAlles(ii) = False
            Next ii

            For ii = 1 To 9
                ResPay(ii) = "0"
            Next ii

            UurVerhogingVakDagenGedaan = False

            Fase = 60

            If VrijValAlles(1) = True Then
            End If
            Fase = 61

            ' This loop decides the final VrijValAlles values: each entry ends up equal to
            ' VVAlleEmps at the same index, whatever the clearing loop above set.
            For ii = 1 To 9
                If VVAlleEmps(ii) = True Then VrijValAlles(ii) = True
                If VVAlleEmps(ii) = False Then VrijValAlles(ii) = False
            Next ii

            If VrijValAlles(1) = True Then
            End If
            Fase = 62

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - ReserveringenTerug"
            Call ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Leaves this employee and goes back to frmKies. NulstellenCum runs first, then any BWkopi
    ''' copy is put back before the employee file is saved and the dependent forms are closed.
    ''' </summary>
    Private Sub KnopAndereKlik()
        Try
            Fase = 0 : ErBnaam = ""

            Call NulstellenCum()

            Fase = 3

            If BoekWyzSlipfile = True Then

                Fase = 4
                ' ErBnaam holds both paths, so the error report names the files involved if the
                ' copy or the deletes fail.
                ErBnaam = BWkopi & "---" & BWOrig
                ' The copy must come before the Kill calls because BWkopi is its source. After it,
                ' BoekWyzSlipfile is cleared so a later back or other-employee call does not copy
                ' again.
                My.Computer.FileSystem.CopyFile(BWkopi, BWOrig, True)

                BoekWyzSlipfile = False

                Fase = 801
                Kill(BWkopi)
                Fase = 805
                Kill(BWkopi2)

                Fase = 700
            End If

            Fase = 600

            Fase = 400
            ' Bnaam is built from the folder, WgNr and EmpNr. For example, WgNr "12" and EmpNr
            ' "0034" give Pad & "12\12EM0034.dat".
            Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"

            Call SchrijfOpenBestandenFix(False, False)
            Fase = 300
            throughCode = True
            ' The three dependent forms are closed while throughCode is True. frmKies is then made
            ' visible and brought to front before this form closes.
            Call CloseForm("FrmEmolu")
            Call CloseForm("FrmReservering")
            Call CloseForm("FrmBulk")
            Application.OpenForms("frmKies").Visible = True
            frmKies.BringToFront()
            quitingApplication = False
            Me.Close()
            throughCode = False

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - KnopAndereKlik"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes row 0's end total and stores the plus amount. The leading digit of lblTvtOm0
    ''' picks the row. Example: "3 ..." with CumSn(3)=100, auto "5", plus "2.5", minus "1" gives
    ''' 106.5, rounded to 2 decimals and shown. The first SL row whose column 1 is "953" then gets
    ''' "2.5" in column 3.
    ''' </summary>
    Private Sub GHandPlus0_LostFocus(sender As Object, e As System.EventArgs) Handles GHandPlus0.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            ' Only the first character is taken, so a single row digit 0 to 9 can be addressed.
            ' Val turns empty or non-numeric field text into 0 in the sum below.
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm0.Text, 1))

            Getal = CumSn(iRow) + Val(lblAutoPlus0.Text) + Val(GHandPlus0.Text) - Val(GHandMin0.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind0.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm0.Text, 1))

            Dim r As Integer
            ' The search stops at the first match. If no SL row carries the key, the label is
            ' still updated but nothing is stored.
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 3) = GHandPlus0.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GHandPlus0_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other rows, row 0's minus handler delegates to GhandMin0Verlaatfocus, so a change
    ''' to the row formula must be made there as well as in the inline handlers.
    ''' </summary>
    Private Sub GhandMin0_LostFocus(sender As Object, e As System.EventArgs) Handles GHandMin0.LostFocus
        Try
            GhandMin0Verlaatfocus()
        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GhandMin0_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same total as the row 0 plus handler, but it stores the minus text in column 4 of the
    ''' matching SL row instead of column 3.
    ''' </summary>
    Private Sub GhandMin0Verlaatfocus()
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm0.Text, 1))

            Getal = CumSn(iRow) + Val(lblAutoPlus0.Text) + Val(GHandPlus0.Text) - Val(GHandMin0.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind0.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm0.Text, 1))

            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 4) = GHandMin0.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GhandMin0VerlaatFocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Row 1 version of the plus handler, reading lblTvtOm1 and lblAutoPlus1 and writing
    ''' lblTvtEind1 and SL column 3.
    ''' </summary>
    Private Sub GHandPlus1_LostFocus(sender As Object, e As System.EventArgs) Handles GhandPlus1.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm1.Text, 1))

            Getal = CumSn(iRow) + Val(lblAutoPlus1.Text) + Val(GhandPlus1.Text) - Val(GHandMin1.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind1.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm1.Text, 1))
            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 3) = GhandPlus1.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GHandPlus1_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Row 1 minus handler: same total as its plus handler, storing GHandMin1 in SL column 4.
    ''' </summary>
    Private Sub GhandMin1_LostFocus(sender As Object, e As System.EventArgs) Handles GHandMin1.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm1.Text, 1))
            Getal = CumSn(iRow) + Val(lblAutoPlus1.Text) + Val(GhandPlus1.Text) - Val(GHandMin1.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind1.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm1.Text, 1))
            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 4) = GHandMin1.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GhandMin1_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Row 2 plus handler, identical in formula to the other rows but bound to the row 2 controls.
    ''' </summary>
    Private Sub GHandPlus2_LostFocus(sender As Object, e As System.EventArgs) Handles GHandPlus2.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm2.Text, 1))

            Getal = CumSn(iRow) + Val(lblAutoPlus2.Text) + Val(GHandPlus2.Text) - Val(GHandMin2.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind2.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm2.Text, 1))
            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 3) = GHandPlus2.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GHandPlus2_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Row 2 minus handler, writing GHandMin2 into SL column 4 of the first row keyed "95" plus the
    ''' row digit.
    ''' </summary>
    Private Sub GhandMin2_LostFocus(sender As Object, e As System.EventArgs) Handles GHandMin2.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm2.Text, 1))

            Getal = CumSn(iRow) + Val(lblAutoPlus2.Text) + Val(GHandPlus2.Text) - Val(GHandMin2.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind2.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm2.Text, 1))
            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 4) = GHandMin2.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GhandMin2_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Row 3 plus handler, using the lblTvtOm3, lblAutoPlus3 and lblTvtEind3 controls.
    ''' </summary>
    Private Sub GHandPlus3_LostFocus(sender As Object, e As System.EventArgs) Handles GHandPlus3.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm3.Text, 1))
            Getal = CumSn(iRow) + Val(lblAutoPlus3.Text) + Val(GHandPlus3.Text) - Val(GHandMin3.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind3.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm3.Text, 1))
            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 3) = GHandPlus3.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GHandPlus3_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Row 3 minus handler, storing GHandMin3 in SL column 4.
    ''' </summary>
    Private Sub GhandMin3_LostFocus(sender As Object, e As System.EventArgs) Handles GHandMin3.LostFocus
        Dim iRow As Integer

        Try

            Fase = 0 : ErBnaam = ""

            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm3.Text, 1))
            Getal = CumSn(iRow) + Val(lblAutoPlus3.Text) + Val(GHandPlus3.Text) - Val(GHandMin3.Text)
            Getal = AfrondXDec(Getal, 2)
            lblTvtEind3.Text = DoubleToString(Getal)
            iRow = ConvertToInt32(Microsoft.VisualBasic.Left(lblTvtOm3.Text, 1))
            Dim r As Integer
            For r = 1 To SlLaatste
                If SL(r, 1) = "95" + IntegerToString(iRow) Then
                    SL(r, 4) = GHandMin3.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - GhandMin3_Lostfocus"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Books the current slip, then switches to the next employee in EmpDex. It saves the
    ''' last-opened employer and employee in the settings, closes the related forms, clears the
    ''' booking and Wlk, and reopens frmEmolu.
    ''' </summary>
    Private Sub CmdVolg_Click(sender As System.Object, e As System.EventArgs) Handles CmdVolg.Click
        Try

            Fase = 0 : ErBnaam = ""

            Dim NieuwEmp As String
            NieuwEmp = ""

            Status = ""
            Boekschijf()
            If PerDatum = Emp(19) And BewaarPerDatum <> "" Then ' als herstel functie virtuel de periode op afgelopen zet moet de oorspronkelijke periode weer terug worden gezet
                PerDatum = BewaarPerDatum : BewaarPerDatum = ""
            End If
            ' If either flag is set after booking, it is reset and the method returns, so this
            ' form stays open on the same employee.
            If DemoStop = True Then DemoStop = False : Exit Sub
            If DagenTeVeel = True Then DagenTeVeel = False : Exit Sub
            loonDagenVoorVerandering = 0

            Dim iSlag As Integer
            iSlag = 0
            ' Finds the EmpDex index whose first four characters have the same numeric value as
            ' EmpNr, so "0012" matches "12". If nothing matches, the loop ends at EmpLaatste + 1.
            Do
                iSlag = iSlag + 1
            Loop Until iSlag > EmpLaatste OrElse Val(Microsoft.VisualBasic.Left(EmpDex(iSlag), 4)) = Val(EmpNr)

            ' Example: with EmpLaatste = 5, a match at 5 (the last employee) or no match (6) leads
            ' to KnopAndereKlik; a match at 3 moves on to EmpDex(4).
            If iSlag >= EmpLaatste Then Call KnopAndereKlik() : Exit Sub

            NieuwEmp = EmpDex(iSlag + 1)
            EmpNr = Microsoft.VisualBasic.Left(NieuwEmp, 4)
            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.werkNemerLaatstGeopend = EmpNr
            lcSchrijfGebruikerEnInstellingen()
            throughCode = True
            VanForm = "Slipzien"
            CloseForm("frmEmolu")
            CloseForm("frmReservering")
            CloseForm("frmBulk")
            CloseForm("frmKies")
            VanForm = ""
            throughCode = False
            Call BoekingLeeg()
            ' Clears 155 elements, which is 5 by 31, the same block KnopTerugKlik copies from
            ' KopWlk.
            Array.Clear(Wlk, 0, 155)

            Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            ' Same file name pattern as KnopAndereKlik, but here SchrijfOpenBestandenFix gets True
            ' as its first argument before frmEmolu is shown for the new EmpNr.
            Call SchrijfOpenBestandenFix(True, False)
            frmEmolu.Show() : frmEmolu.BringToFront()
            quitingApplication = False
            Me.Close()
        Catch ex As Exception
            ErModule = "JalleToN - FrmSlipZien - CmdVolg"
            Call ErPres()
        End Try

    End Sub

End Class
