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
        Me.cmdZien2 = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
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
        Me.PictureBox2.Location = New System.Drawing.Point(617, 5)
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
        Me.label3.Size = New System.Drawing.Size(476, 82)
        Me.label3.TabIndex = 72
        Me.label3.Text = "Hier ziet u de samengestelde aangiften. U kunt er 1 zien/printen/opnieuw indiense" &
    "n. U kunt ze ook verwijderen maar dat mag alleen als u zeker weet dat ze nooit i" &
    "ngediend zijn."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(1, -3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(723, 105)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'cmdZien
        '
        Me.cmdZien.BackColor = System.Drawing.SystemColors.Control
        Me.cmdZien.Location = New System.Drawing.Point(617, 134)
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
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Samengestelde aangiften"
        '
        'lstHist
        '
        Me.lstHist.FormattingEnabled = True
        Me.lstHist.Location = New System.Drawing.Point(30, 134)
        Me.lstHist.Name = "lstHist"
        Me.lstHist.Size = New System.Drawing.Size(562, 290)
        Me.lstHist.TabIndex = 80
        '
        'CmdWeg
        '
        Me.CmdWeg.BackColor = System.Drawing.SystemColors.Control
        Me.CmdWeg.Location = New System.Drawing.Point(617, 163)
        Me.CmdWeg.Name = "CmdWeg"
        Me.CmdWeg.Size = New System.Drawing.Size(95, 23)
        Me.CmdWeg.TabIndex = 81
        Me.CmdWeg.Text = "&Verwijder"
        Me.CmdWeg.UseVisualStyleBackColor = True
        '
        'cmdTerug
        '
        Me.cmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTerug.Location = New System.Drawing.Point(617, 192)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 82
        Me.cmdTerug.Text = "&Terug"
        Me.cmdTerug.UseVisualStyleBackColor = True
        '
        'cmdX
        '
        Me.cmdX.BackColor = System.Drawing.SystemColors.Control
        Me.cmdX.Location = New System.Drawing.Point(617, 221)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 83
        Me.cmdX.Text = "&Einde"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'cmdZien2
        '
        Me.cmdZien2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdZien2.Location = New System.Drawing.Point(617, 401)
        Me.cmdZien2.Name = "cmdZien2"
        Me.cmdZien2.Size = New System.Drawing.Size(95, 23)
        Me.cmdZien2.TabIndex = 84
        Me.cmdZien2.Text = "Zien No Control"
        Me.cmdZien2.UseVisualStyleBackColor = True
        Me.cmdZien2.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 446)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(724, 22)
        Me.StatusStrip1.TabIndex = 85
        Me.StatusStrip1.Text = "StatusStrip1"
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
        Me.ClientSize = New System.Drawing.Size(724, 468)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdZien2)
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
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents label3 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents cmdZien As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lstHist As ListBox
    Friend WithEvents CmdWeg As Button
    Friend WithEvents cmdTerug As Button
    Friend WithEvents cmdX As Button
    Friend WithEvents cmdZien2 As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
End Class
