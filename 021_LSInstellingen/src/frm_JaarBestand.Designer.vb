<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_JaarBestand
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_JaarBestand))
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.lbl_FormTitle = New System.Windows.Forms.Label()
		Me.pcb_Logo = New System.Windows.Forms.PictureBox()
		Me.lst_DoorBerekeningen = New System.Windows.Forms.ListBox()
		Me.cmd_Start = New System.Windows.Forms.Button()
		Me.cmd_Print = New System.Windows.Forms.Button()
		Me.cmd_Einde = New System.Windows.Forms.Button()
		Me.Panel1.SuspendLayout()
		CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.lbl_FormTitle)
		Me.Panel1.Controls.Add(Me.pcb_Logo)
		Me.Panel1.Location = New System.Drawing.Point(2, 2)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(527, 85)
		Me.Panel1.TabIndex = 31
		'
		'lbl_FormTitle
		'
		Me.lbl_FormTitle.AutoSize = True
		Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
		Me.lbl_FormTitle.Name = "lbl_FormTitle"
		Me.lbl_FormTitle.Size = New System.Drawing.Size(368, 65)
		Me.lbl_FormTitle.TabIndex = 25
		Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
		'
		'pcb_Logo
		'
		Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
		Me.pcb_Logo.Location = New System.Drawing.Point(417, 12)
		Me.pcb_Logo.Name = "pcb_Logo"
		Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
		Me.pcb_Logo.TabIndex = 24
		Me.pcb_Logo.TabStop = False
		'
		'lst_DoorBerekeningen
		'
		Me.lst_DoorBerekeningen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lst_DoorBerekeningen.FormattingEnabled = True
		Me.lst_DoorBerekeningen.Location = New System.Drawing.Point(24, 120)
		Me.lst_DoorBerekeningen.Name = "lst_DoorBerekeningen"
		Me.lst_DoorBerekeningen.Size = New System.Drawing.Size(212, 106)
		Me.lst_DoorBerekeningen.TabIndex = 32
		'
		'cmd_Start
		'
		Me.cmd_Start.Location = New System.Drawing.Point(419, 120)
		Me.cmd_Start.Name = "cmd_Start"
		Me.cmd_Start.Size = New System.Drawing.Size(95, 23)
		Me.cmd_Start.TabIndex = 33
		Me.cmd_Start.Text = "&Start"
		Me.cmd_Start.UseVisualStyleBackColor = True
		'
		'cmd_Print
		'
		Me.cmd_Print.Location = New System.Drawing.Point(418, 149)
		Me.cmd_Print.Name = "cmd_Print"
		Me.cmd_Print.Size = New System.Drawing.Size(95, 23)
		Me.cmd_Print.TabIndex = 34
		Me.cmd_Print.Text = "&Lijst Printen"
		Me.cmd_Print.UseVisualStyleBackColor = True
		'
		'cmd_Einde
		'
		Me.cmd_Einde.Location = New System.Drawing.Point(418, 178)
		Me.cmd_Einde.Name = "cmd_Einde"
		Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
		Me.cmd_Einde.TabIndex = 35
		Me.cmd_Einde.Text = "&Einde"
		Me.cmd_Einde.UseVisualStyleBackColor = True
		'
		'frm_JaarBestand
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(530, 261)
		Me.Controls.Add(Me.cmd_Einde)
		Me.Controls.Add(Me.cmd_Print)
		Me.Controls.Add(Me.cmd_Start)
		Me.Controls.Add(Me.lst_DoorBerekeningen)
		Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_JaarBestand"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Jaarbestand Inhoudingen"
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
	Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
	Friend WithEvents lst_DoorBerekeningen As System.Windows.Forms.ListBox
	Friend WithEvents cmd_Start As System.Windows.Forms.Button
	Friend WithEvents cmd_Print As System.Windows.Forms.Button
	Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
