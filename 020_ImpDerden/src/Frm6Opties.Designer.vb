<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm6Opties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm6Opties))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.ChkOntslag = New System.Windows.Forms.CheckBox()
        Me.ChkLK = New System.Windows.Forms.CheckBox()
        Me.ChkEmpNumMee = New System.Windows.Forms.CheckBox()
        Me.TxtLk = New SelnoDor.SelnoDorNumberBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdVorige
        '
        Me.CmdVorige.Location = New System.Drawing.Point(367, 371)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(95, 25)
        Me.CmdVorige.TabIndex = 78
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(468, 371)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 75
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 11)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(311, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Bepaal hieronder uw keuze voor de verschillende mogelijkheden"
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(266, 371)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 77
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 74
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.ImpDerden.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 11)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 371)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 76
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'ChkOntslag
        '
        Me.ChkOntslag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkOntslag.Checked = True
        Me.ChkOntslag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOntslag.Location = New System.Drawing.Point(56, 123)
        Me.ChkOntslag.Name = "ChkOntslag"
        Me.ChkOntslag.Size = New System.Drawing.Size(400, 18)
        Me.ChkOntslag.TabIndex = 79
        Me.ChkOntslag.Text = "Ontslagen werknemers NIET importeren"
        Me.ChkOntslag.UseVisualStyleBackColor = True
        '
        'ChkLK
        '
        Me.ChkLK.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLK.Location = New System.Drawing.Point(56, 147)
        Me.ChkLK.Name = "ChkLK"
        Me.ChkLK.Size = New System.Drawing.Size(400, 18)
        Me.ChkLK.TabIndex = 81
        Me.ChkLK.Text = "Loon In Geld mee-importeren onder looncode"
        Me.ChkLK.UseVisualStyleBackColor = True
        '
        'ChkEmpNumMee
        '
        Me.ChkEmpNumMee.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEmpNumMee.Location = New System.Drawing.Point(56, 171)
        Me.ChkEmpNumMee.Name = "ChkEmpNumMee"
        Me.ChkEmpNumMee.Size = New System.Drawing.Size(400, 18)
        Me.ChkEmpNumMee.TabIndex = 82
        Me.ChkEmpNumMee.Text = "Personeelsnumer gebruiken voor werknemernummer **"
        Me.ChkEmpNumMee.UseVisualStyleBackColor = True
        '
        'TxtLk
        '
        Me.TxtLk.AantalDecimalen = 0
        Me.TxtLk.AllowMinSign = False
        Me.TxtLk.AutoFill = False
        Me.TxtLk.Currency = False
        Me.TxtLk.Location = New System.Drawing.Point(468, 146)
        Me.TxtLk.MaxLength = 10
        Me.TxtLk.Name = "TxtLk"
        Me.TxtLk.Percentage = False
        Me.TxtLk.SelectAllOnFocus = True
        Me.TxtLk.Size = New System.Drawing.Size(60, 20)
        Me.TxtLk.TabIndex = 83
        Me.TxtLk.Text = "100"
        Me.TxtLk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLk.VerplichtNegatief = False
        '
        'Frm6Opties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.TxtLk)
        Me.Controls.Add(Me.ChkEmpNumMee)
        Me.Controls.Add(Me.ChkLK)
        Me.Controls.Add(Me.ChkOntslag)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_Help)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm6Opties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren administraties derden via loonaangiften"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents ChkOntslag As System.Windows.Forms.CheckBox
    Friend WithEvents ChkLK As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEmpNumMee As System.Windows.Forms.CheckBox
    Friend WithEvents TxtLk As SelnoDor.SelnoDorNumberBox
End Class
