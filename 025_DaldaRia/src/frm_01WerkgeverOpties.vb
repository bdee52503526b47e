' Lets the user choose payslip or cost-price output for the current employer, either for one
' period (optionally limited to one department) or for all periods, and in employee-name or
' employee-number order. Both output buttons validate the choices and write them into shared
' PrintenSlipsGeneral flags. They then route to WgEenPeriode or WgAlles. Those methods loop over
' the employee index, collect slips into a list, open the matching print form and hide this form.
' The chosen sort order is stored as the 37th character of WG(40) and saved with SchrijfWgStam.
' Closing this form makes frm_01EmployeeKies visible again unless the application is quitting.
Imports System.Windows
Imports SelnoDor.GeneralFunctions
Imports System.Collections.Generic

Public Class frm_01WerkgeverOpties

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            ' Only this form is closed here; the FormClosed handler then shows frm_01EmployeeKies
            ' again.
            Fase = 0
            ErBnaam = ""
            Close()
        Catch ErEx As Exception
            ErModule = "PrintenSlips - frm_WerkgeverOpties - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' frm_01EmployeeKies is closed before this form, so the caller form is not shown again
            ' afterwards.
            CloseForm("frm_01EmployeeKies")
            Close()
        Catch ErEx As Exception
            ErModule = "PrintenSlips - frm_WerkgeverOpties - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkgeverOpties_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            If Not quitingApplication Then
                ' frm_01EmployeeKies is hidden, not closed, while this form is open, so it is
                ' shown again here rather than recreated.
                Application.OpenForms.Item("frm_01EmployeeKies").Visible = True
            End If
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkgeverOpties_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            Dim app = quitingApplication
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-frm_WerkgeverOpties_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkgeverOpties_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Sending Tab makes Enter move focus to the next control, so values can be entered
            ' field by field with the keyboard.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/printen-logisal")
            End If
        Catch ErEx As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_Werkgeveropties_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkgeverOpties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Text = "Specificaties van de werkgever " & ditJaar.ToString
            SetToolTips()
            lbl_Werkgever1.Text = PrintenSlipsGeneral.WgNaamEven
            ' The filters are shared with other forms, so they are cleared on load and only set
            ' from the checkboxes when an output button is clicked.
            PrintenSlipsGeneral.AlleenZonderEmail = False
            PrintenSlipsGeneral.AlleenZonderESS = False
            ' The stored sort order is the 37th character of WG(40): "0" means number order,
            ' anything else means name order. A shorter string leaves the radio buttons as
            ' designed. Setting Checked raises CheckedChanged, which runs DoeRadioVolgorde and
            ' writes the employer record back.
            If WG(40).Length >= 37 Then
                If ConvertToInt32(WG(40).Substring(36, 1)) = 0 Then
                    rdb_WerknemerNummer.Checked = True
                Else
                    rdb_WerknemerNaam.Checked = True
                End If
            End If
        Catch ErEx As Exception
            ErModule = "PrintenSlips - frm_WerkgeverOpties - frm_WerkgeverOpties_Load"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_EenPeriode_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_EenPeriode.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            If rdb_EenPeriode.Checked = True Then
                lgs_Periode.Focus()
            Else
                ' Clearing the period and department and resetting periodeKeuze to 0 keeps a
                ' previously typed period from carrying over into an all-periods run.
                lgs_Periode.Reset()
                lgs_Afdeling.Reset()
                PrintenSlipsGeneral.periodeKeuze = 0
            End If
            ' The period and department inputs are usable only while the single-period option is
            ' selected.
            lbl_Periode.Enabled = rdb_EenPeriode.Checked
            lgs_Periode.Enabled = rdb_EenPeriode.Checked
            lbl_Afdeling.Enabled = rdb_EenPeriode.Checked
            lgs_Afdeling.Enabled = rdb_EenPeriode.Checked
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-rdb_EenPeriode_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SalarisSpecificatie_Click(sender As Object, e As EventArgs) Handles cmd_SalarisSpecificatie.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' False makes WgEenPeriode and WgAlles open the payslip print form instead of the
            ' cost-price form.
            PrintenSlipsGeneral.onderdeelKostPrijs = False 'Is specificatie
            PrintenSlipsGeneral.AlleenZonderEmail = chk_GeenEmail.Checked
            PrintenSlipsGeneral.AlleenZonderESS = chk_ZonderEss.Checked
            ' DSteller is reset before the selection loop, because a value of 0 afterwards is
            ' taken to mean no slips were found.
            DSteller = 0
            PrintenSlipsGeneral.SourceFormName = "WerkGeverOpties"
            ' Period 0 counts as "not entered". The cursor must be restored here because this path
            ' returns before any method that resets it.
            If rdb_EenPeriode.Checked = True And lgs_Periode.GetalAsInteger = 0 Then
                MessageBox.Show("Geef een periodenummer.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_Periode.Focus()
                Me.Cursor = Cursors.Default
                Return
            End If
            If rdb_EenPeriode.Checked Then
                PrintenSlipsGeneral.periodeKeuze = lgs_Periode.GetalAsInteger
                ' A department value of 0 is passed on unchanged along with the period.
                PrintenSlipsGeneral.SpecsVanAfd = lgs_Afdeling.GetalAsInteger
                WgEenPeriode()
            Else
                WgAlles()
            End If
        Catch ErEx As Exception
            Me.Cursor = Cursors.Default
            ErModule = "PrintenSlips-frm_WerkgeverOpties-cmd_SalarisSpecificatie_Click"
            ErPres()
        End Try
    End Sub

    Private Sub WgEenPeriode()
        Dim kostPrijsSpecificatie As New List(Of objSalarisSpecificatie)
        'Specificaties van een periode van alle werknemers van deze werkgever
        Try
            Fase = 0
            ErBnaam = ""
            ' LeesEmpDex fills EmpDex, and EmpLaatste is used as the upper bound of the loop
            ' below.
            LeesEmpDex()
            ' Fase is raised to 4, 8, 11, 15, 19, 23 or 27 before each stage, so its value shows
            ' which stage was reached when an exception is caught.
            Fase = 4
            ' A setting of "1" sorts with False; any other value sorts with True.
            If instellingen.werkNemerVolgorde = "1" Then
                WerkNemerSorteer(False)
            Else
                WerkNemerSorteer(True)
            End If
            Oude = EmpDex(23)
            Oude = EmpDex(24)
            Fase = 8
            ' EmpDex is read from index 1 through EmpLaatste. The first four characters of each
            ' entry are the employee number, which KiesSlipPer picks up from the shared EmpNr.
            For WerkNemerTeller As Integer = 1 To EmpLaatste
                EmpNr = EmpDex(WerkNemerTeller).Substring(0, 4)
                KiesSlipPer()
            Next WerkNemerTeller
            Fase = 11
            If DSteller = 0 Then
                MessageBox.Show("Geen slips gevonden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Fase = 15
            ' The same list object is handed to PrintVeel and then to whichever print form is
            ' opened, so that form sees what PrintVeel produced.
            PrintVeel(kostPrijsSpecificatie)
            Fase = 19
            ' The flag set by the clicked button decides the target: cost-price output goes to
            ' frm_01PrintKostPrijs and payslips go to frm_01PrintSlipFile.
            If PrintenSlipsGeneral.onderdeelKostPrijs = True Then
                Fase = 23
                Dim Frm As New frm_01PrintKostPrijs With {
                    .SetkostPrijsSpecificatie = kostPrijsSpecificatie
                }
                Frm.Show()
            Else
                Fase = 27
                Dim Frm As New frm_01PrintSlipFile With {
                    .SetSalarisSpecificatie = kostPrijsSpecificatie
                }
                Frm.Show()
            End If
            ' This form is hidden rather than closed while the print form is shown, so its
            ' FormClosed handler does not run yet.
            Me.Visible = False
            Me.Cursor = Cursors.Default
        Catch ErEx As Exception
            Me.Cursor = Cursors.Default
            ErModule = "PrintenSlips - frm_WerkgeverOpties - WgEenPeriode"
            ErPres()
        End Try
    End Sub

    Private Sub WgAlles()
        Dim kostPrijsSpecificatie As New List(Of objSalarisSpecificatie)
        'Specificaties van alle periodes van alle werknemers van deze werkgever
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' Printing every period for every employee needs explicit confirmation; choosing No
            ' ends the method before any data is read.
            Dim Keuze As DialogResult = MessageBox.Show("U wilt alle slips van alle werknemers van de werkgever " & WgNr & " printen (eerst naar scherm)?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If Keuze = DialogResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            LeesEmpDex()
            If instellingen.werkNemerVolgorde = "1" Then
                WerkNemerSorteer(False)
            Else
                WerkNemerSorteer(True)
            End If
            For WerkNemerTeller As Integer = 1 To EmpLaatste
                EmpNr = EmpDex(WerkNemerTeller).Substring(0, 4)
                ' KiesSlip is used here instead of KiesSlipPer, so slips are not limited to the
                ' period in periodeKeuze.
                KiesSlip()
            Next WerkNemerTeller
            If DSteller = 0 Then
                MessageBox.Show("Geen slips gevonden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            PrintVeel(kostPrijsSpecificatie)
            If PrintenSlipsGeneral.onderdeelKostPrijs = True Then
                Dim Frm As New frm_01PrintKostPrijs With {
                    .SetkostPrijsSpecificatie = kostPrijsSpecificatie
                }
                Frm.Show()
            Else
                Dim Frm As New frm_01PrintSlipFile With {
                    .SetSalarisSpecificatie = kostPrijsSpecificatie
                }
                Frm.Show()
            End If
            Me.Visible = False
            Me.Cursor = Cursors.Default
        Catch ErEx As Exception
            Me.Cursor = Cursors.Default
            ErModule = "PrintenSlips-frm_WerkgeverOpties-WgAlles"
            ErPres()
        End Try
    End Sub

    Private Sub chk_GeenEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chk_GeenEmail.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            PrintenSlipsGeneral.AlleenZonderEmail = chk_GeenEmail.Checked
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-chk_GeenEmail_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_KostPrijs_Click(sender As Object, e As EventArgs) Handles cmd_KostPrijs.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The form is repainted before the work starts, so any message boxes appear over an
            ' up-to-date form.
            Me.Refresh()
            DSteller = 0
            PrintenSlipsGeneral.onderdeelKostPrijs = True
            PrintenSlipsGeneral.SourceFormName = "WerkGeverOpties"
            ' Both filters apply only to payslips, so they are switched off here with a notice.
            ' The checkboxes keep their state and are read again on the next payslip click.
            If PrintenSlipsGeneral.AlleenZonderEmail = True Then
                MessageBox.Show("De optie 'Alleen werknemers zonder emailadres' geldt alleen voor salarisspecificaties.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                PrintenSlipsGeneral.AlleenZonderEmail = False
            End If
            If PrintenSlipsGeneral.AlleenZonderESS = True Then
                MessageBox.Show("De optie 'Alleen werknemers zonder ESS' geldt alleen voor salarisspecificaties.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                PrintenSlipsGeneral.AlleenZonderESS = False
            End If
            ' Same period check as for payslips: single-period mode with period 0 stops before any
            ' data is read.
            If rdb_EenPeriode.Checked = True And lgs_Periode.GetalAsInteger = 0 Then
                MessageBox.Show("Geef een periodenummer.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_Periode.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If rdb_EenPeriode.Checked Then
                PrintenSlipsGeneral.periodeKeuze = lgs_Periode.GetalAsInteger
                PrintenSlipsGeneral.SpecsVanAfd = lgs_Afdeling.GetalAsInteger
                WgEenPeriode()
            Else
                WgAlles()
            End If
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-cmd_KostPrijs_Click"
            ErPres()
        End Try
    End Sub


    Private Sub SetToolTips()
        ' A new ToolTip is created on each call; both buttons get the same text.
        Dim ToolTip1 As New ToolTip
        Try
            Fase = 0
            ErBnaam = ""
            ToolTip1.SetToolTip(cmd_SalarisSpecificatie, "Direct printen of mailen.")
            ToolTip1.SetToolTip(cmd_KostPrijs, "Direct printen of mailen.")
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-SetToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_Alleperiodes_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Alleperiodes.CheckedChanged
    End Sub

    Private Sub chk_ZonderEss_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ZonderEss.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            PrintenSlipsGeneral.AlleenZonderESS = chk_ZonderEss.Checked
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-chk_GeenEss_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNaam_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerknemerNaam.CheckedChanged
        DoeRadioVolgorde()
    End Sub

    Private Sub rdb_WerknemerNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.CheckedChanged
        DoeRadioVolgorde()
    End Sub

    Private Sub DoeRadioVolgorde()
        Try

            ' The stored value follows rdb_WerknemerNaam alone, so the result is the same
            ' whichever of the two handlers fires it.
            PrintenSlipsGeneral.EmpsOpNaam = rdb_WerknemerNaam.Checked
            ' WG(40) is padded with "0" until the 37th character exists. For example, a
            ' 35-character value gets two zeros and is then overwritten at position 37.
            While WG(40).Length < 37 : WG(40) += "0" : End While
            If PrintenSlipsGeneral.EmpsOpNaam Then
                WG(40) = VervangDeelString(WG(40), 37, "1")
            Else
                WG(40) = VervangDeelString(WG(40), 37, "0")
            End If
            ' The employer record is saved at once, so the chosen order is kept for the next time
            ' this form loads.
            SchrijfWgStam()
        Catch ErEx As Exception
            ErModule = "PrintenSlips-frm_WerkgeverOpties-DoeRadioVolgorde"
            ErPres()
        End Try
    End Sub
End Class
