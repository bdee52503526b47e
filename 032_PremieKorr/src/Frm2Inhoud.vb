' Lets the user choose which deduction to correct for the selected employer administration: a
' listed deduction, a reservation, or one of three group options. On load it builds the employer
' data file path from Pad and wgnr and stops if that file is in use. Otherwise it reads the
' employer and reservation data, copies the reservation table into a flat array and fills the
' list. Every option button runs OptieKlik, which refills the list and sets InhKeuze. Next passes
' the choice to Frm3Procent through the shared InhKeuze, ChInhNr and GaatOmSector.
Imports SelnoDor

Public Class Frm2Inhoud
    Private Sub Frm2Inhoud_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Reset on every key press, so values left in these shared variables by earlier
            ' routines do not carry over.
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab, so it moves focus to the next control.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True  ' Verhindert "pling" van Windows
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' F1 and F2 open the same help page; cmd_Help reuses this by sending F2.
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/corrigeren-werkgeverspremies-logisal")
                e.SuppressKeyPress = True  ' Verhindert "pling" van Windows
            End If
        Catch ex As Exception : ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown" : ErPres() : End Try
    End Sub
    Private Sub Frm2Inhoud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim LayTekst As String
            Fase = 4
            ' For example, Pad "C:\Data\" and wgnr "12" give "C:\Data\12\12WG.dat".
            Bnaam = Pad & wgnr & "\" & wgnr & "WG.dat"
            Fase = 10
            ' When the file is in use, Oude is set to "eruit" and loading stops before the form is
            ' filled.
            If CheckBestandOpen() Then
                Resp = MsgBox("Bestand " & Bnaam & " is reeds in gebruik!" & Chr(13) & "Sluit eerst andere module af.", MsgBoxStyle.OkOnly, "Controle") : Oude = "eruit" : Exit Sub
            End If
            Fase = 20
            ' WeergaveFormulier
            Fase = 30
            Call LeesWgStam()
            ' Two Chr(13) carriage returns in a row leave a blank line under the administration
            ' name.
            LayTekst = "U heeft gekozen voor administratie " & WgNaam : LayTekst = LayTekst & Chr(13) : LayTekst = LayTekst & Chr(13)
            LayTekst = LayTekst & "Kies rechts in de lijst welke inhouding u wilt corrigeren. Of kies links voor een soort." : LayTekst = LayTekst & Chr(13)
            LayTekst = LayTekst & "Of selecteer linksonder voor reservering." : LayTekst = LayTekst & Chr(13)
            LayTekst = LayTekst & "U kunt per keer maximaal 1 inhouiding corrigeren." : LayTekst = LayTekst & Chr(13)
            lbl_FormTitle.Text = LayTekst
            ' array met de reserveringen vullen
            Fase = 32
            LeesReserveringen(wgnr)
            Fase = 34
            Dim reserv As Integer = 0
            ' Flattens ResStam(1..9, 1..30) row by row into Reser(1..270); for example
            ' ResStam(2,1) lands in Reser(31) and ResStam(9,30) in Reser(270).
            For i1 As Integer = 1 To 9
                For i2 As Integer = 1 To 30
                    reserv += 1
                    Reser(reserv) = ResStam(i1, i2)
                Next i2
            Next i1
            'vul de optieknoppen voor aof en whk
            Dim inhnaam As String = ""
            Fase = 40
            ' Checks slots 8 to 15, whose names sit at WG(52 + i1*30), from 292 up to 502. Each
            ' option is enabled only if its name is found; a later matching slot overwrites NrAof
            ' or NrWaoDiff.
            For i1 As Integer = 8 To 15
                inhnaam = WG((52) + i1 * 30)
                If inhnaam = "WNSWAOBASIS*" Then
                    NrAof = i1
                    OptKies1.Text = "Aof"
                    OptKies1.Enabled = True
                ElseIf inhnaam = "WNSWHK*" Then
                    NrWaoDiff = i1
                    OptKies2.Text = "WHK"
                    OptKies2.Enabled = True
                End If
            Next

            For i1 As Integer = 0 To 29
                ' Reads 30 names at WG(50), WG(80) up to WG(920); list position i1 later becomes
                ' ChInhNr i1 + 1.
                LstInhn.Items.Add(WG(20 + 30 + i1 * 30))
            Next
            ' If this changes the check state, CheckedChanged runs OptieKlik, which clears and
            ' refills the list before the first item is selected.
            OptKies3.Checked = True
            LstInhn.SelectedIndex = 0
            InhKeuze = 0
        Catch ex As Exception : ErModule = "PremieKorr(DN) - Frm2Inhoud - FormLoad" : ErPres() : End Try
    End Sub
    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Volgende.Click
        Try
            GaatOmSector = False
            ' A value of -1 means no option is checked and triggers the message below.
            InhKeuze = -1
            Fase = 4
            If OptKies0.Checked Then : InhKeuze = 0 : GaatOmSector = True
            ElseIf OptKies1.Checked Then : InhKeuze = 1
            ElseIf OptKies2.Checked Then : InhKeuze = 2
            ElseIf OptKies3.Checked Then : InhKeuze = 3
            ElseIf Optkies4.Checked Then : InhKeuze = 4
            End If
            ' One-based position in the list, or 0 when nothing is selected; for option 4 it is
            ' the reservation row 1 to 9.
            ChInhNr = LstInhn.SelectedIndex + 1
            Fase = 7 : If InhKeuze < 0 Then Resp = MsgBox("Maak een keuze uit 1 van de inhoudingen", MsgBoxStyle.OkOnly, "Corrigeren premies") : Exit Sub
            ' Hidden rather than closed, so the form and its selections remain available.
            Fase = 9 : Frm3Procent.Show() : Me.Hide()

        Catch ex As Exception : ErModule = "PremieKorr(DN) - Frm2Inhoud - CmdVolgendeKlik" : ErPres() : End Try
    End Sub
    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        SendKeys.Send("{F2}")
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both for the button being unchecked and for the one being checked, so
    ''' this runs twice per switch. The outcome depends only on the final state: the list is active
    ''' only for options 3 and 4, and option 4 shows ResStam column 2.
    ''' </summary>
    Sub OptieKlik()
        Try
            If OptKies3.Checked Or Optkies4.Checked Then : lblInhn.Enabled = True : LstInhn.Enabled = True
            Else : lblInhn.Enabled = False : LstInhn.Enabled = False
            End If
            LstInhn.Items.Clear()
            If Optkies4.Checked Then
                For i1 As Integer = 1 To 9
                    LstInhn.Items.Add(ResStam(i1, 2))
                Next
                LstInhn.SelectedIndex = 0

            Else
                For i1 As Integer = 0 To 29
                    LstInhn.Items.Add(WG((20 + 30) + i1 * 30))
                Next
            End If
            GaatOmSector = False
            If OptKies0.Checked Then : InhKeuze = 0 : GaatOmSector = True
            ElseIf OptKies1.Checked Then : InhKeuze = 1
            ElseIf OptKies2.Checked Then : InhKeuze = 2
            ElseIf OptKies3.Checked Then : InhKeuze = 3
            ElseIf Optkies4.Checked Then : InhKeuze = 4
            End If
        Catch ex As Exception : ErModule = "PremieKorr(DN) - Frm2Inhoud - Sub OptieKlik" : ErPres() : End Try
    End Sub
    Private Sub OptKies3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptKies3.CheckedChanged
        OptieKlik()
    End Sub
    Private Sub OptKies0_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptKies0.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub OptKies1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptKies1.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub OptKies2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptKies2.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub Optkies4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Optkies4.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub Cmd_Vorige_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cmd_Vorige.Click
        Try
            ' Going back closes this form, unlike Next, which only hides it.
            Frm1Wg.Show() : Me.Close()
        Catch ex As Exception : ErModule = "PremieKorr(DN) - Frm2Inhoud - Cmd_VorigeKlik" : ErPres() : End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub
End Class
