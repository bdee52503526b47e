<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Geavanceerd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Geavanceerd))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_Typeringen = New System.Windows.Forms.ListBox()
        Me.cmd_OK = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grp_GrondSlagen = New System.Windows.Forms.GroupBox()
        Me.chk_Grondslag10 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag9 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag8 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag7 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag6 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag5 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag4 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag3 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag2 = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslag1 = New System.Windows.Forms.CheckBox()
        Me.chk_KostPrijs = New System.Windows.Forms.CheckBox()
        Me.chk_BijzonderLoon = New System.Windows.Forms.CheckBox()
        Me.chk_ORT = New System.Windows.Forms.CheckBox()
        Me.chk_SalarySplit = New System.Windows.Forms.CheckBox()
        Me.chk_Cordares = New System.Windows.Forms.CheckBox()
        Me.grp_SoortUren = New System.Windows.Forms.GroupBox()
        Me.rdb_SoortUren3 = New System.Windows.Forms.RadioButton()
        Me.rdb_SoortUren2 = New System.Windows.Forms.RadioButton()
        Me.rdb_SoortUren1 = New System.Windows.Forms.RadioButton()
        Me.chk_BankSparen = New System.Windows.Forms.CheckBox()
        Me.chk_Wkr = New System.Windows.Forms.CheckBox()
        Me.chkVakbon = New System.Windows.Forms.CheckBox()
        Me.chkTSF = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_GrondSlagen.SuspendLayout()
        Me.grp_SoortUren.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(789, 99)
        Me.Panel1.TabIndex = 37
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
        Me.pcb_Logo.Location = New System.Drawing.Point(660, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(13, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 48)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Kies één van onderstaande" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "typeringen of kies Geen"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lst_Typeringen
        '
        Me.lst_Typeringen.FormattingEnabled = True
        Me.lst_Typeringen.Location = New System.Drawing.Point(16, 182)
        Me.lst_Typeringen.Name = "lst_Typeringen"
        Me.lst_Typeringen.Size = New System.Drawing.Size(180, 303)
        Me.lst_Typeringen.TabIndex = 39
        '
        'cmd_OK
        '
        Me.cmd_OK.Location = New System.Drawing.Point(659, 122)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(95, 23)
        Me.cmd_OK.TabIndex = 40
        Me.cmd_OK.Text = "&OK"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(241, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 48)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Het bedrag van deze looncde kan deel uitmaken van 1 of meerdere grondslagen:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_GrondSlagen
        '
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag10)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag9)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag8)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag7)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag6)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag5)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag4)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag3)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag2)
        Me.grp_GrondSlagen.Controls.Add(Me.chk_Grondslag1)
        Me.grp_GrondSlagen.Location = New System.Drawing.Point(241, 182)
        Me.grp_GrondSlagen.Name = "grp_GrondSlagen"
        Me.grp_GrondSlagen.Size = New System.Drawing.Size(163, 258)
        Me.grp_GrondSlagen.TabIndex = 42
        Me.grp_GrondSlagen.TabStop = False
        Me.grp_GrondSlagen.Text = "Grondslagen"
        '
        'chk_Grondslag10
        '
        Me.chk_Grondslag10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag10.Location = New System.Drawing.Point(7, 227)
        Me.chk_Grondslag10.Name = "chk_Grondslag10"
        Me.chk_Grondslag10.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag10.TabIndex = 9
        Me.chk_Grondslag10.Text = "Netto"
        Me.chk_Grondslag10.UseVisualStyleBackColor = True
        '
        'chk_Grondslag9
        '
        Me.chk_Grondslag9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag9.Location = New System.Drawing.Point(7, 204)
        Me.chk_Grondslag9.Name = "chk_Grondslag9"
        Me.chk_Grondslag9.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag9.TabIndex = 8
        Me.chk_Grondslag9.Text = "Vakantie"
        Me.chk_Grondslag9.UseVisualStyleBackColor = True
        '
        'chk_Grondslag8
        '
        Me.chk_Grondslag8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag8.Location = New System.Drawing.Point(7, 181)
        Me.chk_Grondslag8.Name = "chk_Grondslag8"
        Me.chk_Grondslag8.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag8.TabIndex = 7
        Me.chk_Grondslag8.Text = "Grondslag 8"
        Me.chk_Grondslag8.UseVisualStyleBackColor = True
        '
        'chk_Grondslag7
        '
        Me.chk_Grondslag7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag7.Location = New System.Drawing.Point(7, 158)
        Me.chk_Grondslag7.Name = "chk_Grondslag7"
        Me.chk_Grondslag7.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag7.TabIndex = 6
        Me.chk_Grondslag7.Text = "SvwLoon"
        Me.chk_Grondslag7.UseVisualStyleBackColor = True
        '
        'chk_Grondslag6
        '
        Me.chk_Grondslag6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag6.Location = New System.Drawing.Point(7, 135)
        Me.chk_Grondslag6.Name = "chk_Grondslag6"
        Me.chk_Grondslag6.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag6.TabIndex = 5
        Me.chk_Grondslag6.Text = "ZvwLoon"
        Me.chk_Grondslag6.UseVisualStyleBackColor = True
        '
        'chk_Grondslag5
        '
        Me.chk_Grondslag5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag5.Location = New System.Drawing.Point(7, 112)
        Me.chk_Grondslag5.Name = "chk_Grondslag5"
        Me.chk_Grondslag5.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag5.TabIndex = 4
        Me.chk_Grondslag5.Text = "Heffingsloon"
        Me.chk_Grondslag5.UseVisualStyleBackColor = True
        '
        'chk_Grondslag4
        '
        Me.chk_Grondslag4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag4.Location = New System.Drawing.Point(7, 89)
        Me.chk_Grondslag4.Name = "chk_Grondslag4"
        Me.chk_Grondslag4.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag4.TabIndex = 3
        Me.chk_Grondslag4.Text = "Grondslag 4"
        Me.chk_Grondslag4.UseVisualStyleBackColor = True
        '
        'chk_Grondslag3
        '
        Me.chk_Grondslag3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag3.Location = New System.Drawing.Point(7, 66)
        Me.chk_Grondslag3.Name = "chk_Grondslag3"
        Me.chk_Grondslag3.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag3.TabIndex = 2
        Me.chk_Grondslag3.Text = "Grondslag 3"
        Me.chk_Grondslag3.UseVisualStyleBackColor = True
        '
        'chk_Grondslag2
        '
        Me.chk_Grondslag2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag2.Location = New System.Drawing.Point(7, 43)
        Me.chk_Grondslag2.Name = "chk_Grondslag2"
        Me.chk_Grondslag2.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag2.TabIndex = 1
        Me.chk_Grondslag2.Text = "Pensioen"
        Me.chk_Grondslag2.UseVisualStyleBackColor = True
        '
        'chk_Grondslag1
        '
        Me.chk_Grondslag1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslag1.Location = New System.Drawing.Point(7, 20)
        Me.chk_Grondslag1.Name = "chk_Grondslag1"
        Me.chk_Grondslag1.Size = New System.Drawing.Size(139, 17)
        Me.chk_Grondslag1.TabIndex = 0
        Me.chk_Grondslag1.Text = "Loon"
        Me.chk_Grondslag1.UseVisualStyleBackColor = True
        '
        'chk_KostPrijs
        '
        Me.chk_KostPrijs.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_KostPrijs.Location = New System.Drawing.Point(454, 182)
        Me.chk_KostPrijs.Name = "chk_KostPrijs"
        Me.chk_KostPrijs.Size = New System.Drawing.Size(300, 17)
        Me.chk_KostPrijs.TabIndex = 44
        Me.chk_KostPrijs.Text = "Maakt onderdeel uit van de kostprijs"
        Me.chk_KostPrijs.UseVisualStyleBackColor = True
        '
        'chk_BijzonderLoon
        '
        Me.chk_BijzonderLoon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_BijzonderLoon.Location = New System.Drawing.Point(454, 205)
        Me.chk_BijzonderLoon.Name = "chk_BijzonderLoon"
        Me.chk_BijzonderLoon.Size = New System.Drawing.Size(300, 17)
        Me.chk_BijzonderLoon.TabIndex = 46
        Me.chk_BijzonderLoon.Text = "Is bijzonder loon"
        Me.chk_BijzonderLoon.UseVisualStyleBackColor = True
        '
        'chk_ORT
        '
        Me.chk_ORT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ORT.Location = New System.Drawing.Point(454, 252)
        Me.chk_ORT.Name = "chk_ORT"
        Me.chk_ORT.Size = New System.Drawing.Size(300, 17)
        Me.chk_ORT.TabIndex = 48
        Me.chk_ORT.Text = "Zorg en Welzijn betaling ORT"
        Me.chk_ORT.UseVisualStyleBackColor = True
        '
        'chk_SalarySplit
        '
        Me.chk_SalarySplit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SalarySplit.Location = New System.Drawing.Point(454, 275)
        Me.chk_SalarySplit.Name = "chk_SalarySplit"
        Me.chk_SalarySplit.Size = New System.Drawing.Size(300, 17)
        Me.chk_SalarySplit.TabIndex = 50
        Me.chk_SalarySplit.Text = "Salary Split"
        Me.chk_SalarySplit.UseVisualStyleBackColor = True
        '
        'chk_Cordares
        '
        Me.chk_Cordares.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Cordares.Location = New System.Drawing.Point(454, 298)
        Me.chk_Cordares.Name = "chk_Cordares"
        Me.chk_Cordares.Size = New System.Drawing.Size(300, 17)
        Me.chk_Cordares.TabIndex = 52
        Me.chk_Cordares.Text = "DOR Regeling Cordares"
        Me.chk_Cordares.UseVisualStyleBackColor = True
        Me.chk_Cordares.Visible = False
        '
        'grp_SoortUren
        '
        Me.grp_SoortUren.Controls.Add(Me.rdb_SoortUren3)
        Me.grp_SoortUren.Controls.Add(Me.rdb_SoortUren2)
        Me.grp_SoortUren.Controls.Add(Me.rdb_SoortUren1)
        Me.grp_SoortUren.Location = New System.Drawing.Point(454, 407)
        Me.grp_SoortUren.Name = "grp_SoortUren"
        Me.grp_SoortUren.Size = New System.Drawing.Size(300, 93)
        Me.grp_SoortUren.TabIndex = 53
        Me.grp_SoortUren.TabStop = False
        Me.grp_SoortUren.Text = "Dagvergoeding"
        '
        'rdb_SoortUren3
        '
        Me.rdb_SoortUren3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_SoortUren3.Location = New System.Drawing.Point(20, 60)
        Me.rdb_SoortUren3.Name = "rdb_SoortUren3"
        Me.rdb_SoortUren3.Size = New System.Drawing.Size(253, 17)
        Me.rdb_SoortUren3.TabIndex = 2
        Me.rdb_SoortUren3.TabStop = True
        Me.rdb_SoortUren3.Text = "Bedrag per loondag / ziektedagen"
        Me.rdb_SoortUren3.UseVisualStyleBackColor = True
        '
        'rdb_SoortUren2
        '
        Me.rdb_SoortUren2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_SoortUren2.Location = New System.Drawing.Point(20, 40)
        Me.rdb_SoortUren2.Name = "rdb_SoortUren2"
        Me.rdb_SoortUren2.Size = New System.Drawing.Size(253, 17)
        Me.rdb_SoortUren2.TabIndex = 1
        Me.rdb_SoortUren2.TabStop = True
        Me.rdb_SoortUren2.Text = "Bedrag per loondag"
        Me.rdb_SoortUren2.UseVisualStyleBackColor = True
        '
        'rdb_SoortUren1
        '
        Me.rdb_SoortUren1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_SoortUren1.Location = New System.Drawing.Point(20, 21)
        Me.rdb_SoortUren1.Name = "rdb_SoortUren1"
        Me.rdb_SoortUren1.Size = New System.Drawing.Size(253, 17)
        Me.rdb_SoortUren1.TabIndex = 0
        Me.rdb_SoortUren1.TabStop = True
        Me.rdb_SoortUren1.Text = "Niet van toepassing"
        Me.rdb_SoortUren1.UseVisualStyleBackColor = True
        '
        'chk_BankSparen
        '
        Me.chk_BankSparen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_BankSparen.Location = New System.Drawing.Point(454, 321)
        Me.chk_BankSparen.Name = "chk_BankSparen"
        Me.chk_BankSparen.Size = New System.Drawing.Size(300, 17)
        Me.chk_BankSparen.TabIndex = 55
        Me.chk_BankSparen.Text = "Meenemen bij Betalen onder Banksparen"
        Me.chk_BankSparen.UseVisualStyleBackColor = True
        Me.chk_BankSparen.Visible = False
        '
        'chk_Wkr
        '
        Me.chk_Wkr.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Wkr.Location = New System.Drawing.Point(454, 229)
        Me.chk_Wkr.Name = "chk_Wkr"
        Me.chk_Wkr.Size = New System.Drawing.Size(300, 17)
        Me.chk_Wkr.TabIndex = 57
        Me.chk_Wkr.Text = "Onderdeel van WKR (werkkostenregeling)"
        Me.chk_Wkr.UseVisualStyleBackColor = True
        Me.chk_Wkr.Visible = False
        '
        'chkVakbon
        '
        Me.chkVakbon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVakbon.Location = New System.Drawing.Point(454, 344)
        Me.chkVakbon.Name = "chkVakbon"
        Me.chkVakbon.Size = New System.Drawing.Size(300, 17)
        Me.chkVakbon.TabIndex = 58
        Me.chkVakbon.Text = "Vakantiebon"
        Me.chkVakbon.UseVisualStyleBackColor = True
        '
        'chkTSF
        '
        Me.chkTSF.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTSF.Location = New System.Drawing.Point(454, 367)
        Me.chkTSF.Name = "chkTSF"
        Me.chkTSF.Size = New System.Drawing.Size(300, 17)
        Me.chkTSF.TabIndex = 59
        Me.chkTSF.Text = "Tijdspaarfonds"
        Me.chkTSF.UseVisualStyleBackColor = True
        '
        'frm_Geavanceerd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 505)
        Me.Controls.Add(Me.chkTSF)
        Me.Controls.Add(Me.chkVakbon)
        Me.Controls.Add(Me.chk_Wkr)
        Me.Controls.Add(Me.chk_BankSparen)
        Me.Controls.Add(Me.grp_SoortUren)
        Me.Controls.Add(Me.chk_Cordares)
        Me.Controls.Add(Me.chk_SalarySplit)
        Me.Controls.Add(Me.chk_ORT)
        Me.Controls.Add(Me.chk_BijzonderLoon)
        Me.Controls.Add(Me.chk_KostPrijs)
        Me.Controls.Add(Me.grp_GrondSlagen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmd_OK)
        Me.Controls.Add(Me.lst_Typeringen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Geavanceerd"
        Me.Text = "Geavanceerd"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_GrondSlagen.ResumeLayout(False)
        Me.grp_SoortUren.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_Typeringen As System.Windows.Forms.ListBox
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grp_GrondSlagen As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Grondslag1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag10 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag9 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag8 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag7 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Grondslag6 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_KostPrijs As System.Windows.Forms.CheckBox
    Friend WithEvents chk_BijzonderLoon As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ORT As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SalarySplit As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Cordares As System.Windows.Forms.CheckBox
    Friend WithEvents grp_SoortUren As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_SoortUren3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_SoortUren2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_SoortUren1 As System.Windows.Forms.RadioButton
    Friend WithEvents chk_BankSparen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Wkr As System.Windows.Forms.CheckBox
    Friend WithEvents chkVakbon As System.Windows.Forms.CheckBox
    Friend WithEvents chkTSF As System.Windows.Forms.CheckBox
End Class
