<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm81TijdvakStipp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm81TijdvakStipp))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.rdb_TijdVak = New System.Windows.Forms.RadioButton()
        Me.rdb_Periode = New System.Windows.Forms.RadioButton()
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.LblPernrStiplu = New System.Windows.Forms.Label()
        Me.lblGrenzen = New System.Windows.Forms.Label()
        Me.txtStipluPerNr = New SelnoDor.SelnoDorNumberBox()
        Me.DtpDdTm = New System.Windows.Forms.DateTimePicker()
        Me.DtpDdVan = New System.Windows.Forms.DateTimePicker()
        Me.MebDdTm = New System.Windows.Forms.MaskedTextBox()
        Me.MebDdVan = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_TijdvakTM = New System.Windows.Forms.Label()
        Me.lbl_TijdvakVan = New System.Windows.Forms.Label()
        Me.GPervan = New SelnoDor.SelnoDorNumberBox()
        Me.GPertm = New SelnoDor.SelnoDorNumberBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PicStipp)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(0, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 85
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(0, 0)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(138, 99)
        Me.PicStipp.TabIndex = 86
        Me.PicStipp.TabStop = False
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(169, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(275, 73)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Stipp"
        '
        'rdb_TijdVak
        '
        Me.rdb_TijdVak.AutoSize = True
        Me.rdb_TijdVak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_TijdVak.Location = New System.Drawing.Point(107, 233)
        Me.rdb_TijdVak.Name = "rdb_TijdVak"
        Me.rdb_TijdVak.Size = New System.Drawing.Size(67, 17)
        Me.rdb_TijdVak.TabIndex = 87
        Me.rdb_TijdVak.Text = "Tijdvak"
        Me.rdb_TijdVak.UseVisualStyleBackColor = True
        Me.rdb_TijdVak.Visible = False
        '
        'rdb_Periode
        '
        Me.rdb_Periode.AutoSize = True
        Me.rdb_Periode.Checked = True
        Me.rdb_Periode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Periode.Location = New System.Drawing.Point(422, 260)
        Me.rdb_Periode.Name = "rdb_Periode"
        Me.rdb_Periode.Size = New System.Drawing.Size(68, 17)
        Me.rdb_Periode.TabIndex = 86
        Me.rdb_Periode.TabStop = True
        Me.rdb_Periode.Text = "Periode"
        Me.rdb_Periode.UseVisualStyleBackColor = True
        Me.rdb_Periode.Visible = False
        '
        'CmdVorige
        '
        Me.CmdVorige.Location = New System.Drawing.Point(363, 372)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(95, 25)
        Me.CmdVorige.TabIndex = 94
        Me.CmdVorige.Text = "< Vorige"
        Me.CmdVorige.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(464, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 93
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(262, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 95
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 96
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'LblPernrStiplu
        '
        Me.LblPernrStiplu.AutoSize = True
        Me.LblPernrStiplu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPernrStiplu.Location = New System.Drawing.Point(62, 154)
        Me.LblPernrStiplu.Name = "LblPernrStiplu"
        Me.LblPernrStiplu.Size = New System.Drawing.Size(126, 13)
        Me.LblPernrStiplu.TabIndex = 94
        Me.LblPernrStiplu.Text = "Periodenummer Stipp"
        '
        'lblGrenzen
        '
        Me.lblGrenzen.AutoSize = True
        Me.lblGrenzen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrenzen.Location = New System.Drawing.Point(62, 193)
        Me.lblGrenzen.Name = "lblGrenzen"
        Me.lblGrenzen.Size = New System.Drawing.Size(207, 13)
        Me.lblGrenzen.TabIndex = 95
        Me.lblGrenzen.Text = "Selectiegrenzen boekingen LogiSal"
        '
        'txtStipluPerNr
        '
        Me.txtStipluPerNr.AantalDecimalen = 0
        Me.txtStipluPerNr.AllowMinSign = False
        Me.txtStipluPerNr.AutoFill = False
        Me.txtStipluPerNr.Currency = False
        Me.txtStipluPerNr.Location = New System.Drawing.Point(301, 151)
        Me.txtStipluPerNr.MaxLength = 10
        Me.txtStipluPerNr.Name = "txtStipluPerNr"
        Me.txtStipluPerNr.Percentage = False
        Me.txtStipluPerNr.SelectAllOnFocus = True
        Me.txtStipluPerNr.Size = New System.Drawing.Size(55, 20)
        Me.txtStipluPerNr.TabIndex = 90
        Me.txtStipluPerNr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStipluPerNr.VerplichtNegatief = False
        '
        'DtpDdTm
        '
        Me.DtpDdTm.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDdTm.Location = New System.Drawing.Point(292, 282)
        Me.DtpDdTm.Name = "DtpDdTm"
        Me.DtpDdTm.Size = New System.Drawing.Size(18, 20)
        Me.DtpDdTm.TabIndex = 108
        '
        'DtpDdVan
        '
        Me.DtpDdVan.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDdVan.Location = New System.Drawing.Point(292, 260)
        Me.DtpDdVan.Name = "DtpDdVan"
        Me.DtpDdVan.Size = New System.Drawing.Size(18, 20)
        Me.DtpDdVan.TabIndex = 107
        '
        'MebDdTm
        '
        Me.MebDdTm.Location = New System.Drawing.Point(316, 282)
        Me.MebDdTm.Mask = "##/##"
        Me.MebDdTm.Name = "MebDdTm"
        Me.MebDdTm.Size = New System.Drawing.Size(40, 20)
        Me.MebDdTm.TabIndex = 92
        '
        'MebDdVan
        '
        Me.MebDdVan.Location = New System.Drawing.Point(316, 260)
        Me.MebDdVan.Mask = "##/##"
        Me.MebDdVan.Name = "MebDdVan"
        Me.MebDdVan.Size = New System.Drawing.Size(40, 20)
        Me.MebDdVan.TabIndex = 91
        '
        'lbl_TijdvakTM
        '
        Me.lbl_TijdvakTM.AutoSize = True
        Me.lbl_TijdvakTM.Location = New System.Drawing.Point(104, 285)
        Me.lbl_TijdvakTM.Name = "lbl_TijdvakTM"
        Me.lbl_TijdvakTM.Size = New System.Drawing.Size(99, 13)
        Me.lbl_TijdvakTM.TabIndex = 104
        Me.lbl_TijdvakTM.Text = "Datum t/m (dd/mm)"
        '
        'lbl_TijdvakVan
        '
        Me.lbl_TijdvakVan.AutoSize = True
        Me.lbl_TijdvakVan.Location = New System.Drawing.Point(104, 263)
        Me.lbl_TijdvakVan.Name = "lbl_TijdvakVan"
        Me.lbl_TijdvakVan.Size = New System.Drawing.Size(101, 13)
        Me.lbl_TijdvakVan.TabIndex = 103
        Me.lbl_TijdvakVan.Text = "Datum van (dd/mm)"
        '
        'GPervan
        '
        Me.GPervan.AantalDecimalen = 0
        Me.GPervan.AllowMinSign = False
        Me.GPervan.AutoFill = False
        Me.GPervan.Currency = False
        Me.GPervan.Location = New System.Drawing.Point(514, 301)
        Me.GPervan.MaxLength = 10
        Me.GPervan.Name = "GPervan"
        Me.GPervan.Percentage = False
        Me.GPervan.SelectAllOnFocus = True
        Me.GPervan.Size = New System.Drawing.Size(55, 20)
        Me.GPervan.TabIndex = 112
        Me.GPervan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPervan.VerplichtNegatief = False
        Me.GPervan.Visible = False
        '
        'GPertm
        '
        Me.GPertm.AantalDecimalen = 0
        Me.GPertm.AllowMinSign = False
        Me.GPertm.AutoFill = False
        Me.GPertm.Currency = False
        Me.GPertm.Location = New System.Drawing.Point(514, 326)
        Me.GPertm.MaxLength = 10
        Me.GPertm.Name = "GPertm"
        Me.GPertm.Percentage = False
        Me.GPertm.SelectAllOnFocus = True
        Me.GPertm.Size = New System.Drawing.Size(55, 20)
        Me.GPertm.TabIndex = 111
        Me.GPertm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPertm.VerplichtNegatief = False
        Me.GPertm.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(421, 329)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Periode t/m"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(419, 301)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "Periode van"
        Me.Label2.Visible = False
        '
        'Frm81TijdvakStipp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.GPervan)
        Me.Controls.Add(Me.GPertm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DtpDdTm)
        Me.Controls.Add(Me.DtpDdVan)
        Me.Controls.Add(Me.MebDdTm)
        Me.Controls.Add(Me.MebDdVan)
        Me.Controls.Add(Me.lbl_TijdvakTM)
        Me.Controls.Add(Me.lbl_TijdvakVan)
        Me.Controls.Add(Me.txtStipluPerNr)
        Me.Controls.Add(Me.lblGrenzen)
        Me.Controls.Add(Me.LblPernrStiplu)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.rdb_TijdVak)
        Me.Controls.Add(Me.rdb_Periode)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm81TijdvakStipp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm81Tijdvak"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents PicStipp As System.Windows.Forms.PictureBox
    Friend WithEvents rdb_TijdVak As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Periode As System.Windows.Forms.RadioButton
    Friend WithEvents CmdVorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents LblPernrStiplu As System.Windows.Forms.Label
    Friend WithEvents lblGrenzen As System.Windows.Forms.Label
    Friend WithEvents txtStipluPerNr As SelnoDor.SelnoDorNumberBox
    Friend WithEvents DtpDdTm As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpDdVan As System.Windows.Forms.DateTimePicker
    Friend WithEvents MebDdTm As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MebDdVan As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_TijdvakTM As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvakVan As System.Windows.Forms.Label
    Friend WithEvents GPervan As SelnoDor.SelnoDorNumberBox
    Friend WithEvents GPertm As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
