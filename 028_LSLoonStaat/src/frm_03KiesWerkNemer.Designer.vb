<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03KiesWerkNemer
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_03KiesWerkNemer))
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkNemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkNemerNummer = New System.Windows.Forms.RadioButton()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.cmd_EenWerkNemer = New System.Windows.Forms.Button()
        Me.cmd_MeerWerkNemers = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_WerkGever = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_Werknemers.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(30, 205)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 49
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(22, 36)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(22, 19)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerkNemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerkNemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(244, 205)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werknemers.TabIndex = 51
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerkNemerNaam
        '
        Me.rdb_WerkNemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkNemerNaam.Location = New System.Drawing.Point(24, 36)
        Me.rdb_WerkNemerNaam.Name = "rdb_WerkNemerNaam"
        Me.rdb_WerkNemerNaam.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkNemerNaam.TabIndex = 2
        Me.rdb_WerkNemerNaam.TabStop = True
        Me.rdb_WerkNemerNaam.Text = "Op naam"
        Me.rdb_WerkNemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkNemerNummer
        '
        Me.rdb_WerkNemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkNemerNummer.Location = New System.Drawing.Point(24, 19)
        Me.rdb_WerkNemerNummer.Name = "rdb_WerkNemerNummer"
        Me.rdb_WerkNemerNummer.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkNemerNummer.TabIndex = 1
        Me.rdb_WerkNemerNummer.TabStop = True
        Me.rdb_WerkNemerNummer.Text = "Op nummer"
        Me.rdb_WerkNemerNummer.UseVisualStyleBackColor = True
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 64)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'lst_WerkNemers
        '
        Me.lst_WerkNemers.FormattingEnabled = True
        Me.lst_WerkNemers.Location = New System.Drawing.Point(244, 64)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkNemers.TabIndex = 1
        '
        'cmd_EenWerkNemer
        '
        Me.cmd_EenWerkNemer.Location = New System.Drawing.Point(447, 39)
        Me.cmd_EenWerkNemer.Name = "cmd_EenWerkNemer"
        Me.cmd_EenWerkNemer.Size = New System.Drawing.Size(95, 23)
        Me.cmd_EenWerkNemer.TabIndex = 3
        Me.cmd_EenWerkNemer.Text = "1 &Werknemer"
        Me.cmd_EenWerkNemer.UseVisualStyleBackColor = True
        '
        'cmd_MeerWerkNemers
        '
        Me.cmd_MeerWerkNemers.Location = New System.Drawing.Point(447, 68)
        Me.cmd_MeerWerkNemers.Name = "cmd_MeerWerkNemers"
        Me.cmd_MeerWerkNemers.Size = New System.Drawing.Size(95, 23)
        Me.cmd_MeerWerkNemers.TabIndex = 4
        Me.cmd_MeerWerkNemers.Text = "&Meer Werkn."
        Me.cmd_MeerWerkNemers.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmd_Einde.Location = New System.Drawing.Point(447, 97)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_WerkGever
        '
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_WerkGever.Name = "lbl_WerkGever"
        Me.lbl_WerkGever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_WerkGever.TabIndex = 56
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(241, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Kies of zoek een werknemer"
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(244, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 2
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 39)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 58
        '
        'frm_03KiesWerkNemer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(577, 297)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_WerkGever)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_MeerWerkNemers)
        Me.Controls.Add(Me.cmd_EenWerkNemer)
        Me.Controls.Add(Me.lst_WerkNemers)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_03KiesWerkNemer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonstaat"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_Werknemers.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Werknemers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkNemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkNemerNummer As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents lst_WerkNemers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_EenWerkNemer As System.Windows.Forms.Button
    Friend WithEvents cmd_MeerWerkNemers As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents lbl_WerkGever As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Zoek As System.Windows.Forms.TextBox
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox

End Class
