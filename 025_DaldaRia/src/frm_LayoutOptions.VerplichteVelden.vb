' Validates the layout-options form and keeps its controls in step with checkboxes and dialogs.
' VerplichteVeldenCheck walks the tabs in a fixed order and stops at the first missing value. It
' then switches tbc_LayoutGegevens to the tab holding that field and focuses the control the user
' must change. Checkbox handlers enable or disable the inputs that depend on them. The font and
' colour buttons share one font dialog (fnt_KiesLettertype) and one colour dialog (clr_KiesKleur):
' each dialog is seeded with the current value, and the result is written back only on OK. Chosen
' colours are kept as the BackColor of their buttons. The licence-holder preview is rebuilt by
' SetLicentieVoorbeeld whenever its font, style or colour changes. The handlers reset Fase and
' ErBnaam on entry; on an exception they set ErModule to a method tag and call ErPres.
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_LayoutOptions
    Inherits Form


#Region "Functions"

#Region "checks"

    ''' <summary>
    ''' Returns True only when all required fields are filled. Each failed check shows a message,
    ''' selects the tab that holds the field, focuses it and returns at once, so only the first
    ''' problem is reported per call. The logo and frame fields are checked only while their print
    ''' checkboxes are ticked, and the licence font only while the licence holder is printed. The
    ''' other font names are always required. Any exception is reported through ErPres and returns
    ''' False, so a caller acting on the result never proceeds after an error.
    ''' </summary>
    Private Function VerplichteVeldenCheck() As Boolean
        Try
            Fase = 0 : ErBnaam = ""

            ' Only the two logo distances and the file name are required; lgs_LogoBreed is enabled
            ' together with them but never checked here. These fields are compared with "" without
            ' Trim, so a value of spaces passes.
            If chk_LogoAfdrukken.Checked = True Then
                If lgs_LogoLeft.Text = "" Then
                    MessageBox.Show("Veld 'Afstand linkerkant in mm' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    lgs_LogoLeft.Focus()
                    Return False
                End If
                If lgs_LogoTop.Text = "" Then
                    MessageBox.Show("Veld 'Afstand bovenkant in mm' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    lgs_LogoTop.Focus()
                    Return False
                End If

                If txt_LogoBestandsNaam.Text = "" Then
                    MessageBox.Show("Veld 'bestandsnaam' bij logo is verplicht. Of zet de vink uit.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    txt_LogoBestandsNaam.Focus()
                    Return False
                End If

            End If

            ' All four frame margins are required while the frame is printed. Because the order is
            ' left, right, top, bottom, the leftmost empty margin in that order is the one that
            ' gets focus when several are empty.
            If chk_KaderPrinten.Checked = True Then
                If lgs_KaderLeft.Text = "" Then
                    MessageBox.Show("Veld 'Afstand linkerkant in mm' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    lgs_KaderLeft.Focus()
                    Return False
                End If

                If lgs_KaderRight.Text = "" Then
                    MessageBox.Show("Veld 'Afstand rechterkant in mm' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    lgs_KaderRight.Focus()
                    Return False
                End If

                If lgs_KaderTop.Text = "" Then
                    MessageBox.Show("Veld 'Afstand bovenkant in mm' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    lgs_KaderTop.Focus()
                    Return False
                End If

                If lgs_KaderBottom.Text = "" Then
                    MessageBox.Show("Veld 'Afstand onderkant in mm' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_LayoutGegevens.SelectedTab = tbp_Algemeen
                    lgs_KaderBottom.Focus()
                    Return False
                End If


            End If

            'LICENTEHOUDER NAAM
            If chk_LicentieHouderPrint.Checked = True And txt_LicFontName.Text.Trim.Length = 0 Then
                ' Reached only when the licence holder is printed and its font name is empty after
                ' Trim. Focus goes to cmd_Aanpassen rather than to the name box, because that
                ' button's dialog is where the name is filled in.
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_Namen
                cmd_Aanpassen.Focus()
                Return False
            End If

            'WERKGEVER
            If txt_WerkgeverFontName.Text.Trim.Length = 0 Then
                ' Font names are trimmed before the length test, so a name of only spaces counts
                ' as missing. The employer and employee fonts are required whatever the checkboxes
                ' say, and focus goes to the button that opens the font dialog for them.
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_WerkgeverWerknemer
                cmd_WerkgeverFont.Focus()
                Return False
            End If

            'WERKNEMER
            If txt_WerknemerFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_WerkgeverWerknemer
                cmd_WerknemerFont.Focus()
                Return False
            End If

            'BASISGEGEVENS

            If txt_KopRegelFontName.Text.Trim.Length = 0 Then
                ' Each section tab (basic data, cumulatives, gross/net, reservations, holiday)
                ' needs both a header-row font and a data font. The header font is checked first,
                ' so it is reported first when both are empty.
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_BasisGegevens
                cmd_KopRegelSetFont.Focus()
                Return False
            End If

            If txt_BasisFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_BasisGegevens
                cmd_BasisSetFont.Focus()
                Return False
            End If

            'CUMULATIEVE GEGEVENS
            If txt_CumKopregelFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_Cumulatieven
                cmd_CumKopregelSetFont.Focus()
                Return False
            End If

            If txt_CumGegevensFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_Cumulatieven
                cmd_CumGegevensSetFont.Focus()
                Return False
            End If

            'BRUTONETTO
            If txt_BrutoNettoKopregelFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_BrutoNetto
                cmd_BrutoNettoKopregelSetFont.Focus()
                Return False
            End If

            If txt_BrutoNettoGegevensFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_BrutoNetto
                cmd_BrutoNettoGegevensSetFont.Focus()
                Return False
            End If


            'RESERVERINGEN
            If txt_ReserveringKopregelFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_Reserveringen
                cmd_ReserveringKopregelSetFont.Focus()
                Return False
            End If

            If txt_ReserveringGegevensFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_Reserveringen
                cmd_ReserveringGegevensSetFont.Focus()
                Return False
            End If

            'SNIPPERVAKANTIE
            If txt_SnipVakKopregelFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_SnipperVakantie
                cmd_SnipVakKopregelSetFont.Focus()
                Return False
            End If

            If txt_SnipVakGegevensFontName.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Lettertype' is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_LayoutGegevens.SelectedTab = tbp_SnipperVakantie
                cmd_SnipVakGegevensSetFont.Focus()
                Return False
            End If


            ' Reached only after every check above has passed.
            Return True

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-VerplichteVeldenCheck" : ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Turns the four frame margins and the frame line colour button on or off with the checkbox.
    ''' The same checkbox decides in VerplichteVeldenCheck whether the margins are required, so
    ''' disabled margins are never demanded.
    ''' </summary>
    Private Sub chk_KaderPrinten_CheckedChanged(sender As Object, e As EventArgs) Handles chk_KaderPrinten.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            lgs_KaderLeft.Enabled = chk_KaderPrinten.Checked
            lgs_KaderRight.Enabled = chk_KaderPrinten.Checked
            lgs_KaderTop.Enabled = chk_KaderPrinten.Checked
            lgs_KaderBottom.Enabled = chk_KaderPrinten.Checked

            cmd_KaderLijnKleur.Enabled = chk_KaderPrinten.Checked

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_KaderPrinten_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub cmd_KaderLijnKleur_Click(sender As Object, e As EventArgs) Handles cmd_KaderLijnKleur.Click
        Try
            Fase = 0 : ErBnaam = ""

            ' The colour dialog is shared, so it is seeded with the current frame colour before it
            ' opens.
            With clr_KiesKleur
                .Color = cmd_KaderLijnKleur.BackColor
                ' The colour is copied back only on OK, so Cancel keeps the earlier frame colour.
                ' The button's BackColor is where the chosen line colour is kept.
                If .ShowDialog() = DialogResult.OK Then
                    cmd_KaderLijnKleur.BackColor = .Color
                End If

            End With

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_KaderLijnKleur_Click" : ErPres()
        End Try
    End Sub

    Private Sub TempSetColors()
        Try

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetColors" : ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Ties the logo position, width and file-name inputs to the checkbox; only the positions and
    ''' file name are later required by VerplichteVeldenCheck.
    ''' </summary>
    Private Sub chk_LogoAfdrukken_CheckedChanged(sender As Object, e As EventArgs) Handles chk_LogoAfdrukken.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            lgs_LogoLeft.Enabled = chk_LogoAfdrukken.Checked
            lgs_LogoTop.Enabled = chk_LogoAfdrukken.Checked
            lgs_LogoBreed.Enabled = chk_LogoAfdrukken.Checked

            txt_LogoBestandsNaam.Enabled = chk_LogoAfdrukken.Checked

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_LogoAfdrukken_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared font dialog on the current licence-holder font and, on OK, copies its name,
    ''' size, bold and italic back into the form's fields before refreshing the preview.
    ''' </summary>
    Private Sub cmd_Aanpassen_Click(sender As Object, e As EventArgs) Handles cmd_Aanpassen.Click

        Try
            Fase = 0 : ErBnaam = """"

            Dim fs As FontStyle

            ' Folds the two style checkboxes into one FontStyle. For example, bold and italic both
            ' ticked give Bold Or Italic, and neither ticked gives Regular.
            If chk_LicFontBold.Checked = True And chk_LicFontItalic.Checked = True Then
                fs = FontStyle.Bold Or FontStyle.Italic
            ElseIf chk_LicFontBold.Checked = True And chk_LicFontItalic.Checked = False Then
                fs = FontStyle.Bold
            ElseIf chk_LicFontBold.Checked = False And chk_LicFontItalic.Checked = True Then
                fs = FontStyle.Italic
            Else
                fs = FontStyle.Regular
            End If

            Dim tempFont As Font = Nothing
            ' A starting font is built only when both name and size are present and neither is the
            ' placeholder "XX", which is treated like an empty field. Otherwise the dialog
            ' receives Nothing and opens on its own default. A size that CSng cannot convert
            ' throws, and the dialog is then not shown.
            If txt_LicFontName.Text <> "XX" And txt_LicFontName.Text.Length <> 0 And txt_LicFontSize.Text <> "XX" And txt_LicFontSize.Text.Length <> 0 Then
                tempFont = New Font(txt_LicFontName.Text, CSng(txt_LicFontSize.Text), fs)
            End If

            fnt_KiesLettertype.Font = tempFont
            ' On Cancel nothing is copied back, so the form fields and the preview stay as they
            ' were.
            If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                With fnt_KiesLettertype.Font
                    txt_LicFontName.Text = .Name
                    txt_LicFontSize.Text = .Size.ToString
                    chk_LicFontBold.Checked = .Bold
                    chk_LicFontItalic.Checked = .Italic
                End With
                ' Called after the fields are updated because SetLicentieVoorbeeld reads them.
                ' Setting the checkboxes above also fires their CheckedChanged handlers, which
                ' rebuild the preview as well. This final call makes sure a name or size change is
                ' shown even when neither style changed.
                SetLicentieVoorbeeld()
            End If

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_Aanpassen_Click" : ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' The chosen colour is kept as the button's BackColor, which SetLicentieVoorbeeld uses as the
    ''' preview's ForeColor.
    ''' </summary>
    Private Sub cmd_LicFontColor_Click(sender As Object, e As EventArgs) Handles cmd_LicFontColor.Click
        Try
            Fase = 0 : ErBnaam = ""

            With clr_KiesKleur
                .Color = cmd_LicFontColor.BackColor
                If .ShowDialog() = DialogResult.OK Then
                    ' White is refused with a message. Exit Sub leaves the earlier colour and the
                    ' preview untouched, so the licence name cannot be set to white through this
                    ' button.
                    If .Color = Color.White Then
                        MessageBox.Show("De licentienaam kan niet in het wit afgedrukt worden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    Else
                        cmd_LicFontColor.BackColor = .Color

                        SetLicentieVoorbeeld()

                    End If
                End If
            End With


        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_LicFontColor_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the preview font from the licence fields. When the name or size field is empty or
    ''' "XX", the value comes from SV(2) or SV(3) instead. If reading SV fails, the inner catch
    ''' leaves the initial value in place. With a size still at 0, the Font constructor throws an
    ''' ArgumentException, and the outer catch reports it while the preview keeps its old font.
    ''' </summary>
    Private Sub SetLicentieVoorbeeld()
        Try
            Fase = 0 : ErBnaam = ""

            Dim tempFontName As String = ""
            Dim tempFontSize As Single = 0
            Dim tempBold As FontStyle
            Dim tempItalic As FontStyle

            ' Fase is raised to 3, 6, 9, 12 and 15 before each step, so its value when the catch
            ' runs shows how far the method got.
            Fase = 3
            'FONT NAME
            If txt_LicFontName.Text = "XX" Or txt_LicFontName.Text = "" Then
                Try
                    tempFontName = SV(2)
                Catch
                    'Er zijn nog geen logiSal_settings.xml ingevuld.
                End Try
            Else
                tempFontName = txt_LicFontName.Text
            End If

            Fase = 6
            'FONT SIZE
            If txt_LicFontSize.Text = "XX" Or txt_LicFontSize.Text = "" Then
                Try
                    tempFontSize = Convert.ToSingle(SV(3))
                Catch
                    'Er zijn nog geen logiSal_settings.xml ingevuld.
                End Try
            Else
                ' Convert.ToSingle uses the current culture, so the decimal separator must match
                ' it. Text that is not a number throws and ends in the outer catch.
                tempFontSize = Convert.ToSingle(txt_LicFontSize.Text)
            End If

            'FONT STYLE BOLD

            Fase = 9
            ' tempBold and tempItalic start at 0, which is FontStyle.Regular. OR-ing them
            ' therefore gives the right style in every case: bold only is Bold Or Regular, which
            ' equals Bold.
            If chk_LicFontBold.Checked = True Then
                tempBold = FontStyle.Bold
            End If

            'FONT STYLE ITALIC

            Fase = 12
            If chk_LicFontItalic.Checked = True Then
                tempItalic = FontStyle.Italic
            End If

            Fase = 15

            With txt_LicentieVoorbeeld

                .Font = New Font(tempFontName, tempFontSize, tempBold Or tempItalic)
                ' The preview text colour comes from the licence colour button, so a colour change
                ' shows only after this method runs.
                .ForeColor = cmd_LicFontColor.BackColor

            End With


        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetLicentieVoorbeeld" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the preview as soon as bold is toggled, including when cmd_Aanpassen_Click sets the
    ''' checkbox from the dialog.
    ''' </summary>
    Private Sub chk_LicFontBold_CheckedChanged(sender As Object, e As EventArgs) Handles chk_LicFontBold.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            SetLicentieVoorbeeld()

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_LicFontBold_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the preview as soon as italic is toggled, including when cmd_Aanpassen_Click sets
    ''' the checkbox from the dialog.
    ''' </summary>
    Private Sub chk_LicFontItalic_CheckedChanged(sender As Object, e As EventArgs) Handles chk_LicFontItalic.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            SetLicentieVoorbeeld()

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_LicFontItalic_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the licence-holder position, font, colour and preview together. Ticking
    ''' fills the preview with instellingen.naamKantoor so the sample shows real text, and unticking
    ''' clears it. VerplichteVeldenCheck asks for the licence font only while this box is ticked.
    ''' </summary>
    Private Sub chk_LicentieHouderPrint_CheckedChanged(sender As Object, e As EventArgs) Handles chk_LicentieHouderPrint.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            If chk_LicentieHouderPrint.Checked = True Then
                lgs_PositieLicentieHouder.Enabled = True
                cmd_Aanpassen.Enabled = True
                txt_LicentieVoorbeeld.Enabled = True
                txt_LicentieVoorbeeld.Text = instellingen.naamKantoor
                cmd_LicFontColor.Enabled = True
            Else
                lgs_PositieLicentieHouder.Enabled = False
                cmd_Aanpassen.Enabled = False
                txt_LicentieVoorbeeld.Enabled = False
                txt_LicentieVoorbeeld.Text = ""
                cmd_LicFontColor.Enabled = False
            End If


        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_LicentieHouderPrint_CheckedChanged" : ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Passing True makes SetFontGegevens work on the employer font fields.
    ''' </summary>
    Private Sub cmd_WerkgeverFont_Click(sender As Object, e As EventArgs) Handles cmd_WerkgeverFont.Click
        Try
            Fase = 0 : ErBnaam = ""

            SetFontGegevens(True)

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerkgeverFont_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same seed, show and write-back pattern as cmd_Aanpassen_Click, for the employer
    ''' fields when werkGever is True and the employee fields otherwise. There is no "XX"
    ''' placeholder test and no preview refresh here. tempfont stays Nothing unless both name and
    ''' size are filled.
    ''' </summary>
    Private Sub SetFontGegevens(ByVal werkGever As Boolean)

        Dim tempfont As Font = Nothing
        Try
            Fase = 0 : ErBnaam = ""

            Dim fs As FontStyle

            If werkGever = True Then
                'WERKGEVER

                If chk_WerkgeverFontBold.Checked = True And chk_WerkgeverFontItalic.Checked = True Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_WerkgeverFontBold.Checked = True And chk_WerkgeverFontItalic.Checked = False Then
                    fs = FontStyle.Bold
                ElseIf chk_WerkgeverFontBold.Checked = False And chk_WerkgeverFontItalic.Checked = True Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If

                ' When name or size is empty the dialog is seeded with Nothing and opens on its
                ' default font. A size that CSng cannot convert throws and reaches the catch
                ' before the dialog is shown.
                If txt_WerkgeverFontName.Text.Length <> 0 And txt_WerkgeverFontSize.Text.Length <> 0 Then
                    tempfont = New Font(txt_WerkgeverFontName.Text, CSng(txt_WerkgeverFontSize.Text), fs)
                Else
                    'Geen lettertype is aangemaakt LogiSal heeft dit dan zelf aangemaakt. Deze kan dus niet aangepast zijn.
                End If

                fnt_KiesLettertype.Font = tempfont

                ' Only OK copies the name, size and style back; Cancel leaves the employer fields
                ' as they were.
                If fnt_KiesLettertype.ShowDialog() = DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_WerkgeverFontName.Text = .Name
                        txt_WerkgeverFontSize.Text = .Size.ToString
                        chk_WerkgeverFontBold.Checked = .Bold
                        chk_WerkgeverFontItalic.Checked = .Italic
                    End With
                End If

            Else
                'WERKNEMER

                If chk_WerknemerFontBold.Checked = True And chk_WerknemerFontItalic.Checked = True Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_WerknemerFontBold.Checked = True And chk_WerknemerFontItalic.Checked = False Then
                    fs = FontStyle.Bold
                ElseIf chk_WerknemerFontBold.Checked = False And chk_WerknemerFontItalic.Checked = True Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If

                ' Mirrors the employer branch for the employee fields, with the same empty-field
                ' and conversion behaviour.
                If txt_WerknemerFontName.Text.Length <> 0 And txt_WerknemerFontSize.Text.Length <> 0 Then
                    tempfont = New Font(txt_WerknemerFontName.Text, CSng(txt_WerknemerFontSize.Text), fs)
                End If

                fnt_KiesLettertype.Font = tempfont

                ' Only OK copies the employee font back into the form.
                If fnt_KiesLettertype.ShowDialog = DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_WerknemerFontName.Text = .Name
                        txt_WerknemerFontSize.Text = .Size.ToString
                        chk_WerknemerFontBold.Checked = .Bold
                        chk_WerknemerFontItalic.Checked = .Italic
                    End With
                End If

            End If

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontGegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Passing True makes SetFontColor work on the employer colour button.
    ''' </summary>
    Private Sub cmd_WerkgeverFontColor_Click(sender As Object, e As EventArgs) Handles cmd_WerkgeverFontColor.Click
        Try
            Fase = 0 : ErBnaam = ""

            SetFontColor(True)

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_WerkgeverFontColor_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Seeds the shared colour dialog with the employer or employee button colour, chosen by
    ''' werkGever, and stores the result back in that button's BackColor on OK. Unlike the licence
    ''' colour, white is accepted here.
    ''' </summary>
    Private Sub SetFontColor(ByVal werkGever As Boolean)
        Try
            Fase = 0 : ErBnaam = ""

            If werkGever = True Then
                clr_KiesKleur.Color = cmd_WerkgeverFontColor.BackColor
                If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                    cmd_WerkgeverFontColor.BackColor = clr_KiesKleur.Color
                End If
            Else
                clr_KiesKleur.Color = cmd_WerknemerFontColor.BackColor
                If clr_KiesKleur.ShowDialog = DialogResult.OK Then
                    cmd_WerknemerFontColor.BackColor = clr_KiesKleur.Color
                End If
            End If

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontColor" : ErPres()
        End Try
    End Sub

#End Region

#End Region

End Class
