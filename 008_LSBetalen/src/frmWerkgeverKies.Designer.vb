<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWerkgeverKies
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_Openen = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(12, 12)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(300, 264)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmd_Openen
        '
        Me.cmd_Openen.Location = New System.Drawing.Point(12, 288)
        Me.cmd_Openen.Name = "cmd_Openen"
        Me.cmd_Openen.Size = New System.Drawing.Size(90, 30)
        Me.cmd_Openen.TabIndex = 1
        Me.cmd_Openen.Text = "&Openen"
        Me.cmd_Openen.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Einde.Location = New System.Drawing.Point(222, 288)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(90, 30)
        Me.cmd_Einde.TabIndex = 2
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'frmWerkgeverKies
        '
        Me.AcceptButton = Me.cmd_Openen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmd_Einde
        Me.ClientSize = New System.Drawing.Size(324, 330)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Openen)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frm_06WerkgeverKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Betalen"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Openen As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
