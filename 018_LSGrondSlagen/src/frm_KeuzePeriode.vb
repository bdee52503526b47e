' Collects a reporting range from the user and gathers each employee's booking amounts into the
' shared four-dimensional grondslagen array before the print form opens. The range can be a range
' of period numbers, a day/month date range within ditJaar, or all periods, and three checkboxes
' set shared print options. cmd_Printen checks the range, stores the choices in shared variables
' and calls GetGegevens. GetGegevens runs VoorElkeSlip once per employee; that method filters each
' booking through PeriodeCheck, updates counters through SlipFileTellingen, and adds amounts to
' the array. Each handler resets Fase and ErBnaam, and on an exception it sets ErModule and
' reports through ErPres.
Imports SelnoDor.GeneralFunctions

Public Class frm_KeuzePeriode

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The flag is set before QuitApplication so that FormClosing does not show
            ' frm_KiesWerkGever again while the application is closing.
            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' quitingApplication is still False on this path, so FormClosing shows
            ' frm_KiesWerkGever again.
            Close()
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Printen_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Printen.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' These shared flags and the range fields below are how the choices reach
            ' VoorElkeSlip, PeriodeCheck and the print form.
            blokCumulatievenWg = chk_CumulatiefWg.Checked
            blokCumulatievenWn = chk_CumulatiefWn.Checked
            blokBoekingPerInhouding = chk_BoekingPerInhouding.Checked
            ' With all periods ticked periodeKeuze is False, and VoorElkeSlip then counts every
            ' booking without calling PeriodeCheck.
            periodeKeuze = Not chk_AllePeriodes.Checked
            If rdb_Periode.Checked Then
                ' Both ends are inclusive and equal values are allowed. For example, from 5 to 3
                ' shows the message, clears the upper box and stops; 5 to 5 passes.
                If lgs_PeriodeVan.GetalAsInteger > lgs_PeriodeTM.GetalAsInteger Then
                    MessageBox.Show("Periode t/m is kleiner dan Periode van.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_PeriodeTM.Reset()
                    lgs_PeriodeTM.Focus()
                    ' Exit Try skips the Catch, so the cursor has to be restored here before
                    ' leaving.
                    Cursor = Cursors.Default
                    Exit Try
                Else
                    periodeVan = lgs_PeriodeVan.GetalAsInteger
                    periodeTM = lgs_PeriodeTM.GetalAsInteger
                End If
            ElseIf rdb_Tijdvak.Checked Then
                ' Judging by the message, a True result means the t/m date lies before the from
                ' date.
                If lgs_TijdvakVan.ControleOpDatum(lgs_TijdvakTM.DatumAsDagMaand, SelnoDorDateBox.CheckOpties.groterDan) Then
                    MessageBox.Show("Datum t/m is kleiner dan Datum van.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_TijdvakTM.Reset()
                    lgs_TijdvakTM.Focus()
                    Cursor = Cursors.Default
                    Exit Try
                Else
                    ' The boxes hold only day and month, so the year is appended. For example,
                    ' "15/03" becomes "15/03/" followed by ditJaar, and the result is parsed into
                    ' tijdvakVan.
                    ConvertToDate(lgs_TijdvakVan.DatumAsDagMaand & "/" & ditJaar, tijdvakVan)
                    ConvertToDate(lgs_TijdvakTM.DatumAsDagMaand & "/" & ditJaar, tijdvakTM)
                End If
            End If
            ' The array has to be filled before frm_PrintGrondSlag is opened.
            GetGegevens()

            Dim Opzet As New frm_PrintGrondSlag   'Printkeuzes ophalen.
            Opzet.Show()

            Cursor = Cursors.Default
            ' Hiding the form does not raise FormClosing, so frm_KiesWerkGever stays hidden while
            ' the print form is open.
            Visible = False
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - cmd_Printen_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frm_KeuzePeriode_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Brings the employer selection form back unless the whole application is shutting
            ' down.
            If Not quitingApplication Then frm_KiesWerkGever.Visible = True
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - frm_KeuzePeriode_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KeuzePeriode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, the same as Tab.
                SendKeys.Send("{TAB}")
            ElseIf (e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/grondslagen-logisal")
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - frm_KeuzePeriode_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KeuzePeriode_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            ' The window title shows the current WgNr.
            Text = "Printen Grondslagen en Premies " & WgNr & "."
            lbl_FormTitle.Text = "Bepaal de periodes of tijdvakken hieronder." & Environment.NewLine & "Kies onderin welke overzichten u wilt zien."
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - frm_KeuzePeriode_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub chk_AllePeriodes_CheckedChanged(sender As Object, e As System.EventArgs) Handles chk_AllePeriodes.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            SetControls(chk_AllePeriodes.Checked)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - chk_AllePeriodes_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub SetControls(ByVal AllePeriodes As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            ' Unchecking both radio buttons raises their CheckedChanged handlers, which set
            ' keuzePeriode and keuzeTijdvak to False.
            If AllePeriodes Then
                cmd_Printen.Focus()
                rdb_Periode.Checked = False
                rdb_Tijdvak.Checked = False
                lgs_PeriodeVan.Enabled = False
                lgs_PeriodeTM.Enabled = False
            Else
                lgs_PeriodeVan.Enabled = True
                lgs_PeriodeTM.Enabled = True
            End If
            rdb_Periode.Enabled = Not AllePeriodes
            rdb_Tijdvak.Enabled = Not AllePeriodes
            lgs_TijdvakVan.Enabled = Not AllePeriodes
            lgs_TijdvakTM.Enabled = Not AllePeriodes
            ' When AllePeriodes is False this checks rdb_Periode, and its handler fills in the
            ' default range. That handler runs after the two lines above, so the date boxes
            ' enabled there end up disabled again.
            rdb_Periode.Checked = Not AllePeriodes
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - SetControls"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_Periode_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdb_Periode.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            If rdb_Periode.Checked Then
                ' PeriodeCheck reads keuzePeriode to choose between filtering by period number and
                ' filtering by date.
                keuzePeriode = True
                lgs_PeriodeVan.AddValue(0)
                ' The upper bound is filled from WG(27); the lower bound starts at 0.
                lgs_PeriodeTM.AddValue(WG(27))
                lgs_PeriodeVan.Enabled = True
                lgs_PeriodeTM.Enabled = True
                ' The date boxes are cleared so that only one kind of range stays filled in.
                lgs_TijdvakVan.Reset()
                lgs_TijdvakVan.Enabled = False
                lgs_TijdvakTM.Reset()
                lgs_TijdvakTM.Enabled = False
                lgs_PeriodeVan.Focus()
            Else
                keuzePeriode = False
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - rdb_Periode_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_Tijdvak_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdb_Tijdvak.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            If rdb_Tijdvak.Checked Then
                keuzeTijdvak = True
                lgs_TijdvakVan.AddValue("01/01")
                ' Only the first five characters of WG(28) are used, matching the day/month format
                ' of the box.
                lgs_TijdvakTM.AddValue(WG(28).Substring(0, 5))
                lgs_TijdvakVan.Enabled = True
                lgs_TijdvakTM.Enabled = True
                lgs_PeriodeVan.Reset()
                lgs_PeriodeVan.Enabled = False
                lgs_PeriodeTM.Reset()
                lgs_PeriodeTM.Enabled = False
                lgs_TijdvakVan.Focus()
            Else
                ' PeriodeCheck reads only keuzePeriode. Whenever that is False, the booking is
                ' checked against tijdvakVan and tijdvakTM.
                keuzeTijdvak = False
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - rdb_Tijdvak_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub GetGegevens()
        Try
            Fase = 0
            ErBnaam = ""
            ' ReDim without Preserve creates new zeroed arrays, so a second print does not add
            ' onto the results of the first. Upper bounds are inclusive: up to 40 loonsoorten,
            ' employees 0 to EmpLaatste+1, periods 0 to 100, and columns 0 to 5.
            ReDim grondslagen(40, EmpLaatste + 1, 100, 5), TelGrGedaan(40, EmpLaatste + 1, 100), Vols(EmpLaatste + 1, 99)
            For elkeEmp As Integer = 1 To EmpLaatste
                Fase = elkeEmp
                ' VoorElkeSlip reads EmpNr when it loads the slip file, so it must be set first.
                ' An EmpDex entry shorter than four characters throws, and the Catch then ends the
                ' whole loop.
                EmpNr = EmpDex(elkeEmp).Substring(0, 4)  ' empnr ophalen voor uitleveren Employeename naar naam
                EmpNaam = EmpDex(elkeEmp)
                VoorElkeSlip(elkeEmp)
            Next
            'optellen
            Fase = 55
            ' Period slot 0 becomes each employee's total over periods 1 to 99 for columns 0 to 4.
            ' For example, values 100 and 150 in periods 3 and 4 give 250 in slot 0.
            For loonsoort As Integer = 1 To 40
                For empTeller As Integer = 1 To EmpLaatste
                    For perTeller As Integer = 1 To 99
                        grondslagen(loonsoort, empTeller, 0, 0) += grondslagen(loonsoort, empTeller, perTeller, 0)
                        grondslagen(loonsoort, empTeller, 0, 1) += grondslagen(loonsoort, empTeller, perTeller, 1)
                        grondslagen(loonsoort, empTeller, 0, 2) += grondslagen(loonsoort, empTeller, perTeller, 2)
                        grondslagen(loonsoort, empTeller, 0, 3) += grondslagen(loonsoort, empTeller, perTeller, 3)
                        grondslagen(loonsoort, empTeller, 0, 4) += grondslagen(loonsoort, empTeller, perTeller, 4)
                    Next
                Next
            Next
            Getal = grondslagen(11, 1, 0, 0)
            Fase = 56
            ' Only loonsoorten 1 to 30 are added here. The extra employee slot EmpLaatste+1 at
            ' period 100 collects the per-employee period-100 totals for columns 1 and 4 that
            ' VoorElkeSlip built.
            For loonsoort As Integer = 1 To 30
                For empTeller As Integer = 1 To EmpLaatste
                    grondslagen(loonsoort, EmpLaatste + 1, 100, 1) += grondslagen(loonsoort, empTeller, 100, 1)
                    grondslagen(loonsoort, EmpLaatste + 1, 100, 4) += grondslagen(loonsoort, empTeller, 100, 4)
                Next
            Next
            Getal = grondslagen(11, 1, 0, 0)
            Fase = 66
            ' Employee slot 0 becomes the grand total across employees. This relies on the
            ' period-0 roll-up above being finished first. The loop counter here walks employees.
            For loonsoort As Integer = 1 To 40
                For perTeller As Integer = 1 To EmpLaatste
                    grondslagen(loonsoort, 0, 0, 0) += grondslagen(loonsoort, perTeller, 0, 0)
                    grondslagen(loonsoort, 0, 0, 1) += grondslagen(loonsoort, perTeller, 0, 1)
                    grondslagen(loonsoort, 0, 0, 2) += grondslagen(loonsoort, perTeller, 0, 2)
                    grondslagen(loonsoort, 0, 0, 3) += grondslagen(loonsoort, perTeller, 0, 3)
                    grondslagen(loonsoort, 0, 0, 4) += grondslagen(loonsoort, perTeller, 0, 4)
                Next
            Next
            Getal = grondslagen(21, 1, 1, 0)
            Oude = ""
            Getal = grondslagen(21, 0, 0, 0)
            Oude = ""
        Catch ex As Exception
            ErModule = "Grondslagen - frm_KeuzePeriode - GetGegevens"
            ErPres()
        End Try
    End Sub

    Private Sub VoorElkeSlip(empTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim periodeOK As Boolean
            Dim eindVanBlokIndex As Integer

            Dim boeknr As Integer = 0
            Dim leeg As Boolean = False
            ' Resetting vorigePeriode makes SlipFileTellingen treat each employee's first booking
            ' as a new period.
            vorigePeriode = 0
            BoeknEind = False
            LeesSlipFile(WgNr, EmpNr)    'Slipfile achter programma plaatsen.
            While Not BoeknEind
                ' Bookings are read by number, starting at 1.
                boeknr += 1
                LeesBoeking(boeknr)
                Dim loonsoort As Integer
                ' This flag is reset for each booking, so the WNSWHK* amount is added at most once
                ' per booking even if several of the ten slots carry that code.
                Dim telWnswe As Boolean = False
                ' A booking marked "LEEG" ends the loop for this employee.
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                    leeg = True
                Else
                    leeg = False
                    If periodeKeuze Then
                        periodeOK = PeriodeCheck()
                    Else
                        periodeOK = True
                    End If
                    If periodeOK Then

                        SlipFileTellingen()

                        'Pensioeninkoop
                        For pi As Integer = 1 To 10
                            ' For pi from 1 to 10, pension purchase is added when the characters
                            ' at positions pi-1 and pi+30 of SL(2, 4) are both non-zero. For pi =
                            ' 3 these are positions 2 and 33, and the search tag is "PI2=".
                            If SL(2, 4) IsNot Nothing Then
                                If SL(2, 4).Substring(pi - 1, 1) <> "0" And SL(2, 4).Substring(pi + 30, 1) <> "0" Then
                                    Dim lzsearch As String = "PI" & pi - 1 & "="
                                    Dim lzIndex As Integer = SL(16, 3).IndexOf(lzsearch)
                                    If lzIndex <> -1 Then
                                        ' The tag is four characters long, so lzIndex + 4 points
                                        ' at the ten-character amount, which is divided by 100.
                                        ' For example, "0000012345" gives 123.45 in loonsoort pi,
                                        ' column 0, at the booking's period.
                                        grondslagen(pi, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(16, 3).Substring(lzIndex + 4, 10)) / 100
                                    End If
                                End If
                                'SLI
                                If SL(2, 4).Substring(pi + 19, 1) <> "0" And SL(2, 4).Substring(pi + 50, 1) <> "0" Then
                                    Dim lzsearch As String = "SI" & pi - 1 & "="
                                    Dim lzIndex As Integer = SL(16, 4).IndexOf(lzsearch)
                                    If lzIndex <> -1 Then
                                        grondslagen(pi + 20, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(16, 4).Substring(lzIndex + 4, 10)) / 100
                                    End If
                                End If
                            End If
                        Next

                        ' isZvwv decides which of WNSZVW* and WNSZVWV* is counted for this
                        ' booking. The first is skipped and the second only counts when a row's
                        ' column 5 ends in "ZVWV*".
                        Dim isZvwv As Boolean = False
                        For i As Integer = 20 To SlLaatste
                            If Strings.Right(SL(i, 5), 5) = "ZVWV*" Then
                                isZvwv = True
                                Exit For
                            End If
                        Next

                        ' Belasting en premies
                        For jj As Integer = 1 To 10
                            ' Each of the ten slots reads its code from WG(322 + jj*30): jj = 1
                            ' reads WG(352) and jj = 10 reads WG(622). The matching amount goes to
                            ' loonsoort jj+10, which ranges from 11 to 20.
                            Select Case WG(322 + jj * 30)
                                Case "WNSWE*"  'Elk jaar in april verandert WNsWE: loonsom ezw.
                                    grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 1))
                                    If Val(SL(13, 1)) = 0 And Mid(SL(19, 2), 2, 1) = "0" And Mid(SL(19, 2), 4, 1) = "1" Then
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 1))
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 4) += Val(SL(13, 1))
                                    End If
                                Case "WNSZVW*"
                                    If isZvwv Then Continue For
                                    grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 3))
                                Case "WNSWAOBASIS*"
                                    grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 4))
                                    If Val(SL(13, 4)) = 0 And Mid(SL(19, 2), 2, 1) = "0" And Mid(SL(19, 2), 4, 1) = "1" Then
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 4))
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 4) += Val(SL(13, 4))
                                    End If
                                Case "WNSWHK*"
                                    If telWnswe Then Continue For
                                    telWnswe = True
                                    grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 5))
                                    If Val(SL(13, 5)) = 0 And Mid(SL(19, 2), 2, 1) = "0" And Mid(SL(19, 2), 4, 1) = "1" Then
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(13, 5))
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 4) += Val(SL(13, 5))
                                    End If

                                Case "WNSZVWV*"   ' Dan komen pas de belastingen
                                    If isZvwv Then
                                        grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(14, 4))
                                        ' The shared zvwvIndex and SpawwIndex record which
                                        ' loonsoort slot received these amounts.
                                        zvwvIndex = jj + 10
                                    End If
                                Case "SPAWW"
                                    ' This adds column 11 of every booking row whose column 15 is
                                    ' exactly "SPAWW".
                                    For i As Integer = 20 To SlLaatste
                                        If SL(i, 15) = "SPAWW" Then
                                            grondslagen(jj + 10, empTeller, ConvertToInt32(Val(SL(1, 2))), 0) += Val(SL(i, 11))
                                            SpawwIndex = jj + 10
                                        End If
                                    Next
                                Case Else
                            End Select
                        Next

                        'LoonSoorten.
                        Fase = 26
                        Dim grwaarde As Integer = 0
                        ' A positive SL(18, 10) takes priority; otherwise SL(18, 8) is used. The
                        ' result is stored as a whole number per employee and period.
                        If Val(SL(18, 10)) > 0 Then
                            Getal = Val(SL(18, 10))
                        Else
                            Getal = Val(SL(18, 8))
                        End If
                        grwaarde = ConvertToInt32(Getal)
                        Fase = 261
                        If Val(SL(18, 10)) <> 0 Then
                            ' Vols only goes up to period 99, so a period index outside 0 to 99
                            ' throws here, and the Catch ends this employee's processing.
                            Vols(empTeller, ConvertToInt32(SL(1, 2))) = grwaarde
                        Else
                            Vols(empTeller, ConvertToInt32(SL(1, 2))) = grwaarde
                        End If

                        Fase = 262
                        'Overige loonsoorten optellen.
                        Dim perTeller As Integer = ConvertToInt32(Val(SL(1, 2)))
                        For boSr As Integer = 20 To SlLaatste
                            If SL(boSr, 1).Length = 3 And SL(boSr - 1, 1).Length = 3 Then
                                If ConvertToInt32(SL(boSr, 1).Substring(2)) < ConvertToInt32(SL(boSr - 1, 1).Substring(2)) Then
                                End If
                            End If
                            'Test of er vaste premies zitten.
                            If Val(SL(boSr, 1)) >= 200 And Val(SL(boSr, 1)) < 300 Then 'LS200 - 299
                                Fase = 38
                                ' Codes 200 to 299 map to loonsoort code minus 200; for example,
                                ' 215 maps to 15. Column 1 gets SL column 2, and column 2 gets SL
                                ' column 3 with its sign reversed.
                                loonsoort = ConvertToInt32(SL(boSr, 1)) - 200
                                If loonsoort = 20 Then Fase = 39
                                grondslagen(loonsoort, empTeller, perTeller, 1) += Val(SL(boSr, 2))
                                grondslagen(loonsoort, empTeller, perTeller, 2) += Val(SL(boSr, 3)) * -1
                            End If
                            If Val(SL(boSr, 1)) >= 300 And Val(SL(boSr, 1)) < 400 Then 'Vaste aftrekLS 300 - 399
                                Fase = 40
                                loonsoort = ConvertToInt32(SL(boSr, 1)) - 300
                                grondslagen(loonsoort, empTeller, perTeller, 1) += Val(SL(boSr, 2))
                                grondslagen(loonsoort, empTeller, perTeller, 2) += Val(SL(boSr, 3)) * -1
                            End If

                            ' For codes 700 to 799, loonsoort is code minus 700. Column 4 takes SL
                            ' column 2 and column 3 takes SL column 3, both unnegated.
                            If Val(SL(boSr, 1)) >= 700 And Val(SL(boSr, 1)) < 800 Then
                                loonsoort = ConvertToInt32(SL(boSr, 1)) - 700
                                grondslagen(loonsoort, empTeller, perTeller, 4) += Val(SL(boSr, 2))
                                grondslagen(loonsoort, empTeller, perTeller, 3) += Val(SL(boSr, 3))

                                'Spaww excl fictief
                                If SL(boSr, 5).IndexOf("AWf") > 0 Then
                                    eindVanBlokIndex = 38
                                    If SL(boSr, 12).IndexOf("Flex") > 0 Then eindVanBlokIndex = 39
                                    If SL(boSr, 12).IndexOf("Herzien") > 0 Then eindVanBlokIndex = 40
                                    grondslagen(eindVanBlokIndex, empTeller, perTeller, 4) += Val(SL(boSr, 2))
                                    grondslagen(eindVanBlokIndex, empTeller, perTeller, 3) += Val(SL(boSr, 3))
                                End If

                                'inhoudingen
                                If SL(boSr, 5).IndexOf("WNSWAOBASIS") > 0 Then
                                    'Het kan zijn WNSWAOBASIS
                                    Dim uwas As Double = Val("0" & SL(boSr, 14))
                                    grondslagen(loonsoort, empTeller, perTeller, 3) += uwas
                                End If

                            End If
                            ' Codes 800 to 899 are handled the same way as the 700 block, with
                            ' loonsoort equal to code minus 800.
                            If Val(SL(boSr, 1)) >= 800 And Val(SL(boSr, 1)) < 900 Then
                                loonsoort = ConvertToInt32(SL(boSr, 1)) - 800
                                Fase = 40
                                grondslagen(loonsoort, empTeller, perTeller, 4) += Val(SL(boSr, 2))
                                grondslagen(loonsoort, empTeller, perTeller, 3) += Val(SL(boSr, 3))

                                'Spaww excl fictief
                                If SL(boSr, 5).IndexOf("AWf") > 0 Then
                                    eindVanBlokIndex = 38
                                    If SL(boSr, 12).IndexOf("Flex") > 0 Then eindVanBlokIndex = 39
                                    If SL(boSr, 12).IndexOf("Herzien") > 0 Then eindVanBlokIndex = 40
                                    grondslagen(eindVanBlokIndex, empTeller, perTeller, 4) += Val(SL(boSr, 2))
                                    grondslagen(eindVanBlokIndex, empTeller, perTeller, 3) += Val(SL(boSr, 3))
                                End If

                                'inhoudingen
                                If SL(boSr, 5).IndexOf("WNSWAOBASIS") > 0 Then
                                    'Het kan zijn WNSWAOBASIS
                                    Dim uwas As Double = Val("0" & SL(boSr, 14))
                                    grondslagen(loonsoort, empTeller, perTeller, 3) += uwas
                                End If
                            End If
                        Next
                    End If
                End If
            End While
            ' Period slot 100 sums columns 1 and 4 over periods 1 to 99 for loonsoorten 1 to 40,
            ' but only when the last booking read was not "LEEG". GetGegevens later adds these
            ' into the extra employee slot. Here perTeller walks loonsoorten and LsTel walks
            ' periods.
            If Not leeg Then
                For perTeller As Integer = 1 To 40
                    For LsTel As Integer = 1 To 99
                        grondslagen(perTeller, empTeller, 100, 1) += grondslagen(perTeller, empTeller, LsTel, 1)
                        grondslagen(perTeller, empTeller, 100, 4) += grondslagen(perTeller, empTeller, LsTel, 4)
                    Next
                Next
            End If

        Catch ex As Exception
            ErModule = "GrondSlagen - frm_KeuzePeriode - VoorElkeSlip"
            ErPres()
        End Try
    End Sub

    Private Sub SlipFileTellingen()
        Try
            Fase = 0
            ErBnaam = ""

            ' periodeTeller goes up each time the period differs from the previous booking's
            ' period. For example, bookings in periods 1, 1 and 2 add 2.
            If Val(SL(1, 2)) <> vorigePeriode Then
                periodeTeller += 1
                vorigePeriode = ConvertToInt32(Val(SL(1, 2)))
                ' laagstePeriode only moves down and hoogstePeriode only moves up. When a new
                ' highest period is found, its date is kept if SL(1, 3) parses as a date.
                If Val(SL(1, 2)) < laagstePeriode Then laagstePeriode = ConvertToInt32(Val(SL(1, 2)))
                If Val(SL(1, 2)) > hoogstePeriode Then
                    hoogstePeriode = ConvertToInt32(Val(SL(1, 2)))
                    If IsDatum(SL(1, 3)) Then
                        ConvertToDate(SL(1, 3), hoogstePeriodeDatum)
                    End If
                End If
            End If

            'vakantiegeld
            Fase = 5
            ' Takes the first lskey whose LK(4, lskey) has "J" at position 16. vakantieGeldGedaan
            ' is then set when any booking row, searched from row 1, has code lskey + 100; for
            ' lskey 5 that is code 105.
            For lskey As Integer = 1 To 99
                If LK(4, lskey) IsNot Nothing Then
                    If LK(4, lskey).Substring(16, 1) = "J" Then
                        For boSr As Integer = 1 To SlLaatste
                            If Val(SL(boSr, 1)) - 100 = lskey Then
                                vakantieGeldGedaan = True
                                Exit For
                            End If
                        Next
                        ' The search stops after the first lskey with "J", whether or not a
                        ' matching row was found.
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            ErModule = "GrondSlagen - frm_KeuzePeriode - SlipFileTellingen"
            ErPres()
        End Try
    End Sub

    Private Function PeriodeCheck() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If keuzePeriode Then
                ' Both ends are inclusive. With periodeVan 3 and periodeTM 6, a booking in period
                ' 6 passes and one in period 7 does not.
                If Val(SL(1, 2)) >= periodeVan And Val(SL(1, 2)) <= periodeTM Then
                    Return True
                End If
            Else
                Dim slipDatum As Date
                ' A booking whose SL(1, 3) does not parse as a date is left out. Otherwise it
                ' passes when its date lies inclusively between tijdvakVan and tijdvakTM.
                If ConvertToDate(SL(1, 3), slipDatum) Then
                    If tijdvakVan <= slipDatum And tijdvakTM >= slipDatum Then
                        Return True
                    End If
                Else
                    Return False
                End If
            End If
            Return False
        Catch ex As Exception
            ErModule = "GrondSlagen - frm_KeuzePeriode - PeriodeCheck"
            ErPres()
            Return False
        End Try
    End Function

End Class
