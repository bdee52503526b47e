' Lets the user pick the kind of report for an employee and passes the choice back through the
' shared GeneralFunctions.VPCodeAard. OK maps the checked option to a code from 1 to 8 and closes
' the form. If no option is checked, it shows a message and the form stays open. Enter moves focus
' like Tab, and F1 or F2 opens help. Errors in each handler are reported through
' GeneralFunctions.ErModule and ErPres.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports SelnoDor


' Naam:     frm_VPAard
' Type:     Form
' Project:  EmplMut
'
'
' Versies:
'  2.50.00    10 Apr  2008   Payroll opdracht "Algoritmen aanpassing 3e kwartaal 2008" toegevoegd.
'  2.50.01    19 Mei  2008   Bug 294 opgelost. Verd.ber: Message aangepast.
'                            Bug 301 opgelost. Opties Overlijden toegevoegd op scherm en algoritme aangepast.
'                                              Txt - Algoritme aangepast
'  2.82.00.00 13 Nov  2014   B-00100 Eind van de 16 cijferige numerieke-code bestand/client is ingevoerd.
'  2.900.00   16 Jan  2016   TFS 346 Help toegevoegd


Public Class frm_VPAard

    Private Sub cmd_Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click
        Try
            ' als waarden ok dan variable vullen.
            If rdb_IndienstTreding.Checked = True Then
                ' The options are tested in this order, and the first checked one sets the code.
                GeneralFunctions.VPCodeAard = 1
            ElseIf rdb_Wijziging.Checked = True Then
                GeneralFunctions.VPCodeAard = 2
            ElseIf rdb_UitDienstTreding.Checked = True Then
                GeneralFunctions.VPCodeAard = 3
            ElseIf rdb_Overlijden.Checked = True Then
                GeneralFunctions.VPCodeAard = 4
            ElseIf rdb_AbcKaart.Checked = True Then
                GeneralFunctions.VPCodeAard = 5
            ElseIf rdb_Avu.Checked = True Then
                GeneralFunctions.VPCodeAard = 6
            ElseIf rdb_InenUitDienstTreding.Checked = True Then
                GeneralFunctions.VPCodeAard = 7
            ElseIf rdb_InDienstTredingOverlijden.Checked = True Then
                GeneralFunctions.VPCodeAard = 8
            Else
                ' With no option checked, VPCodeAard keeps whatever value it already had, and Exit
                ' Sub skips Close.
                MessageBox.Show("Selecteer 1 van de meldingen", "LogoSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.Close()
        Catch ex As Exception
            ' ErModule is set before ErPres so that the report names this handler.
            GeneralFunctions.ErModule = "Empl-frm_VPAard-cmd_ok_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_VPAard_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fase and ErBnaam are reset on every key press, before the key is examined.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                Windows.Forms.SendKeys.Send("{TAB}")
                ' Without SuppressKeyPress, the Enter would still reach the focused control after
                ' the Tab is sent.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then

                'Help
                Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/werknemer-algemeen-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Empl - frm_VPAard - frm_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_VPAard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' For EmpNr 123 the title becomes "Aard melding 123.". If this fails, the empty Catch
            ' leaves the default title.
            Me.Text = "Aard melding " & GeneralFunctions.EmpNr & "."
        Catch ex As Exception
        End Try
    End Sub

End Class
