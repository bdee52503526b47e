<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm0WgKies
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

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkGeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents CmdLaSerie As System.Windows.Forms.Button
    Friend WithEvents CmdHist1 As System.Windows.Forms.Button
    Friend WithEvents CumLA As System.Windows.Forms.Button
    Friend WithEvents cmdChecklist As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdMailLijst As System.Windows.Forms.Button
    Friend WithEvents cmdJop As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txt_Zoek As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm0WgKies))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox
        Me.FraWgVolg = New System.Windows.Forms.GroupBox
        Me.rdb_WerkGeverNaam = New System.Windows.Forms.RadioButton
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton
        Me.CmdOpen = New System.Windows.Forms.Button
        Me.CmdLaSerie = New System.Windows.Forms.Button
        Me.CmdHist1 = New System.Windows.Forms.Button
        Me.CumLA = New System.Windows.Forms.Button
        Me.cmdChecklist = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdMailLijst = New System.Windows.Forms.Button
        Me.cmdJop = New System.Windows.Forms.Button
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
        'CmdOpen
        '
        Me.CmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpen.Location = New System.Drawing.Point(235, 39)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.CmdOpen.TabIndex = 14
        Me.CmdOpen.Text = "Maak &LA"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'CmdLaSerie
        '
        Me.CmdLaSerie.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLaSerie.Location = New System.Drawing.Point(235, 68)
        Me.CmdLaSerie.Name = "CmdLaSerie"
        Me.CmdLaSerie.Size = New System.Drawing.Size(95, 23)
        Me.CmdLaSerie.TabIndex = 15
        Me.CmdLaSerie.Text = "&Serie"
        Me.CmdLaSerie.UseVisualStyleBackColor = True
        '
        'CmdHist1
        '
        Me.CmdHist1.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHist1.Location = New System.Drawing.Point(235, 97)
        Me.CmdHist1.Name = "CmdHist1"
        Me.CmdHist1.Size = New System.Drawing.Size(95, 23)
        Me.CmdHist1.TabIndex = 16
        Me.CmdHist1.Text = "&Historie"
        Me.CmdHist1.UseVisualStyleBackColor = True
        '
        'CumLA
        '
        Me.CumLA.BackColor = System.Drawing.SystemColors.Control
        Me.CumLA.Location = New System.Drawing.Point(235, 126)
        Me.CumLA.Name = "CumLA"
        Me.CumLA.Size = New System.Drawing.Size(95, 23)
        Me.CumLA.TabIndex = 17
        Me.CumLA.Text = "&Cumulatief"
        Me.CumLA.UseVisualStyleBackColor = True
        '
        'cmdChecklist
        '
        Me.cmdChecklist.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChecklist.Location = New System.Drawing.Point(235, 155)
        Me.cmdChecklist.Name = "cmdChecklist"
        Me.cmdChecklist.Size = New System.Drawing.Size(95, 23)
        Me.cmdChecklist.TabIndex = 18
        Me.cmdChecklist.Text = "&Checklist"
        Me.cmdChecklist.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Location = New System.Drawing.Point(235, 184)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(95, 23)
        Me.cmdExit.TabIndex = 19
        Me.cmdExit.Text = "&Einde"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdMailLijst
        '
        Me.cmdMailLijst.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMailLijst.Location = New System.Drawing.Point(235, 213)
        Me.cmdMailLijst.Name = "cmdMailLijst"
        Me.cmdMailLijst.Size = New System.Drawing.Size(95, 23)
        Me.cmdMailLijst.TabIndex = 20
        Me.cmdMailLijst.Text = "Mail Lijst"
        Me.cmdMailLijst.UseVisualStyleBackColor = True
        '
        'cmdJop
        '
        Me.cmdJop.BackColor = System.Drawing.SystemColors.Control
        Me.cmdJop.Location = New System.Drawing.Point(235, 283)
        Me.cmdJop.Name = "cmdJop"
        Me.cmdJop.Size = New System.Drawing.Size(95, 23)
        Me.cmdJop.TabIndex = 22
        Me.cmdJop.Text = "Jaarloonopgaaf"
        Me.cmdJop.UseVisualStyleBackColor = True
        Me.cmdJop.Visible = False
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
        Me.Controls.Add(Me.cmdJop)
        Me.Controls.Add(Me.cmdMailLijst)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdChecklist)
        Me.Controls.Add(Me.CumLA)
        Me.Controls.Add(Me.CmdHist1)
        Me.Controls.Add(Me.CmdLaSerie)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm0WgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonaangifte"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
