' Period step of the wizard for every fund except Stipp (66).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm8Tijdvak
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.LblPernr = New System.Windows.Forms.Label()
        Me.txtPerNr = New SelnoDor.SelnoDorNumberBox()
        Me.MebDdTm = New System.Windows.Forms.MaskedTextBox()
        Me.MebDdVan = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_TijdvakTM = New System.Windows.Forms.Label()
        Me.lbl_TijdvakVan = New System.Windows.Forms.Label()
        Me.ChkCorrectie = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(0, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.PloDiv.My.Resources.Resources.LogoBPL
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(138, 99)
        Me.PictureBox1.TabStop = False
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.PloDiv.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabStop = False
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(169, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(275, 73)
        '
        'CmdVorige
        '
        Me.CmdVorige.Location = New System.Drawing.Point(363, 372)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(95, 25)
        Me.CmdVorige.TabIndex = 6
        Me.CmdVorige.Text = "< Vorige"
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(464, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 5
        Me.cmd_Volgende.Text = "&Volgende >"
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(262, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 7
        Me.cmd_Einde.Text = "&Annuleer"
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 8
        Me.cmd_Help.Text = "&Help"
        '
        'LblPernr
        '
        Me.LblPernr.AutoSize = True
        Me.LblPernr.Location = New System.Drawing.Point(104, 154)
        Me.LblPernr.Name = "LblPernr"
        Me.LblPernr.Text = "Periodenummer"
        '
        'txtPerNr
        '
        Me.txtPerNr.AantalDecimalen = 0
        Me.txtPerNr.Location = New System.Drawing.Point(301, 151)
        Me.txtPerNr.MaxLength = 2
        Me.txtPerNr.Name = "txtPerNr"
        Me.txtPerNr.Size = New System.Drawing.Size(55, 20)
        Me.txtPerNr.TabIndex = 1
        Me.txtPerNr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_TijdvakVan
        '
        Me.lbl_TijdvakVan.AutoSize = True
        Me.lbl_TijdvakVan.Location = New System.Drawing.Point(104, 193)
        Me.lbl_TijdvakVan.Name = "lbl_TijdvakVan"
        Me.lbl_TijdvakVan.Text = "Datum van (dd/mm)"
        '
        'MebDdVan
        '
        Me.MebDdVan.Location = New System.Drawing.Point(316, 190)
        Me.MebDdVan.Mask = "##/##"
        Me.MebDdVan.Name = "MebDdVan"
        Me.MebDdVan.Size = New System.Drawing.Size(40, 20)
        Me.MebDdVan.TabIndex = 2
        '
        'lbl_TijdvakTM
        '
        Me.lbl_TijdvakTM.AutoSize = True
        Me.lbl_TijdvakTM.Location = New System.Drawing.Point(104, 215)
        Me.lbl_TijdvakTM.Name = "lbl_TijdvakTM"
        Me.lbl_TijdvakTM.Text = "Datum t/m (dd/mm)"
        '
        'MebDdTm
        '
        Me.MebDdTm.Location = New System.Drawing.Point(316, 212)
        Me.MebDdTm.Mask = "##/##"
        Me.MebDdTm.Name = "MebDdTm"
        Me.MebDdTm.Size = New System.Drawing.Size(40, 20)
        Me.MebDdTm.TabIndex = 3
        '
        'ChkCorrectie
        '
        Me.ChkCorrectie.AutoSize = True
        Me.ChkCorrectie.Location = New System.Drawing.Point(104, 250)
        Me.ChkCorrectie.Name = "ChkCorrectie"
        Me.ChkCorrectie.TabIndex = 4
        Me.ChkCorrectie.Text = "Correctie op een eerdere opgaaf over dit tijdvak"
        '
        'Frm8Tijdvak
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.ChkCorrectie)
        Me.Controls.Add(Me.MebDdTm)
        Me.Controls.Add(Me.MebDdVan)
        Me.Controls.Add(Me.lbl_TijdvakTM)
        Me.Controls.Add(Me.lbl_TijdvakVan)
        Me.Controls.Add(Me.txtPerNr)
        Me.Controls.Add(Me.LblPernr)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "Frm8Tijdvak"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm8Tijdvak"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents LblPernr As System.Windows.Forms.Label
    Friend WithEvents txtPerNr As SelnoDor.SelnoDorNumberBox
    Friend WithEvents MebDdTm As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MebDdVan As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_TijdvakTM As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvakVan As System.Windows.Forms.Label
    Friend WithEvents ChkCorrectie As System.Windows.Forms.CheckBox
End Class
