<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm6Bestem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm6Bestem))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lblOpslaan = New System.Windows.Forms.Label()
        Me.lblnm = New System.Windows.Forms.Label()
        Me.lblNaamBestand = New System.Windows.Forms.Label()
        Me.txtBestem = New System.Windows.Forms.TextBox()
        Me.cmdZA = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PicRecreatie = New System.Windows.Forms.PictureBox()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.PicAO = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.CmdVorige.TabIndex = 4
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(464, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 3
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(262, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(169, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(269, 70)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Bepaal hier waar het bestand moet worden opgeslagen."
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 6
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
        Me.Panel1.TabIndex = 74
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
        'lblOpslaan
        '
        Me.lblOpslaan.AutoSize = True
        Me.lblOpslaan.Location = New System.Drawing.Point(53, 201)
        Me.lblOpslaan.Name = "lblOpslaan"
        Me.lblOpslaan.Size = New System.Drawing.Size(89, 13)
        Me.lblOpslaan.TabIndex = 79
        Me.lblOpslaan.Text = "Bestand opslaan "
        '
        'lblnm
        '
        Me.lblnm.AutoSize = True
        Me.lblnm.Location = New System.Drawing.Point(53, 230)
        Me.lblnm.Name = "lblnm"
        Me.lblnm.Size = New System.Drawing.Size(115, 13)
        Me.lblnm.TabIndex = 80
        Me.lblnm.Text = "Naam van het bestand"
        '
        'lblNaamBestand
        '
        Me.lblNaamBestand.AutoSize = True
        Me.lblNaamBestand.Location = New System.Drawing.Point(184, 229)
        Me.lblNaamBestand.Name = "lblNaamBestand"
        Me.lblNaamBestand.Size = New System.Drawing.Size(52, 13)
        Me.lblNaamBestand.TabIndex = 81
        Me.lblNaamBestand.Text = "MDVPLO"
        '
        'txtBestem
        '
        Me.txtBestem.Location = New System.Drawing.Point(187, 198)
        Me.txtBestem.Name = "txtBestem"
        Me.txtBestem.Size = New System.Drawing.Size(278, 20)
        Me.txtBestem.TabIndex = 1
        '
        'cmdZA
        '
        Me.cmdZA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZA.Location = New System.Drawing.Point(480, 197)
        Me.cmdZA.Name = "cmdZA"
        Me.cmdZA.Size = New System.Drawing.Size(45, 20)
        Me.cmdZA.TabIndex = 2
        Me.cmdZA.Text = "\..."
        Me.cmdZA.UseVisualStyleBackColor = True
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(32, 274)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 83
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(164, 324)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 84
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicAO
        '
        Me.PicAO.Image = My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(144, 263)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 85
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'Frm6Bestem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicStipp)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.cmdZA)
        Me.Controls.Add(Me.txtBestem)
        Me.Controls.Add(Me.lblNaamBestand)
        Me.Controls.Add(Me.lblnm)
        Me.Controls.Add(Me.lblOpslaan)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm6Bestem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm6Bestem"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmdVorige As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents cmd_Help As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblOpslaan As Label
    Friend WithEvents lblnm As Label
    Friend WithEvents lblNaamBestand As Label
    Friend WithEvents txtBestem As TextBox
    Friend WithEvents cmdZA As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents PicRecreatie As PictureBox
    Friend WithEvents PicStipp As PictureBox
    Friend WithEvents PicAO As PictureBox
End Class
