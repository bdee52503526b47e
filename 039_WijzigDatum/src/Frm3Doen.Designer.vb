<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm3Doen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm3Doen))
        Me.Cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Start = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lblUitleg = New System.Windows.Forms.Label()
        Me.prgVoortgang = New System.Windows.Forms.ProgressBar()
        Me.lblVoortgang = New System.Windows.Forms.Label()
        Me.lblResultaat = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmd_Vorige
        '
        Me.Cmd_Vorige.Location = New System.Drawing.Point(364, 371)
        Me.Cmd_Vorige.Name = "Cmd_Vorige"
        Me.Cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.Cmd_Vorige.TabIndex = 59
        Me.Cmd_Vorige.Text = "< Vorig&e"
        Me.Cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(263, 371)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 58
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Start
        '
        Me.cmd_Start.Location = New System.Drawing.Point(465, 371)
        Me.cmd_Start.Name = "cmd_Start"
        Me.cmd_Start.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Start.TabIndex = 55
        Me.cmd_Start.Text = "&Wijzigen"
        Me.cmd_Start.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(19, 371)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 57
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(7, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(454, 74)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 56
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lblUitleg
        '
        Me.lblUitleg.Location = New System.Drawing.Point(55, 130)
        Me.lblUitleg.Name = "lblUitleg"
        Me.lblUitleg.Size = New System.Drawing.Size(480, 60)
        Me.lblUitleg.TabIndex = 60
        '
        'prgVoortgang
        '
        Me.prgVoortgang.Location = New System.Drawing.Point(58, 210)
        Me.prgVoortgang.Name = "prgVoortgang"
        Me.prgVoortgang.Size = New System.Drawing.Size(460, 20)
        Me.prgVoortgang.TabIndex = 61
        '
        'lblVoortgang
        '
        Me.lblVoortgang.Location = New System.Drawing.Point(55, 240)
        Me.lblVoortgang.Name = "lblVoortgang"
        Me.lblVoortgang.Size = New System.Drawing.Size(460, 20)
        Me.lblVoortgang.TabIndex = 62
        '
        'lblResultaat
        '
        Me.lblResultaat.Location = New System.Drawing.Point(55, 280)
        Me.lblResultaat.Name = "lblResultaat"
        Me.lblResultaat.Size = New System.Drawing.Size(460, 40)
        Me.lblResultaat.TabIndex = 63
        '
        'Frm3Doen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.lblResultaat)
        Me.Controls.Add(Me.lblVoortgang)
        Me.Controls.Add(Me.prgVoortgang)
        Me.Controls.Add(Me.lblUitleg)
        Me.Controls.Add(Me.Cmd_Vorige)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Start)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm3Doen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wijzigen Periodedatum"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Start As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblUitleg As Label
    Friend WithEvents prgVoortgang As ProgressBar
    Friend WithEvents lblVoortgang As Label
    Friend WithEvents lblResultaat As Label
End Class
