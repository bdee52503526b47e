''' <summary>
''' Modal prompt form with one text box, driven through its ShowDialog overload. The caller fills in
''' the title, prompt and default text, and the form blocks until OK or Cancel closes it. Both
''' buttons write returnValue before closing, and the overload copies it out through a ByRef
''' argument. Key filtering for the digits-only and no-spaces modes is split across KeyDown, which
''' decides, and KeyPress, which suppresses the character.
''' </summary>
Public Class frm_InputBox
    ''' <summary>
    ''' Set by KeyDown and read by the KeyPress that follows for the same keystroke.
    ''' </summary>
    Private cancelInvoer As Boolean = False
    Protected returnValue As String = ""
    Protected allowBlankReturn As Boolean
    Protected _onlyNumbers As Boolean = False
    Protected _spatiesToegestaan As Boolean = True

    WriteOnly Property SetSpatiesToegestaan As Boolean
        Set(value As Boolean)
            _spatiesToegestaan = value
        End Set
    End Property
    WriteOnly Property SetOnlyNumbers As Boolean
        Set(value As Boolean)
            _onlyNumbers = value
        End Set
    End Property
    Public Overloads Function ShowDialog(ByVal title As String, ByVal promptText As String, _
            ByVal defaultText As String, ByRef inputValue As String, ByVal allowBlank As Boolean, Optional ByVal positionLeft As Integer = 0, Optional ByVal positionTop As Integer = 0) As System.Windows.Forms.DialogResult
        Me.Text = title
        lbl_Prompt.Text = promptText
        txt_Input.Text = defaultText
        allowBlankReturn = allowBlank

        ' With an empty default the OK button starts disabled unless blanks are allowed.
        ' TextChanged keeps this rule while the user types.
        If defaultText.Length = 0 Then
            cmd_Ok.Enabled = allowBlankReturn
        End If

        ' Als meerdere regels in prompt, dan label iets naar beneden schuiven en dialoogvorm iets vergroten
        If lbl_Prompt.Height > 13 Then
            ' A label taller than 13 pixels is treated as holding several lines. The text box then
            ' moves 10 pixels below it and the form grows by the label height.
            txt_Input.Top = lbl_Prompt.Top + lbl_Prompt.Height + 10
            Me.Height = Me.Height + lbl_Prompt.Height
        End If

        ' Positie van inputbox inlezen en Startposition op manual zetten
        If positionLeft <> 0 And positionTop <> 0 Then
            ' Both coordinates must be non-zero; a zero in either one centres the form on screen
            ' instead.
            Me.Left = positionLeft
            Me.Top = positionTop
        Else
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        End If

        ' Blocks until a button handler closes the form, so returnValue is final when it is copied
        ' out.
        MyBase.ShowDialog()
        inputValue = returnValue
        Return Me.DialogResult

    End Function

    Private Sub cmd_Cancel_Click(sender As Object, e As EventArgs) Handles cmd_Cancel.Click
        ' Cleared so a cancelled dialog hands back an empty string.
        returnValue = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        returnValue = txt_Input.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub txt_Input_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Input.KeyDown
        cancelInvoer = False
        ' Backspace and Delete are never blocked and never trigger OK.
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Then
        Else
            If _spatiesToegestaan = False Then
                If e.KeyCode = Keys.Space Then cancelInvoer = True
            End If
            If _onlyNumbers = True Then
                ' Main-row digits, numpad digits, the numpad decimal key and the period key pass
                ' without Shift. Everything else is swallowed.
                If (e.KeyCode < Keys.D0 Or e.KeyCode > Keys.D9) _
                    And (e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9) _
                    And (e.KeyCode <> Keys.Decimal) And (e.KeyCode <> Keys.OemPeriod) Or e.Shift Then
                    cancelInvoer = True
                End If
            End If

            ' Return submits only under the same condition that enables OK, so Enter cannot get
            ' past the blank check.
            If (txt_Input.Text.Length > 0 Or allowBlankReturn) And e.KeyCode = Keys.Return Then
                cmd_Ok_Click(sender, e)
            End If
        End If

    End Sub

    Private Sub txt_Input_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Input.KeyPress
        ' Suppresses the character when the preceding KeyDown flagged it.
        e.Handled = cancelInvoer

    End Sub

    Private Sub txt_Input_TextChanged(sender As Object, e As EventArgs) Handles txt_Input.TextChanged
        If txt_Input.Text.Length = 0 Then
            cmd_Ok.Enabled = allowBlankReturn
        Else
            cmd_Ok.Enabled = True
        End If

    End Sub

    Private Sub frm_InputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
