' Lets the user link the current wage code to one of the employer's deductions, or to none. Load
' fills the list with a "no link" entry followed by thirty WG entries. A click on an entry writes
' a three-digit link code into LK7 at the slot for currentLoonCode, marks the data as changed and
' closes the form. Every handler first resets Fase and ErBnaam, and on an exception names itself
' in ErModule before calling ErPres.
Imports SelnoDor

Public Class frm_Koppeling

    Private Sub frm_Koppeling_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control as Tab would; the form sees these keys
                ' first because Load sets KeyPreview.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/looncodes")
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-frm_Koppeling_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub frm_Koppeling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' throughCode is True only while the list is being filled in code.
            throughCode = True
            Text = "LogiSal Koppeling."
            KeyPreview = True
            lbl_FormTitle.Text = "Handmatig berekende premies kunnen ook gekoppeld worden aan cumulatieven." & vbNewLine _
                   & "u dient hiervoor 1 van de inhoudingen aan te wijzen waaraan deze inhouding" & vbNewLine _
                   & "gekoppeld wordt. Houdt u er rekening mee dat als de betreffende inhouding" & vbNewLine _
                   & "bij de werkgever aan staat (toegepast wordt) en tot een inhouding bij de" & vbNewLine _
                   & "werknemer leidt, er dus twee inhoudingen berekend worden en ook doorgeteld" & vbNewLine _
                   & "in de cumulatieven."
            lbl_Uitleg.Text = "Weet u overigens zeker dat" & vbNewLine _
                    & "u de premies niet automatisch" & vbNewLine _
                    & "kunt laten berekenen? Kijk" & vbNewLine _
                    & "in het werkgeversbestand naar" & vbNewLine _
                    & "de tab inhoudingen en lees" & vbNewLine _
                    & "de handleiding er op na." & vbNewLine _
                    & "In veel gevallen kunt u de" & vbNewLine _
                    & "premies laten berekenen."
            lst_Koppelingen.Items.Add("Geen koppeling")
            ' X runs 50, 80, ..., 920, which gives thirty entries at list positions 1 to 30;
            ' position 0 is the no-link entry.
            For X As Integer = 50 To 920 Step 30
                lst_Koppelingen.Items.Add(WG(X))
            Next
            throughCode = False
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-frm_Koppeling_Load" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub lst_Koppelingen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Koppelingen.Click
        Try
            Fase = 0 : ErBnaam = ""
            If lst_Koppelingen.SelectedItems.Count = 0 Then Exit Sub
            If lst_Koppelingen.SelectedIndex = 0 Then
                ' The slot is currentLoonCode minus 100, so wage code 105 uses LK7(5); "000"
                ' removes the link.
                LK7(currentLoonCode - 100) = "000"
            Else
                ' Positions 11 to 20 hold WG(350) to WG(620); these are refused and the form stays
                ' open with nothing changed.
                If lst_Koppelingen.SelectedIndex >= 11 And lst_Koppelingen.SelectedIndex <= 20 Then
                    MessageBox.Show("U mag geen koppeling maken met een werknemersverzekering.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' The stored code is 900 plus the list position, so position 5 (WG(170)) gives
                    ' "905".
                    LK7(currentLoonCode - 100) = (900 + lst_Koppelingen.SelectedIndex).ToString
                End If
            End If
            ' Only an accepted choice reaches this line, so a refused entry leaves
            ' gegevensGewijzigd as it was.
            gegevensGewijzigd = True
            Me.Close()
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-lst_Koppelingen_Click" : ErPres()
        End Try
    End Sub

End Class
