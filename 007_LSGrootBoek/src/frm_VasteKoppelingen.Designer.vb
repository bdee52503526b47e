<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_VasteKoppelingen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_VasteKoppelingen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Herstellen = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.lst_Onderwerpen = New System.Windows.Forms.ListBox()
        Me.lbl_Onderwerpen = New System.Windows.Forms.Label()
        Me.lbl_Debet = New System.Windows.Forms.Label()
        Me.lst_Debet = New System.Windows.Forms.ListBox()
        Me.lst_Credit = New System.Windows.Forms.ListBox()
        Me.lbl_Credit = New System.Windows.Forms.Label()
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
        Me.Panel1.Size = New System.Drawing.Size(714, 99)
        Me.Panel1.TabIndex = 36
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(443, 65)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(594, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Herstellen
        '
        Me.cmd_Herstellen.Location = New System.Drawing.Point(593, 133)
        Me.cmd_Herstellen.Name = "cmd_Herstellen"
        Me.cmd_Herstellen.Size = New System.Drawing.Size(96, 48)
        Me.cmd_Herstellen.TabIndex = 37
        Me.cmd_Herstellen.Text = "&Standaard instellingen herstellen"
        Me.cmd_Herstellen.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(593, 187)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 38
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'lst_Onderwerpen
        '
        Me.lst_Onderwerpen.FormattingEnabled = True
        Me.lst_Onderwerpen.Location = New System.Drawing.Point(16, 133)
        Me.lst_Onderwerpen.Name = "lst_Onderwerpen"
        Me.lst_Onderwerpen.Size = New System.Drawing.Size(137, 147)
        Me.lst_Onderwerpen.TabIndex = 39
        '
        'lbl_Onderwerpen
        '
        Me.lbl_Onderwerpen.AutoSize = True
        Me.lbl_Onderwerpen.Location = New System.Drawing.Point(13, 113)
        Me.lbl_Onderwerpen.Name = "lbl_Onderwerpen"
        Me.lbl_Onderwerpen.Size = New System.Drawing.Size(71, 13)
        Me.lbl_Onderwerpen.TabIndex = 40
        Me.lbl_Onderwerpen.Text = "Onderwerpen"
        '
        'lbl_Debet
        '
        Me.lbl_Debet.AutoSize = True
        Me.lbl_Debet.Location = New System.Drawing.Point(178, 113)
        Me.lbl_Debet.Name = "lbl_Debet"
        Me.lbl_Debet.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Debet.TabIndex = 41
        Me.lbl_Debet.Text = "Debet"
        '
        'lst_Debet
        '
        Me.lst_Debet.FormattingEnabled = True
        Me.lst_Debet.Location = New System.Drawing.Point(181, 133)
        Me.lst_Debet.Name = "lst_Debet"
        Me.lst_Debet.Size = New System.Drawing.Size(178, 147)
        Me.lst_Debet.TabIndex = 42
        '
        'lst_Credit
        '
        Me.lst_Credit.FormattingEnabled = True
        Me.lst_Credit.Location = New System.Drawing.Point(389, 133)
        Me.lst_Credit.Name = "lst_Credit"
        Me.lst_Credit.Size = New System.Drawing.Size(178, 147)
        Me.lst_Credit.TabIndex = 44
        '
        'lbl_Credit
        '
        Me.lbl_Credit.AutoSize = True
        Me.lbl_Credit.Location = New System.Drawing.Point(386, 113)
        Me.lbl_Credit.Name = "lbl_Credit"
        Me.lbl_Credit.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Credit.TabIndex = 43
        Me.lbl_Credit.Text = "Credit"
        '
        'frm_VasteKoppelingen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(717, 306)
        Me.Controls.Add(Me.lst_Credit)
        Me.Controls.Add(Me.lbl_Credit)
        Me.Controls.Add(Me.lst_Debet)
        Me.Controls.Add(Me.lbl_Debet)
        Me.Controls.Add(Me.lbl_Onderwerpen)
        Me.Controls.Add(Me.lst_Onderwerpen)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Herstellen)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_VasteKoppelingen"
        Me.Text = "Vaste Koppelingen"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Herstellen As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents lst_Onderwerpen As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Onderwerpen As System.Windows.Forms.Label
    Friend WithEvents lbl_Debet As System.Windows.Forms.Label
    Friend WithEvents lst_Debet As System.Windows.Forms.ListBox
    Friend WithEvents lst_Credit As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Credit As System.Windows.Forms.Label

End Class
