Imports System.IO
Imports SelnoDor

Public Class Frm_NweNr
  Private Sub Frm_NweNr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      Fase = 0 : ErBnaam = ""
      ' Dit is vragen naar een nieuw werknemer nummer
      If e.KeyCode = Keys.Enter Then
        ' KeyPreview is set, so the form sees Enter first and turns it into a Tab to move focus to
        ' the next control.
        SendKeys.Send("{TAB}") : e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
        Help.ShowHelp(Me, "https://support.example/kennisbank/nieuwe-werknemer") : e.SuppressKeyPress = True
      End If
    Catch ex As Exception
      ErModule = "Werknemer - FrmNweNr - FormKeyDown" : ErPres()
    End Try
  End Sub

  Private Sub Frm_NweNr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Dim Tekst As String
      If ArbeidsVerhouding2 Then Tekst = "U maakt een tweede inkomstenverhouding" _
        Else Tekst = "Als u van een werknemer een tweede dienstverband wilt " & Environment.NewLine & "maken dan kunt u de werknemer ook kopieren. Annuleer" & Environment.NewLine & "hier en open de betreffende werknemer en klik op" & Environment.NewLine & "de knop '2e contract' aan de rechterkant."
      If WnHoogsteNieuwe < 10000 Then
        Dim NwNr As String = WnHoogsteNieuwe.ToString
        ' Left-pads with zeros to four digits, e.g. 42 becomes "0042". Only values below 10000 are
        ' prefilled.
        Do While NwNr.Length < 4 : NwNr = "0" & NwNr : Loop ' Als het nummer uit minder dan 4 karakters bestaat, dan nullen invullen
        lgs_WgNummer.Text = NwNr
      End If
      lbl_AlsCopie.Text = Tekst : lgs_WgNummer.Focus()
    Catch ExcKopieeren As Exception
      ErModule = "EmplMut - frmNweNr - cmd_Nieuw_Click" : ErPres()
    End Try
  End Sub

  Private Sub cmdMaak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMaak.Click
    Try
      '   Dit is een nieuw nummer, dan moeten we op zoek naar het eerste vrije nummer
      Fase = 2
      If lgs_WgNummer.GetalAsInteger = 0 Then ' Deze is er op gehit
        MessageBox.Show("Waarde nul is niet toegestaan. Nummer moet hoger zijn dan hoogste huidige werknemer.", "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
        lgs_WgNummer.Select() : Exit Sub
      End If

      Fase = 4
      ' When WnHoogsteNieuwe is 10000 this check is skipped; otherwise a number below
      ' WnHoogsteNieuwe needs the user's explicit consent.
      If Not (WnHoogsteNieuwe = 10000 OrElse lgs_WgNummer.GetalAsInteger >= WnHoogsteNieuwe) Then
        Dim Vraag As String = "In verband met de loonaangifte bent u verplicht een nummer te kiezen dat uniek is (hoger is dan het hoogste nummer dat ooit gebruikt is)." & Environment.NewLine & _
                              "Kies voor JA om het hoogste nummer + 1 te nemen."
        Fase = 6 : If MessageBox.Show(Vraag, "Nieuwe werknemer", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
          ' After changing the value the handler runs again, so the zero, highest-number and
          ' uniqueness checks all repeat on the new number.
          lgs_WgNummer.AddValue(WnHoogsteNieuwe) : cmdMaak_Click(Me, e) : Exit Sub
        End If
        Fase = 8
        If MessageBox.Show("Neemt u zelf de verantwoordelijkheid voor het uniek-zijn van het nummer?" & Environment.NewLine & "Het nummer mag niet gebruikt zijn vanaf 1 januari 2007.", "U kiest zelf", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
          lgs_WgNummer.AddValue(WnHoogsteNieuwe) : cmdMaak_Click(Me, e) : Exit Sub
        End If
      End If

      '   Nieuw Nummer is geaccepteerd
      Fase = 21 : Fout = 0
      For WgTel As Integer = 1 To EmpLaatste
        ' Val compares numerically, so "0042" in the index matches an entry of 42.
        If Val(EmpDex(WgTel)) = Val(lgs_WgNummer.Text) Then Fout = 1 : Exit For
      Next
      ' Exiting here leaves the dialog open and no files are written.
      Fase = 25 : If Fout = 1 Then MessageBox.Show("Nummer niet uniek!", "Nummercontrole", MessageBoxButtons.OK, MessageBoxIcon.Error) : lgs_WgNummer.Focus() : Exit Sub

      '   Nieuw nummer is uniek -- Dan de 'mutaties' maken bij bestaande werknemer
      Fase = 29 : EmpNr = lgs_WgNummer.GetalAsFormatted
      '   Nieuw gemaakte werknemer bestaat uit 3 bestanden; Emxxxx.dat, TExxxx.dat en LKxxxx.dat
      '     De Em en TE uit een masterbestand (dat ziet er nu voor Logisal zo uit: masEmp.fix en masRTB.fix)
      '     de LK is een leeg bestand
      '   In bestand xxxxxx.wgs (staat in WgNr) kan een opmerking staan die aandacht vereist
      Fase = 31
      If Not ArbeidsVerhouding2 And WG(19).Length > 5 Then MessageBox.Show(WG(19), "Ter herinnering!", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Fase = 35
      If ArbeidsVerhouding2 Then
        '   Als de tweede_dienstverband, wordt er een nieuw nummer gevraagd waarna de bestanden gekopieerd worden.
        File.Copy(Pad & AV2Wg & "\" & AV2Wg & "EM" & AV2Emp & ".dat", Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat", True)
        File.Copy(Pad & AV2Wg & "\" & AV2Wg & "TE" & AV2Emp & ".dat", Pad & WgNr & "\" & WgNr & "TE" & EmpNr & ".dat", True)
        File.Copy(Pad & AV2Wg & "\" & AV2Wg & "LK" & AV2Emp & ".dat", Pad & WgNr & "\" & WgNr & "LK" & EmpNr & ".dat", True)
        '   De bestanden zijn gekopieerd. als dit van een andere werkgever is, geef dan een waarschuwing.
        If AV2Wg <> WgNr Then MessageBox.Show("Controleer zometeen vooral de tab Instelling.", "Werknemer kopieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
        '   Als de tweede_dienstverband hoeft niets meer gewijzigd te worden, de instellingen zijn overgenomen
      Else
        '   Aanmaken vanaf nul.
        Fase = 38 : File.Copy(Pad & "masEmp.fix", Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat", True)
        File.Copy(Pad & "masRTB.fix", Pad & WgNr & "\" & WgNr & "TE" & EmpNr & ".dat", True)
        ' File.Create returns an open stream; disposing it closes the empty LK file so it is not
        ' left locked.
        File.Create(Pad & WgNr & "\" & WgNr & "LK" & EmpNr & ".dat").Dispose()
      End If

      '   De bestanden zijn gekopieerd. Hoeven niets meer bewerkt te worden, de instellingen zijn overgenomen
      olpInformatie.meetellen = True
      ' The new number is added to the index only after all three files exist; the index and
      ' employer record are then written.
      Fase = 41 : EmpLaatste = EmpLaatste + 1
      EmpDex(EmpLaatste) = EmpNr : Call SchrijfEmpDex()
      Fase = 46 : WG(29) = EmpNr : Call SchrijfWgStam()
      Fase = 49 : instellingen.werkNemerLaatstGeopend = EmpNr
      NweEmp = True : VolgEmp = ""
      ' OK tells the caller a new employee was created; Cancel leaves everything unchanged.
      Me.DialogResult = DialogResult.OK : Me.Close()

    Catch ex As Exception
      ErModule = "EmplMut - frmKiesWerknemer - cmd_Aanmaken_Click" : ErPres()
    End Try
  End Sub

  Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
    Try
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
    Catch ex As Exception
      ErModule = "EmplMut - frmKiesWerknemer - cmd_Cancel_Click" : ErPres()
    End Try
  End Sub

  Private Sub lbl_AlsCopie_Click(sender As Object, e As EventArgs) Handles lbl_AlsCopie.Click

  End Sub
End Class
