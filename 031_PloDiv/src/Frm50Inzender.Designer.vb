<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm50Inzender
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm50Inzender))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.FraKeuze = New System.Windows.Forms.GroupBox()
        Me.Optkeuze1 = New System.Windows.Forms.RadioButton()
        Me.OptKeuze0 = New System.Windows.Forms.RadioButton()
        Me.PicRecreatie = New System.Windows.Forms.PictureBox()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.PicAO = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraKeuze.SuspendLayout()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdVorige
        '
        Me.CmdVorige.Location = New System.Drawing.Point(363, 372)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(95, 25)
        Me.CmdVorige.TabIndex = 3
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(464, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 2
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(262, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 4
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 5
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(163, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(270, 68)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Hieronder staan de werkgevers met een correct nummer"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 69
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LogoBPL
        Me.PictureBox1.Location = New System.Drawing.Point(3, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(140, 95)
        Me.PictureBox1.TabIndex = 61
        Me.PictureBox1.TabStop = False
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'FraKeuze
        '
        Me.FraKeuze.Controls.Add(Me.Optkeuze1)
        Me.FraKeuze.Controls.Add(Me.OptKeuze0)
        Me.FraKeuze.Location = New System.Drawing.Point(262, 186)
        Me.FraKeuze.Name = "FraKeuze"
        Me.FraKeuze.Size = New System.Drawing.Size(297, 87)
        Me.FraKeuze.TabIndex = 74
        Me.FraKeuze.TabStop = False
        Me.FraKeuze.Text = "Inzender wordt:"
        '
        'Optkeuze1
        '
        Me.Optkeuze1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Optkeuze1.Location = New System.Drawing.Point(14, 46)
        Me.Optkeuze1.Name = "Optkeuze1"
        Me.Optkeuze1.Size = New System.Drawing.Size(264, 18)
        Me.Optkeuze1.TabIndex = 1
        Me.Optkeuze1.Text = "Werkgever"
        Me.Optkeuze1.UseVisualStyleBackColor = True
        '
        'OptKeuze0
        '
        Me.OptKeuze0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKeuze0.Checked = True
        Me.OptKeuze0.Location = New System.Drawing.Point(14, 22)
        Me.OptKeuze0.Name = "OptKeuze0"
        Me.OptKeuze0.Size = New System.Drawing.Size(264, 18)
        Me.OptKeuze0.TabIndex = 0
        Me.OptKeuze0.TabStop = True
        Me.OptKeuze0.Text = "Licentiehouder"
        Me.OptKeuze0.UseVisualStyleBackColor = True
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(1, 288)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 77
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(116, 288)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 78
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicAO
        '
        Me.PicAO.Image = My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(96, 242)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 79
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'Frm50Inzender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicStipp)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.FraKeuze)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm50Inzender"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm5Inzender"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraKeuze.ResumeLayout(False)
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FraKeuze As System.Windows.Forms.GroupBox
    Friend WithEvents Optkeuze1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKeuze0 As System.Windows.Forms.RadioButton
    Friend WithEvents PicRecreatie As System.Windows.Forms.PictureBox
    Friend WithEvents PicStipp As System.Windows.Forms.PictureBox
    Friend WithEvents PicAO As System.Windows.Forms.PictureBox
End Class
