<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm2Inhoud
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm2Inhoud))
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.OptKies3 = New System.Windows.Forms.RadioButton()
        Me.OptKies0 = New System.Windows.Forms.RadioButton()
        Me.OptKies1 = New System.Windows.Forms.RadioButton()
        Me.OptKies2 = New System.Windows.Forms.RadioButton()
        Me.Optkies4 = New System.Windows.Forms.RadioButton()
        Me.LstInhn = New System.Windows.Forms.ListBox()
        Me.LblSoortkeuze = New System.Windows.Forms.Label()
        Me.lblInhn = New System.Windows.Forms.Label()
        Me.Cmd_Vorige = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(263, 371)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 45
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(465, 371)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 42
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(19, 371)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 44
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 43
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
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(7, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(454, 74)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'OptKies3
        '
        Me.OptKies3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKies3.Location = New System.Drawing.Point(19, 167)
        Me.OptKies3.Name = "OptKies3"
        Me.OptKies3.Size = New System.Drawing.Size(199, 19)
        Me.OptKies3.TabIndex = 46
        Me.OptKies3.TabStop = True
        Me.OptKies3.Text = "Inhouding uit de lijst hiernaast"
        Me.OptKies3.UseVisualStyleBackColor = True
        '
        'OptKies0
        '
        Me.OptKies0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKies0.Location = New System.Drawing.Point(19, 336)
        Me.OptKies0.Name = "OptKies0"
        Me.OptKies0.Size = New System.Drawing.Size(199, 19)
        Me.OptKies0.TabIndex = 47
        Me.OptKies0.TabStop = True
        Me.OptKies0.Text = "Sectorpremie niet gevonden"
        Me.OptKies0.UseVisualStyleBackColor = True
        Me.OptKies0.Visible = False
        '
        'OptKies1
        '
        Me.OptKies1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKies1.Location = New System.Drawing.Point(19, 192)
        Me.OptKies1.Name = "OptKies1"
        Me.OptKies1.Size = New System.Drawing.Size(199, 19)
        Me.OptKies1.TabIndex = 48
        Me.OptKies1.TabStop = True
        Me.OptKies1.Text = "Aof niet gevonden"
        Me.OptKies1.UseVisualStyleBackColor = True
        '
        'OptKies2
        '
        Me.OptKies2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKies2.Location = New System.Drawing.Point(19, 217)
        Me.OptKies2.Name = "OptKies2"
        Me.OptKies2.Size = New System.Drawing.Size(199, 19)
        Me.OptKies2.TabIndex = 49
        Me.OptKies2.TabStop = True
        Me.OptKies2.Text = "WHK niet gevonden"
        Me.OptKies2.UseVisualStyleBackColor = True
        '
        'Optkies4
        '
        Me.Optkies4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Optkies4.Location = New System.Drawing.Point(19, 267)
        Me.Optkies4.Name = "Optkies4"
        Me.Optkies4.Size = New System.Drawing.Size(199, 19)
        Me.Optkies4.TabIndex = 50
        Me.Optkies4.TabStop = True
        Me.Optkies4.Text = "Reservering"
        Me.Optkies4.UseVisualStyleBackColor = True
        '
        'LstInhn
        '
        Me.LstInhn.FormattingEnabled = True
        Me.LstInhn.Location = New System.Drawing.Point(300, 167)
        Me.LstInhn.Name = "LstInhn"
        Me.LstInhn.Size = New System.Drawing.Size(260, 173)
        Me.LstInhn.TabIndex = 51
        '
        'LblSoortkeuze
        '
        Me.LblSoortkeuze.AutoSize = True
        Me.LblSoortkeuze.Location = New System.Drawing.Point(16, 132)
        Me.LblSoortkeuze.Name = "LblSoortkeuze"
        Me.LblSoortkeuze.Size = New System.Drawing.Size(157, 13)
        Me.LblSoortkeuze.TabIndex = 52
        Me.LblSoortkeuze.Text = "Kies 1 van de soorten hieronder"
        '
        'lblInhn
        '
        Me.lblInhn.AutoSize = True
        Me.lblInhn.Location = New System.Drawing.Point(297, 132)
        Me.lblInhn.Name = "lblInhn"
        Me.lblInhn.Size = New System.Drawing.Size(190, 13)
        Me.lblInhn.TabIndex = 53
        Me.lblInhn.Text = "Kies uit 1 van de inhoudingen in de lijst"
        '
        'Cmd_Vorige
        '
        Me.Cmd_Vorige.Location = New System.Drawing.Point(364, 371)
        Me.Cmd_Vorige.Name = "Cmd_Vorige"
        Me.Cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.Cmd_Vorige.TabIndex = 54
        Me.Cmd_Vorige.Text = "< Vorig&e"
        Me.Cmd_Vorige.UseVisualStyleBackColor = True
        '
        'Frm2Inhoud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.Cmd_Vorige)
        Me.Controls.Add(Me.lblInhn)
        Me.Controls.Add(Me.LblSoortkeuze)
        Me.Controls.Add(Me.LstInhn)
        Me.Controls.Add(Me.Optkies4)
        Me.Controls.Add(Me.OptKies2)
        Me.Controls.Add(Me.OptKies1)
        Me.Controls.Add(Me.OptKies0)
        Me.Controls.Add(Me.OptKies3)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm2Inhoud"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Corrigeren geboekte premies"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents OptKies3 As RadioButton
    Friend WithEvents OptKies0 As RadioButton
    Friend WithEvents OptKies1 As RadioButton
    Friend WithEvents OptKies2 As RadioButton
    Friend WithEvents Optkies4 As RadioButton
    Friend WithEvents LstInhn As ListBox
    Friend WithEvents LblSoortkeuze As Label
    Friend WithEvents lblInhn As Label
    Friend WithEvents Cmd_Vorige As Button
End Class
