<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_04ControleEenWerkGever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_04ControleEenWerkGever))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lgs_AdministratieNummer = New SelnoDor.SelnoDorNumberBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 88)
        Me.Panel1.TabIndex = 36
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(111, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "form 4 Een werkgever"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.LS_ImpAdm.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Vorige
        '
        Me.cmd_Vorige.Location = New System.Drawing.Point(368, 331)
        Me.cmd_Vorige.Name = "cmd_Vorige"
        Me.cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Vorige.TabIndex = 2
        Me.cmd_Vorige.Text = "< V&orige"
        Me.cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(267, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 3
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(469, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 1
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 4
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Geef eventueel hier het nieuwe nummer (3 cijfers)"
        '
        'lgs_AdministratieNummer
        '
        Me.lgs_AdministratieNummer.AantalDecimalen = 0
        Me.lgs_AdministratieNummer.AllowMinSign = False
        Me.lgs_AdministratieNummer.AutoFill = True
        Me.lgs_AdministratieNummer.Currency = False
        Me.lgs_AdministratieNummer.Location = New System.Drawing.Point(267, 130)
        Me.lgs_AdministratieNummer.MaxLength = 3
        Me.lgs_AdministratieNummer.Name = "lgs_AdministratieNummer"
        Me.lgs_AdministratieNummer.Percentage = False
        Me.lgs_AdministratieNummer.SelectAllOnFocus = True
        Me.lgs_AdministratieNummer.Size = New System.Drawing.Size(60, 20)
        Me.lgs_AdministratieNummer.TabIndex = 0
        Me.lgs_AdministratieNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_AdministratieNummer.VerplichtNegatief = False
        '
        'frm_04ControleEenWerkGever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.lgs_AdministratieNummer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmd_Vorige)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_04ControleEenWerkGever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren administraties"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Vorige As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lgs_AdministratieNummer As SelnoDor.SelnoDorNumberBox
End Class
