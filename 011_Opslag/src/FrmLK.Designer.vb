<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLK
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLK))
        Me.Cmdeind = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.CmdDoor = New System.Windows.Forms.Button()
        Me.LA2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LstLK = New System.Windows.Forms.ListBox()
        Me.ChkSchaalSal = New System.Windows.Forms.CheckBox()
        Me.GP = New SelnoDor.SelnoDorNumberBox()
        Me.LblProcent = New System.Windows.Forms.Label()
        Me.chk_Afronden = New System.Windows.Forms.CheckBox()
        Me.rdb_AfrondingBoven = New System.Windows.Forms.RadioButton()
        Me.rdb_AfrondingBeneden = New System.Windows.Forms.RadioButton()
        Me.rdb_AfrondingStandaard = New System.Windows.Forms.RadioButton()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmdeind
        '
        Me.Cmdeind.Location = New System.Drawing.Point(461, 188)
        Me.Cmdeind.Name = "Cmdeind"
        Me.Cmdeind.Size = New System.Drawing.Size(95, 23)
        Me.Cmdeind.TabIndex = 76
        Me.Cmdeind.Text = "&Einde"
        Me.Cmdeind.UseVisualStyleBackColor = True
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(461, 159)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 75
        Me.CmdTerug.Text = "&Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'CmdDoor
        '
        Me.CmdDoor.Location = New System.Drawing.Point(461, 130)
        Me.CmdDoor.Name = "CmdDoor"
        Me.CmdDoor.Size = New System.Drawing.Size(95, 23)
        Me.CmdDoor.TabIndex = 74
        Me.CmdDoor.Text = "&OK"
        Me.CmdDoor.UseVisualStyleBackColor = True
        '
        'LA2
        '
        Me.LA2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LA2.Location = New System.Drawing.Point(12, 9)
        Me.LA2.Name = "LA2"
        Me.LA2.Size = New System.Drawing.Size(391, 74)
        Me.LA2.TabIndex = 70
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(461, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 69
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, -3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(577, 98)
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'LstLK
        '
        Me.LstLK.FormattingEnabled = True
        Me.LstLK.Location = New System.Drawing.Point(15, 130)
        Me.LstLK.Name = "LstLK"
        Me.LstLK.Size = New System.Drawing.Size(210, 329)
        Me.LstLK.TabIndex = 71
        '
        'ChkSchaalSal
        '
        Me.ChkSchaalSal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSchaalSal.Location = New System.Drawing.Point(15, 478)
        Me.ChkSchaalSal.Name = "ChkSchaalSal"
        Me.ChkSchaalSal.Size = New System.Drawing.Size(210, 20)
        Me.ChkSchaalSal.TabIndex = 72
        Me.ChkSchaalSal.Text = "Schaalsalaris"
        Me.ChkSchaalSal.UseVisualStyleBackColor = True
        '
        'GP
        '
        Me.GP.AantalDecimalen = 2
        Me.GP.AllowMinSign = False
        Me.GP.AutoFill = False
        Me.GP.Currency = False
        Me.GP.Location = New System.Drawing.Point(342, 130)
        Me.GP.MaxLength = 10
        Me.GP.Name = "GP"
        Me.GP.Percentage = False
        Me.GP.SelectAllOnFocus = True
        Me.GP.Size = New System.Drawing.Size(51, 20)
        Me.GP.TabIndex = 73
        Me.GP.VerplichtNegatief = False
        '
        'LblProcent
        '
        Me.LblProcent.AutoSize = True
        Me.LblProcent.Location = New System.Drawing.Point(274, 133)
        Me.LblProcent.Name = "LblProcent"
        Me.LblProcent.Size = New System.Drawing.Size(62, 13)
        Me.LblProcent.TabIndex = 74
        Me.LblProcent.Text = "Percentage"
        '
        'chk_Afronden
        '
        Me.chk_Afronden.AutoSize = True
        Me.chk_Afronden.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Afronden.Location = New System.Drawing.Point(255, 164)
        Me.chk_Afronden.Name = "chk_Afronden"
        Me.chk_Afronden.Size = New System.Drawing.Size(138, 17)
        Me.chk_Afronden.TabIndex = 77
        Me.chk_Afronden.Text = "Afronden op hele euro's"
        Me.chk_Afronden.UseVisualStyleBackColor = True
        '
        'rdb_AfrondingBoven
        '
        Me.rdb_AfrondingBoven.AutoSize = True
        Me.rdb_AfrondingBoven.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfrondingBoven.Enabled = False
        Me.rdb_AfrondingBoven.Location = New System.Drawing.Point(266, 210)
        Me.rdb_AfrondingBoven.Name = "rdb_AfrondingBoven"
        Me.rdb_AfrondingBoven.Size = New System.Drawing.Size(127, 17)
        Me.rdb_AfrondingBoven.TabIndex = 78
        Me.rdb_AfrondingBoven.TabStop = True
        Me.rdb_AfrondingBoven.Text = "Afronding naar boven"
        Me.rdb_AfrondingBoven.UseVisualStyleBackColor = True
        '
        'rdb_AfrondingBeneden
        '
        Me.rdb_AfrondingBeneden.AutoSize = True
        Me.rdb_AfrondingBeneden.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfrondingBeneden.Enabled = False
        Me.rdb_AfrondingBeneden.Location = New System.Drawing.Point(254, 233)
        Me.rdb_AfrondingBeneden.Name = "rdb_AfrondingBeneden"
        Me.rdb_AfrondingBeneden.Size = New System.Drawing.Size(139, 17)
        Me.rdb_AfrondingBeneden.TabIndex = 79
        Me.rdb_AfrondingBeneden.TabStop = True
        Me.rdb_AfrondingBeneden.Text = "Afronding naar beneden"
        Me.rdb_AfrondingBeneden.UseVisualStyleBackColor = True
        '
        'rdb_AfrondingStandaard
        '
        Me.rdb_AfrondingStandaard.AutoSize = True
        Me.rdb_AfrondingStandaard.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfrondingStandaard.Enabled = False
        Me.rdb_AfrondingStandaard.Location = New System.Drawing.Point(272, 187)
        Me.rdb_AfrondingStandaard.Name = "rdb_AfrondingStandaard"
        Me.rdb_AfrondingStandaard.Size = New System.Drawing.Size(121, 17)
        Me.rdb_AfrondingStandaard.TabIndex = 80
        Me.rdb_AfrondingStandaard.TabStop = True
        Me.rdb_AfrondingStandaard.Text = "Standaard afronding"
        Me.rdb_AfrondingStandaard.UseVisualStyleBackColor = True
        '
        'FrmLK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 521)
        Me.Controls.Add(Me.rdb_AfrondingStandaard)
        Me.Controls.Add(Me.rdb_AfrondingBeneden)
        Me.Controls.Add(Me.rdb_AfrondingBoven)
        Me.Controls.Add(Me.chk_Afronden)
        Me.Controls.Add(Me.LblProcent)
        Me.Controls.Add(Me.GP)
        Me.Controls.Add(Me.ChkSchaalSal)
        Me.Controls.Add(Me.LstLK)
        Me.Controls.Add(Me.LA2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CmdDoor)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.Cmdeind)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmLK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonsverhoging"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmdeind As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents CmdDoor As System.Windows.Forms.Button
    Friend WithEvents LA2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LstLK As System.Windows.Forms.ListBox
    Friend WithEvents ChkSchaalSal As System.Windows.Forms.CheckBox
    Friend WithEvents GP As SelnoDor.SelnoDorNumberBox
    Friend WithEvents LblProcent As System.Windows.Forms.Label
    Friend WithEvents chk_Afronden As System.Windows.Forms.CheckBox
    Friend WithEvents rdb_AfrondingBoven As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AfrondingBeneden As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AfrondingStandaard As System.Windows.Forms.RadioButton
End Class
