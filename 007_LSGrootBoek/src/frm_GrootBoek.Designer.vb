<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_GrootBoek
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_GrootBoek))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_Rekeningen = New System.Windows.Forms.ListBox()
        Me.cmd_VasteKoppelingen = New System.Windows.Forms.Button()
        Me.cmd_Printen = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_GrootBoek = New System.Windows.Forms.Label()
        Me.txt_GrootBoek = New System.Windows.Forms.TextBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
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
        Me.Panel1.Size = New System.Drawing.Size(534, 99)
        Me.Panel1.TabIndex = 35
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(388, 65)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(415, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Rekeningen"
        '
        'lst_Rekeningen
        '
        Me.lst_Rekeningen.FormattingEnabled = True
        Me.lst_Rekeningen.Location = New System.Drawing.Point(13, 145)
        Me.lst_Rekeningen.Name = "lst_Rekeningen"
        Me.lst_Rekeningen.Size = New System.Drawing.Size(236, 342)
        Me.lst_Rekeningen.TabIndex = 37
        '
        'cmd_VasteKoppelingen
        '
        Me.cmd_VasteKoppelingen.Location = New System.Drawing.Point(404, 145)
        Me.cmd_VasteKoppelingen.Name = "cmd_VasteKoppelingen"
        Me.cmd_VasteKoppelingen.Size = New System.Drawing.Size(106, 23)
        Me.cmd_VasteKoppelingen.TabIndex = 38
        Me.cmd_VasteKoppelingen.Text = "&Vaste koppelingen"
        Me.cmd_VasteKoppelingen.UseVisualStyleBackColor = True
        '
        'cmd_Printen
        '
        Me.cmd_Printen.Location = New System.Drawing.Point(404, 174)
        Me.cmd_Printen.Name = "cmd_Printen"
        Me.cmd_Printen.Size = New System.Drawing.Size(106, 23)
        Me.cmd_Printen.TabIndex = 39
        Me.cmd_Printen.Text = "&Printen"
        Me.cmd_Printen.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(403, 203)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(106, 23)
        Me.cmd_Terug.TabIndex = 40
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(403, 232)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(106, 23)
        Me.cmd_Einde.TabIndex = 41
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_GrootBoek
        '
        Me.lbl_GrootBoek.AutoSize = True
        Me.lbl_GrootBoek.Location = New System.Drawing.Point(263, 419)
        Me.lbl_GrootBoek.Name = "lbl_GrootBoek"
        Me.lbl_GrootBoek.Size = New System.Drawing.Size(74, 13)
        Me.lbl_GrootBoek.TabIndex = 42
        Me.lbl_GrootBoek.Text = "lbl_GrootBoek"
        Me.lbl_GrootBoek.Visible = False
        '
        'txt_GrootBoek
        '
        Me.txt_GrootBoek.Location = New System.Drawing.Point(266, 436)
        Me.txt_GrootBoek.Name = "txt_GrootBoek"
        Me.txt_GrootBoek.Size = New System.Drawing.Size(252, 20)
        Me.txt_GrootBoek.TabIndex = 43
        Me.txt_GrootBoek.Visible = False
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(266, 464)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 44
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        Me.cmd_Ok.Visible = False
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.Location = New System.Drawing.Point(367, 464)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Cancel.TabIndex = 45
        Me.cmd_Cancel.Text = "&Annuleer"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        Me.cmd_Cancel.Visible = False
        '
        'frm_GrootBoek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 509)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.txt_GrootBoek)
        Me.Controls.Add(Me.lbl_GrootBoek)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Printen)
        Me.Controls.Add(Me.cmd_VasteKoppelingen)
        Me.Controls.Add(Me.lst_Rekeningen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_GrootBoek"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Muteren Grootboek"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_Rekeningen As System.Windows.Forms.ListBox
    Friend WithEvents cmd_VasteKoppelingen As System.Windows.Forms.Button
    Friend WithEvents cmd_Printen As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents lbl_GrootBoek As System.Windows.Forms.Label
    Friend WithEvents txt_GrootBoek As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Cancel As System.Windows.Forms.Button
End Class
