<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_KiesWerkgever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_KiesWerkgever))
        Me.cmd_Master = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Openen = New System.Windows.Forms.Button()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.grp_Werkgevers.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmd_Master
        '
        Me.cmd_Master.Location = New System.Drawing.Point(235, 68)
        Me.cmd_Master.Name = "cmd_Master"
        Me.cmd_Master.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Master.TabIndex = 47
        Me.cmd_Master.Text = "&Master"
        Me.cmd_Master.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(235, 97)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 46
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Openen
        '
        Me.cmd_Openen.Location = New System.Drawing.Point(235, 39)
        Me.cmd_Openen.Name = "cmd_Openen"
        Me.cmd_Openen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Openen.TabIndex = 45
        Me.cmd_Openen.Text = "&Openen"
        Me.cmd_Openen.UseVisualStyleBackColor = True
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 231)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 44
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(26, 38)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(127, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(26, 20)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(127, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 68)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_WerkGevers.TabIndex = 43
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 42
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(33, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 61
        '
        'frm_KiesWerkgever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 324)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.cmd_Master)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Openen)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_KiesWerkgever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Muteren Looncodes"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmd_Master As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Openen As System.Windows.Forms.Button
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents txt_Zoek As TextBox
End Class
