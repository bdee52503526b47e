' Holds the event handlers for the Cumulatieven, BrutoNetto and Reserveringen sections of the
' layout-options form. Each font or colour button opens one of two shared pickers,
' fnt_KiesLettertype or clr_KiesKleur, seeds it from the value the screen shows now, and writes
' the result back to the form's controls only when the user confirms with OK. The Boolean
' parameters pick the target controls: kopRegel chooses the Kopregel controls or the Gegevens
' controls, and backGround chooses the back colour or the frame line colour. The two copy buttons
' call SchermToSV, copy a block of 16 SV entries, then call SVToScherm. Every routine first resets
' Fase and ErBnaam, and it catches every exception by setting ErModule to its label and calling
' ErPres.
Imports System.Drawing.Text
Imports SelnoDor.GeneralFunctions
Imports System.Drawing
Partial Public Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

    #Region "Cumulatieven"
    ''' <summary>
    ''' Turns the text and checkbox state of one row (Kopregel when kopRegel is True, otherwise
    ''' Gegevens) into a Font. It opens fnt_KiesLettertype on that font and, on OK, spreads the
    ''' chosen font back over the same four controls. On Cancel the controls are left as they were.
    ''' </summary>
    Private Sub SetFontCumulatieven(kopRegel As Boolean)
        Dim sFont As System.Drawing.Font = Nothing
        Try
            ' Fase and ErBnaam are shared members, and every routine in this file resets them
            ' before doing any work.
            Fase = 0
            ErBnaam = ""
            Dim fs As FontStyle
            If kopRegel Then
                'kopRegel    
                If chk_CumKopregelFontBold.Checked And chk_CumKopregelFontItalic.Checked Then
                    ' The two checkboxes map to a style as follows: both ticked gives Italic Or
                    ' Bold (flags combined), Bold alone gives Bold, Italic alone gives Italic, and
                    ' neither gives Regular.
                    fs = FontStyle.Italic Or FontStyle.Bold
                ElseIf chk_CumKopregelFontBold.Checked And Not chk_CumKopregelFontItalic.Checked Then
                    fs = FontStyle.Bold
                ElseIf chk_CumKopregelFontItalic.Checked Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                ' A Font is built only when both the name and the size box hold text. If either
                ' box is empty, sFont stays Nothing and Nothing is handed to the dialog. If the
                ' size text cannot be converted by CSng (for example "abc"), an exception is
                ' thrown, the Catch runs, and the dialog is never shown.
                If txt_CumKopregelFontName.Text.Length <> 0 And txt_CumKopregelFontSize.Text.Length <> 0 Then
                    ' The size text is converted with CSng. A size of 10.5 written back by the
                    ' dialog is therefore handed back as 10.5 the next time the dialog is
                    ' seeded.
                    sFont = New System.Drawing.Font(txt_CumKopregelFontName.Text, CSng(txt_CumKopregelFontSize.Text), fs)
                End If
                ' The dialog must be seeded here because the same fnt_KiesLettertype instance also
                ' serves the Gegevens branch, so it would otherwise still carry the last font
                ' chosen for another row.
                fnt_KiesLettertype.Font = sFont
                If fnt_KiesLettertype.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_CumKopregelFontName.Text = .Name
                        ' Only name, size, bold and italic are written back. Underline or
                        ' strikeout picked in the dialog are not kept in any field.
                        txt_CumKopregelFontSize.Text = .Size.ToString
                        chk_CumKopregelFontBold.Checked = .Bold
                        chk_CumKopregelFontItalic.Checked = .Italic
                    End With
                End If
            Else
                'gegevens
                If chk_CumGegevensFontBold.Checked And chk_CumGegevensFontItalic.Checked Then
                    ' The style mapping and the build rules are the same as in the Kopregel
                    ' branch, but this branch reads and writes the Gegevens controls.
                    fs = FontStyle.Italic Or FontStyle.Bold
                ElseIf chk_CumGegevensFontBold.Checked And Not chk_CumGegevensFontItalic.Checked Then
                    fs = FontStyle.Bold
                ElseIf chk_CumGegevensFontItalic.Checked Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                If txt_CumGegevensFontName.Text.Length <> 0 And txt_CumGegevensFontSize.Text.Length <> 0 Then
                    sFont = New System.Drawing.Font(txt_CumGegevensFontName.Text, CSng(txt_CumGegevensFontSize.Text), fs)
                End If
                fnt_KiesLettertype.Font = sFont
                If fnt_KiesLettertype.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_CumGegevensFontName.Text = .Name
                        txt_CumGegevensFontSize.Text = .Size.ToString
                        chk_CumGegevensFontBold.Checked = .Bold
                        chk_CumGegevensFontItalic.Checked = .Italic
                    End With
                End If
            End If
           
        Catch

            ' The Catch keeps exceptions from leaving the routine and records this routine's label
            ' in ErModule before calling ErPres.
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontCumulatieven"
            ErPres()
        End Try
    End Sub

    
    Private Sub cmd_CumGegevensSetFont_Click(sender As Object, e As EventArgs) Handles cmd_CumGegevensSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' False selects the Gegevens font controls.
            SetFontCumulatieven(False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumGegevensSetFont_Click"
            ErPres()
        End Try
    End Sub

    Private Sub chk_CumKopregelKader_CheckedChanged(sender As Object, e As EventArgs) Handles chk_CumKopregelKader.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' The frame line-colour button can be used only while the frame box is ticked.
            ' Unticking the box disables the button but leaves its BackColor, and so the stored
            ' colour, unchanged.
            cmd_CumKopregelKaderLineColor.Enabled = chk_CumKopregelKader.Checked
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_CumKopregelKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_CumGegevensKader_CheckedChanged(sender As Object, e As EventArgs) Handles chk_CumGegevensKader.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' Same rule as the Kopregel frame box, applied to the Gegevens line-colour button.
            cmd_CumGegevensKaderLineColor.Enabled = chk_CumGegevensKader.Checked
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_CumGegevensKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumKopregelFontColor_Click(sender As Object, e As EventArgs) Handles cmd_CumKopregelFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' True selects the Kopregel font-colour button.
            SetFontColorCumulatieven(True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumKopregelFontColor_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The two flags pick one of four buttons: (True, True) gives the Kopregel back colour, (True,
    ''' False) the Kopregel frame line, (False, True) the Gegevens back colour and (False, False)
    ''' the Gegevens frame line. Each button's BackColor both seeds the dialog and holds the result.
    ''' </summary>
    Private Sub SetKaderColorCumulatieven(kopRegel As Boolean, backGround As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel Then
                'kopregel
                If backGround Then
                    'backcolor
                    clr_KiesKleur.Color = cmd_CumKopregelBackColor.BackColor
                    ' clr_KiesKleur is one dialog shared by every colour button on the form. Its
                    ' Color is therefore set from the target button before each ShowDialog;
                    ' otherwise the dialog would open on whatever colour was last chosen anywhere.
                    ' Cancel leaves the BackColor untouched.
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_CumKopregelBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    'kaderlinecolor
                    clr_KiesKleur.Color = cmd_CumKopregelKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_CumKopregelKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            Else
                ' Gegevens side: the same back-colour or frame-line choice, made on the Gegevens
                ' buttons.
                If backGround Then
                    'backcolor
                    clr_KiesKleur.Color = cmd_CumGegevensBackColor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_CumGegevensBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    'kaderlinecolor
                    clr_KiesKleur.Color = cmd_CumGegevensKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_CumGegevensKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If

            End If
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetKaderColorCumulatieven"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick a font colour for the Kopregel or Gegevens row. The colour is kept in the
    ''' BackColor of the matching font-colour button, and the dialog is seeded from that button and
    ''' written back only on OK.
    ''' </summary>
    Private Sub SetFontColorCumulatieven(kopRegel As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel Then
                clr_KiesKleur.Color = cmd_CumKopregelFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_CumKopregelFontColor.BackColor = clr_KiesKleur.Color
                End If
            Else
                clr_KiesKleur.Color = cmd_CumGegevensFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_CumGegevensFontColor.BackColor = clr_KiesKleur.Color
                End If
            End If
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontColorCumulatieven"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same seed, show and write-back-on-OK pattern as the other font-colour pickers, but
    ''' on the two SnipVak font-colour buttons.
    ''' </summary>
    Private Sub SetFontColorSnipVak(kopRegel As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel Then
                clr_KiesKleur.Color = cmd_SnipVakKopregelFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_SnipVakKopregelFontColor.BackColor = clr_KiesKleur.Color
                End If
            Else
                clr_KiesKleur.Color = cmd_SnipVakGegevensFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_SnipVakGegevensFontColor.BackColor = clr_KiesKleur.Color
                End If
            End If
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontColorCumulatieven"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumGegevensFontColor_Click(sender As Object, e As EventArgs) Handles cmd_CumGegevensFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' False selects the Gegevens font-colour button.
            SetFontColorCumulatieven(False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumGegevensFontColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumKopregelBackColor_Click(sender As Object, e As EventArgs) Handles cmd_CumKopregelBackColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' (True, True) selects the Kopregel back-colour button.
            SetKaderColorCumulatieven(True, True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumKopregelBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumKopregelKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_CumKopregelKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' (True, False) selects the Kopregel frame line-colour button.
            SetKaderColorCumulatieven(True, False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumKopregelKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumGegevensBackColor_Click(sender As Object, e As EventArgs) Handles cmd_CumGegevensBackColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' (False, True) selects the Gegevens back-colour button.
            SetKaderColorCumulatieven(False, True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumGegevensBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumGegevensKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_CumGegevensKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' (False, False) selects the Gegevens frame line-colour button.
            SetKaderColorCumulatieven(False, False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumGegevensKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    #End Region

    #Region "BrutoNetto"
    ''' <summary>
    ''' Copies a block of 16 SV entries onto the entries behind the BrutoNetto settings, then
    ''' refreshes the screen from SV.
    ''' </summary>
    Private Sub cmd_BrutoNettoKopieren_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoKopieren.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The copy works between this call and SVToScherm, so it sees what is on screen now
            ' rather than values from before the user's latest edits.
            SchermToSV()
            ' Each target index reads the entry 40 below it: i = 122 takes SV(82), i = 137 takes
            ' SV(97). Entries 82 through 97 are copied onto 122 through 137, and the source
            ' entries are not changed.
            For i = 122 To 137
                SV(i) = SV(i - 40)
            Next
            ' Without this call the copied values would stay in SV only and the controls would go
            ' on showing the old settings.
            SVToScherm()
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoKopieren_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoKopregelSetFont_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoKopregelSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' True selects the Kopregel row for the BrutoNetto font choice.
            SetFontBrutoNetto(True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoKopregelSetFont_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoGegevensSetFont_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoGegevensSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' False selects the Gegevens row for the BrutoNetto font choice.
            SetFontBrutoNetto(False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoGegevensSetFont_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a font colour for the BrutoNetto Kopregel or Gegevens row. It follows the
    ''' same seed-from-button and write-back-on-OK pattern as the Cumulatieven font colours.
    ''' </summary>
    Private Sub SetFontColorBrutoNetto(kopRegel As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel Then
                clr_KiesKleur.Color = cmd_BrutoNettoKopregelFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_BrutoNettoKopregelFontColor.BackColor = clr_KiesKleur.Color
                End If
            Else
                clr_KiesKleur.Color = cmd_BrutoNettoGegevensFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_BrutoNettoGegevensFontColor.BackColor = clr_KiesKleur.Color
                End If
            End If
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontColorBrutoNetto"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoKopregelFontColor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoKopregelFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' True selects the BrutoNetto Kopregel font-colour button.
            SetFontColorBrutoNetto(True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoKopregelFontColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoGegevensFontColor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoGegevensFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' False selects the BrutoNetto Gegevens font-colour button.
            SetFontColorBrutoNetto(False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoGegevensFontColor_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same four-way choice as SetKaderColorCumulatieven: kopRegel picks Kopregel or
    ''' Gegevens, and backGround picks back colour or frame line. It works on the BrutoNetto
    ''' buttons.
    ''' </summary>
    Private Sub SetKaderColorBrutoNetto(kopRegel As Boolean, backGround As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel Then
                'kopregel
                If backGround Then
                    'backcolor
                    clr_KiesKleur.Color = cmd_BrutoNettoKopregelBackcolor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_BrutoNettoKopregelBackcolor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    'kaderlinecolor
                    clr_KiesKleur.Color = cmd_BrutoNettoKopregelKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_BrutoNettoKopregelKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            Else
                If backGround Then
                    'backcolor
                    clr_KiesKleur.Color = cmd_BrutoNettoGegevensBackColor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_BrutoNettoGegevensBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    'kaderlinecolor
                    clr_KiesKleur.Color = cmd_BrutoNettoGegevensKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        cmd_BrutoNettoGegevensKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            End If
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetKaderColorBrutoNetto"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoKopregelBackcolor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoKopregelBackcolor.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' (True, True) selects the BrutoNetto Kopregel back-colour button.
            SetKaderColorBrutoNetto(True, True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoKopregelBackcolor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoKopregelKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoKopregelKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' (True, False) selects the BrutoNetto Kopregel frame line-colour button.
            SetKaderColorBrutoNetto(True, False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoKopregelKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoGegevensBackColor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoGegevensBackColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' (False, True) selects the BrutoNetto Gegevens back-colour button.
            SetKaderColorBrutoNetto(False, True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoGegevensBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BrutoNettoGegevensKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoGegevensKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' (False, False) selects the BrutoNetto Gegevens frame line-colour button.
            SetKaderColorBrutoNetto(False, False)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoGegevensKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This picker sets clr_KiesKleur.Color first, so the dialog opens on the button's colour.
    ''' </summary>
    Private Sub cmd_BrutoNettoGegevensRightColumnColor_Click(sender As Object, e As EventArgs) Handles cmd_BrutoNettoGegevensRightColumnColor.Click
        Try
            Fase = 0
            ErBnaam = ""

            clr_KiesKleur.Color = cmd_BrutoNettoGegevensRightColumnColor.BackColor
            ' Only OK replaces the BackColor. Cancel keeps the colour the button already had.
            If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                cmd_BrutoNettoGegevensRightColumnColor.BackColor = clr_KiesKleur.Color
            End If

        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BrutoNettoGegevensKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    #End Region

    #Region "Reserveringen"
    ''' <summary>
    ''' Works like the BrutoNetto copy but with an offset of 70. For example, i = 152 takes SV(82)
    ''' and i = 167 takes SV(97). Both copy buttons therefore read the same 16 source entries, 82
    ''' through 97.
    ''' </summary>
    Private Sub cmd_ReserveringKopieer_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringKopieer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' SchermToSV runs first so the copy sees the current screen values, and SVToScherm
            ' runs last so the copied entries appear in the controls.
            SchermToSV()
            For i = 152 To 167
                SV(i) = SV(i - 70)
            Next
            SVToScherm()
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringKopieer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_ReserveringKopregelSetFont_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringKopregelSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' True selects the Kopregel row for the Reserveringen font choice.
            SetFontReserveringen(True)
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringKopregelSetFont_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a font colour for the Reserveringen Kopregel or Gegevens row. The dialog
    ''' is seeded from the matching button's BackColor, and the button takes the new colour only on
    ''' OK.
    ''' </summary>
    Private Sub SetFontColorReservering(kopRegel As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel Then
                clr_KiesKleur.Color = cmd_ReserveringKopregelFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_ReserveringKopregelFontColor.BackColor = clr_KiesKleur.Color
                End If
            Else
                clr_KiesKleur.Color = cmd_ReserveringGegevensFontColor.BackColor
                If clr_KiesKleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cmd_ReserveringGegevensFontColor.BackColor = clr_KiesKleur.Color
                End If
            End If
        Catch

            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontColorCumulatieven"
            ErPres()
        End Try
    End Sub
#End Region
End Class
