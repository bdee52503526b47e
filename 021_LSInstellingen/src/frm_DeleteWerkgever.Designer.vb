<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DeleteWerkgever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_DeleteWerkgever))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_Werkgever = New System.Windows.Forms.Label()
        Me.lbl_Werknemer = New System.Windows.Forms.Label()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_Werknemers.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(532, 85)
        Me.Panel1.TabIndex = 29
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(352, 39)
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
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(24, 201)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(152, 184)
        Me.lst_WerkGevers.TabIndex = 30
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(417, 131)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 31
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_Werkgever
        '
        Me.lbl_Werkgever.AutoSize = True
        Me.lbl_Werkgever.Location = New System.Drawing.Point(27, 131)
        Me.lbl_Werkgever.Name = "lbl_Werkgever"
        Me.lbl_Werkgever.Size = New System.Drawing.Size(163, 52)
        Me.lbl_Werkgever.TabIndex = 32
        Me.lbl_Werkgever.Text = "Dubbelklik op een werkgever om" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "deze INCLUSIEF ALLE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WERKNEMERS geheel te" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verwijderen"
        '
        'lbl_Werknemer
        '
        Me.lbl_Werknemer.AutoSize = True
        Me.lbl_Werknemer.Location = New System.Drawing.Point(221, 131)
        Me.lbl_Werknemer.Name = "lbl_Werknemer"
        Me.lbl_Werknemer.Size = New System.Drawing.Size(168, 26)
        Me.lbl_Werknemer.TabIndex = 33
        Me.lbl_Werknemer.Text = "Dubbelklik op een werknemer om " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "deze te verwijderen"
        '
        'lst_WerkNemers
        '
        Me.lst_WerkNemers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_WerkNemers.FormattingEnabled = True
        Me.lst_WerkNemers.Location = New System.Drawing.Point(224, 201)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(149, 184)
        Me.lst_WerkNemers.TabIndex = 34
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(24, 393)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(152, 76)
        Me.grp_Werkgevers.TabIndex = 35
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.AutoSize = True
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(11, 44)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(68, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.AutoSize = True
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(11, 21)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(79, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(224, 393)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(149, 76)
        Me.grp_Werknemers.TabIndex = 36
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.AutoSize = True
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(11, 44)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(68, 17)
        Me.rdb_WerknemerNaam.TabIndex = 2
        Me.rdb_WerknemerNaam.TabStop = True
        Me.rdb_WerknemerNaam.Text = "Op naam"
        Me.rdb_WerknemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerknemerNummer
        '
        Me.rdb_WerknemerNummer.AutoSize = True
        Me.rdb_WerknemerNummer.Location = New System.Drawing.Point(11, 21)
        Me.rdb_WerknemerNummer.Name = "rdb_WerknemerNummer"
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(79, 17)
        Me.rdb_WerknemerNummer.TabIndex = 1
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'frm_DeleteWerkgever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 486)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lst_WerkNemers)
        Me.Controls.Add(Me.lbl_Werknemer)
        Me.Controls.Add(Me.lbl_Werkgever)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_DeleteWerkgever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verwijderen!"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_Werkgevers.PerformLayout()
        Me.grp_Werknemers.ResumeLayout(False)
        Me.grp_Werknemers.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents lbl_Werkgever As System.Windows.Forms.Label
    Friend WithEvents lbl_Werknemer As System.Windows.Forms.Label
    Friend WithEvents lst_WerkNemers As System.Windows.Forms.ListBox
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Werknemers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerknemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerknemerNummer As System.Windows.Forms.RadioButton
End Class
