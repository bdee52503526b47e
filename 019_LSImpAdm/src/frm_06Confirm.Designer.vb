<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_06Confirm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_06Confirm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_WerkgeversSelected = New System.Windows.Forms.Label()
        Me.lst_WerkgeversSelected = New System.Windows.Forms.ListBox()
        Me.lst_WerknemersSelected = New System.Windows.Forms.ListBox()
        Me.lbl_WerknemersSelected = New System.Windows.Forms.Label()
        Me.lbl_WerkgeverNieuw = New System.Windows.Forms.Label()
        Me.lbl_WerknemerNieuw = New System.Windows.Forms.Label()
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
        Me.Panel1.TabIndex = 38
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(36, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "form 6"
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
        Me.cmd_Vorige.Location = New System.Drawing.Point(368, 331)
        Me.cmd_Vorige.Name = "cmd_Vorige"
        Me.cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Vorige.TabIndex = 53
        Me.cmd_Vorige.Text = "< V&orige"
        Me.cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(267, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 52
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(469, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 50
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_WerkgeversSelected
        '
        Me.lbl_WerkgeversSelected.AutoSize = True
        Me.lbl_WerkgeversSelected.Location = New System.Drawing.Point(13, 97)
        Me.lbl_WerkgeversSelected.Name = "lbl_WerkgeversSelected"
        Me.lbl_WerkgeversSelected.Size = New System.Drawing.Size(134, 13)
        Me.lbl_WerkgeversSelected.TabIndex = 54
        Me.lbl_WerkgeversSelected.Text = "Geselecteerde werkgevers"
        '
        'lst_WerkgeversSelected
        '
        Me.lst_WerkgeversSelected.FormattingEnabled = True
        Me.lst_WerkgeversSelected.Location = New System.Drawing.Point(16, 114)
        Me.lst_WerkgeversSelected.Name = "lst_WerkgeversSelected"
        Me.lst_WerkgeversSelected.Size = New System.Drawing.Size(245, 160)
        Me.lst_WerkgeversSelected.TabIndex = 55
        '
        'lst_WerknemersSelected
        '
        Me.lst_WerknemersSelected.FormattingEnabled = True
        Me.lst_WerknemersSelected.Location = New System.Drawing.Point(306, 113)
        Me.lst_WerknemersSelected.Name = "lst_WerknemersSelected"
        Me.lst_WerknemersSelected.Size = New System.Drawing.Size(245, 160)
        Me.lst_WerknemersSelected.TabIndex = 57
        Me.lst_WerknemersSelected.Visible = False
        '
        'lbl_WerknemersSelected
        '
        Me.lbl_WerknemersSelected.AutoSize = True
        Me.lbl_WerknemersSelected.Location = New System.Drawing.Point(303, 96)
        Me.lbl_WerknemersSelected.Name = "lbl_WerknemersSelected"
        Me.lbl_WerknemersSelected.Size = New System.Drawing.Size(131, 13)
        Me.lbl_WerknemersSelected.TabIndex = 56
        Me.lbl_WerknemersSelected.Text = "Geselecteerde werknemer"
        Me.lbl_WerknemersSelected.Visible = False
        '
        'lbl_WerkgeverNieuw
        '
        Me.lbl_WerkgeverNieuw.AutoSize = True
        Me.lbl_WerkgeverNieuw.Location = New System.Drawing.Point(16, 281)
        Me.lbl_WerkgeverNieuw.Name = "lbl_WerkgeverNieuw"
        Me.lbl_WerkgeverNieuw.Size = New System.Drawing.Size(106, 13)
        Me.lbl_WerkgeverNieuw.TabIndex = 58
        Me.lbl_WerkgeverNieuw.Text = "lbl_WerkgeverNieuw"
        Me.lbl_WerkgeverNieuw.Visible = False
        '
        'lbl_WerknemerNieuw
        '
        Me.lbl_WerknemerNieuw.AutoSize = True
        Me.lbl_WerknemerNieuw.Location = New System.Drawing.Point(303, 281)
        Me.lbl_WerknemerNieuw.Name = "lbl_WerknemerNieuw"
        Me.lbl_WerknemerNieuw.Size = New System.Drawing.Size(108, 13)
        Me.lbl_WerknemerNieuw.TabIndex = 59
        Me.lbl_WerknemerNieuw.Text = "lbl_WerknemerNieuw"
        Me.lbl_WerknemerNieuw.Visible = False
        '
        'frm_06Confirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.lbl_WerknemerNieuw)
        Me.Controls.Add(Me.lbl_WerkgeverNieuw)
        Me.Controls.Add(Me.lst_WerknemersSelected)
        Me.Controls.Add(Me.lbl_WerknemersSelected)
        Me.Controls.Add(Me.lst_WerkgeversSelected)
        Me.Controls.Add(Me.lbl_WerkgeversSelected)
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
        Me.Name = "frm_06Confirm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren administraties"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Vorige As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents lbl_WerkgeversSelected As Label
    Friend WithEvents lst_WerkgeversSelected As ListBox
    Friend WithEvents lst_WerknemersSelected As ListBox
    Friend WithEvents lbl_WerknemersSelected As Label
    Friend WithEvents lbl_WerkgeverNieuw As Label
    Friend WithEvents lbl_WerknemerNieuw As Label
End Class
