<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_LijstGebruikers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LijstGebruikers))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Toevoegen = New System.Windows.Forms.Button()
        Me.cmd_Bewerken = New System.Windows.Forms.Button()
        Me.cmd_Verwijderen = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lst_Users = New System.Windows.Forms.ListBox()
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
        Me.Panel1.Size = New System.Drawing.Size(333, 85)
        Me.Panel1.TabIndex = 29
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(98, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Lijst van gebruikers"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(216, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Toevoegen
        '
        Me.cmd_Toevoegen.Location = New System.Drawing.Point(216, 145)
        Me.cmd_Toevoegen.Name = "cmd_Toevoegen"
        Me.cmd_Toevoegen.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Toevoegen.TabIndex = 2
        Me.cmd_Toevoegen.Text = "&Nieuw"
        Me.cmd_Toevoegen.UseVisualStyleBackColor = True
        '
        'cmd_Bewerken
        '
        Me.cmd_Bewerken.Location = New System.Drawing.Point(216, 114)
        Me.cmd_Bewerken.Name = "cmd_Bewerken"
        Me.cmd_Bewerken.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Bewerken.TabIndex = 1
        Me.cmd_Bewerken.Text = "&Open"
        Me.cmd_Bewerken.UseVisualStyleBackColor = True
        '
        'cmd_Verwijderen
        '
        Me.cmd_Verwijderen.Location = New System.Drawing.Point(216, 176)
        Me.cmd_Verwijderen.Name = "cmd_Verwijderen"
        Me.cmd_Verwijderen.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Verwijderen.TabIndex = 3
        Me.cmd_Verwijderen.Text = "&Verwijderen"
        Me.cmd_Verwijderen.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(216, 207)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 4
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lst_Users
        '
        Me.lst_Users.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Users.FormattingEnabled = True
        Me.lst_Users.Location = New System.Drawing.Point(22, 114)
        Me.lst_Users.Name = "lst_Users"
        Me.lst_Users.Size = New System.Drawing.Size(141, 262)
        Me.lst_Users.TabIndex = 0
        '
        'frm_LijstGebruikers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 405)
        Me.Controls.Add(Me.lst_Users)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Verwijderen)
        Me.Controls.Add(Me.cmd_Bewerken)
        Me.Controls.Add(Me.cmd_Toevoegen)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_LijstGebruikers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Beheer van de gebruikers"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Toevoegen As Button
    Friend WithEvents cmd_Bewerken As Button
    Friend WithEvents cmd_Verwijderen As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents lst_Users As ListBox
End Class
