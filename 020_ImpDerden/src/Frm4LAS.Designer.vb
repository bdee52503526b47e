<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm4Las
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm4Las))
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblkop = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.LstLas = New System.Windows.Forms.ListBox()
        Me.lblBron = New System.Windows.Forms.Label()
        Me.CmdSelectOm = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdVorige
        '
        Me.CmdVorige.Location = New System.Drawing.Point(367, 371)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(95, 25)
        Me.CmdVorige.TabIndex = 68
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(468, 371)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 65
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(266, 371)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 67
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblkop)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(-2, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(583, 99)
        Me.Panel1.TabIndex = 64
        '
        'lblkop
        '
        Me.lblkop.Location = New System.Drawing.Point(11, 12)
        Me.lblkop.Name = "lblkop"
        Me.lblkop.Size = New System.Drawing.Size(436, 77)
        Me.lblkop.TabIndex = 25
        Me.lblkop.Text = "Label1"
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
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 371)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 66
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'LstLas
        '
        Me.LstLas.FormattingEnabled = True
        Me.LstLas.Location = New System.Drawing.Point(12, 129)
        Me.LstLas.Name = "LstLas"
        Me.LstLas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.LstLas.Size = New System.Drawing.Size(548, 173)
        Me.LstLas.TabIndex = 69
        '
        'lblBron
        '
        Me.lblBron.AutoSize = True
        Me.lblBron.Location = New System.Drawing.Point(9, 113)
        Me.lblBron.Name = "lblBron"
        Me.lblBron.Size = New System.Drawing.Size(39, 13)
        Me.lblBron.TabIndex = 70
        Me.lblBron.Text = "Label1"
        '
        'CmdSelectOm
        '
        Me.CmdSelectOm.Location = New System.Drawing.Point(12, 308)
        Me.CmdSelectOm.Name = "CmdSelectOm"
        Me.CmdSelectOm.Size = New System.Drawing.Size(129, 25)
        Me.CmdSelectOm.TabIndex = 71
        Me.CmdSelectOm.Text = "Selectie omdraaien"
        Me.CmdSelectOm.UseVisualStyleBackColor = True
        '
        'Frm4Las
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.CmdSelectOm)
        Me.Controls.Add(Me.lblBron)
        Me.Controls.Add(Me.LstLas)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_Help)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm4Las"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren administraties derden via loonaangiften"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents LstLas As System.Windows.Forms.ListBox
    Friend WithEvents lblBron As System.Windows.Forms.Label
    Friend WithEvents CmdSelectOm As System.Windows.Forms.Button
    Friend WithEvents lblkop As System.Windows.Forms.Label
End Class
