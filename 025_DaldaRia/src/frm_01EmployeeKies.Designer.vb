<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_01EmployeeKies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_01EmployeeKies))
        Me.lbl_KiesZoek = New System.Windows.Forms.Label()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_WerkNemerOpenen = New System.Windows.Forms.Button()
        Me.cmd_WerknemersOpenen = New System.Windows.Forms.Button()
        Me.cmd_ProductieDatum = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_MailPdf = New System.Windows.Forms.Button()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblKop = New System.Windows.Forms.Label()
        Me.GPeriode = New SelnoDor.SelnoDorNumberBox()
        Me.LPe = New System.Windows.Forms.Label()
        Me.btn_VBLdoen = New System.Windows.Forms.Button()
        Me.grp_Werknemers.SuspendLayout()
        Me.grp_Werkgevers.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_KiesZoek
        '
        Me.lbl_KiesZoek.AutoSize = True
        Me.lbl_KiesZoek.Location = New System.Drawing.Point(240, 128)
        Me.lbl_KiesZoek.Name = "lbl_KiesZoek"
        Me.lbl_KiesZoek.Size = New System.Drawing.Size(141, 13)
        Me.lbl_KiesZoek.TabIndex = 23
        Me.lbl_KiesZoek.Text = "Kies of zoek een werknemer"
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(29, 128)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 22
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(243, 312)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werknemers.TabIndex = 7
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(23, 37)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(133, 17)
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
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerknemerNummer.TabIndex = 1
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(32, 312)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 6
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(21, 37)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(21, 19)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(243, 149)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 1
        '
        'lst_WerkNemers
        '
        Me.lst_WerkNemers.FormattingEnabled = True
        Me.lst_WerkNemers.Location = New System.Drawing.Point(243, 174)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkNemers.TabIndex = 3
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(32, 174)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmd_WerkNemerOpenen
        '
        Me.cmd_WerkNemerOpenen.Location = New System.Drawing.Point(470, 147)
        Me.cmd_WerkNemerOpenen.Name = "cmd_WerkNemerOpenen"
        Me.cmd_WerkNemerOpenen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_WerkNemerOpenen.TabIndex = 2
        Me.cmd_WerkNemerOpenen.Text = "1 &Werknemer"
        Me.cmd_WerkNemerOpenen.UseVisualStyleBackColor = True
        '
        'cmd_WerknemersOpenen
        '
        Me.cmd_WerknemersOpenen.Location = New System.Drawing.Point(470, 176)
        Me.cmd_WerknemersOpenen.Name = "cmd_WerknemersOpenen"
        Me.cmd_WerknemersOpenen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_WerknemersOpenen.TabIndex = 4
        Me.cmd_WerknemersOpenen.Text = "&Meer werkn."
        Me.cmd_WerknemersOpenen.UseVisualStyleBackColor = True
        '
        'cmd_ProductieDatum
        '
        Me.cmd_ProductieDatum.Location = New System.Drawing.Point(470, 205)
        Me.cmd_ProductieDatum.Name = "cmd_ProductieDatum"
        Me.cmd_ProductieDatum.Size = New System.Drawing.Size(95, 23)
        Me.cmd_ProductieDatum.TabIndex = 5
        Me.cmd_ProductieDatum.Text = "&Productiedatum"
        Me.cmd_ProductieDatum.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(470, 234)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 9
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_MailPdf
        '
        Me.cmd_MailPdf.Location = New System.Drawing.Point(470, 355)
        Me.cmd_MailPdf.Name = "cmd_MailPdf"
        Me.cmd_MailPdf.Size = New System.Drawing.Size(95, 23)
        Me.cmd_MailPdf.TabIndex = 8
        Me.cmd_MailPdf.Text = "Mail PDF &Lijst"
        Me.cmd_MailPdf.UseVisualStyleBackColor = True
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(32, 149)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 24
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(578, 98)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(470, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 26
        Me.PictureBox2.TabStop = False
        '
        'lblKop
        '
        Me.lblKop.BackColor = System.Drawing.Color.White
        Me.lblKop.Location = New System.Drawing.Point(19, 10)
        Me.lblKop.Name = "lblKop"
        Me.lblKop.Size = New System.Drawing.Size(427, 75)
        Me.lblKop.TabIndex = 27
        Me.lblKop.Text = "Label1"
        '
        'GPeriode
        '
        Me.GPeriode.AantalDecimalen = 0
        Me.GPeriode.AllowMinSign = False
        Me.GPeriode.AutoFill = True
        Me.GPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GPeriode.Currency = False
        Me.GPeriode.Location = New System.Drawing.Point(383, 97)
        Me.GPeriode.MaxLength = 2
        Me.GPeriode.Name = "GPeriode"
        Me.GPeriode.Percentage = False
        Me.GPeriode.SelectAllOnFocus = True
        Me.GPeriode.Size = New System.Drawing.Size(40, 20)
        Me.GPeriode.TabIndex = 28
        Me.GPeriode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPeriode.VerplichtNegatief = False
        Me.GPeriode.Visible = False
        '
        'LPe
        '
        Me.LPe.AutoSize = True
        Me.LPe.Location = New System.Drawing.Point(240, 100)
        Me.LPe.Name = "LPe"
        Me.LPe.Size = New System.Drawing.Size(43, 13)
        Me.LPe.TabIndex = 29
        Me.LPe.Text = "Periode"
        Me.LPe.Visible = False
        '
        'btn_VBLdoen
        '
        Me.btn_VBLdoen.Location = New System.Drawing.Point(470, 97)
        Me.btn_VBLdoen.Name = "btn_VBLdoen"
        Me.btn_VBLdoen.Size = New System.Drawing.Size(95, 23)
        Me.btn_VBLdoen.TabIndex = 30
        Me.btn_VBLdoen.Text = "&Start"
        Me.btn_VBLdoen.UseVisualStyleBackColor = True
        Me.btn_VBLdoen.Visible = False
        '
        'frm_01EmployeeKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.btn_VBLdoen)
        Me.Controls.Add(Me.GPeriode)
        Me.Controls.Add(Me.LPe)
        Me.Controls.Add(Me.lblKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.cmd_MailPdf)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_ProductieDatum)
        Me.Controls.Add(Me.cmd_WerknemersOpenen)
        Me.Controls.Add(Me.cmd_WerkNemerOpenen)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.lst_WerkNemers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesZoek)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_01EmployeeKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Printen Salarisspecificaties"
        Me.grp_Werknemers.ResumeLayout(False)
        Me.grp_Werkgevers.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_KiesZoek As System.Windows.Forms.Label
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents grp_Werknemers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerknemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerknemerNummer As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Zoek As System.Windows.Forms.TextBox
    Friend WithEvents lst_WerkNemers As System.Windows.Forms.ListBox
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_WerkNemerOpenen As System.Windows.Forms.Button
    Friend WithEvents cmd_WerknemersOpenen As System.Windows.Forms.Button
    Friend WithEvents cmd_ProductieDatum As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_MailPdf As System.Windows.Forms.Button
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblKop As System.Windows.Forms.Label
    Friend WithEvents GPeriode As SelnoDor.SelnoDorNumberBox
    Friend WithEvents LPe As System.Windows.Forms.Label
    Friend WithEvents btn_VBLdoen As System.Windows.Forms.Button
End Class
