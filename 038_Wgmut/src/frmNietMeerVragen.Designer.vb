<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNietMeerVragen
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMelding = New System.Windows.Forms.Label
        Me.chkNietMeerVragen = New System.Windows.Forms.CheckBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMelding
        '
        Me.lblMelding.Location = New System.Drawing.Point(12, 12)
        Me.lblMelding.Name = "lblMelding"
        Me.lblMelding.Size = New System.Drawing.Size(360, 60)
        '
        'chkNietMeerVragen
        '
        Me.chkNietMeerVragen.Location = New System.Drawing.Point(12, 80)
        Me.chkNietMeerVragen.Name = "chkNietMeerVragen"
        Me.chkNietMeerVragen.Size = New System.Drawing.Size(250, 18)
        Me.chkNietMeerVragen.TabIndex = 1
        Me.chkNietMeerVragen.Text = "Niet meer vragen voor deze werkgever"
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(277, 77)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(95, 23)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&OK"
        '
        'frmNietMeerVragen
        '
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(384, 112)
        Me.Controls.Add(Me.lblMelding)
        Me.Controls.Add(Me.chkNietMeerVragen)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmNietMeerVragen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sector WHK"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMelding As System.Windows.Forms.Label
    Friend WithEvents chkNietMeerVragen As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
