<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_KiesWerkGever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_KiesWerkGever))
        Me.cmd_OK = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lstSel = New System.Windows.Forms.ListBox()
        Me.cmdVoegToe = New System.Windows.Forms.Button()
        Me.cmdVerwijder = New System.Windows.Forms.Button()
        Me.cmdVerwijderAll = New System.Windows.Forms.Button()
        Me.cdmToevoegAll = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstWgs = New System.Windows.Forms.ListBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmd_OK
        '
        Me.cmd_OK.Location = New System.Drawing.Point(584, 123)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(95, 23)
        Me.cmd_OK.TabIndex = 1
        Me.cmd_OK.Text = "&Ok"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(584, 152)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 3
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(699, 99)
        Me.Panel1.TabIndex = 61
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(585, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lstSel
        '
        Me.lstSel.FormattingEnabled = True
        Me.lstSel.Location = New System.Drawing.Point(316, 149)
        Me.lstSel.Name = "lstSel"
        Me.lstSel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSel.Size = New System.Drawing.Size(209, 550)
        Me.lstSel.TabIndex = 62
        '
        'cmdVoegToe
        '
        Me.cmdVoegToe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVoegToe.Location = New System.Drawing.Point(261, 149)
        Me.cmdVoegToe.Name = "cmdVoegToe"
        Me.cmdVoegToe.Size = New System.Drawing.Size(35, 35)
        Me.cmdVoegToe.TabIndex = 73
        Me.cmdVoegToe.Text = ">"
        Me.cmdVoegToe.UseVisualStyleBackColor = True
        '
        'cmdVerwijder
        '
        Me.cmdVerwijder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVerwijder.Location = New System.Drawing.Point(261, 190)
        Me.cmdVerwijder.Name = "cmdVerwijder"
        Me.cmdVerwijder.Size = New System.Drawing.Size(35, 35)
        Me.cmdVerwijder.TabIndex = 74
        Me.cmdVerwijder.Text = "<"
        Me.cmdVerwijder.UseVisualStyleBackColor = True
        '
        'cmdVerwijderAll
        '
        Me.cmdVerwijderAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVerwijderAll.Location = New System.Drawing.Point(261, 289)
        Me.cmdVerwijderAll.Name = "cmdVerwijderAll"
        Me.cmdVerwijderAll.Size = New System.Drawing.Size(35, 35)
        Me.cmdVerwijderAll.TabIndex = 75
        Me.cmdVerwijderAll.Text = "<<"
        Me.cmdVerwijderAll.UseVisualStyleBackColor = True
        '
        'cdmToevoegAll
        '
        Me.cdmToevoegAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cdmToevoegAll.Location = New System.Drawing.Point(261, 248)
        Me.cdmToevoegAll.Name = "cdmToevoegAll"
        Me.cdmToevoegAll.Size = New System.Drawing.Size(35, 35)
        Me.cdmToevoegAll.TabIndex = 76
        Me.cdmToevoegAll.Text = ">>"
        Me.cdmToevoegAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Werkgevers"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(313, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 13)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Te exporteren werkgevers"
        '
        'lstWgs
        '
        Me.lstWgs.FormattingEnabled = True
        Me.lstWgs.Location = New System.Drawing.Point(34, 149)
        Me.lstWgs.Name = "lstWgs"
        Me.lstWgs.Size = New System.Drawing.Size(209, 550)
        Me.lstWgs.TabIndex = 79
        '
        'frm_KiesWerkGever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 707)
        Me.Controls.Add(Me.lstWgs)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cdmToevoegAll)
        Me.Controls.Add(Me.cmdVerwijderAll)
        Me.Controls.Add(Me.cmdVerwijder)
        Me.Controls.Add(Me.cmdVoegToe)
        Me.Controls.Add(Me.lstSel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_OK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_KiesWerkGever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exporteren Nmbrs"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lstSel As System.Windows.Forms.ListBox
    Friend WithEvents cmdVoegToe As System.Windows.Forms.Button
    Friend WithEvents cmdVerwijder As System.Windows.Forms.Button
    Friend WithEvents cmdVerwijderAll As System.Windows.Forms.Button
    Friend WithEvents cdmToevoegAll As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstWgs As System.Windows.Forms.ListBox
End Class
