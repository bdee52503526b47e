' Lets the user pick either a range of period numbers or a day/month date range within ditJaar,
' checks the input and opens frm_PrintPaww. The two radio buttons run KeuzePTP, which enables one
' set of inputs and sets Keuze. The date pickers copy their chosen day and month into the masked
' boxes as "dd/mm". CmdGo reads the choice again, validates it, writes the result into shared
' variables such as Pvan, Ptm, DDvan, DDtm, TijdVakPerNr and SamVoeg, and then shows the print
' form. When this form closes, frm_WerkgeverKies is shown again unless CmdExit set
' quitingApplication first.
Imports QuaviVio.ModSpaww
Imports SelnoDor
Imports LogiSalDataClasses
Imports LogiSal.My
Imports System.Drawing.Printing


Public Class Frm_KeuzePer

  Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
    Try
      Try
        frm_WerkgeverKies.Show()
        Me.Close()
      Catch ex As Exception
      End Try
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdTerug_Click"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' quitingApplication must be True before Me.Close, because Close raises FormClosing, which makes
  ''' frm_WerkgeverKies visible again whenever the flag is False.
  ''' </summary>
  Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
    Try
      Fase = 0
      ErBnaam = ""
      quitingApplication = True
      CloseForm("frm_WerkgeverKies")
      Me.Close()
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdExit_Click"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Every way out of this handler, including the error path, calls KnoppenTerug, so the buttons
  ''' disabled below are always enabled again.
  ''' </summary>
  Private Sub CmdGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdGo.Click
    Try
      Dim Messaarr(0 To 5) As String
      Dim Fout As Integer = 0
      ' Refresh paints the wait cursor and the disabled buttons at once, before the validation and
      ' the print form run on this thread.
      Me.Cursor = Cursors.WaitCursor
      CmdGo.Text = "Moment a.u.b."
      CmdGo.Enabled = False
      CmdTerug.Enabled = False
      CmdExit.Enabled = False
      Me.Refresh()

      ' Keuze is read again from the radio button here rather than trusted from KeuzePTP, so the
      ' check follows what is visibly selected.
      Keuze = 0
      Fase = 5
      If rdb_TijdVak.Checked = True Then
        Keuze = 1
      Else
        Keuze = 0
      End If

      ' Each array index matches a Fout code. Index 0 stays empty because Fout = 0 means there is
      ' no error.
      Fase = 11
      Messaarr(1) = "Ingevoerde waarde voor Periode klopt niet."
      Messaarr(2) = "Periode t/m is kleiner dan Periode van."
      Messaarr(3) = "De door u ingevoerde datum bestaat niet"
      Messaarr(4) = "De door u ingevoerde datum bestaat niet"
      Messaarr(5) = "Datum t/m is kleiner dan Datum van."

      Fase = 12
      Klok = FormatDateTime(Now, DateFormat.GeneralDate)

      Fase = 14
      Fout = 0
      If Keuze = 0 Then
        Fase = 17
        ' The checks run in order, so a range error overrides a negative value. For example, van
        ' "5" and t/m "3" gives Fout = 2.
        If Val(GPerVan.Text) < 0 Then Fout = 1
        If Val(GPerTM.Text) < 0 Then Fout = 1
        If Val(GPerTM.Text) < Val(GPerVan.Text) Then Fout = 2
        If Fout <> 0 Then
          MessageBox.Show(Messaarr(Fout), "Invoercontrole", MessageBoxButtons.OK)
          GPerTM.Focus()
          KnoppenTerug()
          Exit Sub
        End If
        ' Conversion to integers happens only after the Val checks have passed.
        Pvan = Convert.ToInt32(GPerVan.Text)
        Ptm = Convert.ToInt32(GPerTM.Text)
      ElseIf Keuze = 1 Then
        Fase = 21
        ' The mask text "dd/mm" gets the working year appended, for example "31/12" becomes
        ' "31/12/" plus ditJaar, before IsDatum checks it.
        Oude = MebDdVan.Text & "/" & ditJaar.ToString
        If IsDatum(Oude) = False Then Fout = 3
        Oude = MebDdTm.Text & "/" & ditJaar.ToString
        ' When both dates are invalid, Fout ends as 4, so only the t/m message is shown and focus
        ' goes to MebDdTm.
        If IsDatum(Oude) = False Then Fout = 4
        If Fout <> 0 Then
          MessKop = "Invoercontrole"
          MessBody = Messaarr(Fout)
          Antw = MessageBox.Show(MessBody, MessKop,
                 MessageBoxButtons.OK, MessageBoxIcon.Information)
          If Fout = 3 Then MebDdVan.Focus()
          If Fout = 4 Then MebDdTm.Focus()
          KnoppenTerug()
          Exit Sub
        End If

        Fase = 26
        DDvan = CDatum(MebDdVan.Text & "/" & ditJaar.ToString, "00/00/0000")
        DDtm = CDatum(MebDdTm.Text & "/" & ditJaar.ToString, "00/00/0000")

        Fase = 29
        ' DateDiff("n", DDtm, DDvan) counts the minutes from DDtm to DDvan. A positive result
        ' means the start date is later. For example, van 15/03 and t/m 01/03 gives a positive
        ' count, so Fout = 5.
        Getal = DateDiff("n", DDtm, DDvan)
        If Getal > 0 Then Fout = 5
        If Fout <> 0 Then
          Fase = 31
          MessKop = "Invoercontrole"
          MessBody = Messaarr(Fout)
          Antw = MessageBox.Show(MessBody, MessKop,
                 MessageBoxButtons.OK, MessageBoxIcon.Information)
          MebDdVan.Focus()
          KnoppenTerug()
          Exit Sub
        End If
      End If
      Fase = 301
      ' The flag is cleared on every run. It is set True only after a valid period number is
      ' entered in date-range mode, so period mode always leaves it False.
      PerNrAanvTijdvak = False
      If Keuze = 1 Then
        Fase = 43
        Oude = "Boekingen dienen altijd te worden toegewezen aan een periode."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "U wenst een selectie op basis van tijdvak."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Geef hieronder de PERIODE waarmee we de uitkomsten weergeven."

        ' Cancel returns an empty string, which the next line replaces with "1". Cancel therefore
        ' means period 1, not an abort.
        Dim PerNumJn = Interaction.InputBox(Oude, "Boekingen toekennen aan een periode", "1")
        Me.Refresh()
        If PerNumJn = "" Then PerNumJn = "1"
        Fase = 47
        ' Values outside 1..99 end the run without a message. For example, "0" stops here, while
        ' "12" gives TVperiode = 12 and sets both Pvan and Ptm to 12.
        If Val(PerNumJn) < 1 Or Val(PerNumJn) > 99 Then
          KnoppenTerug()
          Exit Sub
        End If
        TVperiode = Convert.ToInt32(PerNumJn)
        Pvan = TVperiode 'pas bij invullen tijdvak--->niets op geel
        Ptm = TVperiode 'pas bij invullen tijdvak--->niets op geel
        PerNrAanvTijdvak = True
        TijdVakPerNr = TVperiode
        Me.Refresh()
      End If
      ' SamVoeg is set here only for date-range selection. This form never sets it back to False.
      If Keuze = 1 Then SamVoeg = True

      ' A new print form is opened on each click without waiting for it. This form stays open, and
      ' its buttons are enabled again right away.
      Dim Paww As New frm_PrintPaww
      Paww.Show()
      KnoppenTerug()
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdGo_click"
      KnoppenTerug()
      ErPres()
    End Try
  End Sub

  Private Sub FrmKeuzePer_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
    Try
      GPerVan.Focus()

    Catch ex As Exception
      KnoppenTerug()
    End Try
  End Sub

  ''' <summary>
  ''' Closing through CmdTerug or the window's close box leaves quitingApplication False, so the
  ''' selection form is made visible again.
  ''' </summary>
  Private Sub Frm_05KeuzePer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      Fase = 0
      ErBnaam = ""
      If quitingApplication = False Then
        Application.OpenForms.Item("frm_WerkgeverKies").Visible = True
      End If
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - Frm_05KeuzePer_FormClosing"
      ErPres()
    End Try
  End Sub

  Private Sub FrmKeuzePer_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      Fase = 0
      ErBnaam = ""
      ' Enter is turned into Tab so the user moves to the next field. SuppressKeyPress keeps the
      ' Enter key from also reaching the focused control.
      If e.KeyCode = Keys.Enter Then
        SendKeys.Send("{TAB}")
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.F1 _
      Or e.KeyCode = Keys.F2 Then
        ' F1 and F2 both open the same help page, and the key press is suppressed afterwards.
        System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/paww")
        e.SuppressKeyPress = True
      End If

    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - From_KeyDown"
      ErPres()
    End Try
  End Sub


  ''' <summary>
  ''' The defaults cover the whole year. Periods run from "01" to WG(27), and dates from 01/01 to
  ''' 31/12. Setting rdb_Periode raises CheckedChanged, which runs KeuzePTP, whenever that changes
  ''' the checked state.
  ''' </summary>
  Private Sub FrmKeuzePer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    '#### LET OP: FrmAankondig sluiten.
    Try
      Me.Text = "PAWW " & ditJaar.ToString & " " & Trim(WG(1))
      GPerVan.Text = "01"
      GPerTM.Text = WG(27)
      MebDdVan.Text = "01/01"
      MebDdTm.Text = "31/12"
      ChkHeleJaar.Checked = False
      rdb_Periode.Checked = True
      Dim Kop As String
      Kop = "Elke keer als u een PAWW overzicht wenst worden alle gemaakte boekingen doorlopen en opgeteld."
      Kop = Kop + Environment.NewLine
      Kop = Kop + "Er wordt geen historie bewaard. "
      Kop = Kop + Environment.NewLine
      Kop = Kop + "Als u kiest voor 1 periode dan kunt u een SEPA maken. "
      lblPicKop.Text = Kop
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - FormLoad"
      ErPres()
    End Try
  End Sub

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
  ''' Only one set of inputs is enabled at a time: the period boxes, or the masked date boxes
  ''' together with their pickers. Keuze is set to match, and focus moves to the first enabled box.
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


  Private Sub ChkHeleJaar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    Try
      If ChkHeleJaar.Checked = True Then
        rdb_TijdVak.Checked = True
        MebDdVan.Text = "01/01"
        MebDdTm.Text = "31/12"
      Else
        rdb_Periode.Checked = True
      End If
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmWgKeuzePer - ChkHeleJaar"
      ErPres()
    End Try
  End Sub

  Private Sub MebDdVan_Enter(sender As Object, e As EventArgs) Handles MebDdVan.Enter
    Try
      ' BeginInvoke delays SelectAll until focus handling has finished. Otherwise the caret that a
      ' mouse click places would undo the selection.
      Me.BeginInvoke(Sub() MebDdVan.SelectAll())
    Catch ex As Exception
      Err.Clear()
    End Try
  End Sub

  Private Sub MebDdVan_LostFocus(sender As Object, e As EventArgs) Handles MebDdVan.LostFocus
    Try
      IsDatum(MebDdVan.Text & "/" & ditJaar.ToString)
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - MebDdVan-lostfocus"
      ErPres()
    End Try
  End Sub

  Private Sub MebDdTm_Enter(sender As Object, e As EventArgs) Handles MebDdTm.Enter
    Try
      Me.BeginInvoke(Sub() MebDdTm.SelectAll())
    Catch ex As Exception
      Err.Clear()
    End Try
  End Sub

  Private Sub MebDdTm_LostFocus(sender As Object, e As EventArgs) Handles MebDdTm.LostFocus
    Try
      ' While the t/m date cannot be read as a date in ditJaar, focus is pulled back so the user
      ' stays in this box.
      If IsDatum(MebDdTm.Text & "/" & ditJaar.ToString) = False Then
        Try
          MebDdTm.Focus()
        Catch ex2 As Exception
        End Try
      End If
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - MebDdtm-lostfocus"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Setting the dates before checking rdb_TijdVak means KeuzePTP enables boxes that already hold
  ''' 01/01 and 31/12. Unchecking the box changes nothing here.
  ''' </summary>
  Private Sub ChkHeleJaar_CheckedChanged_1(sender As Object, e As EventArgs) Handles ChkHeleJaar.CheckedChanged
    Try
      If ChkHeleJaar.Checked = True Then
        MebDdVan.Text = "01/01"
        MebDdTm.Text = "31/12"
        rdb_TijdVak.Checked = True
      End If
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - ChkHeleJaar-CheckedChanged"
      ErPres()
    End Try
  End Sub

  Private Sub DtpDdVan_CloseUp(sender As Object, e As EventArgs) Handles DtpDdVan.CloseUp
    Try
      ' ValueChanged is detached on DropDown, so it is attached again and the chosen date is copied
      ' here when the calendar closes.
      AddHandler Me.DtpDdVan.ValueChanged, AddressOf Me.DtpDdVan_ValueChanged
      DtpDdVan_ValueChanged(sender, EventArgs.Empty)
    Catch ex As Exception

    End Try
  End Sub

  Private Sub DtpDdVan_DropDown(sender As Object, e As EventArgs) Handles DtpDdVan.DropDown
    Try
      ' While the calendar is open, moving through months does not copy each passing value into
      ' MebDdVan. The removal here and the add in CloseUp must stay paired, because an extra add
      ' would make ValueChanged run twice for every change.
      RemoveHandler Me.DtpDdVan.ValueChanged, AddressOf Me.DtpDdVan_ValueChanged
    Catch ex As Exception
    End Try
  End Sub

  Private Sub DtpDdVan_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdVan.ValueChanged
    Try
      Fase = 0
      ErBnaam = ""
      Dim Da As DateTime
      Fase = 1
      Da = DtpDdVan.Value
      Fase = 5
      Dim sDag, sMaand As String
      ' Only day and month are kept, each padded to two digits. For example, 5 March becomes
      ' "05/03", and the year is added again from ditJaar during validation.
      sDag = Format(Da.Day, "00")
      sMaand = Format(Da.Month, "00")
      Oude = sDag & "/" & sMaand
      Fase = 7
      MebDdVan.Text = Oude
    Catch Exc As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdVan"
      ErPres()
    End Try

  End Sub


  Private Sub DtpDdTm_CloseUp(sender As Object, e As EventArgs) Handles DtpDdTm.CloseUp
    Try
      ' ValueChanged is detached on DropDown, so it is attached again and the chosen date is copied
      ' here when the calendar closes.
      AddHandler Me.DtpDdTm.ValueChanged, AddressOf Me.DtpDdTm_ValueChanged
      DtpDdTm_ValueChanged(sender, EventArgs.Empty)
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm_CloseUp"
      ErPres()
    End Try
  End Sub

  Private Sub DtpDdTm_DropDown(sender As Object, e As EventArgs) Handles DtpDdTm.DropDown
    Try
      ' Paired with the AddHandler in DtpDdTm_CloseUp in the same way as the start-date picker.
      RemoveHandler Me.DtpDdTm.ValueChanged, AddressOf Me.DtpDdTm_ValueChanged
    Catch ex As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm_DropDown"
      ErPres()
    End Try
  End Sub

  Private Sub DtpDdTm_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdTm.ValueChanged
    Try
      Fase = 0
      ErBnaam = ""

      Dim Da As DateTime
      Fase = 1
      ' The picker's displayed text is stored in ErBnaam before the value is read, so it is
      ' already set if ErPres runs from this handler's catch.
      ErBnaam = DtpDdTm.Text
      Fase = 3
      Da = DtpDdTm.Value
      Fase = 5
      Dim sDag, sMaand As String
      sDag = Format(Da.Day, "00")
      sMaand = Format(Da.Month, "00")
      Oude = sDag & "/" & sMaand
      Fase = 7
      MebDdTm.Text = Oude
    Catch Exc As Exception
      ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Undoes the busy state that CmdGo sets up: the default cursor, the "OK" caption and all three
  ''' buttons enabled.
  ''' </summary>
  Public Sub KnoppenTerug()
    Me.Cursor = Cursors.Default
    CmdGo.Text = "OK"
    CmdGo.Enabled = True
    CmdTerug.Enabled = True
    CmdExit.Enabled = True
    Me.Refresh()
  End Sub

End Class
