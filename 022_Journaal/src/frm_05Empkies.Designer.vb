<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_05Empkies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_05Empkies))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtZn = New System.Windows.Forms.TextBox()
        Me.Lst_Werknemers = New System.Windows.Forms.ListBox()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.CmdGo = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.grp_Werknemers.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kies of zoek een werknemer"
        '
        'txtZn
        '
        Me.txtZn.Location = New System.Drawing.Point(31, 37)
        Me.txtZn.Name = "txtZn"
        Me.txtZn.Size = New System.Drawing.Size(170, 20)
        Me.txtZn.TabIndex = 1
        '
        'Lst_Werknemers
        '
        Me.Lst_Werknemers.FormattingEnabled = True
        Me.Lst_Werknemers.Location = New System.Drawing.Point(31, 63)
        Me.Lst_Werknemers.Name = "Lst_Werknemers"
        Me.Lst_Werknemers.Size = New System.Drawing.Size(171, 277)
        Me.Lst_Werknemers.TabIndex = 2
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(30, 358)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(171, 66)
        Me.grp_Werknemers.TabIndex = 22
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(23, 37)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(128, 17)
        Me.rdb_WerknemerNaam.TabIndex = 2
        Me.rdb_WerknemerNaam.TabStop = True
        Me.rdb_WerknemerNaam.Text = "Op naam"
        Me.rdb_WerknemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerknemerNummer
        '
        Me.rdb_WerknemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNummer.Location = New System.Drawing.Point(23, 19)
        Me.rdb_WerknemerNummer.Name = "rdb_WerknemerNummer"
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(128, 17)
        Me.rdb_WerknemerNummer.TabIndex = 1
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'CmdGo
        '
        Me.CmdGo.BackColor = System.Drawing.SystemColors.Control
        Me.CmdGo.Location = New System.Drawing.Point(239, 37)
        Me.CmdGo.Name = "CmdGo"
        Me.CmdGo.Size = New System.Drawing.Size(95, 23)
        Me.CmdGo.TabIndex = 25
        Me.CmdGo.Text = "OK"
        Me.CmdGo.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(239, 95)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 26
        Me.CmdExit.Text = "Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'cmdTerug
        '
        Me.cmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTerug.Location = New System.Drawing.Point(239, 66)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 27
        Me.cmdTerug.Text = "Terug"
        Me.cmdTerug.UseVisualStyleBackColor = True
        '
        'frm_05Empkies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 457)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdGo)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.Lst_Werknemers)
        Me.Controls.Add(Me.txtZn)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_05Empkies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Journaal van 1 werknemer"
        Me.grp_Werknemers.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtZn As System.Windows.Forms.TextBox
    Friend WithEvents Lst_Werknemers As System.Windows.Forms.ListBox
    Friend WithEvents grp_Werknemers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerknemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerknemerNummer As System.Windows.Forms.RadioButton
    Friend WithEvents CmdGo As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
End Class
