<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm4SelectWg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm4SelectWg))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.CmdOmdraai = New System.Windows.Forms.Button()
        Me.FrmWelke = New System.Windows.Forms.GroupBox()
        Me.OptLevering1 = New System.Windows.Forms.RadioButton()
        Me.OptLevering0 = New System.Windows.Forms.RadioButton()
        Me.PicRecreatie = New System.Windows.Forms.PictureBox()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.PicAO = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmWelke.SuspendLayout()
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
        Me.CmdVorige.TabIndex = 5
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(464, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 4
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(262, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 6
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 7
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(149, 7)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(311, 84)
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
        Me.Panel1.TabIndex = 64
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(305, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 13)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "Selecteer uit de werkgevers"
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.Location = New System.Drawing.Point(308, 137)
        Me.List1.Name = "List1"
        Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.List1.Size = New System.Drawing.Size(251, 173)
        Me.List1.TabIndex = 0
        '
        'CmdOmdraai
        '
        Me.CmdOmdraai.Location = New System.Drawing.Point(308, 316)
        Me.CmdOmdraai.Name = "CmdOmdraai"
        Me.CmdOmdraai.Size = New System.Drawing.Size(150, 25)
        Me.CmdOmdraai.TabIndex = 1
        Me.CmdOmdraai.Text = "Selectie omdraaien"
        Me.CmdOmdraai.UseVisualStyleBackColor = True
        '
        'FrmWelke
        '
        Me.FrmWelke.Controls.Add(Me.OptLevering1)
        Me.FrmWelke.Controls.Add(Me.OptLevering0)
        Me.FrmWelke.Location = New System.Drawing.Point(11, 121)
        Me.FrmWelke.Name = "FrmWelke"
        Me.FrmWelke.Size = New System.Drawing.Size(210, 87)
        Me.FrmWelke.TabIndex = 72
        Me.FrmWelke.TabStop = False
        Me.FrmWelke.Text = "Wat wilt u indienen?"
        '
        'OptLevering1
        '
        Me.OptLevering1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptLevering1.Location = New System.Drawing.Point(14, 46)
        Me.OptLevering1.Name = "OptLevering1"
        Me.OptLevering1.Size = New System.Drawing.Size(172, 18)
        Me.OptLevering1.TabIndex = 3
        Me.OptLevering1.Text = "Melding dienstverband"
        Me.OptLevering1.UseVisualStyleBackColor = True
        '
        'OptLevering0
        '
        Me.OptLevering0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptLevering0.Checked = True
        Me.OptLevering0.Location = New System.Drawing.Point(14, 22)
        Me.OptLevering0.Name = "OptLevering0"
        Me.OptLevering0.Size = New System.Drawing.Size(172, 18)
        Me.OptLevering0.TabIndex = 2
        Me.OptLevering0.TabStop = True
        Me.OptLevering0.Text = "Periodieke loonopgaaf"
        Me.OptLevering0.UseVisualStyleBackColor = True
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(25, 288)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 77
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(105, 305)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 78
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicAO
        '
        Me.PicAO.Image = My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(105, 268)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 79
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'Frm4SelectWg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicStipp)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.FrmWelke)
        Me.Controls.Add(Me.CmdOmdraai)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm4SelectWg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PLO Colland"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmWelke.ResumeLayout(False)
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents List1 As ListBox
    Friend WithEvents CmdOmdraai As Button
    Friend WithEvents FrmWelke As GroupBox
    Friend WithEvents OptLevering1 As RadioButton
    Friend WithEvents OptLevering0 As RadioButton
    Friend WithEvents PicRecreatie As PictureBox
    Friend WithEvents PicStipp As PictureBox
    Friend WithEvents PicAO As PictureBox
End Class
