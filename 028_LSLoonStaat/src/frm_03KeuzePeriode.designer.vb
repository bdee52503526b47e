Partial Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_03KeuzePeriode))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_TijdvanVan = New System.Windows.Forms.Label()
        Me.rdb_Tijdvak = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_PeriodeVan = New System.Windows.Forms.Label()
        Me.rdb_Periode = New System.Windows.Forms.RadioButton()
        Me.chk_AllePeriodes = New System.Windows.Forms.CheckBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Printen = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lgs_PeriodeVan = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_PeriodeTM = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_TijdvakVan = New SelnoDor.SelnoDorDateBox()
        Me.lgs_TijdvakTM = New SelnoDor.SelnoDorDateBox()
        Me.chk_TotaalLijst = New System.Windows.Forms.CheckBox()
        Me.chk_AsciiBestand = New System.Windows.Forms.CheckBox()
        Me.grp_Blokken = New System.Windows.Forms.GroupBox()
        Me.chk_MutatieLijsten = New System.Windows.Forms.CheckBox()
        Me.chk_GrondslagenOpbouw = New System.Windows.Forms.CheckBox()
        Me.chk_Reserveringen = New System.Windows.Forms.CheckBox()
        Me.chk_LoonCodes = New System.Windows.Forms.CheckBox()
        Me.chk_Diversen = New System.Windows.Forms.CheckBox()
        Me.chk_SpecificatiePremiesWg = New System.Windows.Forms.CheckBox()
        Me.chk_SpecificatieInhoudingen = New System.Windows.Forms.CheckBox()
        Me.chk_LoonstaatLogiSal = New System.Windows.Forms.CheckBox()
        Me.chk_LoonstaatWettelijk = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Blokken.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(74, 295)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Datum tot en met (dd/mm)"
        '
        'lbl_TijdvanVan
        '
        Me.lbl_TijdvanVan.AutoSize = True
        Me.lbl_TijdvanVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TijdvanVan.Location = New System.Drawing.Point(74, 268)
        Me.lbl_TijdvanVan.Name = "lbl_TijdvanVan"
        Me.lbl_TijdvanVan.Size = New System.Drawing.Size(101, 13)
        Me.lbl_TijdvanVan.TabIndex = 73
        Me.lbl_TijdvanVan.Text = "Datum van (dd/mm)"
        '
        'rdb_Tijdvak
        '
        Me.rdb_Tijdvak.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Tijdvak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Tijdvak.Location = New System.Drawing.Point(44, 243)
        Me.rdb_Tijdvak.Name = "rdb_Tijdvak"
        Me.rdb_Tijdvak.Size = New System.Drawing.Size(158, 21)
        Me.rdb_Tijdvak.TabIndex = 71
        Me.rdb_Tijdvak.Text = "Tijdvak"
        Me.rdb_Tijdvak.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(74, 211)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Periode tot en met"
        '
        'lbl_PeriodeVan
        '
        Me.lbl_PeriodeVan.AutoSize = True
        Me.lbl_PeriodeVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PeriodeVan.Location = New System.Drawing.Point(74, 184)
        Me.lbl_PeriodeVan.Name = "lbl_PeriodeVan"
        Me.lbl_PeriodeVan.Size = New System.Drawing.Size(64, 13)
        Me.lbl_PeriodeVan.TabIndex = 69
        Me.lbl_PeriodeVan.Text = "Periode van"
        '
        'rdb_Periode
        '
        Me.rdb_Periode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Periode.Checked = True
        Me.rdb_Periode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Periode.Location = New System.Drawing.Point(44, 159)
        Me.rdb_Periode.Name = "rdb_Periode"
        Me.rdb_Periode.Size = New System.Drawing.Size(158, 21)
        Me.rdb_Periode.TabIndex = 67
        Me.rdb_Periode.TabStop = True
        Me.rdb_Periode.Text = "Periode"
        Me.rdb_Periode.UseVisualStyleBackColor = True
        '
        'chk_AllePeriodes
        '
        Me.chk_AllePeriodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AllePeriodes.Checked = True
        Me.chk_AllePeriodes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_AllePeriodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_AllePeriodes.Location = New System.Drawing.Point(44, 127)
        Me.chk_AllePeriodes.Name = "chk_AllePeriodes"
        Me.chk_AllePeriodes.Size = New System.Drawing.Size(249, 17)
        Me.chk_AllePeriodes.TabIndex = 66
        Me.chk_AllePeriodes.Text = "Alle periodes"
        Me.chk_AllePeriodes.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(344, 181)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 64
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(344, 152)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 63
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Printen
        '
        Me.cmd_Printen.Location = New System.Drawing.Point(344, 123)
        Me.cmd_Printen.Name = "cmd_Printen"
        Me.cmd_Printen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Printen.TabIndex = 61
        Me.cmd_Printen.Text = "&Printen"
        Me.cmd_Printen.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 99)
        Me.Panel1.TabIndex = 62
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(341, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lgs_PeriodeVan
        '
        Me.lgs_PeriodeVan.AantalDecimalen = 0
        Me.lgs_PeriodeVan.AllowMinSign = False
        Me.lgs_PeriodeVan.AutoFill = False
        Me.lgs_PeriodeVan.Currency = False
        Me.lgs_PeriodeVan.Location = New System.Drawing.Point(232, 181)
        Me.lgs_PeriodeVan.MaxLength = 4
        Me.lgs_PeriodeVan.Name = "lgs_PeriodeVan"
        Me.lgs_PeriodeVan.Percentage = False
        Me.lgs_PeriodeVan.SelectAllOnFocus = True
        Me.lgs_PeriodeVan.Size = New System.Drawing.Size(60, 20)
        Me.lgs_PeriodeVan.TabIndex = 81
        Me.lgs_PeriodeVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeVan.VerplichtNegatief = False
        '
        'lgs_PeriodeTM
        '
        Me.lgs_PeriodeTM.AantalDecimalen = 0
        Me.lgs_PeriodeTM.AllowMinSign = False
        Me.lgs_PeriodeTM.AutoFill = False
        Me.lgs_PeriodeTM.Currency = False
        Me.lgs_PeriodeTM.Location = New System.Drawing.Point(232, 208)
        Me.lgs_PeriodeTM.MaxLength = 4
        Me.lgs_PeriodeTM.Name = "lgs_PeriodeTM"
        Me.lgs_PeriodeTM.Percentage = False
        Me.lgs_PeriodeTM.SelectAllOnFocus = True
        Me.lgs_PeriodeTM.Size = New System.Drawing.Size(60, 20)
        Me.lgs_PeriodeTM.TabIndex = 82
        Me.lgs_PeriodeTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeTM.VerplichtNegatief = False
        '
        'lgs_TijdvakVan
        '
        Me.lgs_TijdvakVan.AllowZeros = True
        Me.lgs_TijdvakVan.Location = New System.Drawing.Point(232, 265)
        Me.lgs_TijdvakVan.Mask = "00/00"
        Me.lgs_TijdvakVan.Name = "lgs_TijdvakVan"
        Me.lgs_TijdvakVan.SelectAllOnFocus = True
        Me.lgs_TijdvakVan.Size = New System.Drawing.Size(60, 20)
        Me.lgs_TijdvakVan.TabIndex = 83
        Me.lgs_TijdvakVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lgs_TijdvakTM
        '
        Me.lgs_TijdvakTM.AllowZeros = True
        Me.lgs_TijdvakTM.Location = New System.Drawing.Point(232, 292)
        Me.lgs_TijdvakTM.Mask = "00/00"
        Me.lgs_TijdvakTM.Name = "lgs_TijdvakTM"
        Me.lgs_TijdvakTM.SelectAllOnFocus = True
        Me.lgs_TijdvakTM.Size = New System.Drawing.Size(60, 20)
        Me.lgs_TijdvakTM.TabIndex = 84
        Me.lgs_TijdvakTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chk_TotaalLijst
        '
        Me.chk_TotaalLijst.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_TotaalLijst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_TotaalLijst.Location = New System.Drawing.Point(44, 331)
        Me.chk_TotaalLijst.Name = "chk_TotaalLijst"
        Me.chk_TotaalLijst.Size = New System.Drawing.Size(315, 17)
        Me.chk_TotaalLijst.TabIndex = 86
        Me.chk_TotaalLijst.Text = "Alleen totaallijst van alle werknemers."
        Me.chk_TotaalLijst.UseVisualStyleBackColor = True
        '
        'chk_AsciiBestand
        '
        Me.chk_AsciiBestand.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AsciiBestand.Location = New System.Drawing.Point(44, 351)
        Me.chk_AsciiBestand.Name = "chk_AsciiBestand"
        Me.chk_AsciiBestand.Size = New System.Drawing.Size(315, 17)
        Me.chk_AsciiBestand.TabIndex = 88
        Me.chk_AsciiBestand.Text = "Ascii bestand (voor bv. Excel) maken van de totalen"
        Me.chk_AsciiBestand.UseVisualStyleBackColor = True
        '
        'grp_Blokken
        '
        Me.grp_Blokken.Controls.Add(Me.chk_MutatieLijsten)
        Me.grp_Blokken.Controls.Add(Me.chk_GrondslagenOpbouw)
        Me.grp_Blokken.Controls.Add(Me.chk_Reserveringen)
        Me.grp_Blokken.Controls.Add(Me.chk_LoonCodes)
        Me.grp_Blokken.Controls.Add(Me.chk_Diversen)
        Me.grp_Blokken.Controls.Add(Me.chk_SpecificatiePremiesWg)
        Me.grp_Blokken.Controls.Add(Me.chk_SpecificatieInhoudingen)
        Me.grp_Blokken.Controls.Add(Me.chk_LoonstaatLogiSal)
        Me.grp_Blokken.Controls.Add(Me.chk_LoonstaatWettelijk)
        Me.grp_Blokken.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_Blokken.Location = New System.Drawing.Point(16, 394)
        Me.grp_Blokken.Name = "grp_Blokken"
        Me.grp_Blokken.Size = New System.Drawing.Size(424, 221)
        Me.grp_Blokken.TabIndex = 89
        Me.grp_Blokken.TabStop = False
        Me.grp_Blokken.Text = "U kunt de volgende blokken opnemen"
        '
        'chk_MutatieLijsten
        '
        Me.chk_MutatieLijsten.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_MutatieLijsten.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_MutatieLijsten.Location = New System.Drawing.Point(28, 186)
        Me.chk_MutatieLijsten.Name = "chk_MutatieLijsten"
        Me.chk_MutatieLijsten.Size = New System.Drawing.Size(365, 17)
        Me.chk_MutatieLijsten.TabIndex = 97
        Me.chk_MutatieLijsten.Text = "Mutatielijsten"
        Me.chk_MutatieLijsten.UseVisualStyleBackColor = True
        '
        'chk_GrondslagenOpbouw
        '
        Me.chk_GrondslagenOpbouw.AllowDrop = True
        Me.chk_GrondslagenOpbouw.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GrondslagenOpbouw.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_GrondslagenOpbouw.Location = New System.Drawing.Point(28, 166)
        Me.chk_GrondslagenOpbouw.Name = "chk_GrondslagenOpbouw"
        Me.chk_GrondslagenOpbouw.Size = New System.Drawing.Size(365, 17)
        Me.chk_GrondslagenOpbouw.TabIndex = 95
        Me.chk_GrondslagenOpbouw.Text = "De opbouw van de grondslagen (let op: Dit kunnen lange lijsten zijn)"
        Me.chk_GrondslagenOpbouw.UseVisualStyleBackColor = True
        '
        'chk_Reserveringen
        '
        Me.chk_Reserveringen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Reserveringen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Reserveringen.Location = New System.Drawing.Point(28, 146)
        Me.chk_Reserveringen.Name = "chk_Reserveringen"
        Me.chk_Reserveringen.Size = New System.Drawing.Size(365, 17)
        Me.chk_Reserveringen.TabIndex = 93
        Me.chk_Reserveringen.Text = "Reserveringen"
        Me.chk_Reserveringen.UseVisualStyleBackColor = True
        '
        'chk_LoonCodes
        '
        Me.chk_LoonCodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LoonCodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_LoonCodes.Location = New System.Drawing.Point(28, 126)
        Me.chk_LoonCodes.Name = "chk_LoonCodes"
        Me.chk_LoonCodes.Size = New System.Drawing.Size(365, 17)
        Me.chk_LoonCodes.TabIndex = 91
        Me.chk_LoonCodes.Text = "10 door u te kiezen looncodes"
        Me.chk_LoonCodes.UseVisualStyleBackColor = True
        '
        'chk_Diversen
        '
        Me.chk_Diversen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Diversen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Diversen.Location = New System.Drawing.Point(28, 106)
        Me.chk_Diversen.Name = "chk_Diversen"
        Me.chk_Diversen.Size = New System.Drawing.Size(365, 17)
        Me.chk_Diversen.TabIndex = 89
        Me.chk_Diversen.Text = "Diverse gegevens (uren enz.) "
        Me.chk_Diversen.UseVisualStyleBackColor = True
        '
        'chk_SpecificatiePremiesWg
        '
        Me.chk_SpecificatiePremiesWg.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SpecificatiePremiesWg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SpecificatiePremiesWg.Location = New System.Drawing.Point(28, 86)
        Me.chk_SpecificatiePremiesWg.Name = "chk_SpecificatiePremiesWg"
        Me.chk_SpecificatiePremiesWg.Size = New System.Drawing.Size(365, 17)
        Me.chk_SpecificatiePremiesWg.TabIndex = 87
        Me.chk_SpecificatiePremiesWg.Text = "Specificatie van de werkgeverspremies"
        Me.chk_SpecificatiePremiesWg.UseVisualStyleBackColor = True
        '
        'chk_SpecificatieInhoudingen
        '
        Me.chk_SpecificatieInhoudingen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SpecificatieInhoudingen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SpecificatieInhoudingen.Location = New System.Drawing.Point(28, 66)
        Me.chk_SpecificatieInhoudingen.Name = "chk_SpecificatieInhoudingen"
        Me.chk_SpecificatieInhoudingen.Size = New System.Drawing.Size(365, 17)
        Me.chk_SpecificatieInhoudingen.TabIndex = 84
        Me.chk_SpecificatieInhoudingen.Text = "Specificatie van de inhoudingen"
        Me.chk_SpecificatieInhoudingen.UseVisualStyleBackColor = True
        '
        'chk_LoonstaatLogiSal
        '
        Me.chk_LoonstaatLogiSal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LoonstaatLogiSal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_LoonstaatLogiSal.Location = New System.Drawing.Point(28, 46)
        Me.chk_LoonstaatLogiSal.Name = "chk_LoonstaatLogiSal"
        Me.chk_LoonstaatLogiSal.Size = New System.Drawing.Size(365, 17)
        Me.chk_LoonstaatLogiSal.TabIndex = 83
        Me.chk_LoonstaatLogiSal.Text = "De LogiSal loonstaat"
        Me.chk_LoonstaatLogiSal.UseVisualStyleBackColor = True
        '
        'chk_LoonstaatWettelijk
        '
        Me.chk_LoonstaatWettelijk.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LoonstaatWettelijk.Checked = True
        Me.chk_LoonstaatWettelijk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_LoonstaatWettelijk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_LoonstaatWettelijk.Location = New System.Drawing.Point(28, 26)
        Me.chk_LoonstaatWettelijk.Name = "chk_LoonstaatWettelijk"
        Me.chk_LoonstaatWettelijk.Size = New System.Drawing.Size(365, 17)
        Me.chk_LoonstaatWettelijk.TabIndex = 82
        Me.chk_LoonstaatWettelijk.Text = "De wettelijke loonstaat"
        Me.chk_LoonstaatWettelijk.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 624)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(423, 17)
        Me.ProgressBar1.TabIndex = 90
        Me.ProgressBar1.Visible = False
        '
        'frm_03KeuzePeriode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 650)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.grp_Blokken)
        Me.Controls.Add(Me.chk_AsciiBestand)
        Me.Controls.Add(Me.chk_TotaalLijst)
        Me.Controls.Add(Me.lgs_TijdvakTM)
        Me.Controls.Add(Me.lgs_TijdvakVan)
        Me.Controls.Add(Me.lgs_PeriodeTM)
        Me.Controls.Add(Me.lgs_PeriodeVan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_TijdvanVan)
        Me.Controls.Add(Me.rdb_Tijdvak)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_PeriodeVan)
        Me.Controls.Add(Me.rdb_Periode)
        Me.Controls.Add(Me.chk_AllePeriodes)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Printen)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_03KeuzePeriode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Periodekeuze"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Blokken.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvanVan As System.Windows.Forms.Label
    Friend WithEvents rdb_Tijdvak As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_PeriodeVan As System.Windows.Forms.Label
    Friend WithEvents rdb_Periode As System.Windows.Forms.RadioButton
    Friend WithEvents chk_AllePeriodes As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Printen As System.Windows.Forms.Button
End Class
