<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNweWg
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNr = New System.Windows.Forms.Label
        Me.lblNaam = New System.Windows.Forms.Label
        Me.TxtNaam = New System.Windows.Forms.TextBox
        Me.lblBra = New System.Windows.Forms.Label
        Me.LstBra = New System.Windows.Forms.ListBox
        Me.CmdMaak = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblNr
        '
        Me.lblNr.Location = New System.Drawing.Point(12, 12)
        Me.lblNr.Name = "lblNr"
        Me.lblNr.Size = New System.Drawing.Size(400, 18)
        '
        'lblNaam
        '
        Me.lblNaam.Location = New System.Drawing.Point(12, 40)
        Me.lblNaam.Name = "lblNaam"
        Me.lblNaam.Size = New System.Drawing.Size(100, 18)
        Me.lblNaam.Text = "Naam"
        '
        'TxtNaam
        '
        Me.TxtNaam.Location = New System.Drawing.Point(118, 37)
        Me.TxtNaam.MaxLength = 50
        Me.TxtNaam.Name = "TxtNaam"
        Me.TxtNaam.Size = New System.Drawing.Size(294, 20)
        Me.TxtNaam.TabIndex = 0
        '
        'lblBra
        '
        Me.lblBra.Location = New System.Drawing.Point(12, 68)
        Me.lblBra.Name = "lblBra"
        Me.lblBra.Size = New System.Drawing.Size(100, 18)
        Me.lblBra.Text = "Branche"
        '
        'LstBra
        '
        Me.LstBra.Location = New System.Drawing.Point(118, 68)
        Me.LstBra.Name = "LstBra"
        Me.LstBra.Size = New System.Drawing.Size(294, 160)
        Me.LstBra.TabIndex = 1
        '
        'CmdMaak
        '
        Me.CmdMaak.Location = New System.Drawing.Point(216, 240)
        Me.CmdMaak.Name = "CmdMaak"
        Me.CmdMaak.Size = New System.Drawing.Size(95, 23)
        Me.CmdMaak.TabIndex = 2
        Me.CmdMaak.Text = "&Aanmaken"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(317, 240)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "&Annuleren"
        '
        'FrmNweWg
        '
        Me.ClientSize = New System.Drawing.Size(424, 275)
        Me.Controls.Add(Me.lblNr)
        Me.Controls.Add(Me.lblNaam)
        Me.Controls.Add(Me.TxtNaam)
        Me.Controls.Add(Me.lblBra)
        Me.Controls.Add(Me.LstBra)
        Me.Controls.Add(Me.CmdMaak)
        Me.Controls.Add(Me.CmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmNweWg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nieuwe werkgever"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNr As System.Windows.Forms.Label
    Friend WithEvents lblNaam As System.Windows.Forms.Label
    Friend WithEvents TxtNaam As System.Windows.Forms.TextBox
    Friend WithEvents lblBra As System.Windows.Forms.Label
    Friend WithEvents LstBra As System.Windows.Forms.ListBox
    Friend WithEvents CmdMaak As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
End Class
