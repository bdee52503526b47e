<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_01Start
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_01Start))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.txt_Bron = New System.Windows.Forms.TextBox()
        Me.fbd_FindFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmd_GetFolder = New System.Windows.Forms.Button()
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
        Me.Panel1.Size = New System.Drawing.Size(578, 99)
        Me.Panel1.TabIndex = 33
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(429, 65)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "InLoad"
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
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 34
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(467, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(366, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 37
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'txt_Bron
        '
        Me.txt_Bron.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Bron.Location = New System.Drawing.Point(22, 134)
        Me.txt_Bron.Name = "txt_Bron"
        Me.txt_Bron.ReadOnly = True
        Me.txt_Bron.Size = New System.Drawing.Size(320, 20)
        Me.txt_Bron.TabIndex = 38
        '
        'cmd_GetFolder
        '
        Me.cmd_GetFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_GetFolder.Location = New System.Drawing.Point(349, 134)
        Me.cmd_GetFolder.Name = "cmd_GetFolder"
        Me.cmd_GetFolder.Size = New System.Drawing.Size(27, 20)
        Me.cmd_GetFolder.TabIndex = 0
        Me.cmd_GetFolder.Text = "..."
        Me.cmd_GetFolder.UseVisualStyleBackColor = True
        '
        'frm_01Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.cmd_GetFolder)
        Me.Controls.Add(Me.txt_Bron)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_01Start"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren bestanden"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents txt_Bron As System.Windows.Forms.TextBox
    Friend WithEvents fbd_FindFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmd_GetFolder As System.Windows.Forms.Button
End Class
