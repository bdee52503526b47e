<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPloKies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPloKies))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.FrmWelke = New System.Windows.Forms.GroupBox()
        Me.OptWelke1 = New System.Windows.Forms.RadioButton()
        Me.Optwelke0 = New System.Windows.Forms.RadioButton()
        Me.FrmVolgorde = New System.Windows.Forms.GroupBox()
        Me.OptNr1 = New System.Windows.Forms.RadioButton()
        Me.OptNr0 = New System.Windows.Forms.RadioButton()
        Me.lblInstel10 = New System.Windows.Forms.Label()
        Me.PicAO = New System.Windows.Forms.PictureBox()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.PicRecreatie = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmWelke.SuspendLayout()
        Me.FrmVolgorde.SuspendLayout()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdVorige
        '
        Me.CmdVorige.Location = New System.Drawing.Point(262, 372)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(95, 25)
        Me.CmdVorige.TabIndex = 6
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        Me.CmdVorige.Visible = False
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
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FormTitle.Location = New System.Drawing.Point(195, 43)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(256, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "PLO Colland Guo voor Agra Vlees en Tabak"
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(363, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 5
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 54
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.PloDiv.My.Resources.Resources.LogoBPL
        Me.PictureBox1.Location = New System.Drawing.Point(3, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(140, 95)
        Me.PictureBox1.TabIndex = 61
        Me.PictureBox1.TabStop = False
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.PloDiv.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'FrmWelke
        '
        Me.FrmWelke.Controls.Add(Me.OptWelke1)
        Me.FrmWelke.Controls.Add(Me.Optwelke0)
        Me.FrmWelke.Location = New System.Drawing.Point(263, 126)
        Me.FrmWelke.Name = "FrmWelke"
        Me.FrmWelke.Size = New System.Drawing.Size(297, 87)
        Me.FrmWelke.TabIndex = 59
        Me.FrmWelke.TabStop = False
        Me.FrmWelke.Text = "Welke werknemers wilt u zien?"
        '
        'OptWelke1
        '
        Me.OptWelke1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptWelke1.Location = New System.Drawing.Point(14, 46)
        Me.OptWelke1.Name = "OptWelke1"
        Me.OptWelke1.Size = New System.Drawing.Size(264, 18)
        Me.OptWelke1.TabIndex = 1
        Me.OptWelke1.Text = "Alle werknemers"
        Me.OptWelke1.UseVisualStyleBackColor = True
        '
        'Optwelke0
        '
        Me.Optwelke0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Optwelke0.Checked = True
        Me.Optwelke0.Location = New System.Drawing.Point(14, 22)
        Me.Optwelke0.Name = "Optwelke0"
        Me.Optwelke0.Size = New System.Drawing.Size(264, 18)
        Me.Optwelke0.TabIndex = 0
        Me.Optwelke0.TabStop = True
        Me.Optwelke0.Text = "Alleen die met een fout BSN"
        Me.Optwelke0.UseVisualStyleBackColor = True
        '
        'FrmVolgorde
        '
        Me.FrmVolgorde.Controls.Add(Me.OptNr1)
        Me.FrmVolgorde.Controls.Add(Me.OptNr0)
        Me.FrmVolgorde.Location = New System.Drawing.Point(263, 232)
        Me.FrmVolgorde.Name = "FrmVolgorde"
        Me.FrmVolgorde.Size = New System.Drawing.Size(297, 87)
        Me.FrmVolgorde.TabIndex = 60
        Me.FrmVolgorde.TabStop = False
        Me.FrmVolgorde.Text = "Volgorde van de werkgevers"
        '
        'OptNr1
        '
        Me.OptNr1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr1.Location = New System.Drawing.Point(14, 46)
        Me.OptNr1.Name = "OptNr1"
        Me.OptNr1.Size = New System.Drawing.Size(264, 18)
        Me.OptNr1.TabIndex = 3
        Me.OptNr1.Text = "Op naam"
        Me.OptNr1.UseVisualStyleBackColor = True
        '
        'OptNr0
        '
        Me.OptNr0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr0.Checked = True
        Me.OptNr0.Location = New System.Drawing.Point(14, 22)
        Me.OptNr0.Name = "OptNr0"
        Me.OptNr0.Size = New System.Drawing.Size(264, 18)
        Me.OptNr0.TabIndex = 2
        Me.OptNr0.TabStop = True
        Me.OptNr0.Text = "Op nummer"
        Me.OptNr0.UseVisualStyleBackColor = True
        '
        'lblInstel10
        '
        Me.lblInstel10.Location = New System.Drawing.Point(211, 172)
        Me.lblInstel10.Name = "lblInstel10"
        Me.lblInstel10.Size = New System.Drawing.Size(19, 13)
        Me.lblInstel10.TabIndex = 62
        '
        'PicAO
        '
        Me.PicAO.Image = Global.PloDiv.My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(129, 264)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 67
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = Global.PloDiv.My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(138, 311)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 66
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = Global.PloDiv.My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(9, 251)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 65
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'FrmPloKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicStipp)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.lblInstel10)
        Me.Controls.Add(Me.FrmVolgorde)
        Me.Controls.Add(Me.FrmWelke)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmPloKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PLO Colland"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmWelke.ResumeLayout(False)
        Me.FrmVolgorde.ResumeLayout(False)
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FrmWelke As System.Windows.Forms.GroupBox
    Friend WithEvents OptWelke1 As System.Windows.Forms.RadioButton
    Friend WithEvents Optwelke0 As System.Windows.Forms.RadioButton
    Friend WithEvents FrmVolgorde As System.Windows.Forms.GroupBox
    Friend WithEvents OptNr1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptNr0 As System.Windows.Forms.RadioButton
    Friend WithEvents lblInstel10 As System.Windows.Forms.Label
    Friend WithEvents PicRecreatie As System.Windows.Forms.PictureBox
    Friend WithEvents PicStipp As System.Windows.Forms.PictureBox
    Friend WithEvents PicAO As System.Windows.Forms.PictureBox
End Class
