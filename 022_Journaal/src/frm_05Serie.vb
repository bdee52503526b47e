' A Windows Forms dialog where the user picks one of five scripts, sees which employer entries
' each script includes, and sets the export folder and base file name for the journal run. Load
' reads all five scripts to label the radio buttons. Each radio button stores its number in the
' shared OptBulkKeuze and calls DoeBulkKeuze, which rereads that script and fills LL with the
' matching WGdex entries. The folder and file name typed here go into the shared ExtraMap and
' SerieBnaam for later steps. OK continues to Frm_05KeuzePer only after a choice is made.
Imports SelnoDor.GeneralFunctions

Public Class frm_05Serie
    ''' <summary>
    ''' Enter is swallowed and replaced by a Tab so it moves to the next control, and F1 or F2 opens
    ''' the Localhelp file; any exception here is ignored.
    ''' </summary>
    Private Sub frm_05Serie_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Keys.Enter Then
                ' The form sees these keys before the focused control only because Load sets
                ' KeyPreview to True.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then

                Help.ShowHelp(Me, Localhelp)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frm_05Serie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            ' Fase is a shared step marker set before each stage, so the handler's ErPres call
            ' runs with the last stage reached.
            Fase = 1
            KeyPreview = True
            ' Oude is reused as a scratch string to build the three-line explanation shown in
            ' lblPicKop.
            Oude = "U kunt een script kiezen." & Environment.NewLine
            Oude = Oude & "De opgenomen werkgevers worden dan weergegeven." & Environment.NewLine
            Oude = Oude & "LogiSal maakt een journaalpost > boekt deze > en print deze naar de map die is aangegeven bij Werkgever > Export > PDF. "
            lblPicKop.Text = Oude

            Fase = 3
            SetToolTips()
            Fase = 4

            txtExtraMap.Text = ""

            Fase = 5

            ' Default base file name; the tooltip set above tells the user that Pvan and Ptm are
            ' filled in later only while this name is left unchanged.
            SerieBnaam = "journaalPvanPtm"

            txtSerieBnaam.Text = SerieBnaam


            Fase = 12
            Dim i As Integer
            ' Reads scripts 1 to 5 so each ScriptKop heading can label its radio button;
            ' DoeBulkKeuze rereads the chosen script itself instead of relying on what these calls
            ' leave behind.
            For i = 1 To 5
                LeesScript(i)
            Next
            Fase = 14

            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim

            ' Zero means no script chosen, which BtnOk_Click refuses; it is also reset in the
            ' Catch so a failed load never leaves an old choice in place.
            OptBulkKeuze = 0
        Catch ex As Exception
            OptBulkKeuze = 0
            ErModule = "Journaal - Frm_05Serie - frm_05Serie_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each of the five option handlers differs only in the number it stores before rebuilding the
    ''' list.
    ''' </summary>
    Private Sub OptBulkKeuze1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkKeuze1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 1

            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds LL for the script number in OptBulkKeuze; with zero it does nothing and the list
    ''' keeps its current items.
    ''' </summary>
    Sub DoeBulkKeuze()
        Try
            Dim i, j As Integer
            Dim Wg(500) As String

            Fase = 5

            Fase = 7
            ' Slots 1 to 500 of the shared Scri are blanked first so codes from a longer, earlier
            ' script cannot survive into a shorter one.
            For i = 1 To 500
                Wg(i) = ""
                Scri(i) = ""
            Next
            Fase = 11

            If OptBulkKeuze <> 0 Then
                Fase = 21
                LL.Items.Clear()

                LeesScript(OptBulkKeuze)

                ' The list follows script order: for each code Scri(j) the first WGdex entry whose
                ' first three characters equal it is added, and Exit For stops the search. With
                ' Scri(1) = "012", the first entry starting "012" is listed once; a code with no
                ' matching entry adds nothing.
                For j = 1 To ScriLa
                    For i = 1 To WGDexlaatste
                        If Strings.Left(WGdex(i), 3) = Scri(j) Then
                            LL.Items.Add(WGdex(i))
                            Exit For
                        End If
                    Next i
                Next j
            End If
            Fase = 100
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - DoeBulkKeuze"
            ErPres()

        End Try

    End Sub
    Private Sub OptBulkKeuze2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkKeuze2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 2

            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze2_CheckedChanged"
            ErPres()
        End Try

    End Sub

    Private Sub OptBulkkeuze3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkkeuze3.CheckedChanged

        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 3
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkkeuze4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkkeuze4.CheckedChanged

        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 4

            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze4_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkKeuze5.CheckedChanged
        Try

            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 5

            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze5_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Try

            If OptBulkKeuze = 0 Then
                MsgBox("Maak eerst een keuze")
            Else
                ' The next form is shown without waiting and this one closes; the choice survives
                ' in the shared OptBulkKeuze.
                Dim FrMlaSerie As New Frm_05KeuzePer
                FrMlaSerie.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - BtnOk_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        ' Returns to the employer selection form through its default instance; a failure to focus
        ' its list is ignored.
        Me.Close()
        Frm_05WgKies.Visible = True
        Frm_05WgKies.BringToFront()
        Try
            Frm_05WgKies.lst_WerkGevers.Focus()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Fase = 0
        ErBnaam = ""
        ' Set before CloseForm and Close so it is already true while those forms close.
        quitingApplication = True

        CloseForm("frm_05WgKies")
        Me.Close()

    End Sub

    Private Sub btn_Scripts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Scripts.Click

        Try
            Fase = 0
            ErBnaam = ""

            ' The scripts form is opened without waiting, and the headings and list are then
            ' refreshed from the scripts as they are read now.
            Dim scrpts As New Frm_05Scripts
            scrpts.lgs_Scripts.Pad = Pad
            scrpts.Show()

            Fase = 12
            Dim i As Integer
            For i = 1 To 5
                LeesScript(i)
            Next
            Fase = 14
            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim

            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - BtnScripts_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Normalises the folder: "D" becomes "D:\", and "C:\Exports" becomes "C:\Exports\". An empty
    ''' box clears ExtraMap.
    ''' </summary>
    Private Sub txtExtraMap_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtExtraMap.Validating
        Try
            Fase = 0
            ErBnaam = ""
            txtExtraMap.Text = Trim(txtExtraMap.Text)
            If txtExtraMap.Text.Trim.Length = 0 Then
                ExtraMap = ""
            ElseIf txtExtraMap.Text.Length = 1 Then
                txtExtraMap.Text = txtExtraMap.Text & ":\"
            ElseIf Len(txtExtraMap.Text) > 1 Then
                If Strings.Right(txtExtraMap.Text, 1) <> "\" Then txtExtraMap.Text &= "\"
            End If
            ' A folder that does not exist is rejected: the box is cleared and e.Cancel keeps
            ' focus there, so the next validation sees an empty box and passes.
            If txtExtraMap.Text.Length = 0 OrElse IO.Directory.Exists(txtExtraMap.Text) Then
                ExtraMap = txtExtraMap.Text
            Else
                MsgBox("Adres (map) " & txtExtraMap.Text & " niet geldig.")

                txtExtraMap.Text = ""
                e.Cancel = True
            End If
        Catch ex As Exception
            ErModule = "Journaal - Frm05Serie - txtExtraMap_Validating"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens at the current folder or, when the box is empty, at the root of Pad's
    ''' drive, so "C:\Data" gives "C:\". Cancelling restores ExtraMap from the box.
    ''' </summary>
    Private Sub cmdZA2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZA2.Click
        Try
            Fase = 0
            ErBnaam = ""

            ExtraMap = txtExtraMap.Text
            If Trim(ExtraMap) = "" Then ExtraMap = Strings.Left(Pad, 2) & "\"
            FolderBrowserDialog1.SelectedPath = ExtraMap
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                ExtraMap = FolderBrowserDialog1.SelectedPath
                txtExtraMap.Text = ExtraMap
            Else
                ExtraMap = txtExtraMap.Text
            End If

        Catch ex As Exception
            ErModule = "Journaal - Frm05Serie - CmdZA2_click"
            ErPres()
        End Try

    End Sub

    Private Sub txtExtraMap_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExtraMap.TextChanged

    End Sub


    ''' <summary>
    ''' Only non-empty text replaces SerieBnaam; clearing the box keeps the previous name.
    ''' </summary>
    Private Sub txtSerieBnaam_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerieBnaam.LostFocus
        Try
            If txtSerieBnaam.Text.Length > 0 Then
                SerieBnaam = txtSerieBnaam.Text
            End If

        Catch ex As Exception
            ErModule = "Journaal - Frm05Serie - txtSerieBnaam_LostFocus"
            ErPres()

        End Try

    End Sub
    ''' <summary>
    ''' Builds a new ToolTip on each call; Load calls this once, and it covers only txtSerieBnaam.
    ''' </summary>
    Private Sub SetToolTips()
        ' Maakt ToolTip beschikbaar
        Dim MyToolTip As New ToolTip
        Try



            Fase = 0
            ErBnaam = ""
            MyToolTip.SetToolTip(txtSerieBnaam, "Als dit niet wijzigt wordt Pvan en Ptm later ingevuld door LogiSal. Als u wel wijzigt dan vevalt dit en dient u eventuele periodenummers e.d. zelf te bepalen.")

        Catch ex As Exception
            ErModule = "JournaaL(dn) - Frm05Serie - SetToolTips"
            ErPres()
        End Try
    End Sub

End Class
