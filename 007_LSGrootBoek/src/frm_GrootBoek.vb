' Lets the user edit the texts of ledger accounts 1 to 99 held in the grootBoek array. Load reads
' either the master ledger or the current employer's ledger, depending on masterMuteer. The list
' then shows every account. Selecting one opens an inline editor, and Ok writes the text back and
' marks the data as changed. Leaving through Terug, Einde or Printen first calls GrootBoekOpslaan,
' which asks whether to save. Every handler resets Fase and ErBnaam first and, on an exception,
' names itself in ErModule before calling ErPres.
Imports SelnoDor.GeneralFunctions


Public Class frm_GrootBoek

    ''' <summary>
    ''' One-based account number of the entry being edited, or 0 before anything is selected. It
    ''' equals the list index plus one, so index 4 is account 5.
    ''' </summary>
    Private rekeningNummer As Integer
    ''' <summary>
    ''' Set by every Ok and cleared only after the user agrees to save. If the user declines, it
    ''' stays True, so the next exit asks again.
    ''' </summary>
    Private gewijzigd As Boolean = False


    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0 : ErBnaam = ""

            ' Runs before QuitApplication so that unsaved edits are offered for saving while the
            ' application is still running.
            GrootBoekOpslaan()

            QuitApplication()

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_Einde_Click"
            ErPres()
        End Try

    End Sub


    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click

        Try
            Fase = 0 : ErBnaam = ""

            GrootBoekOpslaan()

            ' The next form is shown before this one closes.
            Dim frm = New frm_KiesWerkGever()
            frm.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_Terug_Click"
            ErPres()
        End Try

    End Sub


    Private Sub frm_GrootBoek_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0 : ErBnaam = ""

            If e.KeyCode = Keys.Enter Then

                ' Simulating Tab makes Enter move focus to the next control.
                SendKeys.Send("{TAB}")

            ElseIf (e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/grootboek-logisal")
            End If

        Catch ex As Exception
            ErModule = "GrootBoek - frm_GrootBoek - frm_GrootBoek_KeyDown" : ErPres()
        End Try

    End Sub


    Private Sub frm_GrootBoek_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 0 : ErBnaam = ""

            ' In the non-master case, LeesWgStam is called before LeesGrootBoek(False), and WgNr
            ' appears in the title.
            If masterMuteer = True Then
                Me.Text = "Muteren Master grootboek"
                LeesGrootBoek(True)
            Else
                Me.Text = "Muteren grootboek " & WgNr
                LeesWgStam()
                LeesGrootBoek(False)
            End If

            FillListBox()

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-frm_GrootBoek_Load"
            ErPres()
        End Try

    End Sub


    Private Sub FillListBox()

        Try
            Fase = 0 : ErBnaam = ""

            lst_Rekeningen.Items.Clear()

            ' The range is fixed at 1 to 99, so grootBoek must be indexable up to 99. Each item
            ' reads like "5 = <text of account 5>".
            For i As Integer = 1 To 99
                lst_Rekeningen.Items.Add(i & " = " & grootBoek(i))
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, which opens the editor again.
            ' That is why cmd_Ok calls SetControls(True) only after FillListBox.
            If rekeningNummer <> 0 Then
                lst_Rekeningen.SelectedIndex = rekeningNummer - 1
            End If

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-FillListBox"
            ErPres()
        End Try

    End Sub


    Private Sub lst_Rekeningen_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Rekeningen.SelectedIndexChanged

        Try
            Fase = 0 : ErBnaam = ""

            ' Converts the zero-based list index to the account number. Index 0 gives account 1.
            rekeningNummer = lst_Rekeningen.SelectedIndex + 1

            SetControls(False)

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-lst_Rekeningen_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub


    Private Sub cmd_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Cancel.Click

        Try
            Fase = 0 : ErBnaam = ""

            ' Nothing is written back here, because grootBoek changes only in cmd_Ok_Click. The
            ' edited text is therefore dropped.
            SetControls(True)

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-lst_Rekeningen_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' True restores browse mode; False opens the editor for rekeningNummer.
    ''' </summary>
    Private Sub SetControls(ByVal defaultSetting As Boolean)

        Try
            Fase = 0 : ErBnaam = ""

            If defaultSetting = True Then
                lbl_GrootBoek.Visible = False
                txt_GrootBoek.Visible = False
                cmd_Ok.Visible = False
                cmd_Cancel.Visible = False

                lst_Rekeningen.Enabled = True
                cmd_Terug.Enabled = True
                cmd_Einde.Enabled = True
                cmd_Printen.Enabled = True
                cmd_VasteKoppelingen.Enabled = True
            Else
                lbl_GrootBoek.Text = "Geef de gewenste tekst voor nr. " & rekeningNummer
                txt_GrootBoek.Text = grootBoek(rekeningNummer)
                lbl_GrootBoek.Visible = True
                txt_GrootBoek.Visible = True
                cmd_Ok.Visible = True
                cmd_Cancel.Visible = True

                ' While editing, the list and the navigation buttons stay locked, so rekeningNummer
                ' cannot change before Ok writes the text back.
                lst_Rekeningen.Enabled = False
                cmd_Terug.Enabled = False
                cmd_Einde.Enabled = False
                cmd_Printen.Enabled = False
                cmd_VasteKoppelingen.Enabled = False
            End If

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-SetControls"
            ErPres()
        End Try

    End Sub


    Private Sub cmd_Ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Ok.Click

        Try
            Fase = 0 : ErBnaam = ""

            ' The flag is set even when the text was not actually altered.
            gewijzigd = True
            grootBoek(rekeningNummer) = txt_GrootBoek.Text
            FillListBox()
            SetControls(True)

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_Ok_Click"
            ErPres()
        End Try

    End Sub


    Private Sub GrootBoekOpslaan()

        Try
            Fase = 0 : ErBnaam = ""

            If gewijzigd = True Then
                ' Answering No leaves gewijzigd True and grootBoek keeps the in-memory edits.
                If MessageBox.Show("Gegevens zijn gewijzigd. Opslaan?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    SchrijfGrootBoek()
                    gewijzigd = False
                End If
            End If

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-GrootBoekOpslaan"
            ErPres()
        End Try

    End Sub


    Private Sub cmd_Printen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Printen.Click

        Try
            Fase = 0 : ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor

            GrootBoekOpslaan()

            ' This form is hidden rather than closed while the print form is shown.
            Me.Visible = False

            Dim frm = New frm_GrootboekPrinten()
            frm.Show()

            ' The cursor is also reset in the Catch block, so a failure does not leave the wait
            ' cursor on.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_Printen_Click"
            ErPres()
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    Private Sub txt_GrootBoek_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_GrootBoek.KeyPress

        Try
            Fase = 0 : ErBnaam = ""

            ' Pressing Enter in the text box behaves like clicking Ok.
            If e.KeyChar = ChrW(Keys.Enter) Then cmd_Ok_Click(Me, e)

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-txt_GrootBoek_KeyPress"
            ErPres()
        End Try

    End Sub


    Private Sub cmd_VasteKoppelingen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_VasteKoppelingen.Click

        Try
            Fase = 0 : ErBnaam = ""

            ' The dialog opens modally at 100 pixels right and 75 pixels below this form's
            ' top-left corner. It is disposed explicitly afterwards because ShowDialog does not
            ' dispose the form on close.
            Dim frm = New frm_VasteKoppelingen() With {
                .StartPosition = FormStartPosition.Manual,
                .Location = New Point(Me.Location.X + 100, Me.Location.Y + 75)
            }

            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            ErModule = "GrootBoek-frm_GrootBoek-cmd_VasteKoppelingen_Click"
            ErPres()
        End Try

    End Sub

End Class
