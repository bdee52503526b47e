' Lets the user rename up to 100 departments in the shared Afd array, changing Afd only when the
' user confirms. On load the names are copied into the form's TempAfd buffer and shown as "number
' name" rows. Clicking a row opens an inline editor, and its OK writes the text back to the buffer
' and rebuilds the list. Only the exit button copies the buffer into Afd and calls SchrijfAfd, so
' the cancel button discards every edit from this session.
Imports SelnoDor.GeneralFunctions

Public Class frmAfds

   ''' <summary>
   ''' Working copy of the department names; slots 1 to 100 hold departments 1 to 100, the same
   ''' numbering as Afd.
   ''' </summary>
   Dim TempAfd(100) As String

   Private Sub FrmAfds_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
      Try
         Fase = 0
         ErBnaam = ""
         ' Enter acts like Tab so the user can move between fields with the keyboard; suppressing
         ' the keypress keeps Enter from also reaching the focused control.
         If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.SuppressKeyPress = True
         ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
            Help.ShowHelp(Me, "https://support.example/kennisbank/werkgever")
            e.SuppressKeyPress = True
         End If
      Catch exc As Exception
         ErModule = "WgMut - FormKeyDown"
         ErPres()
      End Try
   End Sub
   Private Sub FrmAfds_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try
         Oude = "U kunt de journaalposten splitsen naar afdelingen. " _
         & "U kunt iedere werknemer aan een afdeling koppelen. " _
         & "De nummers van de afdelingen kunnen bij EXPORT naar " _
         & "boekhoudpakketten gebruikt worden als kostenplaats. " _
         & "Bij het printen van de journaalposten worden de afdelingen " _
         & "stuk voor de stuk geprint, waarbij de naam van de afdeling " _
         & "bovenaan de kolom wordt geplaatst. " _
         & "Door hieronder op de gewenste afdeling te klikken kunt u de " _
         & "naam van de afdeling wijzigen. "
         lblPicKop.Text = Oude
         Fase = 40
         LstAfd.Items.Clear()
         Dim i As Integer
         For i = 0 To 99
            ' List position i shows department i + 1, so row 0 is department 1; the click and OK
            ' handlers rely on this offset.
            TempAfd(i + 1) = Afd(i + 1)
            LstAfd.Items.Add(i + 1 & " " & Afd(i + 1))            'Afdelingen
         Next
      Catch exc As Exception
         ErModule = "WG(dn) - FrmAfds - FrmLoad"
         ErPres()
      End Try
   End Sub
   Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancel.Click
      Close()
   End Sub

   Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
      Try
         Dim i As Integer
         For i = 0 To 99
            Afd(i + 1) = TempAfd(i + 1)
         Next
         SchrijfAfd()
         Close()
      Catch exc As Exception
         ErModule = "WG(dn) - FrmAfds - CmdExit_Click"
         ErPres()
      End Try
   End Sub
   Private Sub LstAfd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LstAfd.Click
      Try
         lblAfd.Visible = True
         TxtAfd.Visible = True
         CmdAfdOk.Visible = True
         cmdAfdCan.Visible = True
         TxtAfd.Text = TempAfd(LstAfd.SelectedIndex + 1)
         ' The list stays disabled while the editor is open, so the selected index cannot change
         ' before OK reads it.
         LstAfd.Enabled = False
      Catch exc As Exception
         ErModule = "WG(dn) - FrmAfds - LstAfd_Click"
         ErPres()
      End Try
   End Sub

   Private Sub CmdAfdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAfdOk.Click
      Try
         LstAfd.Enabled = True
         Dim i As Integer
         i = LstAfd.SelectedIndex
         TempAfd(i + 1) = TxtAfd.Text
         ' The whole list is rebuilt instead of one row being updated, which also clears the
         ' selection.
         LstAfd.Items.Clear()
         For i = 0 To 99
            LstAfd.Items.Add(i + 1 & " " & TempAfd(i + 1))
         Next
         lblAfd.Visible = False
         TxtAfd.Visible = False
         CmdAfdOk.Visible = False
         cmdAfdCan.Visible = False
      Catch exc As Exception
         ErModule = "WG(dn) - FrmAfds - CmdAfdOK_Click"
         ErPres()
      End Try
   End Sub

   Private Sub CmdAfdCan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAfdCan.Click
      Try
         LstAfd.Enabled = True
         ' Only the editor is cleared and hidden; the buffer keeps the department's previous name.
         TxtAfd.Text = ""
         lblAfd.Visible = False
         TxtAfd.Visible = False
         CmdAfdOk.Visible = False
         cmdAfdCan.Visible = False
      Catch exc As Exception
         ErModule = "WG(dn) - FrmAfds - CmdAfdCan_Click"
         ErPres()
      End Try
   End Sub


   Private Sub TxtAfd_Enter(sender As Object, e As EventArgs) Handles TxtAfd.Enter
      Try
         ' Deferring SelectAll until pending messages are processed keeps the mouse click that
         ' gave focus from replacing the selection with a caret.
         Me.BeginInvoke(New Action(Sub()
                                      TxtAfd.SelectAll()
                                   End Sub))
      Catch
         Err.Clear()
         Exit Sub
      End Try
   End Sub

End Class
