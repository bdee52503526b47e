' Font, color and border settings for two layout sections (the Reservering controls and the
' SnipVak controls) are edited here, each with a Kopregel row and a Gegevens row, plus a preview
' action. Each button handler passes flags to a shared helper for its section, which fills the
' shared fnt_KiesLettertype or clr_KiesKleur dialog from the current controls and writes the
' choice back only when the user confirms. The controls themselves hold the chosen values: font
' text boxes and checkboxes, and button BackColors for colors. Every routine resets the
' module-level Fase and ErBnaam first and, on an exception, sets ErModule to its own label and
' calls ErPres. The preview path pushes the screen values through SV and the layout writers, picks
' a slip if none is set, and opens the employee chooser.
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick the Reservering font for the Kopregel row (kopRegel True) or the Gegevens
    ''' row (False). The current name, size and bold/italic state are read from that row's controls
    ''' to preset the dialog, and the confirmed font is stored back in the same controls.
    ''' </summary>
    Private Sub SetFontReserveringen(ByVal kopRegel As Boolean)
        Dim f As Font = Nothing
        Dim fs As FontStyle

        ' Exceptions raised in here are handled by this routine's own Catch, so they never reach
        ' the Catch of the calling click handler.
        Try
            Fase = 0
            ErBnaam = ""

            If kopRegel = True Then
                ' Maps the two checkboxes to a FontStyle. Both checked gives Bold Or Italic, only
                ' bold gives Bold, only italic gives Italic, and neither gives Regular. The second
                ' test repeats "Not Italic", but that case is already excluded by the first
                ' branch.
                If chk_ReserveringKopregelFontBold.Checked And chk_ReserveringKopregelFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_ReserveringKopregelFontBold.Checked And Not chk_ReserveringKopregelFontItalic.Checked Then
                    fs = FontStyle.Bold
                ElseIf chk_ReserveringKopregelFontItalic.Checked = True Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                ' A Font is built only when both name and size text are non-empty; either one
                ' empty leaves f as Nothing. Because VB's And evaluates both sides, both lengths
                ' are always read. A size that CSng cannot convert, such as "abc", throws, so
                ' execution jumps to the Catch and the dialog is not shown.
                If txt_ReserveringKopregelFontName.Text.Length <> 0 And txt_ReserveringKopregelFontSize.Text.Length <> 0 Then
                    ' The size text written back below comes from Font.Size, which is a Single. It
                    ' is read back with CSng here when the dialog is reopened.
                    f = New Font(txt_ReserveringKopregelFontName.Text, CSng(txt_ReserveringKopregelFontSize.Text), fs)
                End If

                ' f is assigned even when it is Nothing, so the shared dialog does not keep a font
                ' preset left over from an earlier call for another row or section.
                fnt_KiesLettertype.Font = f
                ' On Cancel nothing is written back, and the row's controls keep their previous
                ' values.
                If fnt_KiesLettertype.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_ReserveringKopregelFontName.Text = .Name
                        txt_ReserveringKopregelFontSize.Text = .Size.ToString
                        ' Only Name, Size, Bold and Italic are stored. Any underline or strikeout
                        ' chosen in the dialog is not kept, so it will not be preset the next time
                        ' the dialog opens.
                        chk_ReserveringKopregelFontBold.Checked = .Bold
                        chk_ReserveringKopregelFontItalic.Checked = .Italic
                    End With
                End If
            Else
                ' This is the same style mapping and dialog round trip for the Gegevens row. The
                ' two branches differ only in which controls they read and write.
                If chk_ReserveringGegevensFontBold.Checked And chk_ReserveringGegevensFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_ReserveringGegevensFontBold.Checked And Not chk_ReserveringGegevensFontItalic.Checked Then
                    fs = FontStyle.Bold
                ElseIf chk_ReserveringGegevensFontItalic.Checked = True Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                If txt_ReserveringGegevensFontName.Text.Length <> 0 And txt_ReserveringGegevensFontSize.Text.Length <> 0 Then
                    f = New Font(txt_ReserveringGegevensFontName.Text, CSng(txt_ReserveringGegevensFontSize.Text), fs)
                End If

                fnt_KiesLettertype.Font = f
                If fnt_KiesLettertype.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_ReserveringGegevensFontName.Text = .Name
                        txt_ReserveringGegevensFontSize.Text = .Size.ToString
                        chk_ReserveringGegevensFontBold.Checked = .Bold
                        chk_ReserveringGegevensFontItalic.Checked = .Italic
                    End With
                End If
            End If
        Catch ex As Exception
            ' The label identifies this routine for ErPres. Each routine in the file sets its own
            ' label in the same way before calling it.
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontReserveringen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This handler asks SetFontReserveringen for the Gegevens row by passing False.
    ''' </summary>
    Private Sub cmd_ReserveringGegevensSetFont_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringGegevensSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontReserveringen(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringGegevensSetFont_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the next one delegate to SetFontColorReservering, passing True for the
    ''' Kopregel row and False for the Gegevens row.
    ''' </summary>
    Private Sub cmd_ReserveringKopregelFontColor_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringKopregelFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontColorReservering(True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringKopregelFontColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_ReserveringGegevensFontColor_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringGegevensFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontColorReservering(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringGegevensFontColor_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Edits one of four Reservering colors, chosen by the two flags. kopRegel selects the Kopregel
    ''' or Gegevens row, and backGround selects the background color (True) or the border line color
    ''' (False). Each color is kept in the BackColor of the button that opens it, so that button
    ''' both shows and stores the value.
    ''' </summary>
    Private Sub SetKaderColorReserveringen(ByVal kopRegel As Boolean, ByVal backGround As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel = True Then
                If backGround = True Then
                    ' Example: clicking cmd_ReserveringKopregelBackcolor calls this with (True,
                    ' True). The dialog opens preset to that button's current BackColor, and on OK
                    ' the picked color becomes its new BackColor. On Cancel the button keeps its
                    ' color.
                    clr_KiesKleur.Color = cmd_ReserveringKopregelBackcolor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_ReserveringKopregelBackcolor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_ReserveringKopregelKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_ReserveringKopregelKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            Else
                If backGround = True Then
                    clr_KiesKleur.Color = cmd_ReserveringGegevensBackcolor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_ReserveringGegevensBackcolor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_ReserveringGegevensKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_ReserveringGegevensKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetKaderColorReserveringen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The four handlers below map button to flags as follows: Kopregel back (True, True), Kopregel
    ''' line (True, False), Gegevens back (False, True), Gegevens line (False, False).
    ''' </summary>
    Private Sub cmd_ReserveringKopregelBackcolor_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringKopregelBackcolor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorReserveringen(True, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringKopregelBackcolor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_ReserveringKopregelKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringKopregelKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorReserveringen(True, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringKopregelKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_ReserveringGegevensBackcolor_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringGegevensBackcolor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorReserveringen(False, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringGegevensBackcolor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_ReserveringGegevensKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_ReserveringGegevensKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorReserveringen(False, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_ReserveringGegevensKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies a block of SV entries onto another block. SchermToSV runs before the copy and
    ''' SVToScherm after it, so the copy works on SV as it stands between the two calls.
    ''' </summary>
    Private Sub cmd_SnipVakKopieer_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakKopieer.Click
        Try
            Fase = 0
            ErBnaam = ""
            SchermToSV()
            ' Each target index reads the entry 70 lower. For i = 172 the source is SV(102), and
            ' for i = 187 it is SV(117), so 16 entries (102 to 117) overwrite entries 172 to 187.
            ' The ranges do not overlap, so the copy order does not matter.
            For i As Integer = 172 To 187
                SV(i) = SV(i - 70)
            Next
            SVToScherm()
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakKopieer_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as SetFontReserveringen, but on the SnipVak Kopregel or Gegevens
    ''' controls. The style mapping, the empty-field guard and the Cancel behavior are the same.
    ''' </summary>
    Private Sub SetFontSnipVak(ByVal kopRegel As Boolean)
        Dim f As Font = Nothing
        Dim fs As FontStyle

        Try
            Fase = 0
            ErBnaam = ""

            If kopRegel = True Then
                If chk_SnipVakKopregelFontBold.Checked And chk_SnipVakKopregelFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_SnipVakKopregelFontBold.Checked And Not chk_SnipVakKopregelFontItalic.Checked Then
                    fs = FontStyle.Bold
                ElseIf chk_SnipVakKopregelFontItalic.Checked = True Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                ' An empty name or size leaves f as Nothing. A size text that cannot convert
                ' throws into this routine's Catch.
                If txt_SnipVakKopregelFontName.Text.Length <> 0 And txt_SnipVakKopregelFontSize.Text.Length <> 0 Then
                    f = New Font(txt_SnipVakKopregelFontName.Text, CSng(txt_SnipVakKopregelFontSize.Text), fs)
                End If

                ' The same shared dialog is used here as for the Reservering fonts, so its preset
                ' is replaced on every call.
                fnt_KiesLettertype.Font = f
                If fnt_KiesLettertype.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_SnipVakKopregelFontName.Text = .Name
                        txt_SnipVakKopregelFontSize.Text = .Size.ToString
                        chk_SnipVakKopregelFontBold.Checked = .Bold
                        chk_SnipVakKopregelFontItalic.Checked = .Italic
                    End With
                End If
            Else
                If chk_SnipVakGegevensFontBold.Checked And chk_SnipVakGegevensFontItalic.Checked Then
                    fs = FontStyle.Bold Or FontStyle.Italic
                ElseIf chk_SnipVakGegevensFontBold.Checked And Not chk_SnipVakGegevensFontItalic.Checked Then
                    fs = FontStyle.Bold
                ElseIf chk_SnipVakGegevensFontItalic.Checked = True Then
                    fs = FontStyle.Italic
                Else
                    fs = FontStyle.Regular
                End If
                If txt_SnipVakGegevensFontName.Text.Length <> 0 And txt_SnipVakGegevensFontSize.Text.Length <> 0 Then
                    f = New Font(txt_SnipVakGegevensFontName.Text, CSng(txt_SnipVakGegevensFontSize.Text), fs)
                End If

                fnt_KiesLettertype.Font = f
                ' On OK the Gegevens controls receive the dialog's name, size, bold and italic; on
                ' Cancel they stay unchanged.
                If fnt_KiesLettertype.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    With fnt_KiesLettertype.Font
                        txt_SnipVakGegevensFontName.Text = .Name
                        txt_SnipVakGegevensFontSize.Text = .Size.ToString
                        chk_SnipVakGegevensFontBold.Checked = .Bold
                        chk_SnipVakGegevensFontItalic.Checked = .Italic
                    End With
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetFontSnipVak"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The SnipVak font and font-color handlers below pass True for the Kopregel row and False for
    ''' the Gegevens row.
    ''' </summary>
    Private Sub cmd_SnipVakKopregelSetFont_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakKopregelSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontSnipVak(True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakKopregelSetFont_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SnipVakGegevensSetFont_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakGegevensSetFont.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontSnipVak(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakGegevensSetFont_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SnipVakKopregelFontColor_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakKopregelFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontColorSnipVak(True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakKopregelFontColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SnipVakGegevensFontColor_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakGegevensFontColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetFontColorSnipVak(False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakGegevensFontColor_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as SetKaderColorReserveringen, but for the four SnipVak color buttons.
    ''' Each button's BackColor holds its color, the dialog is preset from it, and the color is
    ''' replaced only on OK.
    ''' </summary>
    Private Sub SetKaderColorSnipVak(ByVal kopRegel As Boolean, ByVal backGround As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If kopRegel = True Then
                If backGround = True Then
                    clr_KiesKleur.Color = cmd_SnipVakKopregelBackColor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_SnipVakKopregelBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_SnipVakKopregelKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_SnipVakKopregelKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            Else
                If backGround = True Then
                    clr_KiesKleur.Color = cmd_SnipVakGegevensBackColor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_SnipVakGegevensBackColor.BackColor = clr_KiesKleur.Color
                    End If
                Else
                    clr_KiesKleur.Color = cmd_SnipVakGegevensKaderLineColor.BackColor
                    If clr_KiesKleur.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cmd_SnipVakGegevensKaderLineColor.BackColor = clr_KiesKleur.Color
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetKaderColorSnipVak"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The mapping is Kopregel back (True, True), Gegevens back (False, True), Gegevens line
    ''' (False, False) and Kopregel line (True, False). These handlers are not in the same order as
    ''' the Reservering ones.
    ''' </summary>
    Private Sub cmd_SnipVakKopregelBackColor_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakKopregelBackColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorSnipVak(True, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakKopregelBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SnipVakGegevensBackColor_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakGegevensBackColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorSnipVak(False, True)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakGegevensBackColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SnipVakGegevensKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakGegevensKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorSnipVak(False, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakGegevensKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SnipVakKopregelKaderLineColor_Click(sender As Object, e As EventArgs) Handles cmd_SnipVakKopregelKaderLineColor.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetKaderColorSnipVak(True, False)
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-cmd_SnipVakKopregelKaderLineColor_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The border line color button can be used only while its border checkbox is checked. This
    ''' handler and the next keep each pair in step whenever the checkbox changes.
    ''' </summary>
    Private Sub chk_SnipVakKopregelKader_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SnipVakKopregelKader.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            cmd_SnipVakKopregelKaderLineColor.Enabled = chk_SnipVakKopregelKader.Checked
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_SnipVakKopregelKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_SnipVakGegevensKader_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SnipVakGegevensKader.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            cmd_SnipVakGegevensKaderLineColor.Enabled = chk_SnipVakGegevensKader.Checked
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-chk_SnipVakGegevensKader_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Finds an employer/employee pair for which TestOfErEenBoekingIs returns True and sets
    ''' VoorbeeldSlip to that pair's file path. It works through the module-level WgNr and EmpNr,
    ''' which remain changed after it returns.
    ''' </summary>
    Private Sub ZoekWerknemerMetSalSpec()
        Dim Found As Boolean
        Try
            Found = False
            ' The last-opened pair is tried first, so the full scan below runs only when that pair
            ' does not pass the test.
            WgNr = instellingen.werkGeverLaatstGeopend
            EmpNr = instellingen.werkNemerLaatstGeopend
            If TestOfErEenBoekingIs() = True Then
                ' Example: with WgNr "001" and EmpNr "0042" the path is Pad & "001\001SL0042.DAT".
                VoorbeeldSlip = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".DAT"
            Else
                LeesWgDex()
                ' Index entries are scanned from 1 up to the last index, so entry 0 is never
                ' visited. Entries shorter than 3 characters (or 4 for employees) make Substring
                ' throw, which ends the search in the Catch.
                For iWGnr As Integer = 1 To WGDexlaatste
                    WgNr = WGdex(iWGnr).Substring(0, 3)
                    ' LeesEmpDex runs after WgNr has been set for this employer, once per employer
                    ' in the outer loop.
                    LeesEmpDex()
                    For iEmpnr As Integer = 1 To EmpLaatste
                        EmpNr = EmpDex(iEmpnr).Substring(0, 4)
                        If TestOfErEenBoekingIs() = True Then
                            VoorbeeldSlip = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".DAT"
                            ' Found lets the outer loop stop as well, so the first matching pair
                            ' in index order wins. If nothing matches, VoorbeeldSlip keeps its
                            ' earlier value, and WgNr and EmpNr are left at the last pair scanned.
                            Found = True
                            Exit For
                        End If
                    Next iEmpnr
                    If Found = True Then Exit For
                Next iWGnr
            End If
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-ZoekWerknemerMetSalSpec"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether the slip data for the current module-level WgNr and EmpNr holds anything.
    ''' Callers must set both values before calling.
    ''' </summary>
    Private Function TestOfErEenBoekingIs() As Boolean
        Try
            ErBnaam = ""
            Fase = 0
            Dim boekingIs As Boolean = False
            ' Any failure while reading the slip file or accessing lsf returns False quietly,
            ' without ErPres. A pair whose file is missing or cannot be read is therefore treated
            ' the same as an empty one, and the search simply moves on.
            Try
                LeesSlipFile(WgNr, EmpNr)
                ' The result depends only on the first cell of lsf. Any value other than "LEEG"
                ' counts as data.
                If lsf(1, 1) <> "LEEG" Then
                    boekingIs = True
                Else
                    boekingIs = False
                End If
            Catch ex As Exception
                Return False
            End Try
            Return boekingIs
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-TestOfErEenBoekingIs"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a preview. It moves the screen values into SV, runs LayoutToLO, writes the layout
    ''' slips, sets layOutFromLayoutOptions, makes sure a slip is chosen, and opens the employee
    ''' chooser.
    ''' </summary>
    Private Sub cmd_Voorbeeld_Click(sender As Object, e As EventArgs) Handles cmd_Voorbeeld.Click
        Try
            ' The layout steps run in this order, so the layout is written from the values
            ' currently on screen.
            SchermToSV()
            LayoutToLO()
            LayOutGeneral.SchrijfLayoutSlips()
            LogiSalStartGeneral.layOutFromLayoutOptions = True
            ' A SlipIDPrinten that holds only whitespace is set to Nothing, so the test below
            ' treats it as unset. An empty string already compares equal to Nothing in VB.
            If instellingen.SlipIDPrinten <> Nothing AndAlso instellingen.SlipIDPrinten.Trim().Length = 0 Then
                instellingen.SlipIDPrinten = Nothing
            End If

            ' GetSlipForLayOut is called only when neither the setting nor the user's
            ' slipIdPrinten is set. When multiUser equals "199959" the user's value is passed;
            ' otherwise the value from the settings is passed. In both cases the last-opened
            ' employer is used.
            If instellingen.SlipIDPrinten = Nothing And gebruiker.slipIdPrinten = Nothing Then
                If instellingen.multiUser = "199959" Then
                    GetSlipForLayOut(instellingen.werkGeverLaatstGeopend, gebruiker.slipIdPrinten)
                Else
                    GetSlipForLayOut(instellingen.werkGeverLaatstGeopend, instellingen.SlipIDPrinten)
                End If
            End If

            ' Show is not modal, so the lines after it run at once while the chooser stays open.
            Dim frm As New frm_01EmployeeKies
            frm.Show()

            Fase = 17

            ' Leaves the form with the default cursor, the preview, end and help buttons enabled,
            ' and the preview caption set to "Voorbeeld".
            Cursor = Cursors.Default
            cmd_Voorbeeld.Enabled = True
            cmd_Voorbeeld.Text = "Voorbeeld"
            cmd_Einde.Enabled = True
            cmd_Help.Enabled = True
        Catch ex As Exception
            ErModule = "LS_LayoutOptions - frm_LayoutOptions - CmdVoorbeeld"
            ErPres()
        End Try
    End Sub

End Class
