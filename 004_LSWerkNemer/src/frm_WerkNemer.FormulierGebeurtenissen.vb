' Handles the employee form's load, close and keyboard events, plus copying cumulative totals into
' the temporary employee array. On closing, unless the form is still loading or the record is
' already saved, fields go into the employee array, are validated, and only then are written with
' follow-up actions. Every handler resets Fase and ErBnaam first and reports exceptions through
' ErModule and ErPres.
Imports SelnoDor

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub frm_WerkNemer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            SchrijfOpenBestandenFix(False, False)
            ' While FormLoad is set, closing only resets the open-file state and saves nothing.
            If FormLoad Then
                Exit Sub
            End If
            If Not recordSaved Then
                EmployeeToArray()
                ' Checks read the array just filled by EmployeeToArray; on failure the close is
                ' cancelled and nothing is written.
                If Not EmployeeChecks() Then
                    e.Cancel = True
                    Exit Sub
                End If
                EmployeeToFile()
                SaveOmschrijvingToFile()
                VPMeldActions()
                ControleZvwAan()
                ' The employee number is stored as last opened only after a completed save.
                instellingen.werkNemerLaatstGeopend = EmpNr
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_WerkNemer - frm_WerkNemer_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkNemer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Masking with Keys.KeyCode drops modifier bits, and Modifiers must equal Alt alone,
            ' so Ctrl+Alt+Right does not scroll.
            If (e.KeyCode And Keys.KeyCode) = Keys.Right AndAlso e.Modifiers = Keys.Alt Then
                MedewerkerScrollActions(True)
            ElseIf (e.KeyCode And Keys.KeyCode) = Keys.Left AndAlso e.Modifiers = Keys.Alt Then
                MedewerkerScrollActions(False)
            End If

            If e.KeyCode = Keys.Enter Then
                ' Enter passes through in the notes box so it can start a new line; elsewhere it
                ' becomes Tab.
                If Me.ActiveControl.Name = "rtb_Notities" Then
                    Exit Sub
                End If
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/werknemer-algemeen-logisal")
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "Empl - frm_WerkNemer - frm_WerkNemer_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_WerkNemer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0

            ' For a new employee, the selection and number dialogs are closed before loading.
            If NweEmp Then
                frm_KiesWerknemer.Close()
                Frm_NweNr.Close()
            End If
            SetToolTips()
            LoadActions()
            txt_AchterNaam.Focus()

            BtnUpdateNorratec.Visible = IsWgNorratecActivated()

        Catch ex As Exception
            ErModule = "Empl - frm_WerkNemer - frm_WerkNemer_Load"
            ErPres()
        End Try
    End Sub

    Private Sub EmployeeTotalenToArray()
        Try
            ErBnaam = ""
            Fase = 0

            TydEmp(104) = CumEmp(104)
            TydEmp(107) = CumEmp(107)
            TydEmp(102) = CumEmp(102)
            TydEmp(110) = CumEmp(110)
            TydEmp(162) = CumEmp(162)
            TydEmp(161) = CumEmp(161)

            ' With i from 1 to 30 this copies indexes 131–160 and 181–210; the next loop copies
            ' 121–130 and 171–180.
            For i As Integer = 1 To 30
                TydEmp(130 + i) = CumEmp(130 + i)
                TydEmp(180 + i) = CumEmp(180 + i)
            Next
            For i As Integer = 1 To 10
                TydEmp(120 + i) = CumEmp(120 + i)
                TydEmp(170 + i) = CumEmp(170 + i)
            Next
        Catch ex As Exception
            ErModule = "Empl - frm_WerkNemer - EmployeeTotalenToArray"
            ErPres()
        End Try
    End Sub

End Class
