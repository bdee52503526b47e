' Lets the user choose a journal print or analysis range, either as period numbers or as a
' day/month span within ditJaar, and then opens the next form. Load fills the fields from the WG
' settings and, outside a Serie run, first checks that the WG file is not open elsewhere.
' CmdGo_Click checks the input and copies the range into shared globals such as Pvan, Ptm, DDvan,
' DDtm and their Serie copies. It then shows frm_05Empkies or Frm_05PrJourn and hides this form.
' The date pickers and masked boxes mirror each other, and the radio buttons switch which inputs
' are enabled through KeuzePTP.
Imports SelnoDor.GeneralFunctions

Public Class Frm_05KeuzePer

    ''' <summary>
    ''' Restores the idle state that CmdGo_Click sets up at its start: normal cursor, the OK
    ''' caption, all four buttons enabled and the status label hidden. Every exit path of
    ''' CmdGo_Click calls it, including validation failures and the catch block.
    ''' </summary>
    Sub KnoppenTerug()
        Me.Cursor = Cursors.Default
        CmdGo.Text = "OK"
        CmdGo.Enabled = True
        CmdHist.Enabled = True
        CmdTerug.Enabled = True
        CmdExit.Enabled = True
        ToolStripStatusLabel1.Visible = False
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Checks the chosen range and stores it in globals, in numbered Fase steps. When a check fails
    ''' it shows a message, restores the buttons and leaves the form open. On success it opens the
    ''' follow-up form and hides this one instead of closing it.
    ''' </summary>
    Private Sub CmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGo.Click
        Dim Param1 As Integer
        Dim MessTxt(5) As String

        Try
            ' The controls are locked and the form is repainted first, so the wait state is
            ' visible before the work starts.
            Me.Cursor = Cursors.WaitCursor
            CmdGo.Text = "Moment a.u.b."
            CmdGo.Enabled = False
            CmdHist.Enabled = False
            CmdTerug.Enabled = False
            CmdExit.Enabled = False
            ToolStripStatusLabel1.Visible = True
            Me.Refresh()

            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SamVoeg = False
            Keuze = 0

            '//-------------------------------------------------------------------------
            Fase = 5
            If ChkAanv.Checked = True Then Aanv = True Else Aanv = False
            '//-------------------------------------------------------------------------
            Fase = 7
            ' The flag is stored as one character of WG(40). The read uses zero-based index 45,
            ' the 46th character, while VervangDeelString is given 46. The WG stam is only
            ' rewritten when the stored character differs from the checkbox. Any exception here,
            ' for example when WG(40) is shorter than 46 characters, is swallowed so that the
            ' selection still goes on.
            Try
                If chkDoeSubs.Checked = True Then
                    DoeOokSubsLkv = True
                    If WG(40).Substring(45, 1) = "0" Then
                        WG(40) = VervangDeelString(WG(40), 46, "1")
                        SchrijfWgStam()
                    End If
                Else
                    DoeOokSubsLkv = False
                    If WG(40).Substring(45, 1) = "1" Then
                        WG(40) = VervangDeelString(WG(40), 46, "0")
                        SchrijfWgStam()
                    End If
                End If
            Catch ex As Exception

            End Try

            '//-------------------------------------------------------------------------
            Fase = 9
            ' Keuze 0 means a selection by period number and Keuze 1 a selection by date span.
            ' KeuzePTP also sets it, but it is read again here from the radio button.
            If rdb_TijdVak.Checked = True Then Keuze = 1 Else Keuze = 0

            ' In Analyse mode Load hides GPerTM, so the range becomes a single period: to equals
            ' from.
            If Analyse = True Then
                GPerTM.Text = GPerVan.Text
            End If
            '//-------------------------------------------------------------------------
            Fase = 11
            ' Param1 indexes this array, so index 0 is never used and 0 means that no error was
            ' found.
            MessTxt(1) = "Ingevoerde waarde voor Periode klopt niet."
            MessTxt(2) = "Periode t/m is kleiner dan Periode van."
            MessTxt(3) = "De door u ingevoerde datum bestaat niet"
            MessTxt(4) = "De door u ingevoerde datum bestaat niet"
            MessTxt(5) = "Datum t/m is kleiner dan Datum van."

            '//-------------------------------------------------------------------------
            Fase = 12
            Klok = FormatDateTime(Now, DateFormat.GeneralDate)
            '//-------------------------------------------------------------------------
            Fase = 14
            Param1 = 0
            If Keuze = 0 Then
                '//----------------------------------------
                Fase = 17
                ' The later tests overwrite the earlier ones. With from 5 and to 3 neither value
                ' is negative, but 3 < 5 sets Param1 to 2, which gives the message that "t/m" is
                ' smaller than "van".
                If Val(GPerVan.Text) < 0 Then Param1 = 1
                If Val(GPerTM.Text) < 0 Then Param1 = 1
                If Val(GPerTM.Text) < Val(GPerVan.Text) Then Param1 = 2

                If Not Param1 = 0 Then
                    'invoercontrole
                    MessageBox.Show(MessTxt(Param1), "Invoercontrole", MessageBoxButtons.OK)
                    GPerTM.Focus()
                    KnoppenTerug()
                    Exit Sub

                End If
                Pvan = Convert.ToInt32(GPerVan.Text)
                Ptm = Convert.ToInt32(GPerTM.Text)

            ElseIf Keuze = 1 Then
                '//----------------------------------------
                Fase = 21
                ' The masked boxes hold only day/month, so the year ditJaar is added before
                ' validating. If both dates are invalid, Param1 ends up as 4 and focus goes to the
                ' to-field; "31/02" fails in either box.
                Oude = MebDdVan.Text & "/" & ditJaar.ToString
                If Not IsDatum(Oude) Then Param1 = 3
                Oude = MebDdTm.Text & "/" & ditJaar.ToString
                If Not IsDatum(Oude) Then Param1 = 4

                If Not Param1 = 0 Then
                    'invoercontrole
                    MessKop = "Invoercontrole"
                    MessBody = MessTxt(Param1)
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If Param1 = 3 Then MebDdVan.Focus()
                    If Param1 = 4 Then MebDdTm.Focus()
                    KnoppenTerug()
                    Exit Sub
                End If

                '//----------------------------------------
                Fase = 26
                DDvan = CDatum(MebDdVan.Text & "/" & ditJaar.ToString, "00/00/0000")
                DDtm = CDatum(MebDdTm.Text & "/" & ditJaar.ToString, "00/00/0000")
                ' These string forms turn any "-" separator into "/", for code that reads the
                ' dates as text.
                strDDvan = MebDdVan.Text.Replace("-", "/") & "/" & ditJaar.ToString
                strDDtm = MebDdTm.Text.Replace("-", "/") & "/" & ditJaar.ToString

                Fase = 29
                ' DateDiff with "n" counts the minutes from DDtm to DDvan. A positive result means
                ' the start lies after the end: van 10/03 with t/m 05/03 is positive and is
                ' rejected. Equal dates give 0 and pass.
                Getal = DateDiff("n", DDtm, DDvan)
                If Getal > 0 Then Param1 = 5
                If Not Param1 = 0 Then
                    'invoercontrole
                    Fase = 31
                    MessKop = "Invoercontrole"
                    MessBody = MessTxt(Param1)
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MebDdVan.Focus()
                    KnoppenTerug()
                    Exit Sub

                End If

            End If  'Einde keuze = 1

            '//-------------------------------------------------------------------------
            Fase = 33
            PerNrAanvTijdvak = False
            ' Analyse always uses the single period in GPerVan and turns off Boeken and Bestand.
            ' TijdVakPerNr takes whatever TVperiode already holds, because this branch does not
            ' ask for a period.
            If Analyse = True Then
                '//----------------------------------------
                Fase = 35
                Boeken = False
                Bestand = False
                Pvan = Convert.ToInt32(GPerVan.Text)
                Ptm = Convert.ToInt32(GPerVan.Text)
                PerNrAanvTijdvak = True
                TijdVakPerNr = TVperiode

            ElseIf Keuze = 1 Then
                '//----------------------------------------
                Fase = 43
                ' Journal posts must belong to a period, so a date-span selection still needs one
                ' period number from the user.
                Oude = "Geboekte journaalposten dienen altijd te worden toegewezen aan een periode."
                Oude &= Environment.NewLine
                Oude &= "U wenst een selectie op basis van tijdvak."
                Oude &= Environment.NewLine
                Oude &= "Geef hieronder de PERIODE waarin deze boeking gedaan moet worden."

                Dim InvoerWaarde As String = Interaction.InputBox(Oude, "Journaalpost toekennen aan een periode", "1", -1, -1)
                Me.Refresh()
                ' InputBox returns an empty string both on Cancel and on empty input, so both
                ' cases become period 1.
                If InvoerWaarde = "" Then InvoerWaarde = "1"

                Fase = 47
                ' Values outside 1 to 99 end the click silently with the buttons restored. For
                ' example "0" or "120" stops here, while "12" sets TVperiode, Pvan and Ptm to 12.
                If Val(InvoerWaarde) < 1 Or Val(InvoerWaarde) > 99 Then
                    KnoppenTerug()
                    Exit Sub
                End If
                TVperiode = Convert.ToInt32(InvoerWaarde)
                Pvan = TVperiode
                Ptm = TVperiode

                '//----------------------------------------
                PerNrAanvTijdvak = True
                TijdVakPerNr = TVperiode
                Me.Refresh()

            End If

            '//-------------------------------------------------------------------------
            Fase = 52
            If Keuze = 1 Then SamVoeg = True

            '//-------------------------------------------------------------------------
            Fase = 53
            ' The Serie copies keep the validated range apart from the working variables, which
            ' other forms may change.
            SeriePvan = Pvan
            seriePtm = Ptm
            SerieDDvan = DDvan
            SerieDDtm = DDtm
            SerieTVperiode = TVperiode
            '//-------------------------------------------------------------------------
            Fase = 55
            ' Either popup checkbox routes through frm_05Empkies. Oude carries WgNr to that form.
            ' AnaPop and JPPop are only set to True here and are not reset in this form.
            If ChkJpPop.Checked = True Or ChkAnaPop.Checked = True Then
                If ChkAnaPop.Checked Then AnaPop = True
                If ChkJpPop.Checked Then JPPop = True


                Oude = WgNr
                Dim ChPop As New frm_05Empkies
                ChPop.Show()

            Else
                '//----------------------------------------
                Fase = 59
                ' VanForm tells the print form which screen it was opened from.
                VanForm = "JournaalKeuzePeriode"

                Dim PrJourn As New Frm_05PrJourn
                PrJourn.Show()
            End If

            ' The form is hidden, not closed, so it stays in Application.OpenForms and keeps its
            ' field values.
            Visible = False
            KnoppenTerug()

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdGo_click"
            KnoppenTerug()
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each activation, including when the form is shown again after a hidden follow-up
    ''' form. It resets the error context and puts focus back on the first period field.
    ''' </summary>
    Private Sub FrmKeuzePer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            Fase = 0
            ErBnaam = ""
            ToolStripStatusLabel1.Visible = False
            GPerVan.Focus()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - FrmKeuzePer_Activated"
            KnoppenTerug()
        End Try
    End Sub

    Private Sub Frm_05KeuzePer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Unless CmdExit started a full shutdown, the employer chooser is shown again. If that
            ' form is not open, OpenForms.Item returns Nothing, and the resulting exception goes
            ' to ErPres.
            If quitingApplication = False Then Application.OpenForms.Item("Frm_05WgKies").Visible = True    'reset to visible
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - Frm_05KeuzePer_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub FrmKeuzePer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so that it moves to the next field. SuppressKeyPress stops
            ' the key from also reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Localhelp)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - From_KeyDown"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Prepares the form in one of three modes: Serie, Analyse or normal print. Only the non-Serie
    ''' path sets date limits, checks the file, sets the title and fills the defaults. The subledger
    ''' checkbox is filled in every mode.
    ''' </summary>
    Private Sub FrmKeuzePer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TsD As Date

        Try
            ' In a Serie run the form only forces period mode and disables history. The fields
            ' keep whatever values they already had.
            If Serie = True Then
                Fase = 501
                rdb_Periode.Checked = True
                CmdHist.Enabled = False
            Else
                Fase = 0
                CmdHist.Enabled = True

                ' Both pickers are limited to ditJaar, so a date span can never cross into another
                ' year.
                DtpDdVan.MaxDate = New Date(ditJaar, 12, 31)
                DtpDdVan.MinDate = New Date(ditJaar, 1, 1)
                DtpDdTm.MaxDate = New Date(ditJaar, 12, 31)
                DtpDdTm.MinDate = New Date(ditJaar, 1, 1)

                ' Analyse hides the "to" period, the date-span panel and the extra options, which
                ' leaves a single period entry.
                If Analyse = True Then
                    Fase = 3
                    FraOpties.Visible = False
                    ChkAnaPop.Visible = True
                    CmdHist.Visible = False
                    CmdTerug.Visible = False
                    lbl_PeriodeTM.Visible = False
                    GPerTM.Visible = False
                    pnl_Tijdvak.Visible = False
                    rdb_TijdVak.Visible = False
                    ChkHeleJaar.Visible = False
                Else
                    Fase = 5
                    ChkAnaPop.Visible = False
                    FraOpties.Visible = True
                    CmdHist.Visible = True
                    CmdTerug.Visible = True
                End If

                '//----------------------------------------
                Fase = 7
                If Analyse = True Then
                    lblPicKop.Text = "Dit onderdeel print een journaalpost waarbij elke post afzonderlijk zichtbaar wordt. Deze analyse kan helpen bij het verklaren van een journaalpost met vreemde posten"
                End If

                '//----------------------------------------
                Fase = 9
                Bnaam = WgNr & "WG.dat"

                Fase = 11
                ' If the WG file is already in use, the rest of the setup is skipped. Oude is set
                ' to "eruit" as a marker for code that reads it after Load.
                If CheckBestandOpen() = True Then
                    MessKop = "Controle"
                    MessBody = "Bestand " & Bnaam & " is reeds in gebruik!" & Environment.NewLine
                    MessBody &= "Sluit eerst andere module af."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Oude = "eruit"
                    Exit Sub
                End If

                '//----------------------------------------
                Fase = 23
                If Analyse = True Then
                    Text = "Analyse " & WgNr & " " & WG(1)
                Else
                    Text = "Printen Journaal " & WgNr & " " & WG(1)
                End If

                '//----------------------------------------
                Fase = 300
                LeesReserveringen(WgNr)

                '//----------------------------------------
                Fase = 303
                ' Analyse starts at period 1 and printing at period 0. The upper period comes from
                ' WG(27).
                If Analyse = True Then
                    GPerVan.Text = "1"
                Else
                    GPerVan.Text = "0"
                End If
                GPerTM.Text = WG(27)

                MebDdVan.Text = "01/01"
                Fase = 305
                Try
                    ' If the date cannot be built, the picker falls back to today's date.
                    TsD = CDatum("01/01/" & ditJaar.ToString, "00/00/0000")
                Catch ex As Exception
                    TsD = Now.Date
                End Try
                DtpDdVan.Value = TsD

                '//----------------------------------------
                MebDdTm.Text = WG(28).Substring(0, 5)
                Fase = 309
                Try
                    TsD = CDatum(WG(28).Substring(0, 5) & "/" & ditJaar.ToString, "00/00/0000")
                Catch ex As Exception
                    TsD = Now.Date
                End Try
                DtpDdTm.Value = TsD

                '//----------------------------------------
                Fase = 311
                ' If this changes the check state, CheckedChanged runs KeuzePTP, which enables the
                ' period fields.
                rdb_Periode.Checked = True

            End If

            '//-------------------------------------------------------------------------
            Fase = 411
            Try
                ' This mirrors the same WG(40) character that CmdGo_Click writes back. Setting the
                ' checkbox here does not write anything to the file.
                If WG(40).Substring(45, 1) = "0" Then
                    chkDoeSubs.Checked = False
                Else
                    chkDoeSubs.Checked = True
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - FormLoad"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Both radio handlers call KeuzePTP. Because switching one radio unchecks the other, both may
    ''' fire, and KeuzePTP reads the current state each time.
    ''' </summary>
    Private Sub rdb_Periode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Periode.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            KeuzePTP()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - rdb_Periode_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_TijdVak_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_TijdVak.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            KeuzePTP()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - rdb_TijdVak_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enables either the period boxes or the date boxes and pickers, never both. It sets Keuze to
    ''' 0 or 1 to match and moves focus to the first active field.
    ''' </summary>
    Private Sub KeuzePTP()
        Try

            If rdb_Periode.Checked = True Then
                GPerVan.Enabled = True
                GPerTM.Enabled = True
                MebDdVan.Enabled = False
                MebDdTm.Enabled = False
                DtpDdVan.Enabled = False
                DtpDdTm.Enabled = False
                Keuze = 0
                GPerVan.Focus()
            ElseIf rdb_TijdVak.Checked = True Then
                GPerVan.Enabled = False
                GPerTM.Enabled = False
                MebDdVan.Enabled = True
                MebDdTm.Enabled = True
                DtpDdVan.Enabled = True
                DtpDdTm.Enabled = True
                Keuze = 1
                MebDdVan.Focus()
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - Sub KeuzePTP"
            ErPres()
        End Try


    End Sub

    Private Sub ChkHeleJaar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If ChkHeleJaar.Checked = True Then
                rdb_TijdVak.Checked = True
                MebDdVan.Text = "01/01"
                MebDdTm.Text = "31/12"
            Else
                rdb_Periode.Checked = True
            End If
            Dim Hist As New frm_05Hist
            Hist.ShowDialog()
            Close()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - ChkHeleJaar"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Hides this form rather than closing it, then opens the history form without making it modal.
    ''' </summary>
    Private Sub CmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHist.Click
        Try
            Visible = False
            Dim Hist As New frm_05Hist
            Hist.Show()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdHist_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selection globals before closing. FormClosing then shows the employer chooser
    ''' again, and this code tries to focus its list. A failure to focus is ignored.
    ''' </summary>
    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        Try
            AllesNulstellen()
            Close()
            Try
                frm_05WgKies.lst_WerkGevers.Focus()
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' This flag must be set before Close, so that FormClosing does not show the chooser
            ' form again.
            quitingApplication = True
            CloseForm("frm_05WgKies")
            Close()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the checkbox into the shared flag that the print form reads.
    ''' </summary>
    Private Sub ChkPPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPPP.CheckedChanged
        Try
            If ChkPPP.Checked Then
                PaginaPerPeriode = True
            Else
                PaginaPerPeriode = False
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - ChkPPP_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ChkPPP: the shared Spec flag follows the checkbox.
    ''' </summary>
    Private Sub ChkSpec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSpec.CheckedChanged
        Try
            If ChkSpec.Checked Then
                Spec = True
            Else
                Spec = False
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - ChkSpec_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub MebDdVan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdVan.Enter
        Try
            ' SelectAll is queued with BeginInvoke so that it runs after focus and mouse handling
            ' finish. If it ran directly, that handling could move the caret and undo the
            ' selection.
            Me.BeginInvoke(New Action(Sub()
                                          MebDdVan.SelectAll()
                                      End Sub))
        Catch s As Exception
            Err.Clear()
        End Try

    End Sub

    Private Sub MebDdVan_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdVan.LostFocus
        Try
            ' The IsDatum result is not acted on here. CmdGo_Click checks both dates again before
            ' using them.
            IsDatum(MebDdVan.Text & "/" & ditJaar.ToString)
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - MebDdVan-lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub MebDdTm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdTm.Enter

        Try
            Me.BeginInvoke(New Action(Sub()
                                          MebDdTm.SelectAll()
                                      End Sub))
        Catch s As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' An invalid end date sends focus back to the end box, with the year added for the check the
    ''' same way as in CmdGo_Click.
    ''' </summary>
    Private Sub MebDdTm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdTm.LostFocus
        Try
            If Not IsDatum(MebDdTm.Text & "/" & ditJaar.ToString) Then
                Try : MebDdTm.Focus() : Catch ex As Exception : End Try
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - MebDdtm-lostfocus"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Checking the box selects the date-span radio and fills the full year, 01/01 to 31/12.
    ''' Unchecking it goes back to period mode. Either radio change triggers KeuzePTP.
    ''' </summary>
    Private Sub ChkHeleJaar_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkHeleJaar.CheckedChanged
        Try
            If ChkHeleJaar.Checked = True Then
                rdb_TijdVak.Checked = True
                MebDdVan.Text = "01/01"
                MebDdTm.Text = "31/12"
            Else
                rdb_Periode.Checked = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - ChkHeleJaar-CheckedChanged"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' While the calendar was open, ValueChanged was detached, so browsing months did not rewrite
    ''' the text box. Removing the handler before adding it back stops it from being attached twice.
    ''' The handler is then called once to copy the final date.
    ''' </summary>
    Private Sub DtpDdVan_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDdVan.CloseUp
        Try
            RemoveHandler DtpDdVan.ValueChanged, AddressOf DtpDdVan_ValueChanged
            AddHandler DtpDdVan.ValueChanged, AddressOf DtpDdVan_ValueChanged
            DtpDdVan_ValueChanged(sender, EventArgs.Empty)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the sync while the drop-down calendar is open. CloseUp attaches it again.
    ''' </summary>
    Private Sub DtpDdVan_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDdVan.DropDown
        Try
            RemoveHandler DtpDdVan.ValueChanged, AddressOf DtpDdVan_ValueChanged
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the picker date into the masked box as two-digit day/month; for example 5 March
    ''' becomes "05/03". Oude is used as a scratch variable.
    ''' </summary>
    Private Sub DtpDdVan_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDdVan.ValueChanged
        Dim WrkDat As Date
        Dim WrkDag As String
        Dim WrkMnd As String

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 1
            'Zet datum waarden om naar een gelijkvormige string van 2 posities voor de originale 
            WrkDat = DtpDdVan.Value
            Fase = 5
            WrkDag = Format(WrkDat.Day, "00")
            WrkMnd = Format(WrkDat.Month, "00")
            Oude = WrkDag & "/" & WrkMnd

            'en zet vervolgens de ingestelde waarde terug in het tekstveld 
            Fase = 7
            MebDdVan.Text = Oude

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdVan"
            ErPres()
        End Try
        

    End Sub

    ''' <summary>
    ''' Same detach, re-attach and sync sequence as DtpDdVan_CloseUp, here for the end date.
    ''' </summary>
    Private Sub DtpDdTm_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDdTm.CloseUp
        Try
            RemoveHandler DtpDdTm.ValueChanged, AddressOf DtpDdTm_ValueChanged
            AddHandler DtpDdTm.ValueChanged, AddressOf DtpDdTm_ValueChanged
            DtpDdTm_ValueChanged(sender, EventArgs.Empty)
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm_CloseUp"
            ErPres()
        End Try


    End Sub

    Private Sub DtpDdTm_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDdTm.DropDown
        Try
            RemoveHandler DtpDdTm.ValueChanged, AddressOf DtpDdTm_ValueChanged
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm_DropDown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Same two-digit day/month formatting as the start picker. ErBnaam holds the picker text
    ''' during the conversion.
    ''' </summary>
    Private Sub DtpDdTm_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDdTm.ValueChanged
        Dim WrkDat As Date
        Dim WrkDag As String
        Dim WrkMnd As String

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1
            ErBnaam = DtpDdTm.Text
            'Zet datum waarden om naar een gelijkvormige string van 2 posities voor de originale 
            Fase = 3
            WrkDat = DtpDdTm.Value
            Fase = 5
            WrkDag = Format(WrkDat.Day, "00")
            WrkMnd = Format(WrkDat.Month, "00")
            Oude = WrkDag & "/" & WrkMnd

            'en zet vervolgens de ingestelde waarde terug in het tekstveld 
            Fase = 7
            MebDdTm.Text = Oude

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm"
            ErPres()
        End Try


    End Sub

    Private Sub ChkJpPop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkJpPop.CheckedChanged
        'if JP over 1 pop is checked then aanv. jp. can only be posted from the payroll and not posted in the journal  
        Try
            ' Unchecking JP pop enables ChkAanv again but does not restore its earlier check
            ' state.
            If ChkJpPop.Checked Then
                ChkAanv.Checked = False
                ChkAanv.Enabled = False
            Else
                ChkAanv.Enabled = True
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - ChkJpPop_Checkedchanged"
            ErPres()
        End Try
    End Sub

End Class
