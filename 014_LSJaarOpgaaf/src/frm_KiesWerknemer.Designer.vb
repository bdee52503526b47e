<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_KiesWerknemer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_KiesWerknemer))
        Me.lbl_WerkGever = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkNemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkNemerNummer = New System.Windows.Forms.RadioButton()
        Me.lbl_PrintOpties = New System.Windows.Forms.Label()
        Me.chk_PrintOnkosten = New System.Windows.Forms.CheckBox()
        Me.chk_PrintReisKosten = New System.Windows.Forms.CheckBox()
        Me.chk_PrintKinderopvang = New System.Windows.Forms.CheckBox()
        Me.chk_PrintAutoZaak = New System.Windows.Forms.CheckBox()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_PrintAll = New System.Windows.Forms.Button()
        Me.cmd_MailLijst = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.chk_AlleenZonderEmail = New System.Windows.Forms.CheckBox()
        Me.chk_DatumInDienstHistorisch = New System.Windows.Forms.CheckBox()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.chk_NulOverslaan = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PB1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.chkVlgsModel = New System.Windows.Forms.CheckBox()
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_Werknemers.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_WerkGever
        '
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_WerkGever.Name = "lbl_WerkGever"
        Me.lbl_WerkGever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_WerkGever.TabIndex = 60
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 64)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkGevers.TabIndex = 61
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 202)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 62
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(25, 38)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(119, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(25, 18)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(119, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(244, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 66
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(241, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Kies of zoek een werknemer"
        '
        'lst_WerkNemers
        '
        Me.lst_WerkNemers.FormattingEnabled = True
        Me.lst_WerkNemers.Location = New System.Drawing.Point(244, 64)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkNemers.TabIndex = 64
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerkNemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerkNemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(244, 202)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werknemers.TabIndex = 63
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerkNemerNaam
        '
        Me.rdb_WerkNemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkNemerNaam.Location = New System.Drawing.Point(23, 38)
        Me.rdb_WerkNemerNaam.Name = "rdb_WerkNemerNaam"
        Me.rdb_WerkNemerNaam.Size = New System.Drawing.Size(134, 17)
        Me.rdb_WerkNemerNaam.TabIndex = 2
        Me.rdb_WerkNemerNaam.TabStop = True
        Me.rdb_WerkNemerNaam.Text = "Op naam"
        Me.rdb_WerkNemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkNemerNummer
        '
        Me.rdb_WerkNemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkNemerNummer.Location = New System.Drawing.Point(23, 18)
        Me.rdb_WerkNemerNummer.Name = "rdb_WerkNemerNummer"
        Me.rdb_WerkNemerNummer.Size = New System.Drawing.Size(134, 17)
        Me.rdb_WerkNemerNummer.TabIndex = 1
        Me.rdb_WerkNemerNummer.TabStop = True
        Me.rdb_WerkNemerNummer.Text = "Op nummer"
        Me.rdb_WerkNemerNummer.UseVisualStyleBackColor = True
        '
        'lbl_PrintOpties
        '
        Me.lbl_PrintOpties.AutoSize = True
        Me.lbl_PrintOpties.Location = New System.Drawing.Point(458, 18)
        Me.lbl_PrintOpties.Name = "lbl_PrintOpties"
        Me.lbl_PrintOpties.Size = New System.Drawing.Size(136, 13)
        Me.lbl_PrintOpties.TabIndex = 67
        Me.lbl_PrintOpties.Text = "Meeprinten op jaaropgaves"
        '
        'chk_PrintOnkosten
        '
        Me.chk_PrintOnkosten.AutoSize = True
        Me.chk_PrintOnkosten.Location = New System.Drawing.Point(461, 64)
        Me.chk_PrintOnkosten.Name = "chk_PrintOnkosten"
        Me.chk_PrintOnkosten.Size = New System.Drawing.Size(72, 17)
        Me.chk_PrintOnkosten.TabIndex = 68
        Me.chk_PrintOnkosten.Text = "Onkosten"
        Me.chk_PrintOnkosten.UseVisualStyleBackColor = True
        '
        'chk_PrintReisKosten
        '
        Me.chk_PrintReisKosten.AutoSize = True
        Me.chk_PrintReisKosten.Location = New System.Drawing.Point(461, 87)
        Me.chk_PrintReisKosten.Name = "chk_PrintReisKosten"
        Me.chk_PrintReisKosten.Size = New System.Drawing.Size(79, 17)
        Me.chk_PrintReisKosten.TabIndex = 69
        Me.chk_PrintReisKosten.Text = "Reiskosten"
        Me.chk_PrintReisKosten.UseVisualStyleBackColor = True
        '
        'chk_PrintKinderopvang
        '
        Me.chk_PrintKinderopvang.AutoSize = True
        Me.chk_PrintKinderopvang.Location = New System.Drawing.Point(461, 110)
        Me.chk_PrintKinderopvang.Name = "chk_PrintKinderopvang"
        Me.chk_PrintKinderopvang.Size = New System.Drawing.Size(92, 17)
        Me.chk_PrintKinderopvang.TabIndex = 70
        Me.chk_PrintKinderopvang.Text = "Kinderopvang"
        Me.chk_PrintKinderopvang.UseVisualStyleBackColor = True
        '
        'chk_PrintAutoZaak
        '
        Me.chk_PrintAutoZaak.AutoSize = True
        Me.chk_PrintAutoZaak.Location = New System.Drawing.Point(461, 133)
        Me.chk_PrintAutoZaak.Name = "chk_PrintAutoZaak"
        Me.chk_PrintAutoZaak.Size = New System.Drawing.Size(110, 17)
        Me.chk_PrintAutoZaak.TabIndex = 71
        Me.chk_PrintAutoZaak.Text = "Auto van de zaak"
        Me.chk_PrintAutoZaak.UseVisualStyleBackColor = True
        '
        'cmd_Print
        '
        Me.cmd_Print.Location = New System.Drawing.Point(706, 13)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Print.TabIndex = 72
        Me.cmd_Print.Text = "1 &Werknemer"
        Me.cmd_Print.UseVisualStyleBackColor = True
        '
        'cmd_PrintAll
        '
        Me.cmd_PrintAll.Location = New System.Drawing.Point(706, 42)
        Me.cmd_PrintAll.Name = "cmd_PrintAll"
        Me.cmd_PrintAll.Size = New System.Drawing.Size(95, 23)
        Me.cmd_PrintAll.TabIndex = 73
        Me.cmd_PrintAll.Text = "&Alle werknemers"
        Me.cmd_PrintAll.UseVisualStyleBackColor = True
        '
        'cmd_MailLijst
        '
        Me.cmd_MailLijst.Location = New System.Drawing.Point(706, 71)
        Me.cmd_MailLijst.Name = "cmd_MailLijst"
        Me.cmd_MailLijst.Size = New System.Drawing.Size(95, 23)
        Me.cmd_MailLijst.TabIndex = 74
        Me.cmd_MailLijst.Text = "&Maillijst"
        Me.cmd_MailLijst.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(706, 100)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 75
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'chk_AlleenZonderEmail
        '
        Me.chk_AlleenZonderEmail.AutoSize = True
        Me.chk_AlleenZonderEmail.Location = New System.Drawing.Point(461, 253)
        Me.chk_AlleenZonderEmail.Name = "chk_AlleenZonderEmail"
        Me.chk_AlleenZonderEmail.Size = New System.Drawing.Size(206, 17)
        Me.chk_AlleenZonderEmail.TabIndex = 76
        Me.chk_AlleenZonderEmail.Text = "Alleen werknemers zonder e-mailadres"
        Me.chk_AlleenZonderEmail.UseVisualStyleBackColor = True
        '
        'chk_DatumInDienstHistorisch
        '
        Me.chk_DatumInDienstHistorisch.AutoSize = True
        Me.chk_DatumInDienstHistorisch.Location = New System.Drawing.Point(461, 156)
        Me.chk_DatumInDienstHistorisch.Name = "chk_DatumInDienstHistorisch"
        Me.chk_DatumInDienstHistorisch.Size = New System.Drawing.Size(152, 17)
        Me.chk_DatumInDienstHistorisch.TabIndex = 77
        Me.chk_DatumInDienstHistorisch.Text = "Datum in dienst (historisch)"
        Me.chk_DatumInDienstHistorisch.UseVisualStyleBackColor = True
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 39)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 78
        '
        'chk_NulOverslaan
        '
        Me.chk_NulOverslaan.AutoSize = True
        Me.chk_NulOverslaan.Location = New System.Drawing.Point(461, 230)
        Me.chk_NulOverslaan.Name = "chk_NulOverslaan"
        Me.chk_NulOverslaan.Size = New System.Drawing.Size(158, 17)
        Me.chk_NulOverslaan.TabIndex = 80
        Me.chk_NulOverslaan.Text = "Alleen werknemers met loon"
        Me.chk_NulOverslaan.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.PB1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 275)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(767, 22)
        Me.StatusStrip1.TabIndex = 82
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(38, 17)
        Me.ToolStripStatusLabel1.Text = "Status"
        '
        'PB1
        '
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(200, 16)
        '
        'chkVlgsModel
        '
        Me.chkVlgsModel.AutoSize = True
        Me.chkVlgsModel.Location = New System.Drawing.Point(461, 41)
        Me.chkVlgsModel.Name = "chkVlgsModel"
        Me.chkVlgsModel.Size = New System.Drawing.Size(149, 17)
        Me.chkVlgsModel.TabIndex = 83
        Me.chkVlgsModel.Text = "Conform model jaaropgaaf"
        Me.chkVlgsModel.UseVisualStyleBackColor = True
        '
        'frm_KiesWerknemer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(813, 297)
        Me.Controls.Add(Me.chkVlgsModel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.chk_NulOverslaan)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.chk_DatumInDienstHistorisch)
        Me.Controls.Add(Me.chk_AlleenZonderEmail)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_MailLijst)
        Me.Controls.Add(Me.cmd_PrintAll)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.chk_PrintAutoZaak)
        Me.Controls.Add(Me.chk_PrintKinderopvang)
        Me.Controls.Add(Me.chk_PrintReisKosten)
        Me.Controls.Add(Me.chk_PrintOnkosten)
        Me.Controls.Add(Me.lbl_PrintOpties)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lst_WerkNemers)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_WerkGever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_KiesWerknemer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jaaropgaaf"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_Werknemers.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_WerkGever As Label
    Friend WithEvents lst_WerkGevers As ListBox
    Friend WithEvents grp_Werkgevers As GroupBox
    Friend WithEvents rdb_WerkgeverNaam As RadioButton
    Friend WithEvents rdb_WerkGeverNummer As RadioButton
    Friend WithEvents txt_Zoek As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lst_WerkNemers As ListBox
    Friend WithEvents grp_Werknemers As GroupBox
    Friend WithEvents rdb_WerkNemerNaam As RadioButton
    Friend WithEvents rdb_WerkNemerNummer As RadioButton
    Friend WithEvents lbl_PrintOpties As Label
    Friend WithEvents chk_PrintOnkosten As CheckBox
    Friend WithEvents chk_PrintReisKosten As CheckBox
    Friend WithEvents chk_PrintKinderopvang As CheckBox
    Friend WithEvents chk_PrintAutoZaak As CheckBox
    Friend WithEvents cmd_Print As Button
    Friend WithEvents cmd_PrintAll As Button
    Friend WithEvents cmd_MailLijst As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents chk_AlleenZonderEmail As CheckBox
    Friend WithEvents chk_DatumInDienstHistorisch As CheckBox
    Friend WithEvents txt_ZoekWg As TextBox
    Friend WithEvents chk_NulOverslaan As CheckBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents PB1 As ToolStripProgressBar
    Friend WithEvents chkVlgsModel As CheckBox
End Class
