<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_KeuzePeriode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_KeuzePeriode))
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Printen = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_PeriodeVan = New System.Windows.Forms.Label()
        Me.lbl_PeriodeTM = New System.Windows.Forms.Label()
        Me.lgs_PeriodeVan = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_PeriodeTM = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_DatumTM = New System.Windows.Forms.Label()
        Me.lbl_TijdvanVan = New System.Windows.Forms.Label()
        Me.lgs_TijdvakVan = New SelnoDor.SelnoDorDateBox()
        Me.lgs_TijdvakTM = New SelnoDor.SelnoDorDateBox()
        Me.chk_AllePeriodes = New System.Windows.Forms.CheckBox()
        Me.rdb_Periode = New System.Windows.Forms.RadioButton()
        Me.rdb_Tijdvak = New System.Windows.Forms.RadioButton()
        Me.chk_CumulatiefWg = New System.Windows.Forms.CheckBox()
        Me.chk_CumulatiefWn = New System.Windows.Forms.CheckBox()
        Me.chk_BoekingPerInhouding = New System.Windows.Forms.CheckBox()
        Me.pnl_FormHeader.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.BackColor = System.Drawing.Color.White
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormTitle)
        Me.pnl_FormHeader.Controls.Add(Me.pcb_Logo)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(0, 2)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(460, 99)
        Me.pnl_FormHeader.TabIndex = 37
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
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Printen
        '
        Me.cmd_Printen.Location = New System.Drawing.Point(342, 119)
        Me.cmd_Printen.Name = "cmd_Printen"
        Me.cmd_Printen.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Printen.TabIndex = 0
        Me.cmd_Printen.Text = "&Printen"
        Me.cmd_Printen.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(341, 150)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Terug.TabIndex = 39
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(341, 181)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 40
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_PeriodeVan
        '
        Me.lbl_PeriodeVan.AutoSize = True
        Me.lbl_PeriodeVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PeriodeVan.Location = New System.Drawing.Point(71, 181)
        Me.lbl_PeriodeVan.Name = "lbl_PeriodeVan"
        Me.lbl_PeriodeVan.Size = New System.Drawing.Size(64, 13)
        Me.lbl_PeriodeVan.TabIndex = 45
        Me.lbl_PeriodeVan.Text = "Periode van"
        '
        'lbl_PeriodeTM
        '
        Me.lbl_PeriodeTM.AutoSize = True
        Me.lbl_PeriodeTM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PeriodeTM.Location = New System.Drawing.Point(71, 208)
        Me.lbl_PeriodeTM.Name = "lbl_PeriodeTM"
        Me.lbl_PeriodeTM.Size = New System.Drawing.Size(93, 13)
        Me.lbl_PeriodeTM.TabIndex = 46
        Me.lbl_PeriodeTM.Text = "Periode tot en met"
        '
        'lgs_PeriodeVan
        '
        Me.lgs_PeriodeVan.AantalDecimalen = 0
        Me.lgs_PeriodeVan.AllowMinSign = False
        Me.lgs_PeriodeVan.AutoFill = False
        Me.lgs_PeriodeVan.Currency = False
        Me.lgs_PeriodeVan.Enabled = False
        Me.lgs_PeriodeVan.Location = New System.Drawing.Point(229, 178)
        Me.lgs_PeriodeVan.MaxLength = 3
        Me.lgs_PeriodeVan.Name = "lgs_PeriodeVan"
        Me.lgs_PeriodeVan.Percentage = False
        Me.lgs_PeriodeVan.SelectAllOnFocus = True
        Me.lgs_PeriodeVan.Size = New System.Drawing.Size(60, 20)
        Me.lgs_PeriodeVan.TabIndex = 2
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
        Me.lgs_PeriodeTM.Location = New System.Drawing.Point(229, 205)
        Me.lgs_PeriodeTM.MaxLength = 3
        Me.lgs_PeriodeTM.Name = "lgs_PeriodeTM"
        Me.lgs_PeriodeTM.Percentage = False
        Me.lgs_PeriodeTM.SelectAllOnFocus = True
        Me.lgs_PeriodeTM.Size = New System.Drawing.Size(60, 20)
        Me.lgs_PeriodeTM.TabIndex = 3
        Me.lgs_PeriodeTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeTM.VerplichtNegatief = False
        '
        'lbl_DatumTM
        '
        Me.lbl_DatumTM.AutoSize = True
        Me.lbl_DatumTM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DatumTM.Location = New System.Drawing.Point(71, 292)
        Me.lbl_DatumTM.Name = "lbl_DatumTM"
        Me.lbl_DatumTM.Size = New System.Drawing.Size(130, 13)
        Me.lbl_DatumTM.TabIndex = 52
        Me.lbl_DatumTM.Text = "Datum tot en met (dd/mm)"
        '
        'lbl_TijdvanVan
        '
        Me.lbl_TijdvanVan.AutoSize = True
        Me.lbl_TijdvanVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TijdvanVan.Location = New System.Drawing.Point(71, 265)
        Me.lbl_TijdvanVan.Name = "lbl_TijdvanVan"
        Me.lbl_TijdvanVan.Size = New System.Drawing.Size(101, 13)
        Me.lbl_TijdvanVan.TabIndex = 51
        Me.lbl_TijdvanVan.Text = "Datum van (dd/mm)"
        '
        'lgs_TijdvakVan
        '
        Me.lgs_TijdvakVan.AllowZeros = False
        Me.lgs_TijdvakVan.Enabled = False
        Me.lgs_TijdvakVan.Location = New System.Drawing.Point(229, 262)
        Me.lgs_TijdvakVan.Mask = "00/00"
        Me.lgs_TijdvakVan.Name = "lgs_TijdvakVan"
        Me.lgs_TijdvakVan.SelectAllOnFocus = True
        Me.lgs_TijdvakVan.Size = New System.Drawing.Size(60, 20)
        Me.lgs_TijdvakVan.TabIndex = 5
        Me.lgs_TijdvakVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lgs_TijdvakTM
        '
        Me.lgs_TijdvakTM.AllowZeros = False
        Me.lgs_TijdvakTM.Enabled = False
        Me.lgs_TijdvakTM.Location = New System.Drawing.Point(229, 289)
        Me.lgs_TijdvakTM.Mask = "00/00"
        Me.lgs_TijdvakTM.Name = "lgs_TijdvakTM"
        Me.lgs_TijdvakTM.SelectAllOnFocus = True
        Me.lgs_TijdvakTM.Size = New System.Drawing.Size(60, 20)
        Me.lgs_TijdvakTM.TabIndex = 6
        Me.lgs_TijdvakTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chk_AllePeriodes
        '
        Me.chk_AllePeriodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AllePeriodes.Checked = True
        Me.chk_AllePeriodes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_AllePeriodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_AllePeriodes.Location = New System.Drawing.Point(37, 119)
        Me.chk_AllePeriodes.Name = "chk_AllePeriodes"
        Me.chk_AllePeriodes.Size = New System.Drawing.Size(254, 20)
        Me.chk_AllePeriodes.TabIndex = 0
        Me.chk_AllePeriodes.Text = "Alle periodes"
        Me.chk_AllePeriodes.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_AllePeriodes.UseVisualStyleBackColor = True
        '
        'rdb_Periode
        '
        Me.rdb_Periode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Periode.Enabled = False
        Me.rdb_Periode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Periode.Location = New System.Drawing.Point(37, 150)
        Me.rdb_Periode.Name = "rdb_Periode"
        Me.rdb_Periode.Size = New System.Drawing.Size(170, 21)
        Me.rdb_Periode.TabIndex = 1
        Me.rdb_Periode.Text = "Periode"
        Me.rdb_Periode.UseVisualStyleBackColor = True
        '
        'rdb_Tijdvak
        '
        Me.rdb_Tijdvak.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Tijdvak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Tijdvak.Location = New System.Drawing.Point(37, 233)
        Me.rdb_Tijdvak.Name = "rdb_Tijdvak"
        Me.rdb_Tijdvak.Size = New System.Drawing.Size(170, 21)
        Me.rdb_Tijdvak.TabIndex = 4
        Me.rdb_Tijdvak.Text = "Tijdvak"
        Me.rdb_Tijdvak.UseVisualStyleBackColor = True
        '
        'chk_CumulatiefWg
        '
        Me.chk_CumulatiefWg.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_CumulatiefWg.Checked = True
        Me.chk_CumulatiefWg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_CumulatiefWg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_CumulatiefWg.Location = New System.Drawing.Point(37, 343)
        Me.chk_CumulatiefWg.Name = "chk_CumulatiefWg"
        Me.chk_CumulatiefWg.Size = New System.Drawing.Size(254, 20)
        Me.chk_CumulatiefWg.TabIndex = 7
        Me.chk_CumulatiefWg.Text = "Cumulatief per werkgever per inhouding"
        Me.chk_CumulatiefWg.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_CumulatiefWg.UseVisualStyleBackColor = True
        '
        'chk_CumulatiefWn
        '
        Me.chk_CumulatiefWn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_CumulatiefWn.Checked = True
        Me.chk_CumulatiefWn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_CumulatiefWn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_CumulatiefWn.Location = New System.Drawing.Point(37, 365)
        Me.chk_CumulatiefWn.Name = "chk_CumulatiefWn"
        Me.chk_CumulatiefWn.Size = New System.Drawing.Size(254, 20)
        Me.chk_CumulatiefWn.TabIndex = 8
        Me.chk_CumulatiefWn.Text = "Cumulatief per werknemer per inhouding"
        Me.chk_CumulatiefWn.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_CumulatiefWn.UseVisualStyleBackColor = True
        '
        'chk_BoekingPerInhouding
        '
        Me.chk_BoekingPerInhouding.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_BoekingPerInhouding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_BoekingPerInhouding.Location = New System.Drawing.Point(37, 387)
        Me.chk_BoekingPerInhouding.Name = "chk_BoekingPerInhouding"
        Me.chk_BoekingPerInhouding.Size = New System.Drawing.Size(254, 20)
        Me.chk_BoekingPerInhouding.TabIndex = 9
        Me.chk_BoekingPerInhouding.Text = "Boeking per inhouding (kan extreem lang duren)"
        Me.chk_BoekingPerInhouding.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_BoekingPerInhouding.UseVisualStyleBackColor = True
        '
        'frm_KeuzePeriode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 458)
        Me.Controls.Add(Me.chk_BoekingPerInhouding)
        Me.Controls.Add(Me.chk_CumulatiefWn)
        Me.Controls.Add(Me.chk_CumulatiefWg)
        Me.Controls.Add(Me.rdb_Tijdvak)
        Me.Controls.Add(Me.rdb_Periode)
        Me.Controls.Add(Me.chk_AllePeriodes)
        Me.Controls.Add(Me.lgs_TijdvakTM)
        Me.Controls.Add(Me.lgs_TijdvakVan)
        Me.Controls.Add(Me.lbl_DatumTM)
        Me.Controls.Add(Me.lbl_TijdvanVan)
        Me.Controls.Add(Me.lgs_PeriodeTM)
        Me.Controls.Add(Me.lgs_PeriodeVan)
        Me.Controls.Add(Me.lbl_PeriodeTM)
        Me.Controls.Add(Me.lbl_PeriodeVan)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Printen)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_KeuzePeriode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Printen Grondslagen en Premies"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Printen As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents lbl_PeriodeVan As System.Windows.Forms.Label
    Friend WithEvents lbl_PeriodeTM As System.Windows.Forms.Label
    Friend WithEvents lgs_PeriodeVan As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_PeriodeTM As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_DatumTM As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvanVan As System.Windows.Forms.Label
    Friend WithEvents lgs_TijdvakVan As SelnoDor.SelnoDorDateBox
    Friend WithEvents lgs_TijdvakTM As SelnoDor.SelnoDorDateBox
    Friend WithEvents chk_AllePeriodes As System.Windows.Forms.CheckBox
    Friend WithEvents rdb_Periode As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Tijdvak As System.Windows.Forms.RadioButton
    Friend WithEvents chk_CumulatiefWg As System.Windows.Forms.CheckBox
    Friend WithEvents chk_CumulatiefWn As System.Windows.Forms.CheckBox
    Friend WithEvents chk_BoekingPerInhouding As System.Windows.Forms.CheckBox
End Class
