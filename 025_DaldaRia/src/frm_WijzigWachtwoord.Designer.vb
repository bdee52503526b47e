<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WijzigWachtwoord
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_WijzigWachtwoord))
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
        Me.txt_WachtWoordOud = New System.Windows.Forms.TextBox()
        Me.txt_WachtwoordNieuw = New System.Windows.Forms.TextBox()
        Me.txt_WachtwoordControle = New System.Windows.Forms.TextBox()
        Me.lbl_WachtwoordOud = New System.Windows.Forms.Label()
        Me.lbl_WachtwoordNieuw = New System.Windows.Forms.Label()
        Me.lbl_WachtwoordControle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(424, 34)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Ok.TabIndex = 3
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.Location = New System.Drawing.Point(424, 65)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Cancel.TabIndex = 4
        Me.cmd_Cancel.Text = "&Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'txt_WachtWoordOud
        '
        Me.txt_WachtWoordOud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_WachtWoordOud.Location = New System.Drawing.Point(209, 37)
        Me.txt_WachtWoordOud.Name = "txt_WachtWoordOud"
        Me.txt_WachtWoordOud.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_WachtWoordOud.Size = New System.Drawing.Size(155, 20)
        Me.txt_WachtWoordOud.TabIndex = 0
        '
        'txt_WachtwoordNieuw
        '
        Me.txt_WachtwoordNieuw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_WachtwoordNieuw.Location = New System.Drawing.Point(209, 63)
        Me.txt_WachtwoordNieuw.Name = "txt_WachtwoordNieuw"
        Me.txt_WachtwoordNieuw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_WachtwoordNieuw.Size = New System.Drawing.Size(155, 20)
        Me.txt_WachtwoordNieuw.TabIndex = 1
        '
        'txt_WachtwoordControle
        '
        Me.txt_WachtwoordControle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_WachtwoordControle.Location = New System.Drawing.Point(209, 89)
        Me.txt_WachtwoordControle.Name = "txt_WachtwoordControle"
        Me.txt_WachtwoordControle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_WachtwoordControle.Size = New System.Drawing.Size(155, 20)
        Me.txt_WachtwoordControle.TabIndex = 2
        '
        'lbl_WachtwoordOud
        '
        Me.lbl_WachtwoordOud.AutoSize = True
        Me.lbl_WachtwoordOud.Location = New System.Drawing.Point(42, 40)
        Me.lbl_WachtwoordOud.Name = "lbl_WachtwoordOud"
        Me.lbl_WachtwoordOud.Size = New System.Drawing.Size(118, 13)
        Me.lbl_WachtwoordOud.TabIndex = 4
        Me.lbl_WachtwoordOud.Text = "Geef oude wachtwoord"
        '
        'lbl_WachtwoordNieuw
        '
        Me.lbl_WachtwoordNieuw.AutoSize = True
        Me.lbl_WachtwoordNieuw.Location = New System.Drawing.Point(42, 65)
        Me.lbl_WachtwoordNieuw.Name = "lbl_WachtwoordNieuw"
        Me.lbl_WachtwoordNieuw.Size = New System.Drawing.Size(128, 13)
        Me.lbl_WachtwoordNieuw.TabIndex = 5
        Me.lbl_WachtwoordNieuw.Text = "Geef nieuwe wachtwoord"
        '
        'lbl_WachtwoordControle
        '
        Me.lbl_WachtwoordControle.AutoSize = True
        Me.lbl_WachtwoordControle.Location = New System.Drawing.Point(42, 91)
        Me.lbl_WachtwoordControle.Name = "lbl_WachtwoordControle"
        Me.lbl_WachtwoordControle.Size = New System.Drawing.Size(142, 13)
        Me.lbl_WachtwoordControle.TabIndex = 6
        Me.lbl_WachtwoordControle.Text = "Herhaal nieuwe wachtwoord"
        '
        'frm_WijzigWachtwoord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 140)
        Me.Controls.Add(Me.lbl_WachtwoordControle)
        Me.Controls.Add(Me.lbl_WachtwoordNieuw)
        Me.Controls.Add(Me.lbl_WachtwoordOud)
        Me.Controls.Add(Me.txt_WachtwoordControle)
        Me.Controls.Add(Me.txt_WachtwoordNieuw)
        Me.Controls.Add(Me.txt_WachtWoordOud)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_WijzigWachtwoord"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wijzig wachtwoord"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Cancel As System.Windows.Forms.Button
    Friend WithEvents txt_WachtWoordOud As System.Windows.Forms.TextBox
    Friend WithEvents txt_WachtwoordNieuw As System.Windows.Forms.TextBox
    Friend WithEvents txt_WachtwoordControle As System.Windows.Forms.TextBox
    Friend WithEvents lbl_WachtwoordOud As System.Windows.Forms.Label
    Friend WithEvents lbl_WachtwoordNieuw As System.Windows.Forms.Label
    Friend WithEvents lbl_WachtwoordControle As System.Windows.Forms.Label
End Class
