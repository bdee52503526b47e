<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_01WerkgeverOpties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_01WerkgeverOpties))
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_KostPrijs = New System.Windows.Forms.Button()
        Me.cmd_SalarisSpecificatie = New System.Windows.Forms.Button()
        Me.lbl_Werkgever = New System.Windows.Forms.Label()
        Me.lbl_Werkgever1 = New System.Windows.Forms.Label()
        Me.lbl_Keuze = New System.Windows.Forms.Label()
        Me.pnl_Keuze = New System.Windows.Forms.Panel()
        Me.rdb_Alleperiodes = New System.Windows.Forms.RadioButton()
        Me.rdb_EenPeriode = New System.Windows.Forms.RadioButton()
        Me.lbl_Periode = New System.Windows.Forms.Label()
        Me.lgs_Periode = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_Afdeling = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_Afdeling = New System.Windows.Forms.Label()
        Me.chk_GeenEmail = New System.Windows.Forms.CheckBox()
        Me.chk_ZonderEss = New System.Windows.Forms.CheckBox()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Keuze.SuspendLayout()
        Me.grp_Werknemers.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(345, 52)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(2, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(520, 85)
        Me.Panel1.TabIndex = 26
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(397, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(399, 210)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 35
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(399, 181)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 34
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_KostPrijs
        '
        Me.cmd_KostPrijs.Location = New System.Drawing.Point(399, 152)
        Me.cmd_KostPrijs.Name = "cmd_KostPrijs"
        Me.cmd_KostPrijs.Size = New System.Drawing.Size(95, 23)
        Me.cmd_KostPrijs.TabIndex = 33
        Me.cmd_KostPrijs.Text = "&Kostprijs"
        Me.cmd_KostPrijs.UseVisualStyleBackColor = True
        '
        'cmd_SalarisSpecificatie
        '
        Me.cmd_SalarisSpecificatie.Location = New System.Drawing.Point(399, 123)
        Me.cmd_SalarisSpecificatie.Name = "cmd_SalarisSpecificatie"
        Me.cmd_SalarisSpecificatie.Size = New System.Drawing.Size(95, 23)
        Me.cmd_SalarisSpecificatie.TabIndex = 32
        Me.cmd_SalarisSpecificatie.Text = "&Salspec"
        Me.cmd_SalarisSpecificatie.UseVisualStyleBackColor = True
        '
        'lbl_Werkgever
        '
        Me.lbl_Werkgever.AutoSize = True
        Me.lbl_Werkgever.Location = New System.Drawing.Point(19, 128)
        Me.lbl_Werkgever.Name = "lbl_Werkgever"
        Me.lbl_Werkgever.Size = New System.Drawing.Size(60, 13)
        Me.lbl_Werkgever.TabIndex = 36
        Me.lbl_Werkgever.Text = "Werkgever"
        '
        'lbl_Werkgever1
        '
        Me.lbl_Werkgever1.AutoSize = True
        Me.lbl_Werkgever1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Werkgever1.Location = New System.Drawing.Point(19, 147)
        Me.lbl_Werkgever1.Name = "lbl_Werkgever1"
        Me.lbl_Werkgever1.Size = New System.Drawing.Size(69, 13)
        Me.lbl_Werkgever1.TabIndex = 37
        Me.lbl_Werkgever1.Text = "Werkgever"
        '
        'lbl_Keuze
        '
        Me.lbl_Keuze.AutoSize = True
        Me.lbl_Keuze.Location = New System.Drawing.Point(19, 190)
        Me.lbl_Keuze.Name = "lbl_Keuze"
        Me.lbl_Keuze.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Keuze.TabIndex = 38
        Me.lbl_Keuze.Text = "Maak uw keuze"
        '
        'pnl_Keuze
        '
        Me.pnl_Keuze.Controls.Add(Me.rdb_Alleperiodes)
        Me.pnl_Keuze.Controls.Add(Me.rdb_EenPeriode)
        Me.pnl_Keuze.Location = New System.Drawing.Point(2, 206)
        Me.pnl_Keuze.Name = "pnl_Keuze"
        Me.pnl_Keuze.Size = New System.Drawing.Size(343, 51)
        Me.pnl_Keuze.TabIndex = 39
        '
        'rdb_Alleperiodes
        '
        Me.rdb_Alleperiodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Alleperiodes.Location = New System.Drawing.Point(15, 8)
        Me.rdb_Alleperiodes.Name = "rdb_Alleperiodes"
        Me.rdb_Alleperiodes.Size = New System.Drawing.Size(266, 17)
        Me.rdb_Alleperiodes.TabIndex = 1
        Me.rdb_Alleperiodes.Text = "Alles van alle periodes van deze werkgever"
        Me.rdb_Alleperiodes.UseVisualStyleBackColor = True
        '
        'rdb_EenPeriode
        '
        Me.rdb_EenPeriode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_EenPeriode.Checked = True
        Me.rdb_EenPeriode.Location = New System.Drawing.Point(15, 31)
        Me.rdb_EenPeriode.Name = "rdb_EenPeriode"
        Me.rdb_EenPeriode.Size = New System.Drawing.Size(266, 17)
        Me.rdb_EenPeriode.TabIndex = 0
        Me.rdb_EenPeriode.TabStop = True
        Me.rdb_EenPeriode.Text = "Alles van 1 periode van deze werkgever"
        Me.rdb_EenPeriode.UseVisualStyleBackColor = True
        '
        'lbl_Periode
        '
        Me.lbl_Periode.AutoSize = True
        Me.lbl_Periode.Location = New System.Drawing.Point(19, 275)
        Me.lbl_Periode.Name = "lbl_Periode"
        Me.lbl_Periode.Size = New System.Drawing.Size(162, 13)
        Me.lbl_Periode.TabIndex = 40
        Me.lbl_Periode.Text = "Geef het nummer van de periode"
        '
        'lgs_Periode
        '
        Me.lgs_Periode.AantalDecimalen = 0
        Me.lgs_Periode.AllowMinSign = False
        Me.lgs_Periode.AutoFill = False
        Me.lgs_Periode.Currency = False
        Me.lgs_Periode.Location = New System.Drawing.Point(233, 273)
        Me.lgs_Periode.MaxLength = 2
        Me.lgs_Periode.Name = "lgs_Periode"
        Me.lgs_Periode.Percentage = False
        Me.lgs_Periode.SelectAllOnFocus = True
        Me.lgs_Periode.Size = New System.Drawing.Size(50, 20)
        Me.lgs_Periode.TabIndex = 0
        Me.lgs_Periode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Periode.VerplichtNegatief = False
        '
        'lgs_Afdeling
        '
        Me.lgs_Afdeling.AantalDecimalen = 0
        Me.lgs_Afdeling.AllowMinSign = False
        Me.lgs_Afdeling.AutoFill = False
        Me.lgs_Afdeling.Currency = False
        Me.lgs_Afdeling.Location = New System.Drawing.Point(233, 299)
        Me.lgs_Afdeling.MaxLength = 3
        Me.lgs_Afdeling.Name = "lgs_Afdeling"
        Me.lgs_Afdeling.Percentage = False
        Me.lgs_Afdeling.SelectAllOnFocus = True
        Me.lgs_Afdeling.Size = New System.Drawing.Size(50, 20)
        Me.lgs_Afdeling.TabIndex = 1
        Me.lgs_Afdeling.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Afdeling.VerplichtNegatief = False
        '
        'lbl_Afdeling
        '
        Me.lbl_Afdeling.AutoSize = True
        Me.lbl_Afdeling.Location = New System.Drawing.Point(19, 301)
        Me.lbl_Afdeling.Name = "lbl_Afdeling"
        Me.lbl_Afdeling.Size = New System.Drawing.Size(192, 13)
        Me.lbl_Afdeling.TabIndex = 42
        Me.lbl_Afdeling.Text = "Geef indien gewenst nr van de afdeling"
        '
        'chk_GeenEmail
        '
        Me.chk_GeenEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GeenEmail.Location = New System.Drawing.Point(17, 326)
        Me.chk_GeenEmail.Name = "chk_GeenEmail"
        Me.chk_GeenEmail.Size = New System.Drawing.Size(266, 17)
        Me.chk_GeenEmail.TabIndex = 44
        Me.chk_GeenEmail.Text = "Alleen werknemers zonder e-mailadres"
        Me.chk_GeenEmail.UseVisualStyleBackColor = True
        '
        'chk_ZonderEss
        '
        Me.chk_ZonderEss.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ZonderEss.Location = New System.Drawing.Point(17, 349)
        Me.chk_ZonderEss.Name = "chk_ZonderEss"
        Me.chk_ZonderEss.Size = New System.Drawing.Size(266, 17)
        Me.chk_ZonderEss.TabIndex = 45
        Me.chk_ZonderEss.Text = "Alleen werknemers zonder ESS (Uit. nog v toep?)"
        Me.chk_ZonderEss.UseVisualStyleBackColor = True
        Me.chk_ZonderEss.Visible = False
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(22, 382)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(261, 68)
        Me.grp_Werknemers.TabIndex = 46
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers volgorde"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(23, 37)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(211, 17)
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
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(211, 17)
        Me.rdb_WerknemerNummer.TabIndex = 1
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'frm_01WerkgeverOpties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 476)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.chk_ZonderEss)
        Me.Controls.Add(Me.chk_GeenEmail)
        Me.Controls.Add(Me.lgs_Afdeling)
        Me.Controls.Add(Me.lbl_Afdeling)
        Me.Controls.Add(Me.lgs_Periode)
        Me.Controls.Add(Me.lbl_Periode)
        Me.Controls.Add(Me.pnl_Keuze)
        Me.Controls.Add(Me.lbl_Keuze)
        Me.Controls.Add(Me.lbl_Werkgever1)
        Me.Controls.Add(Me.lbl_Werkgever)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_KostPrijs)
        Me.Controls.Add(Me.cmd_SalarisSpecificatie)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_01WerkgeverOpties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Specificaties van de werkgever"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Keuze.ResumeLayout(False)
        Me.grp_Werknemers.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_FormTitle As Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents pcb_Logo As Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As Windows.Forms.Button
    Friend WithEvents cmd_Terug As Windows.Forms.Button
    Friend WithEvents cmd_KostPrijs As Windows.Forms.Button
    Friend WithEvents cmd_SalarisSpecificatie As Windows.Forms.Button
    Friend WithEvents lbl_Werkgever As Windows.Forms.Label
    Friend WithEvents lbl_Werkgever1 As Windows.Forms.Label
    Friend WithEvents lbl_Keuze As Windows.Forms.Label
    Friend WithEvents pnl_Keuze As Windows.Forms.Panel
    Friend WithEvents rdb_Alleperiodes As Windows.Forms.RadioButton
    Friend WithEvents rdb_EenPeriode As Windows.Forms.RadioButton
    Friend WithEvents lbl_Periode As Windows.Forms.Label
    Friend WithEvents lgs_Periode As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_Afdeling As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_Afdeling As Windows.Forms.Label
    Friend WithEvents chk_GeenEmail As Windows.Forms.CheckBox
    Friend WithEvents chk_ZonderEss As Windows.Forms.CheckBox
    Friend WithEvents grp_Werknemers As Windows.Forms.GroupBox
    Friend WithEvents rdb_WerknemerNaam As Windows.Forms.RadioButton
    Friend WithEvents rdb_WerknemerNummer As Windows.Forms.RadioButton
End Class
