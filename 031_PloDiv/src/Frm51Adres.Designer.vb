<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm51Adres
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm51Adres))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.txtAdres = New System.Windows.Forms.TextBox()
        Me.txtWpl = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPos = New System.Windows.Forms.Label()
        Me.lblPosW = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.CmdVorige.TabIndex = 66
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(464, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 65
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(262, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 67
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 68
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(169, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(278, 84)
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
        'txtAdres
        '
        Me.txtAdres.Location = New System.Drawing.Point(262, 209)
        Me.txtAdres.Name = "txtAdres"
        Me.txtAdres.Size = New System.Drawing.Size(204, 20)
        Me.txtAdres.TabIndex = 70
        '
        'txtWpl
        '
        Me.txtWpl.Location = New System.Drawing.Point(262, 315)
        Me.txtWpl.Name = "txtWpl"
        Me.txtWpl.Size = New System.Drawing.Size(204, 20)
        Me.txtWpl.TabIndex = 71
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(259, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 77)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "Hieronder komt de straatnaam van de afzender. U heeft maximaal 20 posities voor s" &
    "traatnaam en huisnummer. Zorg er voor dat het huisnummer in elk geval volledig is" &
    "."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(259, 246)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 56)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Hieronder komt de postcode  en woonplaats van de afzender. U heeft maximaal 20 po" &
    "sities. Zorg er voor dat in elk de geval postcode volledig is."
        '
        'lblPos
        '
        Me.lblPos.AutoSize = True
        Me.lblPos.Location = New System.Drawing.Point(487, 212)
        Me.lblPos.Name = "lblPos"
        Me.lblPos.Size = New System.Drawing.Size(13, 13)
        Me.lblPos.TabIndex = 74
        Me.lblPos.Text = "0"
        '
        'lblPosW
        '
        Me.lblPosW.AutoSize = True
        Me.lblPosW.Location = New System.Drawing.Point(487, 318)
        Me.lblPosW.Name = "lblPosW"
        Me.lblPosW.Size = New System.Drawing.Size(13, 13)
        Me.lblPosW.TabIndex = 75
        Me.lblPosW.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(486, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Posities"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(139, 318)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 78
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(29, 246)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 79
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicAO
        '
        Me.PicAO.Image = My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(148, 259)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 80
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'Frm51Adres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicStipp)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblPosW)
        Me.Controls.Add(Me.lblPos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtWpl)
        Me.Controls.Add(Me.txtAdres)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm51Adres"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm51Adres"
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
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtAdres As TextBox
    Friend WithEvents txtWpl As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblPos As Label
    Friend WithEvents lblPosW As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents PicRecreatie As PictureBox
    Friend WithEvents PicStipp As PictureBox
    Friend WithEvents PicAO As PictureBox
End Class
