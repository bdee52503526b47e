' Lets the user apply the premium correction to all entries or limit it to a period range or a
' dd/mm date range. It checks the input, asks for confirmation, and then hands over to Frm5Log.
' The choice is stored in shared variables: PeriodeKeuze, Keuze, Pvan/Ptm or DDvan/DDtm. Load
' builds the title from the deduction or reservation that InhKeuze selects. WelNietZichtbaar keeps
' the enabled state of the inputs in line with ChkAlles and the two options. Each handler reports
' exceptions by setting ErModule and calling ErPres.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Public Class Frm4Periode
  Private Sub Frm4Periode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      ' Fase and ErBnaam are reset on every key press, before the key itself is handled.
      Fase = 0
      ErBnaam = ""

      If e.KeyCode = System.Windows.Forms.Keys.Enter Then
        ' Enter is turned into Tab so it moves to the next field, and SuppressKeyPress stops the
        ' default Enter behaviour.
        System.Windows.Forms.SendKeys.Send("{TAB}")
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = System.Windows.Forms.Keys.F2 Or e.KeyCode = System.Windows.Forms.Keys.F1 Then
        System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/corrigeren-werkgeverspremies")
        e.SuppressKeyPress = True
      End If

    Catch ex As Exception
      ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
      ErPres()
    End Try
  End Sub

  Private Sub Frm4Periode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      Dim ErTekst As String
      Dim ErId As Integer = 0

      ErTekst = "U bent bezig met administratie " & WgNaam
      ErTekst &= vbCr & vbCr
      ' ErId is the zero-based record number. InhKeuze 3 and 4 subtract one from ChInhNr, so that
      ' counter is one-based. An InhKeuze outside 0 to 4 leaves ErId at 0.
      If InhKeuze = 0 Then ErId = NrWa
      If InhKeuze = 1 Then ErId = NrAof
      If InhKeuze = 2 Then ErId = NrWaoDiff
      If InhKeuze = 3 Then ErId = ChInhNr - 1
      If InhKeuze = 4 Then ErId = ChInhNr - 1

      If InhKeuze = 2 Then
        ErTekst &= "Inhouding WHK"
      ElseIf InhKeuze = 4 Then
        ' Records are 30 elements apart, and the name sits at offset 2 in Reser and 50 in WG. For
        ' example, ChInhNr = 3 with InhKeuze = 4 gives ErId 2 and reads Reser(62). InhKeuze = 1
        ' with NrAof = 2 reads WG(110).
        ErTekst &= "Reservering: " & Reser(2 + (ErId * 30))
      Else
        ErTekst &= "Inhouding: " & WG(50 + (ErId * 30))
      End If
      ErTekst &= vbCr

      lbl_FormTitle.Text = ErTekst

      ' Setting Checked only raises CheckedChanged when the value changes, so WelNietZichtbaar is
      ' also called directly in case the box was already checked.
      ChkAlles.Checked = True
      WelNietZichtbaar()

    Catch ex As Exception
      ErModule = "PremieKorr(DN) - Frm4Periode - FormLoad"
      ErPres()
    End Try
  End Sub

  Private Sub lblNaamInh_Click(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
    System.Windows.Forms.SendKeys.Send("{F2}")
  End Sub

  Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
    QuitApplication()
  End Sub

  Private Sub Cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Vorige.Click
    Try
      Frm3Procent.Show()
      Me.Close()
    Catch ex As Exception
      ErModule = "PremieKorr(DN) - Frm4Periode - Cmd_VorigeKlik"
      ErPres()
    End Try
  End Sub

  Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
    Try
      ' Index 0 is unused; ErTel (1 to 5) picks the message to show.
      Dim ErMelding(5) As String
      Dim ErTel As Integer

      If ChkAlles.Checked Then
        PeriodeKeuze = False
      Else
        PeriodeKeuze = True
        Keuze = 0
        ErMelding(1) = "Ingevoerde waarde voor Periode klopt niet."
        ErMelding(2) = "Periode t/m is kleiner dan Periode van."
        ErMelding(3) = "De door u ingevoerde datum bestaat niet"
        ErMelding(4) = "De door u ingevoerde datum bestaat niet"
        ErMelding(5) = "Datum t/m is kleiner dan Datum van."

        ErTel = 0

        If OptKeuze0.Checked Then
          Keuze = 0
          ' Val yields 0 for text that isn't numeric, so such input passes these checks. ErTel 2
          ' is tested last and wins when both errors apply. For example, Van "5" and Tm "3" gives
          ' message 2.
          If Val(GPerVan.Text) < 0 Then ErTel = 1
          If Val(GPerTm.Text) < 0 Then ErTel = 1
          If Val(GPerTm.Text) < Val(GPerVan.Text) Then ErTel = 2

          If Not ErTel = 0 Then
            Resp = MsgBox(ErMelding(ErTel), vbOKOnly, "Invoercontrole")
            GPerTm.Focus()
            Exit Sub
          End If

          Pvan = ConvertToInt32(GPerVan.Text)
          Ptm = ConvertToInt32(GPerTm.Text)
        Else
          Keuze = 1
          ' The check appends the integer part of AP(33) as the year, while the stored dates below
          ' use ditJaar.
          Oude = MebDdVan.Text & "/" & Int(AP(33)).ToString
          If Not IsDatum(Oude) Then ErTel = 3
          Oude = MebDdTm.Text & "/" & Int(AP(33)).ToString
          If Not IsDatum(Oude) Then ErTel = 4
          If Not ErTel = 0 Then
            Resp = MsgBox(ErMelding(ErTel), vbOKOnly, "Invoercontrole")
            ' When both dates are invalid, ErTel ends at 4 and focus goes to the end date.
            If ErTel = 3 Then MebDdVan.Focus()
            If ErTel = 4 Then MebDdTm.Focus()
            Exit Sub
          End If
          DDvan = CDatum(MebDdVan.Text & "/" & ditJaar.ToString, "00/00/0000")
          DDtm = CDatum(MebDdTm.Text & "/" & ditJaar.ToString, "00/00/0000")
          ' DateDiff in minutes from DDtm to DDvan is positive when the start lies after the end.
          ' For example, 01/03 to 01/02 gives ErTel 5.
          Getal = DateDiff("n", DDtm, DDvan)
          If Getal > 0 Then ErTel = 5

          If Not ErTel = 0 Then
            Resp = MsgBox(ErMelding(ErTel), vbOKOnly, "Invoercontrole")
            MebDdVan.Focus()
            Exit Sub
          End If
        End If
      End If
      Oude = "Alleen boekregels van de gekozen premie met het opgegeven percentage worden gewijzigd."
      Oude += vbCr & "Als u JA kiest worden de boekingen daadwerkelijk veranderd."
      Oude += vbCr & "Dit proces is niet omkeerbaar dus u heeft een kopie gemaakt."
      Oude += vbCr & "Akkoord?"
      Resp = MsgBox(Oude, vbYesNo, "Corrigeren Premie")
      ' Answering No returns with the period selection already written to the shared variables.
      If Resp = vbNo Then Exit Sub


      ' The earlier wizard forms are closed before Frm5Log is shown, so only the log form stays
      ' open.
      Frm0Start.Close()
      Frm1Wg.Close()
      Frm2Inhoud.Close()
      Frm3Procent.Close()
      Frm5Log.Show()
      Me.Close()

    Catch ex As Exception
      ErModule = "PremieKorr(DN) - Frm4Periode - Cmd_VolgendeKlik"
      ErPres()
    End Try
  End Sub

  Private Sub OptKeuze0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKeuze0.CheckedChanged
    KeuzeKlik()
  End Sub

  ''' <summary>
  ''' Runs when either option changes and resets both input sets to their defaults. The period runs
  ''' from 0 to WG(27), and the date runs from 01/01 to the first five characters of WG(28).
  ''' </summary>
  Public Sub KeuzeKlik()
    Try
      GPerVan.Text = "0"
      GPerTm.Text = WG(27)
      MebDdVan.Text = "01/01"
      MebDdTm.Text = Microsoft.VisualBasic.Left(WG(28), 5)
      WelNietZichtbaar()

    Catch ex As Exception
      ErModule = "PremieKorr(DN) - Frm4Periode - Sub Keuzeklik"
      ErPres()
    End Try
  End Sub

  Public Sub WelNietZichtbaar()
    Try
      If ChkAlles.Checked Then
        ' Clearing these options raises their CheckedChanged, which re-enters through KeuzeKlik.
        ' The nested call changes nothing further, so it stops there.
        OptKeuze0.Checked = False
        OptKeuze1.Checked = False
        OptKeuze0.Enabled = False
        OptKeuze1.Enabled = False

        GPerVan.Enabled = False
        GPerTm.Enabled = False
        MebDdVan.Enabled = False
        MebDdTm.Enabled = False
        cmd_Volgende.Focus()
      Else
        OptKeuze0.Enabled = True
        OptKeuze1.Enabled = True
        If OptKeuze0.Checked = True Then
          GPerVan.Enabled = True
          GPerTm.Enabled = True
          MebDdVan.Enabled = False
          MebDdTm.Enabled = False
          GPerVan.Focus()
        Else
          GPerVan.Enabled = False
          GPerTm.Enabled = False
          MebDdVan.Enabled = True
          MebDdTm.Enabled = True
          MebDdVan.Focus()
        End If
      End If

    Catch ex As Exception
      ErModule = "PremieKorr(DN) - Frm4Periode - Sub WelNietZichtbaar"
      ErPres()
    End Try
  End Sub

  Private Sub OptKeuze1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKeuze1.CheckedChanged
    KeuzeKlik()
  End Sub

  Private Sub GPerTm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPerTm.Enter
    Try
      ' SelectAll is posted with BeginInvoke so it runs after the focus change finishes and the
      ' whole value stays selected.
      BeginInvoke(New Action(Sub() GPerTm.SelectAll()))
    Catch
      Err.Clear()
    End Try
  End Sub

  Private Sub GPerTm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPerTm.TextChanged
  End Sub

  Private Sub ChkAlles_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAlles.CheckedChanged
    WelNietZichtbaar()
  End Sub

  Private Sub GPerVan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPerVan.Enter
    Try
      BeginInvoke(New Action(Sub() GPerVan.SelectAll()))
    Catch
      Err.Clear()
    End Try
  End Sub

  Private Sub GPerVan_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPerVan.TextChanged
  End Sub


  Private Sub MebDdVan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdVan.Enter
    Try
      BeginInvoke(New Action(Sub() MebDdVan.SelectAll()))
    Catch
      Err.Clear()
    End Try
  End Sub

  Private Sub MebDdVan_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MebDdVan.MaskInputRejected

  End Sub

  Private Sub MebDdTm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdTm.Enter
    Try
      BeginInvoke(New Action(Sub() MebDdTm.SelectAll()))
    Catch
      Err.Clear()
    End Try
  End Sub

  Private Sub MebDdTm_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MebDdTm.MaskInputRejected

  End Sub

End Class
