' Handles the colour and font choices on the layout options form: frame colours for the Werkgever
' and Werknemer blocks, frame colours, font colours and fonts for header and body rows, the
' BrutoNetto fonts, the Boodschap font, and a block copy of SV entries in the Cumulatieven region.
' Click handlers pass fixed Boolean flags to shared routines that pick which controls to edit.
' Those routines seed the shared ColorDialog clr_KiesKleur or FontDialog fnt_KiesLettertype from
' the controls and write the result back only when the dialog returns OK. Colours are kept as
' button BackColor values; fonts are kept as a name text box, a size text box and bold/italic
' checkboxes. CheckedChanged handlers enable or disable frame controls to match their checkbox,
' and every routine resets Fase and ERBnaam on entry and, on an exception, sets ErModule to a
' label and calls ErPres.
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edits one of four frame colours, chosen by the two flags. werkGever True selects the
    ''' Werkgever buttons and False the Werknemer buttons; backGround True selects the fill button
    ''' and False the line button. For example (False, True) edits cmd_WerknemerkaderBackColor. In
    ''' the shown code the chosen colour is held only as that button's BackColor.
    ''' </summary>
    Private Sub SetKaderColor(ByVal werkGever As Boolean, ByVal backGround As Boolean)
        Try
            ' The click handlers that call this routine have already reset these two values, so
            ' they are reset a second time here.
            Fase = 0 : ERBnaam = ""
            If werkGever Then
                If backGround Then
                    ' Seeding the dialog with the button's current colour makes it open on the
                    ' value already chosen; each of the four branches repeats this seed-then-show
                    ' pattern.
                    clr_KiesKleur.Color = cmd_WerkgeverKaderBackColor.BackColor
                    ' Only OK writes back; on Cancel the button, and with it the stored colour,
                    ' stays as it was.
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_WerkgeverKaderBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_WerkgeverKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_WerkgeverKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            Else
                If backGround Then
                    clr_KiesKleur.Color = cmd_WerknemerkaderBackColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_WerknemerkaderBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_WerknemerKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_WerknemerKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            End If
        Catch ex As Exception
            ' Each Catch block in this class sets ErModule to a label for its routine and then
            ' calls ErPres; the caught exception is not passed on or rethrown.
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetKaderColor"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_WerkgeverBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_WerkgeverKaderBackColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' Each click handler only forwards a fixed flag pair to the shared routine, so the
            ' mapping from button to branch lives in these calls: here True, True reaches the
            ' Werkgever fill branch.
            SetKaderColor(True, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerkgeverBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_WerkgeverLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_WerkgeverKaderLineColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetKaderColor(True, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerkgeverLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_WerknemerFontColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_WerknemerFontColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetFontColor(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerknemerFontColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_WerknemerkaderBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_WerknemerkaderBackColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetKaderColor(False, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerknemerkaderBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_WerknemerKaderLineColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_WerknemerKaderLineColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetKaderColor(False, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-lgs_WerknemerKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub chk_WerkgeverKader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_WerkgeverKader.CheckedChanged
        Try
            Fase = 0 : ERBnaam = ""
            ' All six Werkgever frame controls follow the checkbox together. Unchecking disables
            ' the four position fields and both colour buttons, but this handler does not clear
            ' their values.
            lgs_WerkgeverKaderPosLeft.Enabled = chk_WerkgeverKader.Checked
            lgs_WerkgeverKaderPosTop.Enabled = chk_WerkgeverKader.Checked
            lgs_WerkgeverKaderPosRight.Enabled = chk_WerkgeverKader.Checked
            lgs_WerkgeverKaderPosBottom.Enabled = chk_WerkgeverKader.Checked
            cmd_WerkgeverKaderBackColor.Enabled = chk_WerkgeverKader.Checked
            cmd_WerkgeverKaderLineColor.Enabled = chk_WerkgeverKader.Checked
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_WerkgeverKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_WerknemerKader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_WerknemerKader.CheckedChanged
        Try
            Fase = 0 : ERBnaam = ""
            ' The same lockstep enabling applies here, to the six Werknemer frame controls.
            lgs_WerknemerKaderPosLeft.Enabled = chk_WerknemerKader.Checked
            lgs_WerknemerKaderPosTop.Enabled = chk_WerknemerKader.Checked
            lgs_WerknemerKaderPosRight.Enabled = chk_WerknemerKader.Checked
            lgs_WerknemerKaderPosBottom.Enabled = chk_WerknemerKader.Checked
            cmd_WerknemerkaderBackColor.Enabled = chk_WerknemerKader.Checked
            cmd_WerknemerKaderLineColor.Enabled = chk_WerknemerKader.Checked
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_WerknemerKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

#Region "Opmaak-basis gegeven Afdrukken "
    Private Sub cmd_KopRegelFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_KopRegelFontColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' True selects the header-row branch of SetColorBasisGegevensFont, which edits
            ' cmd_KopRegelFontColor.
            SetColorBasisGegevensFont(True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_KopRegelFontColor_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Frame colour for the header row (kopRegel True) or the body rows (False), fill or line by
    ''' backGround. As in SetKaderColor, the dialog is seeded with the button's colour.
    ''' </summary>
    Private Sub SetColorBasisKader(ByVal kopRegel As Boolean, ByVal backGround As Boolean)
        Try
            Fase = 0 : ERBnaam = ""
            If kopRegel Then
                If backGround Then
                    clr_KiesKleur.Color = cmd_KopRegelKaderBackColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_KopRegelKaderBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_KopRegelKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_KopRegelKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            Else
                If backGround Then
                    clr_KiesKleur.Color = cmd_BasisKaderBackColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_BasisKaderBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_BasisKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                        cmd_BasisKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_KopRegelFontColor_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_KopRegelBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_KopRegelKaderBackColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' True, True reaches the header-row fill button, cmd_KopRegelKaderBackColor.
            SetColorBasisKader(True, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_KopRegelBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_KopRegelKaderColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_KopRegelKaderLineColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetColorBasisKader(True, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_KopRegelKaderColor_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Font colour for the header row (kopRegel True) or body rows (False), stored in the button's
    ''' BackColor. The dialog is seeded with the button's colour here too.
    ''' </summary>
    Private Sub SetColorBasisGegevensFont(ByVal kopRegel As Boolean)
        Try
            Fase = 0 : ERBnaam = ""
            If kopRegel Then
                clr_KiesKleur.Color = cmd_KopRegelFontColor.BackColor
                If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                    cmd_KopRegelFontColor.BackColor = clr_KiesKleur.Color
                End If
            Else
                clr_KiesKleur.Color = cmd_BasisFontColor.BackColor
                If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                    cmd_BasisFontColor.BackColor = clr_KiesKleur.Color
                End If

            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetColorBasisGegevensFont"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_BasisFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_BasisFontColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' False selects the body-row branch, which edits cmd_BasisFontColor.
            SetColorBasisGegevensFont(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BasisFontColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BasisKaderBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_BasisKaderBackColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' False, True reaches the body-row fill button, cmd_BasisKaderBackColor.
            SetColorBasisKader(False, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BasisKaderBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BasisKaderLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_BasisKaderLineColor.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetColorBasisKader(False, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BasisKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_KopRegelSetFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_KopRegelSetFont.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' True routes to the header-row font controls; cmd_BasisSetFont_Click passes False for
            ' the body row.
            SetFontGegevensBasis(True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_KopRegelSetFont_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the shared font dialog for the header-row font (kopRegel True) or the body-row font
    ''' (False). It starts from the font described by that row's name and size text boxes and
    ''' bold/italic checkboxes, and on OK it writes the dialog's choice back into those same
    ''' controls. Those controls are the only storage here, so the font round-trips through text and
    ''' checkbox state.
    ''' </summary>
    Private Sub SetFontGegevensBasis(ByVal kopRegel As Boolean)
        Dim tmp_Font As Font = Nothing
        Dim fs As FontStyle
        Try
            Fase = 0 : ERBnaam = ""
            If kopRegel Then
                ' The two checkboxes map to the four FontStyle combinations. For example, Bold
                ' checked with Italic unchecked fails the first test and matches the second,
                ' giving FontStyle.Bold. Both checked gives the combined flag value Bold Or
                ' Italic.
                If chk_KopRegelFontBold.Checked And chk_KopRegelFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_KopRegelFontBold.Checked And chk_KopRegelFontItalic.Checked = False Then
                    fs = FontStyle.Bold
                ElseIf chk_KopRegelFontBold.Checked = False And chk_KopRegelFontItalic.Checked Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                ' A seed font is built only when both name and size text are non-empty; otherwise
                ' tmp_Font stays Nothing. Size text that CSng cannot convert, such as letters,
                ' raises an exception, as does a size of 0 or less, which the Font constructor
                ' rejects. Either case skips the dialog and goes to the Catch block.
                If txt_KopRegelFontName.Text.Length <> 0 And txt_KopRegelFontSize.Text.Length <> 0 Then
                    tmp_Font = New Font(txt_KopRegelFontName.Text, CSng(txt_KopRegelFontSize.Text), fs)
                End If
                ' The dialog is shared by all font routines, so it is reseeded on every call. When
                ' tmp_Font is Nothing, the dialog is handed Nothing rather than keeping the font
                ' from a previous use.
                fnt_KiesLettertype.Font = tmp_Font
                If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_KopRegelFontName.Text = .Name
                        ' The size is written back with ToString and read back by CSng on the next
                        ' call, both under the current culture. For example, a size of 10.5 is
                        ' stored as its text form and converts back to 10.5.
                        txt_KopRegelFontSize.Text = .Size.ToString
                        ' Only bold and italic are kept; underline or strikeout chosen in the
                        ' dialog is not written to any control here.
                        chk_KopRegelFontBold.Checked = .Bold
                        chk_KopRegelFontItalic.Checked = .Italic
                    End With

                End If
            Else
                ' The body-row branch applies the same style mapping and seeding, using the Basis
                ' controls as both input and output.
                If chk_BasisFontBold.Checked And chk_BasisFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_BasisFontBold.Checked And chk_BasisFontItalic.Checked = False Then
                    fs = FontStyle.Bold
                ElseIf chk_BasisFontBold.Checked = False And chk_BasisFontItalic.Checked Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                If txt_BasisFontName.Text.Length <> 0 And txt_BasisFontSize.Text.Length <> 0 Then
                    tmp_Font = New Font(txt_BasisFontName.Text, CSng(txt_BasisFontSize.Text), fs)
                End If
                fnt_KiesLettertype.Font = tmp_Font
                If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_BasisFontName.Text = .Name
                        txt_BasisFontSize.Text = .Size.ToString
                        chk_BasisFontBold.Checked = .Bold
                        chk_BasisFontItalic.Checked = .Italic
                    End With

                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontGegevens"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BasisSetFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_BasisSetFont.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetFontGegevensBasis(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BasisSetFont_Click"
            ErPres()
        End Try
    End Sub

    Private Sub chk_KopregelKader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_KopregelKader.CheckedChanged
        Try
            Fase = 0 : ERBnaam = ""
            ' Only the line-colour button follows this checkbox; the header fill button
            ' cmd_KopRegelKaderBackColor stays enabled either way.
            cmd_KopRegelKaderLineColor.Enabled = chk_KopregelKader.Checked
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_KopregelKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_BasisKader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_BasisKader.CheckedChanged
        Try
            Fase = 0 : ERBnaam = ""
            ' As for the header row, only the body-row line-colour button is tied to this
            ' checkbox.
            cmd_BasisKaderLineColor.Enabled = chk_BasisKader.Checked
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_BasisKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_BoodschapSetFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_BoodschapSetFont.Click
        Try
            Fase = 0 : ERBnaam = ""
            ' Unlike the other font routines, this handler does not seed the dialog from the
            ' Boodschap controls. The dialog therefore opens with whatever Font it last held, for
            ' instance the font just chosen for the body rows. The Boodschap controls are still
            ' overwritten on OK.
            If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                With fnt_KiesLettertype.Font
                    txt_BoodschapFontName.Text = .Name
                    txt_BoodschapFontSize.Text = .Size.ToString
                    chk_BoodschapFontBold.Checked = .Bold
                    chk_BoodschapFontItalic.Checked = .Italic
                End With
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_BoodschapSetFont_Click"
            ErPres()
        End Try
    End Sub

#End Region
    Private Sub cmd_WerknemerFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_WerknemerFont.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetFontGegevens(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerknemerFont_Click"
            ErPres()
        End Try
    End Sub

#Region "Layout-opties - Cumulatieven"
    Private Sub cmd_CumKopieren_Click(sender As Object, e As EventArgs) Handles cmd_CumKopieren.Click
        Try
            Fase = 0 : ERBnaam = ""
            SchermToSV()
            ' Copies a block of 16 entries: each SV(i) for i from 102 to 117 takes SV(i - 20). So
            ' entry 82 goes to 102, 83 to 103, and so on up to 97 to 117. The source range 82 to
            ' 97 ends below the first target 102, so no source entry is overwritten before it is
            ' read, and the loop direction does not affect the result.
            For i As Integer = 102 To 117
                SV(i) = SV((i - 20))
            Next
            SVToScherm()
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumKopieren_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_CumKopRegelSetFont_Click(sender As Object, e As EventArgs) Handles cmd_CumKopregelSetFont.Click
        Try
            Fase = 0 : ERBnaam = ""
            SetFontCumulatieven(True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_CumKopRegelSetFont_Click"
            ErPres()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Follows the same flow as SetFontGegevensBasis, applied to the BrutoNetto header-row controls
    ''' (kopRegel True) or the BrutoNettoGegevens controls (False). It seeds the shared dialog from
    ''' name, size and the bold/italic checkboxes, shows it, and writes name, size, bold and italic
    ''' back only on OK.
    ''' </summary>
    Private Sub SetFontBrutoNetto(ByVal kopRegel As Boolean)
        Dim tmp_Font As Font = Nothing
        Dim fs As FontStyle
        Try
            Fase = 0 : ERBnaam = ""
            If kopRegel Then
                ' The style mapping works as in the Basis routine; for example, only Italic
                ' checked reaches the third test and gives FontStyle.Italic.
                If chk_BrutoNettoKopregelFontBold.Checked And chk_BrutoNettoKopregelFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_BrutoNettoKopregelFontBold.Checked And chk_BrutoNettoKopregelFontItalic.Checked = False Then
                    fs = FontStyle.Bold
                ElseIf chk_BrutoNettoKopregelFontBold.Checked = False And chk_BrutoNettoKopregelFontItalic.Checked Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                ' With either text box empty, the dialog is seeded with Nothing. Unconvertible or
                ' non-positive size text raises an exception, which goes to the Catch block before
                ' the dialog is shown.
                If txt_BrutoNettoKopregelFontName.Text.Length <> 0 And txt_BrutoNettoKopregelFontSize.Text.Length <> 0 Then
                    tmp_Font = New Font(txt_BrutoNettoKopregelFontName.Text, CSng(txt_BrutoNettoKopregelFontSize.Text), fs)
                End If
                fnt_KiesLettertype.Font = tmp_Font
                ' On Cancel the four header-row controls keep their previous values, so the stored
                ' font for this row is unchanged.
                If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_BrutoNettoKopregelFontName.Text = .Name
                        txt_BrutoNettoKopregelFontSize.Text = .Size.ToString
                        chk_BrutoNettoKopregelFontBold.Checked = .Bold
                        chk_BrutoNettoKopregelFontItalic.Checked = .Italic
                    End With

                End If
            Else
                ' The data-row branch uses identical logic, with the BrutoNettoGegevens controls
                ' as both input and output.
                If chk_BrutoNettoGegevensFontBold.Checked And chk_BrutoNettoGegevensFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_BrutoNettoGegevensFontBold.Checked And chk_BrutoNettoGegevensFontItalic.Checked = False Then
                    fs = FontStyle.Bold
                ElseIf chk_BrutoNettoGegevensFontBold.Checked = False And chk_BrutoNettoGegevensFontItalic.Checked Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                If txt_BrutoNettoGegevensFontName.Text.Length <> 0 And txt_BrutoNettoGegevensFontSize.Text.Length <> 0 Then
                    tmp_Font = New Font(txt_BrutoNettoGegevensFontName.Text, CSng(txt_BrutoNettoGegevensFontSize.Text), fs)
                End If
                ' This reseeds the shared dialog, so a font left over from the header-row branch
                ' or another routine does not carry into the data row.
                fnt_KiesLettertype.Font = tmp_Font
                If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_BrutoNettoGegevensFontName.Text = .Name
                        txt_BrutoNettoGegevensFontSize.Text = .Size.ToString
                        chk_BrutoNettoGegevensFontBold.Checked = .Bold
                        chk_BrutoNettoGegevensFontItalic.Checked = .Italic
                    End With

                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontBrutoNetto"
            ErPres()
        End Try
    End Sub
End Class
