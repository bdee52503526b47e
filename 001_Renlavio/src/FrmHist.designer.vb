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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHist))
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdZien = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstHist = New System.Windows.Forms.ListBox()
        Me.CmdWeg = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.cmdX = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.PB1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(639, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 82)
        Me.PictureBox2.TabIndex = 73
        Me.PictureBox2.TabStop = False
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(13, 5)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(544, 82)
        Me.label3.TabIndex = 72
        Me.label3.Text = "Hier ziet u de ingediende aangiften. U kunt er 1 zien/printen/opnieuw indienen. U" &
    " kunt ze ook verwijderen."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(1, -3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(749, 105)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'cmdZien
        '
        Me.cmdZien.BackColor = System.Drawing.SystemColors.Control
        Me.cmdZien.Location = New System.Drawing.Point(639, 134)
        Me.cmdZien.Name = "cmdZien"
        Me.cmdZien.Size = New System.Drawing.Size(95, 23)
        Me.cmdZien.TabIndex = 78
        Me.cmdZien.Text = "&Zien/Print"
        Me.cmdZien.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Ingediende aangiften"
        '
        'lstHist
        '
        Me.lstHist.FormattingEnabled = True
        Me.lstHist.Location = New System.Drawing.Point(30, 134)
        Me.lstHist.Name = "lstHist"
        Me.lstHist.Size = New System.Drawing.Size(585, 290)
        Me.lstHist.TabIndex = 80
        '
        'CmdWeg
        '
        Me.CmdWeg.BackColor = System.Drawing.SystemColors.Control
        Me.CmdWeg.Location = New System.Drawing.Point(639, 163)
        Me.CmdWeg.Name = "CmdWeg"
        Me.CmdWeg.Size = New System.Drawing.Size(95, 23)
        Me.CmdWeg.TabIndex = 81
        Me.CmdWeg.Text = "&Verwijder"
        Me.CmdWeg.UseVisualStyleBackColor = True
        '
        'cmdTerug
        '
        Me.cmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTerug.Location = New System.Drawing.Point(639, 192)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 82
        Me.cmdTerug.Text = "&Terug"
        Me.cmdTerug.UseVisualStyleBackColor = True
        '
        'cmdX
        '
        Me.cmdX.BackColor = System.Drawing.SystemColors.Control
        Me.cmdX.Location = New System.Drawing.Point(639, 221)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 83
        Me.cmdX.Text = "&Einde"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PB1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 458)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(750, 22)
        Me.StatusStrip1.TabIndex = 84
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'PB1
        '
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(600, 16)
        Me.PB1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(225, 17)
        Me.ToolStripStatusLabel1.Text = "Uw print wordt samengesteld. Moment a.u.b."
        Me.ToolStripStatusLabel1.Visible = False
        '
        'FrmHist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(750, 480)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.CmdWeg)
        Me.Controls.Add(Me.lstHist)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdZien)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmHist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Historie"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdZien As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstHist As System.Windows.Forms.ListBox
    Friend WithEvents CmdWeg As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents PB1 As ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
End Class
