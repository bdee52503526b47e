<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_NorratecLog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txt_Log = New System.Windows.Forms.TextBox()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Sluiten = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txt_Log
        '
        Me.txt_Log.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Log.BackColor = System.Drawing.Color.White
        Me.txt_Log.Location = New System.Drawing.Point(12, 12)
        Me.txt_Log.Multiline = True
        Me.txt_Log.Name = "txt_Log"
        Me.txt_Log.ReadOnly = True
        Me.txt_Log.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_Log.Size = New System.Drawing.Size(660, 380)
        Me.txt_Log.TabIndex = 0
        Me.txt_Log.WordWrap = False
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Volgende.Location = New System.Drawing.Point(476, 404)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 1
        Me.cmd_Volgende.Text = "&Volgende"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Sluiten
        '
        Me.cmd_Sluiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Sluiten.Location = New System.Drawing.Point(577, 404)
        Me.cmd_Sluiten.Name = "cmd_Sluiten"
        Me.cmd_Sluiten.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Sluiten.TabIndex = 2
        Me.cmd_Sluiten.Text = "&Sluiten"
        Me.cmd_Sluiten.UseVisualStyleBackColor = True
        '
        'frm_NorratecLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 441)
        Me.Controls.Add(Me.cmd_Sluiten)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.txt_Log)
        Me.Name = "frm_NorratecLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upload naar Medewerker App"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_Log As TextBox
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents cmd_Sluiten As Button
End Class
