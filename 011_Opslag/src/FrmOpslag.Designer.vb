<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmOpslag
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOpslag))
        Me.LA2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Cmdeind = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.CmdDoe = New System.Windows.Forms.Button()
        Me.lblKlaar = New System.Windows.Forms.Label()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LA2
        '
        Me.LA2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LA2.Location = New System.Drawing.Point(12, 11)
        Me.LA2.Name = "LA2"
        Me.LA2.Size = New System.Drawing.Size(391, 74)
        Me.LA2.TabIndex = 73
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(461, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(577, 98)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(578, 22)
        Me.StatusStrip1.TabIndex = 74
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(254, 17)
        Me.ToolStripStatusLabel1.Text = "Uw print wordt samengesteld.  Moment a.u.b."
        Me.ToolStripStatusLabel1.Visible = False
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(550, 16)
        '
        'Cmdeind
        '
        Me.Cmdeind.Location = New System.Drawing.Point(461, 186)
        Me.Cmdeind.Name = "Cmdeind"
        Me.Cmdeind.Size = New System.Drawing.Size(95, 23)
        Me.Cmdeind.TabIndex = 77
        Me.Cmdeind.Text = "&Einde"
        Me.Cmdeind.UseVisualStyleBackColor = True
        '
        'CmdPrint
        '
        Me.CmdPrint.Enabled = False
        Me.CmdPrint.Location = New System.Drawing.Point(461, 157)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(95, 23)
        Me.CmdPrint.TabIndex = 76
        Me.CmdPrint.Text = "&Print"
        Me.CmdPrint.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(15, 128)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(414, 342)
        Me.LL.TabIndex = 77
        '
        'CmdDoe
        '
        Me.CmdDoe.Location = New System.Drawing.Point(461, 128)
        Me.CmdDoe.Name = "CmdDoe"
        Me.CmdDoe.Size = New System.Drawing.Size(95, 23)
        Me.CmdDoe.TabIndex = 75
        Me.CmdDoe.Text = "Start"
        Me.CmdDoe.UseVisualStyleBackColor = True
        '
        'lblKlaar
        '
        Me.lblKlaar.AutoSize = True
        Me.lblKlaar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKlaar.Location = New System.Drawing.Point(485, 275)
        Me.lblKlaar.Name = "lblKlaar"
        Me.lblKlaar.Size = New System.Drawing.Size(46, 17)
        Me.lblKlaar.TabIndex = 78
        Me.lblKlaar.Text = "Klaar"
        Me.lblKlaar.Visible = False
        '
        'FrmOpslag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 521)
        Me.Controls.Add(Me.lblKlaar)
        Me.Controls.Add(Me.CmdDoe)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.Cmdeind)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.LA2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmOpslag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonsverhoging"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LA2 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents Cmdeind As Button
    Friend WithEvents CmdPrint As Button
    Friend WithEvents LL As ListBox
    Friend WithEvents ToolStripProgressBar1 As ToolStripProgressBar
    Friend WithEvents CmdDoe As Button
    Friend WithEvents lblKlaar As Label
End Class
