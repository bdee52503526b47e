<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm3EigenNrs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm3EigenNrs))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.TxtGuoInzNr = New System.Windows.Forms.TextBox()
        Me.lblLBnr = New System.Windows.Forms.Label()
        Me.lblUviNr = New System.Windows.Forms.Label()
        Me.lblGuoNr = New System.Windows.Forms.Label()
        Me.lblEigenLBnr = New System.Windows.Forms.Label()
        Me.lblEigenUVInr = New System.Windows.Forms.Label()
        Me.lblEigenGuoInz = New System.Windows.Forms.Label()
        Me.MebEigenLBnrOud = New System.Windows.Forms.MaskedTextBox()
        Me.MebEigenUviNr = New System.Windows.Forms.MaskedTextBox()
        Me.PicRecreatie = New System.Windows.Forms.PictureBox()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.PicAO = New System.Windows.Forms.PictureBox()
        Me.MebEigenLBnr = New System.Windows.Forms.TextBox()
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
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 6
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(149, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(308, 84)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "PLO Colland Guo voor Agra en Vlees"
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
        Me.Panel1.TabIndex = 59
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
        'TxtGuoInzNr
        '
        Me.TxtGuoInzNr.Location = New System.Drawing.Point(270, 293)
        Me.TxtGuoInzNr.Name = "TxtGuoInzNr"
        Me.TxtGuoInzNr.Size = New System.Drawing.Size(158, 20)
        Me.TxtGuoInzNr.TabIndex = 2
        '
        'lblLBnr
        '
        Me.lblLBnr.AutoSize = True
        Me.lblLBnr.Location = New System.Drawing.Point(267, 175)
        Me.lblLBnr.Name = "lblLBnr"
        Me.lblLBnr.Size = New System.Drawing.Size(241, 13)
        Me.lblLBnr.TabIndex = 67
        Me.lblLBnr.Text = "LBnr van de licentiehouder  (####.##.###.L.##)"
        '
        'lblUviNr
        '
        Me.lblUviNr.AutoSize = True
        Me.lblUviNr.Location = New System.Drawing.Point(267, 225)
        Me.lblUviNr.Name = "lblUviNr"
        Me.lblUviNr.Size = New System.Drawing.Size(139, 13)
        Me.lblUviNr.TabIndex = 68
        Me.lblUviNr.Text = "UVInr van de licentiehouder"
        '
        'lblGuoNr
        '
        Me.lblGuoNr.AutoSize = True
        Me.lblGuoNr.Location = New System.Drawing.Point(267, 277)
        Me.lblGuoNr.Name = "lblGuoNr"
        Me.lblGuoNr.Size = New System.Drawing.Size(188, 13)
        Me.lblGuoNr.TabIndex = 69
        Me.lblGuoNr.Text = "Colland/GUO nr van de licentiehouder"
        '
        'lblEigenLBnr
        '
        Me.lblEigenLBnr.AutoSize = True
        Me.lblEigenLBnr.Location = New System.Drawing.Point(436, 193)
        Me.lblEigenLBnr.Name = "lblEigenLBnr"
        Me.lblEigenLBnr.Size = New System.Drawing.Size(0, 13)
        Me.lblEigenLBnr.TabIndex = 70
        '
        'lblEigenUVInr
        '
        Me.lblEigenUVInr.AutoSize = True
        Me.lblEigenUVInr.Location = New System.Drawing.Point(435, 248)
        Me.lblEigenUVInr.Name = "lblEigenUVInr"
        Me.lblEigenUVInr.Size = New System.Drawing.Size(22, 13)
        Me.lblEigenUVInr.TabIndex = 71
        Me.lblEigenUVInr.Text = "....."
        '
        'lblEigenGuoInz
        '
        Me.lblEigenGuoInz.AutoSize = True
        Me.lblEigenGuoInz.Location = New System.Drawing.Point(436, 296)
        Me.lblEigenGuoInz.Name = "lblEigenGuoInz"
        Me.lblEigenGuoInz.Size = New System.Drawing.Size(19, 13)
        Me.lblEigenGuoInz.TabIndex = 72
        Me.lblEigenGuoInz.Text = "...."
        '
        'MebEigenLBnrOud
        '
        Me.MebEigenLBnrOud.Location = New System.Drawing.Point(248, 120)
        Me.MebEigenLBnrOud.Mask = "####.##.###.\L.##"
        Me.MebEigenLBnrOud.Name = "MebEigenLBnrOud"
        Me.MebEigenLBnrOud.Size = New System.Drawing.Size(158, 20)
        Me.MebEigenLBnrOud.TabIndex = 173
        Me.MebEigenLBnrOud.Visible = False
        '
        'MebEigenUviNr
        '
        Me.MebEigenUviNr.Location = New System.Drawing.Point(270, 244)
        Me.MebEigenUviNr.Mask = "###-############"
        Me.MebEigenUviNr.Name = "MebEigenUviNr"
        Me.MebEigenUviNr.Size = New System.Drawing.Size(158, 20)
        Me.MebEigenUviNr.TabIndex = 74
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(12, 248)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 76
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(114, 277)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 77
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicAO
        '
        Me.PicAO.Image = My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(114, 230)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 78
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'MebEigenLBnr
        '
        Me.MebEigenLBnr.Location = New System.Drawing.Point(270, 193)
        Me.MebEigenLBnr.MaxLength = 16
        Me.MebEigenLBnr.Name = "MebEigenLBnr"
        Me.MebEigenLBnr.Size = New System.Drawing.Size(158, 20)
        Me.MebEigenLBnr.TabIndex = 73
        '
        'Frm3EigenNrs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.MebEigenLBnr)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicStipp)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.MebEigenUviNr)
        Me.Controls.Add(Me.MebEigenLBnrOud)
        Me.Controls.Add(Me.lblEigenGuoInz)
        Me.Controls.Add(Me.lblEigenUVInr)
        Me.Controls.Add(Me.lblEigenLBnr)
        Me.Controls.Add(Me.lblGuoNr)
        Me.Controls.Add(Me.lblUviNr)
        Me.Controls.Add(Me.lblLBnr)
        Me.Controls.Add(Me.TxtGuoInzNr)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm3EigenNrs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PLO Colland"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CmdVorige As Button
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TxtGuoInzNr As TextBox
    Friend WithEvents lblLBnr As Label
    Friend WithEvents lblUviNr As Label
    Friend WithEvents lblGuoNr As Label
    Friend WithEvents lblEigenLBnr As Label
    Friend WithEvents lblEigenUVInr As Label
    Friend WithEvents lblEigenGuoInz As Label
    Friend WithEvents MebEigenLBnrOud As MaskedTextBox
    Friend WithEvents MebEigenUviNr As MaskedTextBox
    Friend WithEvents PicRecreatie As PictureBox
    Friend WithEvents PicStipp As PictureBox
    Friend WithEvents PicAO As PictureBox
    Friend WithEvents MebEigenLBnr As TextBox
End Class
