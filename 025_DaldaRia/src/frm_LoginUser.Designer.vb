<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_LoginUser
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cbo_Gebruiker = New System.Windows.Forms.ComboBox()
        Me.txt_Wachtwoord = New System.Windows.Forms.TextBox()
        Me.lbl_Gebruiker = New System.Windows.Forms.Label()
        Me.lbl_Wachtwoord = New System.Windows.Forms.Label()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Gebruiker
        '
        Me.lbl_Gebruiker.AutoSize = True
        Me.lbl_Gebruiker.Location = New System.Drawing.Point(13, 89)
        Me.lbl_Gebruiker.Name = "lbl_Gebruiker"
        Me.lbl_Gebruiker.Text = "Gebruiker"
        '
        'cbo_Gebruiker
        '
        Me.cbo_Gebruiker.Location = New System.Drawing.Point(117, 86)
        Me.cbo_Gebruiker.Name = "cbo_Gebruiker"
        Me.cbo_Gebruiker.Size = New System.Drawing.Size(100, 21)
        Me.cbo_Gebruiker.TabIndex = 0
        '
        'lbl_Wachtwoord
        '
        Me.lbl_Wachtwoord.AutoSize = True
        Me.lbl_Wachtwoord.Location = New System.Drawing.Point(13, 117)
        Me.lbl_Wachtwoord.Name = "lbl_Wachtwoord"
        Me.lbl_Wachtwoord.Text = "Wachtwoord"
        '
        'txt_Wachtwoord
        '
        Me.txt_Wachtwoord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Wachtwoord.Location = New System.Drawing.Point(117, 114)
        Me.txt_Wachtwoord.Name = "txt_Wachtwoord"
        Me.txt_Wachtwoord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Wachtwoord.Size = New System.Drawing.Size(100, 20)
        Me.txt_Wachtwoord.TabIndex = 1
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(16, 151)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Ok.TabIndex = 2
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Cancel.Location = New System.Drawing.Point(117, 151)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Cancel.TabIndex = 3
        Me.cmd_Cancel.Text = "&Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 71)
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FormTitle.Location = New System.Drawing.Point(9, 26)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Text = "Welkom"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.DaldaRia.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(188, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabStop = False
        '
        'frm_LoginUser
        '
        Me.AcceptButton = Me.cmd_Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmd_Cancel
        Me.ClientSize = New System.Drawing.Size(300, 191)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.lbl_Wachtwoord)
        Me.Controls.Add(Me.txt_Wachtwoord)
        Me.Controls.Add(Me.lbl_Gebruiker)
        Me.Controls.Add(Me.cbo_Gebruiker)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frm_LoginUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbo_Gebruiker As ComboBox
    Friend WithEvents txt_Wachtwoord As TextBox
    Friend WithEvents lbl_Gebruiker As Label
    Friend WithEvents lbl_Wachtwoord As Label
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents cmd_Cancel As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
End Class
