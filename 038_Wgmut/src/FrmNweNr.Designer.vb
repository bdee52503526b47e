<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNweNr
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUitleg = New System.Windows.Forms.Label
        Me.cmdVerder = New System.Windows.Forms.Button
        Me.cmdAnnuleer = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblUitleg
        '
        Me.lblUitleg.Location = New System.Drawing.Point(12, 12)
        Me.lblUitleg.Name = "lblUitleg"
        Me.lblUitleg.Size = New System.Drawing.Size(300, 60)
        Me.lblUitleg.Text = "U maakt een nieuwe administratie. Geef daarna in het keuzescherm een uniek nummer van 3 posities en klik op Aanmaken."
        '
        'cmdVerder
        '
        Me.cmdVerder.Location = New System.Drawing.Point(116, 80)
        Me.cmdVerder.Name = "cmdVerder"
        Me.cmdVerder.Size = New System.Drawing.Size(95, 23)
        Me.cmdVerder.TabIndex = 0
        Me.cmdVerder.Text = "&Verder"
        '
        'cmdAnnuleer
        '
        Me.cmdAnnuleer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuleer.Location = New System.Drawing.Point(217, 80)
        Me.cmdAnnuleer.Name = "cmdAnnuleer"
        Me.cmdAnnuleer.Size = New System.Drawing.Size(95, 23)
        Me.cmdAnnuleer.TabIndex = 1
        Me.cmdAnnuleer.Text = "&Annuleren"
        '
        'FrmNweNr
        '
        Me.AcceptButton = Me.cmdVerder
        Me.CancelButton = Me.cmdAnnuleer
        Me.ClientSize = New System.Drawing.Size(324, 115)
        Me.Controls.Add(Me.lblUitleg)
        Me.Controls.Add(Me.cmdVerder)
        Me.Controls.Add(Me.cmdAnnuleer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmNweNr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nieuwe werkgever"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUitleg As System.Windows.Forms.Label
    Friend WithEvents cmdVerder As System.Windows.Forms.Button
    Friend WithEvents cmdAnnuleer As System.Windows.Forms.Button
End Class
