' Drives a form where the user picks one of thirty layout codes (101 to 130) and edits its
' settings. The chosen code is kept as a 1-based number, either on gebruiker or on instellingen
' depending on instellingen.multiUser. Loading selects the stored code and then runs LayoutToSV
' and SVToScherm. Switching codes and closing both need VerplichteVeldenCheck to pass first, and
' they call SchermToSV and LayoutToLO before anything else. The flags fromLoad and cancelEvent
' stop the list's change handler from acting on selections the code makes itself.
Imports SelnoDor

Partial Public Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ' Every handler sets Fase and clears ErBnaam before it works; on an exception it sets
            ' ErModule and calls ErPres instead of letting the error escape.
            Fase = 869 : ErBnaam = ""
            ' When the check fails, nothing is saved and the form stays open.
            If VerplichteVeldenCheck() = False Then
                Exit Sub
            End If
            SchermToSV()
            LayoutToLO()
            SchrijfLayoutSlips()
            ' This is set before Close, so the closing handler already sees it.
            quitingApplication = True
            Me.Close()

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub frm_LayoutOptions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 870 : ErBnaam = ""
            ' This runs on every close, whether it starts from cmd_Einde or any other path.
            layOutFromLayoutOptions = False
            SchrijfOpenModuleFix(False, "Layout")
            ModuleUitLijst("Layout")
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-frm_LayoutOptions_FormClosing"
            ErPres()
        End Try
    End Sub
    Private Sub frm_LayoutOptions_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 871 : ErBnaam = ""
            ' Enter is turned into Tab, so it moves focus to the next control.
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/salarisspecificatie-in-eigen-huisstijl-inclusief-logo")
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-frm_LayoutOptions_FormClosing"
            ErPres()
        End Try
    End Sub
    Private Sub frm_LayoutOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 872 : ErBnaam = ""
            Text = "Layout salarisspecificatie instellen " + ditJaar.ToString
            LayoutStart()
            TempSetColors()
            FillListBox()
            SetToolTips()
            ' This makes lst_LayoutCodes_SelectedIndexChanged return at once for the selections
            ' below, so nothing is validated or saved during load.
            fromLoad = True
            If instellingen.multiUser = "199959" Then
                ' For an Integer, Nothing is 0, so a code of 0 counts as unset and falls back to
                ' layout 1. Example: layOutCode 5 selects index 4, which shows 105.
                If gebruiker.layOutCode <> Nothing Then
                    lst_LayoutCodes.SelectedIndex = gebruiker.layOutCode - 1
                Else
                    lst_LayoutCodes.SelectedIndex = 0 'Default Layout 1
                    gebruiker.layOutCode = 1
                End If
            Else
                If instellingen.layOutCode <> Nothing Then
                    lst_LayoutCodes.SelectedIndex = instellingen.layOutCode - 1
                Else
                    lst_LayoutCodes.SelectedIndex = 0 'Default Layout 1
                    instellingen.layOutCode = 1
                End If
            End If
            fromLoad = False
            LayoutToSV()
            SVToScherm()
            ' The checkbox handlers run only after SVToScherm, so each one acts on the loaded
            ' values.
            chk_LogoAfdrukken_CheckedChanged(Me, e)
            chk_KaderPrinten_CheckedChanged(Me, e)
            chk_WerkgeverKader_CheckedChanged(Me, e)
            chk_WerknemerKader_CheckedChanged(Me, e)
            chk_KopregelKader_CheckedChanged(Me, e)
            chk_BasisKader_CheckedChanged(Me, e)
            chk_CumKopregelKader_CheckedChanged(Me, e)
            chk_CumGegevensKader_CheckedChanged(Me, e)
            chk_SnipVakKopregelKader_CheckedChanged(Me, e)
            chk_SnipVakGegevensKader_CheckedChanged(Me, e)
            chk_LicentieHouderPrint_CheckedChanged(Me, e)
            SetLicentieVoorbeeld()
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-frm_LayoutOptions_Load"
            ErPres()
        End Try
    End Sub

    Private Sub FillListBox()
        Try
            Fase = 873 : ErBnaam = ""
            ' Index i minus 101 holds code i, which matches the code = SelectedIndex + 1 mapping
            ' used elsewhere.
            For i = 101 To 130
                lst_LayoutCodes.Items.Add(i)
            Next
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-FillListBox"
            ErPres()
        End Try
    End Sub

    Private Sub SaveLayout()
        Try
            Fase = 874 : ErBnaam = ""
            SchrijfLayoutSlips()
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SaveLayout"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LayoutCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LayoutCodes.SelectedIndexChanged
        Try
            Fase = 875 : ErBnaam = ""
            If fromLoad = True Then Exit Sub
            ' Setting SelectedIndex back after a failed check raises this event again, and this
            ' line swallows that one call.
            If cancelEvent = True Then cancelEvent = False : Exit Sub
            If VerplichteVeldenCheck() = False Then
                ' The selection goes back to the stored code, so the list never drifts from the
                ' settings while required fields are missing.
                cancelEvent = True
                If instellingen.multiUser = "199959" Then
                    lst_LayoutCodes.SelectedIndex = gebruiker.layOutCode - 1
                Else
                    lst_LayoutCodes.SelectedIndex = instellingen.layOutCode - 1
                End If
                Exit Sub
            End If
            SchermToSV()
            LayoutToLO()       'oude instellingen bewaren
            ' The code is updated only after the old layout's values have been taken from the
            ' screen and passed through LayoutToLO. LayoutToSV then works with the new code.
            If instellingen.multiUser = "199959" Then
                gebruiker.layOutCode = lst_LayoutCodes.SelectedIndex + 1
            Else
                instellingen.layOutCode = lst_LayoutCodes.SelectedIndex + 1
            End If
            LayoutToSV()
            SVToScherm()
            Oude = SV(95)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-lst_LayoutCodes_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub


End Class
