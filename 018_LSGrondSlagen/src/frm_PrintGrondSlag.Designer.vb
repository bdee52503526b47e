<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PrintGrondSlag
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cpp_PrintPreview = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.sfd_SaveAsPdf = New System.Windows.Forms.SaveFileDialog()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Setup = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Email = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmd_Print .. cmd_Einde
        '
        Me.cmd_Print.Location = New System.Drawing.Point(5, 12)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(70, 40)
        Me.cmd_Print.TabIndex = 0
        Me.cmd_Print.Text = "&Print"
        Me.cmd_Setup.Location = New System.Drawing.Point(80, 12)
        Me.cmd_Setup.Name = "cmd_Setup"
        Me.cmd_Setup.Size = New System.Drawing.Size(70, 40)
        Me.cmd_Setup.TabIndex = 1
        Me.cmd_Setup.Text = "P&rinter"
        Me.cmd_PDF.Location = New System.Drawing.Point(155, 12)
        Me.cmd_PDF.Name = "cmd_PDF"
        Me.cmd_PDF.Size = New System.Drawing.Size(70, 40)
        Me.cmd_PDF.TabIndex = 2
        Me.cmd_PDF.Text = "P&DF"
        Me.cmd_Email.Location = New System.Drawing.Point(230, 12)
        Me.cmd_Email.Name = "cmd_Email"
        Me.cmd_Email.Size = New System.Drawing.Size(70, 40)
        Me.cmd_Email.TabIndex = 3
        Me.cmd_Email.Text = "E-&mail"
        Me.cmd_Terug.Location = New System.Drawing.Point(305, 12)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(70, 40)
        Me.cmd_Terug.TabIndex = 4
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Einde.Location = New System.Drawing.Point(380, 12)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(70, 40)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "&Einde"
        '
        'cpp_PrintPreview
        '
        Me.cpp_PrintPreview.Location = New System.Drawing.Point(5, 60)
        Me.cpp_PrintPreview.Name = "cpp_PrintPreview"
        Me.cpp_PrintPreview.Size = New System.Drawing.Size(900, 560)
        Me.cpp_PrintPreview.TabIndex = 6
        '
        'frm_PrintGrondSlag
        '
        Me.ClientSize = New System.Drawing.Size(910, 625)
        Me.Controls.Add(Me.cpp_PrintPreview)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.cmd_Setup)
        Me.Controls.Add(Me.cmd_PDF)
        Me.Controls.Add(Me.cmd_Email)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Einde)
        Me.KeyPreview = True
        Me.Name = "frm_PrintGrondSlag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grondslagen en premies"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cpp_PrintPreview As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents sfd_SaveAsPdf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_Setup As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Email As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
