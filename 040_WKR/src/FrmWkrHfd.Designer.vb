<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWkrHfd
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
        Me.LblKop = New System.Windows.Forms.Label()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.LblTotaal = New System.Windows.Forms.Label()
        Me.CmdBoek = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblKop
        '
        Me.LblKop.Location = New System.Drawing.Point(12, 9)
        Me.LblKop.Name = "LblKop"
        Me.LblKop.Size = New System.Drawing.Size(570, 20)
        Me.LblKop.Text = "Periode   Loon wit   Loon groen   Loonkodes   Boekingen"
        '
        'LL
        '
        Me.LL.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.LL.Location = New System.Drawing.Point(12, 32)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(570, 212)
        Me.LL.TabIndex = 0
        '
        'LblTotaal
        '
        Me.LblTotaal.Location = New System.Drawing.Point(12, 250)
        Me.LblTotaal.Name = "LblTotaal"
        Me.LblTotaal.Size = New System.Drawing.Size(570, 80)
        '
        'CmdBoek
        '
        Me.CmdBoek.Location = New System.Drawing.Point(601, 32)
        Me.CmdBoek.Name = "CmdBoek"
        Me.CmdBoek.Size = New System.Drawing.Size(95, 23)
        Me.CmdBoek.TabIndex = 1
        Me.CmdBoek.Text = "&Boekingen"
        '
        'CmdPrint
        '
        Me.CmdPrint.Location = New System.Drawing.Point(601, 61)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(95, 23)
        Me.CmdPrint.TabIndex = 2
        Me.CmdPrint.Text = "&Rapport"
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(601, 90)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(95, 23)
        Me.cmdReset.TabIndex = 3
        Me.cmdReset.Text = "Re&set"
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(601, 119)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 4
        Me.CmdTerug.Text = "&Terug"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(601, 148)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "&Einde"
        '
        'FrmWkrHfd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(710, 340)
        Me.Controls.Add(Me.LblKop)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.LblTotaal)
        Me.Controls.Add(Me.CmdBoek)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.CmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmWkrHfd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Werkkostenregeling"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblKop As System.Windows.Forms.Label
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents LblTotaal As System.Windows.Forms.Label
    Friend WithEvents CmdBoek As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
End Class
