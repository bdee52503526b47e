<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHist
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
        Me.label3 = New System.Windows.Forms.Label()
        Me.lstHist = New System.Windows.Forms.ListBox()
        Me.cmdZien = New System.Windows.Forms.Button()
        Me.CmdWeg = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.cmdX = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(13, 5)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(585, 82)
        Me.label3.Text = "Hier ziet u de gemaakte aangiften. U kunt er 1 zien/printen/opnieuw indienen of verwijderen."
        '
        'lstHist
        '
        Me.lstHist.Location = New System.Drawing.Point(13, 100)
        Me.lstHist.Name = "lstHist"
        Me.lstHist.Size = New System.Drawing.Size(585, 290)
        Me.lstHist.TabIndex = 0
        '
        'cmdZien
        '
        Me.cmdZien.Location = New System.Drawing.Point(620, 100)
        Me.cmdZien.Name = "cmdZien"
        Me.cmdZien.Size = New System.Drawing.Size(95, 23)
        Me.cmdZien.TabIndex = 1
        Me.cmdZien.Text = "&Zien/Print"
        '
        'CmdWeg
        '
        Me.CmdWeg.Location = New System.Drawing.Point(620, 129)
        Me.CmdWeg.Name = "CmdWeg"
        Me.CmdWeg.Size = New System.Drawing.Size(95, 23)
        Me.CmdWeg.TabIndex = 2
        Me.CmdWeg.Text = "&Verwijder"
        '
        'cmdTerug
        '
        Me.cmdTerug.Location = New System.Drawing.Point(620, 158)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 3
        Me.cmdTerug.Text = "&Terug"
        '
        'cmdX
        '
        Me.cmdX.Location = New System.Drawing.Point(620, 187)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 4
        Me.cmdX.Text = "&Einde"
        '
        'FrmHist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 410)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.CmdWeg)
        Me.Controls.Add(Me.cmdZien)
        Me.Controls.Add(Me.lstHist)
        Me.Controls.Add(Me.label3)
        Me.Name = "FrmHist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Historie"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents lstHist As System.Windows.Forms.ListBox
    Friend WithEvents cmdZien As System.Windows.Forms.Button
    Friend WithEvents CmdWeg As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
    Friend WithEvents cmdX As System.Windows.Forms.Button
End Class
