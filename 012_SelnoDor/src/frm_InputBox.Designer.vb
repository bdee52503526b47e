<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_InputBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
        Me.lbl_Prompt = New System.Windows.Forms.Label()
        Me.txt_Input = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(345, 13)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Ok.TabIndex = 0
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.Location = New System.Drawing.Point(345, 43)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Cancel.TabIndex = 1
        Me.cmd_Cancel.Text = "&Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Prompt
        '
        Me.lbl_Prompt.AutoSize = True
        Me.lbl_Prompt.Location = New System.Drawing.Point(27, 19)
        Me.lbl_Prompt.Name = "lbl_Prompt"
        Me.lbl_Prompt.Size = New System.Drawing.Size(39, 13)
        Me.lbl_Prompt.TabIndex = 2
        Me.lbl_Prompt.Text = "Label1"
        '
        'txt_Input
        '
        Me.txt_Input.Location = New System.Drawing.Point(30, 46)
        Me.txt_Input.Name = "txt_Input"
        Me.txt_Input.Size = New System.Drawing.Size(300, 20)
        Me.txt_Input.TabIndex = 0
        '
        'frm_InputBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 92)
        Me.ControlBox = False
        Me.Controls.Add(Me.txt_Input)
        Me.Controls.Add(Me.lbl_Prompt)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frm_InputBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frm_InputBox"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents cmd_Cancel As Button
    Friend WithEvents lbl_Prompt As Label
    Friend WithEvents txt_Input As TextBox
End Class
