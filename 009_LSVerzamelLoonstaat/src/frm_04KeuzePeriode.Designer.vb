<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_04KeuzePeriode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_04KeuzePeriode))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Printen = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_PeriodeVan = New System.Windows.Forms.Label()
        Me.lgs_PeriodeVan = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_PeriodeTM = New SelnoDor.SelnoDorNumberBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_TijdvanVan = New System.Windows.Forms.Label()
        Me.lgs_TijdvakVan = New SelnoDor.SelnoDorDateBox()
        Me.lgs_TijdvakTM = New SelnoDor.SelnoDorDateBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.sfd_SaveFileAs = New System.Windows.Forms.SaveFileDialog()
        Me.cbo_Afdeling = New System.Windows.Forms.ComboBox()
        Me.rdb_Periode = New System.Windows.Forms.RadioButton()
        Me.rdb_Tijdvak = New System.Windows.Forms.RadioButton()
        Me.chk_AllePeriodes = New System.Windows.Forms.CheckBox()
        Me.chk_AsciiExcel = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(469, 99)
        Me.Panel1.TabIndex = 63
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(336, 87)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(352, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(355, 182)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 67
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(355, 153)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 66
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Printen
        '
        Me.cmd_Printen.Location = New System.Drawing.Point(355, 124)
        Me.cmd_Printen.Name = "cmd_Printen"
        Me.cmd_Printen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Printen.TabIndex = 0
        Me.cmd_Printen.Text = "&Printen"
        Me.cmd_Printen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 213)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Periode tot en met"
        '
        'lbl_PeriodeVan
        '
        Me.lbl_PeriodeVan.AutoSize = True
        Me.lbl_PeriodeVan.Enabled = False
        Me.lbl_PeriodeVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PeriodeVan.Location = New System.Drawing.Point(37, 186)
        Me.lbl_PeriodeVan.Name = "lbl_PeriodeVan"
        Me.lbl_PeriodeVan.Size = New System.Drawing.Size(64, 13)
        Me.lbl_PeriodeVan.TabIndex = 72
        Me.lbl_PeriodeVan.Text = "Periode van"
        '
        'lgs_PeriodeVan
        '
        Me.lgs_PeriodeVan.AantalDecimalen = 0
        Me.lgs_PeriodeVan.AllowMinSign = False
        Me.lgs_PeriodeVan.AutoFill = False
        Me.lgs_PeriodeVan.Currency = False
        Me.lgs_PeriodeVan.Enabled = False
        Me.lgs_PeriodeVan.Location = New System.Drawing.Point(204, 183)
        Me.lgs_PeriodeVan.MaxLength = 2
        Me.lgs_PeriodeVan.Name = "lgs_PeriodeVan"
        Me.lgs_PeriodeVan.Percentage = False
        Me.lgs_PeriodeVan.SelectAllOnFocus = True
        Me.lgs_PeriodeVan.Size = New System.Drawing.Size(60, 20)
        Me.lgs_PeriodeVan.TabIndex = 74
        Me.lgs_PeriodeVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeVan.VerplichtNegatief = False
        '
        'lgs_PeriodeTM
        '
        Me.lgs_PeriodeTM.AantalDecimalen = 0
        Me.lgs_PeriodeTM.AllowMinSign = False
        Me.lgs_PeriodeTM.AutoFill = False
        Me.lgs_PeriodeTM.Currency = False
        Me.lgs_PeriodeTM.Enabled = False
        Me.lgs_PeriodeTM.Location = New System.Drawing.Point(204, 210)
        Me.lgs_PeriodeTM.MaxLength = 2
        Me.lgs_PeriodeTM.Name = "lgs_PeriodeTM"
        Me.lgs_PeriodeTM.Percentage = False
        Me.lgs_PeriodeTM.SelectAllOnFocus = True
        Me.lgs_PeriodeTM.Size = New System.Drawing.Size(60, 20)
        Me.lgs_PeriodeTM.TabIndex = 75
        Me.lgs_PeriodeTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeTM.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 312)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Datum tot en met (dd/mm)"
        '
        'lbl_TijdvanVan
        '
        Me.lbl_TijdvanVan.AutoSize = True
        Me.lbl_TijdvanVan.Enabled = False
        Me.lbl_TijdvanVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TijdvanVan.Location = New System.Drawing.Point(37, 285)
        Me.lbl_TijdvanVan.Name = "lbl_TijdvanVan"
        Me.lbl_TijdvanVan.Size = New System.Drawing.Size(101, 13)
        Me.lbl_TijdvanVan.TabIndex = 78
        Me.lbl_TijdvanVan.Text = "Datum van (dd/mm)"
        '
        'lgs_TijdvakVan
        '
        Me.lgs_TijdvakVan.AllowZeros = False
        Me.lgs_TijdvakVan.Enabled = False
        Me.lgs_TijdvakVan.Location = New System.Drawing.Point(204, 282)
        Me.lgs_TijdvakVan.Mask = "00/00"
        Me.lgs_TijdvakVan.Name = "lgs_TijdvakVan"
        Me.lgs_TijdvakVan.SelectAllOnFocus = True
        Me.lgs_TijdvakVan.Size = New System.Drawing.Size(60, 20)
        Me.lgs_TijdvakVan.TabIndex = 80
        Me.lgs_TijdvakVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lgs_TijdvakTM
        '
        Me.lgs_TijdvakTM.AllowZeros = False
        Me.lgs_TijdvakTM.Enabled = False
        Me.lgs_TijdvakTM.Location = New System.Drawing.Point(204, 309)
        Me.lgs_TijdvakTM.Mask = "00/00"
        Me.lgs_TijdvakTM.Name = "lgs_TijdvakTM"
        Me.lgs_TijdvakTM.SelectAllOnFocus = True
        Me.lgs_TijdvakTM.Size = New System.Drawing.Size(60, 20)
        Me.lgs_TijdvakTM.TabIndex = 81
        Me.lgs_TijdvakTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 379)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Afdeling"
        '
        'cbo_Afdeling
        '
        Me.cbo_Afdeling.FormattingEnabled = True
        Me.cbo_Afdeling.Location = New System.Drawing.Point(142, 376)
        Me.cbo_Afdeling.Name = "cbo_Afdeling"
        Me.cbo_Afdeling.Size = New System.Drawing.Size(121, 21)
        Me.cbo_Afdeling.TabIndex = 86
        '
        'rdb_Periode
        '
        Me.rdb_Periode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Periode.Checked = True
        Me.rdb_Periode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Periode.Location = New System.Drawing.Point(12, 155)
        Me.rdb_Periode.Name = "rdb_Periode"
        Me.rdb_Periode.Size = New System.Drawing.Size(170, 21)
        Me.rdb_Periode.TabIndex = 87
        Me.rdb_Periode.TabStop = True
        Me.rdb_Periode.Text = "Periode"
        Me.rdb_Periode.UseVisualStyleBackColor = True
        '
        'rdb_Tijdvak
        '
        Me.rdb_Tijdvak.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Tijdvak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Tijdvak.Location = New System.Drawing.Point(12, 250)
        Me.rdb_Tijdvak.Name = "rdb_Tijdvak"
        Me.rdb_Tijdvak.Size = New System.Drawing.Size(170, 21)
        Me.rdb_Tijdvak.TabIndex = 88
        Me.rdb_Tijdvak.Text = "Tijdvak"
        Me.rdb_Tijdvak.UseVisualStyleBackColor = True
        '
        'chk_AllePeriodes
        '
        Me.chk_AllePeriodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AllePeriodes.Checked = True
        Me.chk_AllePeriodes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_AllePeriodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_AllePeriodes.Location = New System.Drawing.Point(13, 124)
        Me.chk_AllePeriodes.Name = "chk_AllePeriodes"
        Me.chk_AllePeriodes.Size = New System.Drawing.Size(171, 23)
        Me.chk_AllePeriodes.TabIndex = 89
        Me.chk_AllePeriodes.Text = "Alle periodes"
        Me.chk_AllePeriodes.UseVisualStyleBackColor = True
        '
        'chk_AsciiExcel
        '
        Me.chk_AsciiExcel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AsciiExcel.Location = New System.Drawing.Point(12, 403)
        Me.chk_AsciiExcel.Name = "chk_AsciiExcel"
        Me.chk_AsciiExcel.Size = New System.Drawing.Size(251, 19)
        Me.chk_AsciiExcel.TabIndex = 90
        Me.chk_AsciiExcel.Text = "Ascii bestand (voor Excel) maken"
        Me.chk_AsciiExcel.UseVisualStyleBackColor = True
        '
        'frm_04KeuzePeriode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 445)
        Me.Controls.Add(Me.chk_AsciiExcel)
        Me.Controls.Add(Me.chk_AllePeriodes)
        Me.Controls.Add(Me.rdb_Tijdvak)
        Me.Controls.Add(Me.rdb_Periode)
        Me.Controls.Add(Me.cbo_Afdeling)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lgs_TijdvakTM)
        Me.Controls.Add(Me.lgs_TijdvakVan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_TijdvanVan)
        Me.Controls.Add(Me.lgs_PeriodeTM)
        Me.Controls.Add(Me.lgs_PeriodeVan)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_PeriodeVan)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Printen)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_04KeuzePeriode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Printen Verzamelloonstaat"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Printen As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_PeriodeVan As System.Windows.Forms.Label
    Friend WithEvents lgs_PeriodeVan As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_PeriodeTM As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvanVan As System.Windows.Forms.Label
    Friend WithEvents lgs_TijdvakVan As SelnoDor.SelnoDorDateBox
    Friend WithEvents lgs_TijdvakTM As SelnoDor.SelnoDorDateBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents sfd_SaveFileAs As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cbo_Afdeling As System.Windows.Forms.ComboBox
    Friend WithEvents rdb_Periode As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Tijdvak As System.Windows.Forms.RadioButton
    Friend WithEvents chk_AllePeriodes As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AsciiExcel As System.Windows.Forms.CheckBox
End Class
