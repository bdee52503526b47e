<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03KiesWerkGever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_03KiesWerkGever))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.cmd_Change = New System.Windows.Forms.Button()
        Me.txtZoek = New System.Windows.Forms.TextBox()
        Me.btn_Zoek = New System.Windows.Forms.Button()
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
        Me.Panel1.TabIndex = 35
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(36, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "form 3"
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
        'cmd_Vorige
        '
        Me.cmd_Vorige.Location = New System.Drawing.Point(394, 331)
        Me.cmd_Vorige.Name = "cmd_Vorige"
        Me.cmd_Vorige.Size = New System.Drawing.Size(72, 23)
        Me.cmd_Vorige.TabIndex = 45
        Me.cmd_Vorige.Text = "< V&orige"
        Me.cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(307, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(81, 23)
        Me.cmd_Einde.TabIndex = 44
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(472, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(92, 23)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(49, 23)
        Me.cmd_Help.TabIndex = 42
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(13, 114)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Werkgevers.Size = New System.Drawing.Size(549, 199)
        Me.lst_Werkgevers.TabIndex = 46
        '
        'cmd_Change
        '
        Me.cmd_Change.Location = New System.Drawing.Point(65, 331)
        Me.cmd_Change.Name = "cmd_Change"
        Me.cmd_Change.Size = New System.Drawing.Size(89, 23)
        Me.cmd_Change.TabIndex = 47
        Me.cmd_Change.Text = "Draai &Selectie "
        Me.cmd_Change.UseVisualStyleBackColor = True
        '
        'txtZoek
        '
        Me.txtZoek.Location = New System.Drawing.Point(160, 333)
        Me.txtZoek.Name = "txtZoek"
        Me.txtZoek.Size = New System.Drawing.Size(93, 20)
        Me.txtZoek.TabIndex = 48
        '
        'btn_Zoek
        '
        Me.btn_Zoek.Location = New System.Drawing.Point(254, 331)
        Me.btn_Zoek.Name = "btn_Zoek"
        Me.btn_Zoek.Size = New System.Drawing.Size(46, 23)
        Me.btn_Zoek.TabIndex = 49
        Me.btn_Zoek.Text = "Zoek"
        Me.btn_Zoek.UseVisualStyleBackColor = True
        '
        'frm_03KiesWerkGever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.btn_Zoek)
        Me.Controls.Add(Me.txtZoek)
        Me.Controls.Add(Me.cmd_Change)
        Me.Controls.Add(Me.lst_Werkgevers)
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
        Me.Name = "frm_03KiesWerkGever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kies Werkgever"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents lst_Werkgevers As ListBox
    Friend WithEvents cmd_Change As Button
    Friend WithEvents txtZoek As TextBox
    Friend WithEvents btn_Zoek As Button
End Class
