<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm1Wg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm1Wg))
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.Rdb_werkgevernaam = New System.Windows.Forms.RadioButton()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.Rdb_werkgevernummer = New System.Windows.Forms.RadioButton()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.FraWgVolg.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdOpen
        '
        Me.CmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpen.Location = New System.Drawing.Point(235, 36)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 25)
        Me.CmdOpen.TabIndex = 29
        Me.CmdOpen.Text = "&Volgende"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'Rdb_werkgevernaam
        '
        Me.Rdb_werkgevernaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernaam.Location = New System.Drawing.Point(21, 38)
        Me.Rdb_werkgevernaam.Name = "Rdb_werkgevernaam"
        Me.Rdb_werkgevernaam.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernaam.TabIndex = 12
        Me.Rdb_werkgevernaam.TabStop = True
        Me.Rdb_werkgevernaam.Text = "Op naam"
        Me.Rdb_werkgevernaam.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(235, 67)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 25)
        Me.CmdExit.TabIndex = 28
        Me.CmdExit.Text = "&Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernaam)
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernummer)
        Me.FraWgVolg.Location = New System.Drawing.Point(27, 227)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 27
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'Rdb_werkgevernummer
        '
        Me.Rdb_werkgevernummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernummer.Location = New System.Drawing.Point(21, 19)
        Me.Rdb_werkgevernummer.Name = "Rdb_werkgevernummer"
        Me.Rdb_werkgevernummer.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernummer.TabIndex = 11
        Me.Rdb_werkgevernummer.TabStop = True
        Me.Rdb_werkgevernummer.Text = "Op nummer"
        Me.Rdb_werkgevernummer.UseVisualStyleBackColor = True
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(27, 61)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_WerkGevers.TabIndex = 26
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(24, 20)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 25
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(27, 36)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 30
        '
        'Frm1Wg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 308)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm1Wg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wijzigen periodedatum"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents Rdb_werkgevernaam As System.Windows.Forms.RadioButton
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents Rdb_werkgevernummer As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox
End Class
