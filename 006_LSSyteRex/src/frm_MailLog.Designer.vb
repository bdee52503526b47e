<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_MailLog
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Log As TextBox
    Friend WithEvents cmd_Print As Button
    Friend WithEvents cmd_Einde As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txt_Log = New System.Windows.Forms.TextBox()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txt_Log
        '
        Me.txt_Log.Location = New System.Drawing.Point(12, 12)
        Me.txt_Log.Multiline = True
        Me.txt_Log.Name = "txt_Log"
        Me.txt_Log.ReadOnly = True
        Me.txt_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Log.Size = New System.Drawing.Size(560, 380)
        Me.txt_Log.TabIndex = 0
        '
        'cmd_Print
        '
        Me.cmd_Print.Location = New System.Drawing.Point(356, 400)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(105, 25)
        Me.cmd_Print.TabIndex = 1
        Me.cmd_Print.Text = "&Afdrukken"
        Me.cmd_Print.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(467, 400)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(105, 25)
        Me.cmd_Einde.TabIndex = 2
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'frm_MailLog
        '
        Me.ClientSize = New System.Drawing.Size(584, 437)
        Me.Controls.Add(Me.txt_Log)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Name = "frm_MailLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyteRex - verzendlog"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
