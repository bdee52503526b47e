<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm0WgKies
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm0WgKies))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkGeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.FraWgVolg.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Kies een werkgever uit de lijst:"
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(33, 65)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_Werkgevers.TabIndex = 0
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.rdb_WerkGeverNaam)
        Me.FraWgVolg.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.FraWgVolg.Location = New System.Drawing.Point(33, 223)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 13
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'rdb_WerkGeverNaam
        '
        Me.rdb_WerkGeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNaam.Location = New System.Drawing.Point(23, 36)
        Me.rdb_WerkGeverNaam.Name = "rdb_WerkGeverNaam"
        Me.rdb_WerkGeverNaam.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkGeverNaam.TabIndex = 12
        Me.rdb_WerkGeverNaam.TabStop = True
        Me.rdb_WerkGeverNaam.Text = "Op naam"
        Me.rdb_WerkGeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(23, 19)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkGeverNummer.TabIndex = 11
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStart.Location = New System.Drawing.Point(235, 39)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(95, 23)
        Me.cmdStart.TabIndex = 17
        Me.cmdStart.Text = "&Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Location = New System.Drawing.Point(235, 68)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(95, 23)
        Me.cmdExit.TabIndex = 19
        Me.cmdExit.Text = "&Einde"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(33, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 61
        '
        'Frm0WgKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(351, 318)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm0WgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LIV"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lst_Werkgevers As ListBox
    Friend WithEvents FraWgVolg As GroupBox
    Friend WithEvents rdb_WerkGeverNaam As RadioButton
    Friend WithEvents rdb_WerkGeverNummer As RadioButton
    Friend WithEvents cmdStart As Button
    Friend WithEvents cmdExit As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents txt_Zoek As TextBox
End Class
