<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWgKies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWgKies))
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.Rdb_werkgevernaam = New System.Windows.Forms.RadioButton()
        Me.Rdb_werkgevernummer = New System.Windows.Forms.RadioButton()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.FraWgVolg.SuspendLayout()
        Me.SuspendLayout()
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 67)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_WerkGevers.TabIndex = 7
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 6
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernaam)
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernummer)
        Me.FraWgVolg.Location = New System.Drawing.Point(33, 230)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 13
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'Rdb_werkgevernaam
        '
        Me.Rdb_werkgevernaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernaam.Location = New System.Drawing.Point(22, 39)
        Me.Rdb_werkgevernaam.Name = "Rdb_werkgevernaam"
        Me.Rdb_werkgevernaam.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernaam.TabIndex = 111
        Me.Rdb_werkgevernaam.Text = "Op naam"
        Me.Rdb_werkgevernaam.UseVisualStyleBackColor = True
        '
        'Rdb_werkgevernummer
        '
        Me.Rdb_werkgevernummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernummer.Location = New System.Drawing.Point(22, 20)
        Me.Rdb_werkgevernummer.Name = "Rdb_werkgevernummer"
        Me.Rdb_werkgevernummer.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernummer.TabIndex = 10
        Me.Rdb_werkgevernummer.Text = "Op nummer"
        Me.Rdb_werkgevernummer.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(235, 68)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 9
        Me.CmdExit.Text = "&Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdOpen
        '
        Me.CmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpen.Location = New System.Drawing.Point(235, 39)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.CmdOpen.TabIndex = 8
        Me.CmdOpen.Text = "&Openen"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(33, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 64
        '
        'frmWgKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(351, 316)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmWgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Werkkostenregeling"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents Rdb_werkgevernaam As System.Windows.Forms.RadioButton
    Friend WithEvents Rdb_werkgevernummer As System.Windows.Forms.RadioButton
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents txt_Zoek As System.Windows.Forms.TextBox
End Class
