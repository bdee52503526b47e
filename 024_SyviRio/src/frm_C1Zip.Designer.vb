<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_C1Zip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_C1Zip))
        Me.lbl_Kop = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btn_Einde = New System.Windows.Forms.Button()
        Me.btn_KiesMap = New System.Windows.Forms.Button()
        Me.FolderBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TsL_Versie = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog()
        Me.lblOpslag = New System.Windows.Forms.Label()
        Me.txt_Opslag = New System.Windows.Forms.TextBox()
        Me.cmd_Dir = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Kop
        '
        Me.lbl_Kop.BackColor = System.Drawing.Color.White
        Me.lbl_Kop.ForeColor = System.Drawing.Color.Black
        Me.lbl_Kop.Location = New System.Drawing.Point(25, 14)
        Me.lbl_Kop.Name = "lbl_Kop"
        Me.lbl_Kop.Size = New System.Drawing.Size(258, 96)
        Me.lbl_Kop.TabIndex = 12
        Me.lbl_Kop.Text = "Tekst in formload"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = My.Resources.Resources.SyviRioRobKlei
        Me.PictureBox2.Location = New System.Drawing.Point(301, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(103, 100)
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(-1, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(421, 127)
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'btn_Einde
        '
        Me.btn_Einde.Location = New System.Drawing.Point(301, 244)
        Me.btn_Einde.Name = "btn_Einde"
        Me.btn_Einde.Size = New System.Drawing.Size(103, 30)
        Me.btn_Einde.TabIndex = 3
        Me.btn_Einde.Text = "Einde"
        Me.btn_Einde.UseVisualStyleBackColor = True
        '
        'btn_KiesMap
        '
        Me.btn_KiesMap.Location = New System.Drawing.Point(301, 208)
        Me.btn_KiesMap.Name = "btn_KiesMap"
        Me.btn_KiesMap.Size = New System.Drawing.Size(103, 30)
        Me.btn_KiesMap.TabIndex = 2
        Me.btn_KiesMap.Text = "Kies map"
        Me.btn_KiesMap.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsL_Versie})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 315)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(419, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TsL_Versie
        '
        Me.TsL_Versie.Name = "TsL_Versie"
        Me.TsL_Versie.Size = New System.Drawing.Size(36, 17)
        Me.TsL_Versie.Text = "Versie"
        '
        'lblOpslag
        '
        Me.lblOpslag.AutoSize = True
        Me.lblOpslag.Location = New System.Drawing.Point(25, 145)
        Me.lblOpslag.Name = "lblOpslag"
        Me.lblOpslag.Size = New System.Drawing.Size(167, 13)
        Me.lblOpslag.TabIndex = 17
        Me.lblOpslag.Text = "Kies eerst naam en plaats van Zip"
        '
        'txt_Opslag
        '
        Me.txt_Opslag.Location = New System.Drawing.Point(28, 161)
        Me.txt_Opslag.Name = "txt_Opslag"
        Me.txt_Opslag.Size = New System.Drawing.Size(348, 20)
        Me.txt_Opslag.TabIndex = 1
        '
        'cmd_Dir
        '
        Me.cmd_Dir.Location = New System.Drawing.Point(382, 161)
        Me.cmd_Dir.Name = "cmd_Dir"
        Me.cmd_Dir.Size = New System.Drawing.Size(22, 20)
        Me.cmd_Dir.TabIndex = 0
        Me.cmd_Dir.Text = "..."
        Me.cmd_Dir.UseVisualStyleBackColor = True
        '
        'frm_C1Zip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 337)
        Me.Controls.Add(Me.cmd_Dir)
        Me.Controls.Add(Me.txt_Opslag)
        Me.Controls.Add(Me.lblOpslag)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btn_KiesMap)
        Me.Controls.Add(Me.btn_Einde)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lbl_Kop)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_C1Zip"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zip met wachtwoord"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Kop As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Einde As System.Windows.Forms.Button
    Friend WithEvents btn_KiesMap As System.Windows.Forms.Button
    Friend WithEvents FolderBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TsL_Versie As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sfd1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblOpslag As System.Windows.Forms.Label
    Friend WithEvents txt_Opslag As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Dir As System.Windows.Forms.Button
End Class
