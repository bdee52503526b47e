' Lets the user rename the ten grondslagen held in ModWg.Grondslagen and saves them to a file for
' the current employer. Load copies array slots 1 to 10 into the ten text boxes. The OK handler
' copies changed boxes back into the same slots, rewrites the whole file if anything changed, and
' then closes the form. NmWijz carries the changed state from one OK click to the next. Enter
' moves focus the way Tab does, and entering most of the boxes selects their text.
Imports System.IO
Imports SelnoDor

Public Class frmGrondies
    ''' <summary>
    ''' This is set to True when any field differs from its stored name, and set back only once
    ''' the file is written.
    ''' </summary>
    Private NmWijz As Boolean 

    ''' <summary>
    ''' Turns Enter into a Tab so the user can step through the name boxes with the keyboard.
    ''' SuppressKeyPress stops the original Enter or F-key from also reaching the focused control.
    ''' </summary>
    Private Sub frmGrondies_KeyDown(
        ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        Try
            ' The shared error context is reset on every key press, so ErPres cannot report a
            ' phase or file name left over from an earlier action.
            Fase = 0
            ErBNaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/grondslagen")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmGrondies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Oude is used only as a scratch buffer for the header text and is emptied again after
            ' the label is filled. Each vbCr starts a new line in lblPicKop.
            Oude = "LogiSal werkt met 10 grondslagen. "
            Oude += vbCr
            Oude += "U kunt deze gebruiken in Looncodes maar ook bij Werkgever tab Inhoudingen en/of Reserveringen."
            Oude += vbCr
            Oude += "De namen van de grondslagen kunt u hier desgewenst aanpassen."
            Oude += vbCr
            lblPicKop.Text = Oude
            Oude = ""

            ' Box N shows slot N+1, so TxtNmGr0 maps to Grondslagen(1) and TxtNmGr9 to
            ' Grondslagen(10). The OK handler relies on this same mapping.
            TxtNmGr0.Text = ModWg.Grondslagen(1)
            TxtNmGr1.Text = ModWg.Grondslagen(2)
            TxtNmGr2.Text = ModWg.Grondslagen(3)
            TxtNmGr3.Text = ModWg.Grondslagen(4)
            TxtNmGr4.Text = ModWg.Grondslagen(5)
            TxtNmGr5.Text = ModWg.Grondslagen(6)
            TxtNmGr6.Text = ModWg.Grondslagen(7)
            TxtNmGr7.Text = ModWg.Grondslagen(8)
            txtNmGr8.Text = ModWg.Grondslagen(9)
            TxtNmGr9.Text = ModWg.Grondslagen(10)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmGrondies - FrmKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try
            Fase = 3
            Fase = 6
            ' VB string comparison treats Nothing and "" as equal. An empty box over an unset slot
            ' therefore does not count as a change.
            If TxtNmGr0.Text <> ModWg.Grondslagen(1) Then
                NmWijz = True
                ' The names in ModWg are replaced before the file is written. If the write fails,
                ' ErPres runs and the form stays open, but the new names are already held in
                ' memory. NmWijz then stays True, so the next OK writes them.
                ModWg.Grondslagen(1) = TxtNmGr0.Text 
            End If
            If TxtNmGr1.Text <> ModWg.Grondslagen(2) Then
                NmWijz = True
                ModWg.Grondslagen(2) = TxtNmGr1.Text 
            End If
            If TxtNmGr2.Text <> ModWg.Grondslagen(3) Then
                NmWijz = True
                ModWg.Grondslagen(3) = TxtNmGr2.Text 
            End If
            If TxtNmGr3.Text <> ModWg.Grondslagen(4) Then
                NmWijz = True
                ModWg.Grondslagen(4) = TxtNmGr3.Text
            End If
            If TxtNmGr4.Text <> ModWg.Grondslagen(5) Then
                NmWijz = True
                ModWg.Grondslagen(5) = TxtNmGr4.Text 
            End If
            If TxtNmGr5.Text <> ModWg.Grondslagen(6) Then
                NmWijz = True
                ModWg.Grondslagen(6) = TxtNmGr5.Text
            End If
            If TxtNmGr6.Text <> ModWg.Grondslagen(7) Then
                NmWijz = True
                ModWg.Grondslagen(7) = TxtNmGr6.Text
            End If
            If TxtNmGr7.Text <> ModWg.Grondslagen(8) Then
                NmWijz = True
                ModWg.Grondslagen(8) = TxtNmGr7.Text
            End If
            If txtNmGr8.Text <> ModWg.Grondslagen(9) Then
                NmWijz = True
                ModWg.Grondslagen(9) = txtNmGr8.Text 
            End If
            If TxtNmGr9.Text <> ModWg.Grondslagen(10) Then
                NmWijz = True
                ModWg.Grondslagen(10) = TxtNmGr9.Text 
            End If

            ' The file is only rewritten when at least one field differs from its stored name, or an
            ' earlier write failed.
            If NmWijz = True Then
                Fase = 9
                ' ErBNaam also holds the target path, so it still names the file if the
                ' StreamWriter throws. For example, WgNr "0042" gives folder 0042 under Pad and
                ' the file 0042GRSL.DAT.
                ErBNaam = Pad & WgNr & "\" & WgNr & "GRSL.DAT"
                Using sw As New StreamWriter(ErBNaam)
                    For i As Integer = 1 To 10
                        ' Every slot is written, not just the changed ones, so the file always has
                        ' ten lines. Each name is wrapped in double quotes, so the name Basis is
                        ' stored as "Basis".
                        sw.Write(ControlChars.Quote & ModWg.Grondslagen(i) & ControlChars.Quote & Environment.NewLine)
                    Next
                    sw.Flush()
                End Using
                ' This line is reached only after the Using block has finished without an
                ' exception. A failed write therefore leaves the flag True.
                NmWijz = False
            End If
            Fase = 30
            ' Any exception above skips this Close, so the form stays open with the user's edits
            ' still in the boxes.
            Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmGrondies - CmdExit"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closes without reading the boxes, so unsaved edits are dropped. Names already copied into
    ''' ModWg by a failed OK are not rolled back.
    ''' </summary>
    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        Close()
    End Sub

    Private Sub TxtNmGr0_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr0.TextChanged

    End Sub

    Private Sub TxtNmGr1_Enter(sender As Object, e As EventArgs) Handles TxtNmGr1.Enter
        Try
            ' The SelectAll is queued with BeginInvoke so it runs after the Enter event has
            ' finished. Otherwise a mouse click that placed the caret could undo the selection.
            BeginInvoke(New Action(Sub() TxtNmGr1.SelectAll()))
        Catch ex As Exception
            ' A failure here only costs the auto-selection, so it is cleared and ignored rather
            ' than reported through ErPres.
            Err.Clear()
        End Try
    End Sub

    Private Sub TxtNmGr1_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr1.TextChanged

    End Sub

    Private Sub TxtNmGr2_Enter(sender As Object, e As EventArgs) Handles TxtNmGr2.Enter
        Try
            BeginInvoke(New Action(Sub() TxtNmGr2.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    Private Sub TxtNmGr2_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr2.TextChanged

    End Sub

    Private Sub TxtNmGr3_Enter(sender As Object, e As EventArgs) Handles TxtNmGr3.Enter
        Try
            BeginInvoke(New Action(Sub() TxtNmGr3.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub TxtNmGr3_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr3.TextChanged

    End Sub

    Private Sub TxtNmGr5_Enter(sender As Object, e As EventArgs) Handles TxtNmGr5.Enter
        Try
            BeginInvoke(New Action(Sub() TxtNmGr5.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub TxtNmGr5_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr5.TextChanged

    End Sub

    Private Sub TxtNmGr6_Enter(sender As Object, e As EventArgs) Handles TxtNmGr6.Enter
        Try
            BeginInvoke(New Action(Sub() TxtNmGr6.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub TxtNmGr6_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr6.TextChanged

    End Sub

    Private Sub TxtNmGr7_Enter(sender As Object, e As EventArgs) Handles TxtNmGr7.Enter
        Try
            BeginInvoke(New Action(Sub() TxtNmGr7.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub TxtNmGr7_TextChanged(sender As Object, e As EventArgs) Handles TxtNmGr7.TextChanged

    End Sub

    Private Sub txtNmGr8_Enter(sender As Object, e As EventArgs) Handles txtNmGr8.Enter
        Try
            BeginInvoke(New Action(Sub() txtNmGr8.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub txtNmGr8_TextChanged(sender As Object, e As EventArgs) Handles txtNmGr8.TextChanged

    End Sub
End Class
