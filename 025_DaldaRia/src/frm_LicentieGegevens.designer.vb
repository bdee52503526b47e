<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LicentieGegevens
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LicentieGegevens))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtLicentiehoudernaam = New System.Windows.Forms.TextBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.grp_AlgemeneGegevens = New System.Windows.Forms.GroupBox()
        Me.lbl_ContactPersoonPlaats1 = New System.Windows.Forms.Label()
        Me.txt_ContactPersoonPlaats1 = New System.Windows.Forms.TextBox()
        Me.lbl_ContactPersoonStraat2 = New System.Windows.Forms.Label()
        Me.txt_ContactPersoonStraat2 = New System.Windows.Forms.TextBox()
        Me.lbl_ContactPersoonStraat1 = New System.Windows.Forms.Label()
        Me.txt_ContactPersoonStraat1 = New System.Windows.Forms.TextBox()
        Me.lbl_ContactPersoonEmail = New System.Windows.Forms.Label()
        Me.txt_ContactPersoonEmail = New System.Windows.Forms.TextBox()
        Me.lblContactPersoonTel = New System.Windows.Forms.Label()
        Me.txt_ContactPersoonTel = New System.Windows.Forms.TextBox()
        Me.lbl_ContactPersoon = New System.Windows.Forms.Label()
        Me.txt_ContactPersoon = New System.Windows.Forms.TextBox()
        Me.grp_Identificatie = New System.Windows.Forms.GroupBox()
        Me.lblCentric = New System.Windows.Forms.Label()
        Me.txtCentric = New System.Windows.Forms.TextBox()
        Me.txtTKP = New System.Windows.Forms.TextBox()
        Me.lblTKP = New System.Windows.Forms.Label()
        Me.lblPGB = New System.Windows.Forms.Label()
        Me.txtPGB = New System.Windows.Forms.TextBox()
        Me.lblAZL = New System.Windows.Forms.Label()
        Me.txtAZL = New System.Windows.Forms.TextBox()
        Me.TxtAgh = New System.Windows.Forms.TextBox()
        Me.lblAgh = New System.Windows.Forms.Label()
        Me.lblZorgWelzijn = New System.Windows.Forms.Label()
        Me.txt_RelNrZorgWelzijn = New System.Windows.Forms.TextBox()
        Me.lgs_RelatieNummerRenlavio = New SelnoDor.SelnoDorMaskedBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lgs_InzendNummerAO = New SelnoDor.SelnoDorMaskedBox()
        Me.lgs_CordaresNummer = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_RelatieNummerGuo = New SelnoDor.SelnoDorMaskedBox()
        Me.lgs_AansluitNummerUvi = New SelnoDor.SelnoDorMaskedBox()
        Me.lgs_BeconNummer = New SelnoDor.SelnoDorMaskedBox()
        Me.lgs_LoonBelastingNummer = New SelnoDor.SelnoDorMaskedBox()
        Me.txt_RelatieNummerRecreatie = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Intermediair = New System.Windows.Forms.TextBox()
        Me.lgs_AdministratieNummer = New SelnoDor.SelnoDorNumberBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chk_LandControle = New System.Windows.Forms.CheckBox()
        Me.grp_LoonAangifte = New System.Windows.Forms.GroupBox()
        Me.cmd_AangifteProgramma = New System.Windows.Forms.Button()
        Me.cmd_AangifteXml = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_AangifteProgramma = New System.Windows.Forms.TextBox()
        Me.txt_AangifteXml = New System.Windows.Forms.TextBox()
        Me.fld_AangifteXml = New System.Windows.Forms.FolderBrowserDialog()
        Me.ofd_AangifteProgramma = New System.Windows.Forms.OpenFileDialog()
        Me.chk_CheckRenlavioUpdate = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_AlgemeneGegevens.SuspendLayout()
        Me.grp_Identificatie.SuspendLayout()
        Me.grp_LoonAangifte.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.txtLicentiehoudernaam)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(891, 85)
        Me.Panel1.TabIndex = 28
        '
        'txtLicentiehoudernaam
        '
        Me.txtLicentiehoudernaam.BackColor = System.Drawing.Color.White
        Me.txtLicentiehoudernaam.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLicentiehoudernaam.Enabled = False
        Me.txtLicentiehoudernaam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicentiehoudernaam.Location = New System.Drawing.Point(139, 12)
        Me.txtLicentiehoudernaam.Name = "txtLicentiehoudernaam"
        Me.txtLicentiehoudernaam.Size = New System.Drawing.Size(590, 13)
        Me.txtLicentiehoudernaam.TabIndex = 27
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(104, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Naam licentiehouder"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.DaldaRia.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(776, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(778, 108)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 50
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'grp_AlgemeneGegevens
        '
        Me.grp_AlgemeneGegevens.Controls.Add(Me.lbl_ContactPersoonPlaats1)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.txt_ContactPersoonPlaats1)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.lbl_ContactPersoonStraat2)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.txt_ContactPersoonStraat2)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.lbl_ContactPersoonStraat1)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.txt_ContactPersoonStraat1)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.lbl_ContactPersoonEmail)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.txt_ContactPersoonEmail)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.lblContactPersoonTel)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.txt_ContactPersoonTel)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.lbl_ContactPersoon)
        Me.grp_AlgemeneGegevens.Controls.Add(Me.txt_ContactPersoon)
        Me.grp_AlgemeneGegevens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_AlgemeneGegevens.Location = New System.Drawing.Point(24, 108)
        Me.grp_AlgemeneGegevens.Name = "grp_AlgemeneGegevens"
        Me.grp_AlgemeneGegevens.Size = New System.Drawing.Size(349, 203)
        Me.grp_AlgemeneGegevens.TabIndex = 30
        Me.grp_AlgemeneGegevens.TabStop = False
        Me.grp_AlgemeneGegevens.Text = "Algemene gegevens"
        '
        'lbl_ContactPersoonPlaats1
        '
        Me.lbl_ContactPersoonPlaats1.AutoSize = True
        Me.lbl_ContactPersoonPlaats1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContactPersoonPlaats1.Location = New System.Drawing.Point(19, 164)
        Me.lbl_ContactPersoonPlaats1.Name = "lbl_ContactPersoonPlaats1"
        Me.lbl_ContactPersoonPlaats1.Size = New System.Drawing.Size(124, 13)
        Me.lbl_ContactPersoonPlaats1.TabIndex = 11
        Me.lbl_ContactPersoonPlaats1.Text = "Postcode en woonplaats"
        '
        'txt_ContactPersoonPlaats1
        '
        Me.txt_ContactPersoonPlaats1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ContactPersoonPlaats1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContactPersoonPlaats1.Location = New System.Drawing.Point(165, 162)
        Me.txt_ContactPersoonPlaats1.Name = "txt_ContactPersoonPlaats1"
        Me.txt_ContactPersoonPlaats1.Size = New System.Drawing.Size(168, 20)
        Me.txt_ContactPersoonPlaats1.TabIndex = 5
        '
        'lbl_ContactPersoonStraat2
        '
        Me.lbl_ContactPersoonStraat2.AutoSize = True
        Me.lbl_ContactPersoonStraat2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContactPersoonStraat2.Location = New System.Drawing.Point(18, 138)
        Me.lbl_ContactPersoonStraat2.Name = "lbl_ContactPersoonStraat2"
        Me.lbl_ContactPersoonStraat2.Size = New System.Drawing.Size(105, 13)
        Me.lbl_ContactPersoonStraat2.TabIndex = 9
        Me.lbl_ContactPersoonStraat2.Text = "Idem max 20 posities"
        '
        'txt_ContactPersoonStraat2
        '
        Me.txt_ContactPersoonStraat2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ContactPersoonStraat2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContactPersoonStraat2.Location = New System.Drawing.Point(165, 136)
        Me.txt_ContactPersoonStraat2.Name = "txt_ContactPersoonStraat2"
        Me.txt_ContactPersoonStraat2.Size = New System.Drawing.Size(168, 20)
        Me.txt_ContactPersoonStraat2.TabIndex = 4
        '
        'lbl_ContactPersoonStraat1
        '
        Me.lbl_ContactPersoonStraat1.AutoSize = True
        Me.lbl_ContactPersoonStraat1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContactPersoonStraat1.Location = New System.Drawing.Point(18, 112)
        Me.lbl_ContactPersoonStraat1.Name = "lbl_ContactPersoonStraat1"
        Me.lbl_ContactPersoonStraat1.Size = New System.Drawing.Size(109, 13)
        Me.lbl_ContactPersoonStraat1.TabIndex = 7
        Me.lbl_ContactPersoonStraat1.Text = "Straat en huisnummer"
        '
        'txt_ContactPersoonStraat1
        '
        Me.txt_ContactPersoonStraat1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ContactPersoonStraat1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContactPersoonStraat1.Location = New System.Drawing.Point(165, 110)
        Me.txt_ContactPersoonStraat1.Name = "txt_ContactPersoonStraat1"
        Me.txt_ContactPersoonStraat1.Size = New System.Drawing.Size(168, 20)
        Me.txt_ContactPersoonStraat1.TabIndex = 3
        '
        'lbl_ContactPersoonEmail
        '
        Me.lbl_ContactPersoonEmail.AutoSize = True
        Me.lbl_ContactPersoonEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContactPersoonEmail.Location = New System.Drawing.Point(18, 86)
        Me.lbl_ContactPersoonEmail.Name = "lbl_ContactPersoonEmail"
        Me.lbl_ContactPersoonEmail.Size = New System.Drawing.Size(135, 13)
        Me.lbl_ContactPersoonEmail.TabIndex = 5
        Me.lbl_ContactPersoonEmail.Text = "Emailadres contactpersoon"
        '
        'txt_ContactPersoonEmail
        '
        Me.txt_ContactPersoonEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ContactPersoonEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContactPersoonEmail.Location = New System.Drawing.Point(165, 84)
        Me.txt_ContactPersoonEmail.Name = "txt_ContactPersoonEmail"
        Me.txt_ContactPersoonEmail.Size = New System.Drawing.Size(168, 20)
        Me.txt_ContactPersoonEmail.TabIndex = 2
        '
        'lblContactPersoonTel
        '
        Me.lblContactPersoonTel.AutoSize = True
        Me.lblContactPersoonTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContactPersoonTel.Location = New System.Drawing.Point(19, 60)
        Me.lblContactPersoonTel.Name = "lblContactPersoonTel"
        Me.lblContactPersoonTel.Size = New System.Drawing.Size(126, 13)
        Me.lblContactPersoonTel.TabIndex = 3
        Me.lblContactPersoonTel.Text = "Telefoon contactpersoon"
        '
        'txt_ContactPersoonTel
        '
        Me.txt_ContactPersoonTel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ContactPersoonTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContactPersoonTel.Location = New System.Drawing.Point(165, 58)
        Me.txt_ContactPersoonTel.Name = "txt_ContactPersoonTel"
        Me.txt_ContactPersoonTel.Size = New System.Drawing.Size(168, 20)
        Me.txt_ContactPersoonTel.TabIndex = 1
        '
        'lbl_ContactPersoon
        '
        Me.lbl_ContactPersoon.AutoSize = True
        Me.lbl_ContactPersoon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContactPersoon.Location = New System.Drawing.Point(19, 35)
        Me.lbl_ContactPersoon.Name = "lbl_ContactPersoon"
        Me.lbl_ContactPersoon.Size = New System.Drawing.Size(82, 13)
        Me.lbl_ContactPersoon.TabIndex = 1
        Me.lbl_ContactPersoon.Text = "Contactpersoon"
        '
        'txt_ContactPersoon
        '
        Me.txt_ContactPersoon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ContactPersoon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContactPersoon.Location = New System.Drawing.Point(165, 32)
        Me.txt_ContactPersoon.Name = "txt_ContactPersoon"
        Me.txt_ContactPersoon.Size = New System.Drawing.Size(167, 20)
        Me.txt_ContactPersoon.TabIndex = 0
        '
        'grp_Identificatie
        '
        Me.grp_Identificatie.Controls.Add(Me.lblCentric)
        Me.grp_Identificatie.Controls.Add(Me.txtCentric)
        Me.grp_Identificatie.Controls.Add(Me.txtTKP)
        Me.grp_Identificatie.Controls.Add(Me.lblTKP)
        Me.grp_Identificatie.Controls.Add(Me.lblPGB)
        Me.grp_Identificatie.Controls.Add(Me.txtPGB)
        Me.grp_Identificatie.Controls.Add(Me.lblAZL)
        Me.grp_Identificatie.Controls.Add(Me.txtAZL)
        Me.grp_Identificatie.Controls.Add(Me.TxtAgh)
        Me.grp_Identificatie.Controls.Add(Me.lblAgh)
        Me.grp_Identificatie.Controls.Add(Me.lblZorgWelzijn)
        Me.grp_Identificatie.Controls.Add(Me.txt_RelNrZorgWelzijn)
        Me.grp_Identificatie.Controls.Add(Me.lgs_RelatieNummerRenlavio)
        Me.grp_Identificatie.Controls.Add(Me.Label12)
        Me.grp_Identificatie.Controls.Add(Me.lgs_InzendNummerAO)
        Me.grp_Identificatie.Controls.Add(Me.lgs_CordaresNummer)
        Me.grp_Identificatie.Controls.Add(Me.lgs_RelatieNummerGuo)
        Me.grp_Identificatie.Controls.Add(Me.lgs_AansluitNummerUvi)
        Me.grp_Identificatie.Controls.Add(Me.lgs_BeconNummer)
        Me.grp_Identificatie.Controls.Add(Me.lgs_LoonBelastingNummer)
        Me.grp_Identificatie.Controls.Add(Me.txt_RelatieNummerRecreatie)
        Me.grp_Identificatie.Controls.Add(Me.Label1)
        Me.grp_Identificatie.Controls.Add(Me.Label2)
        Me.grp_Identificatie.Controls.Add(Me.Label3)
        Me.grp_Identificatie.Controls.Add(Me.Label4)
        Me.grp_Identificatie.Controls.Add(Me.Label5)
        Me.grp_Identificatie.Controls.Add(Me.Label6)
        Me.grp_Identificatie.Controls.Add(Me.Label7)
        Me.grp_Identificatie.Controls.Add(Me.Label8)
        Me.grp_Identificatie.Controls.Add(Me.txt_Intermediair)
        Me.grp_Identificatie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_Identificatie.Location = New System.Drawing.Point(397, 108)
        Me.grp_Identificatie.Name = "grp_Identificatie"
        Me.grp_Identificatie.Size = New System.Drawing.Size(366, 438)
        Me.grp_Identificatie.TabIndex = 31
        Me.grp_Identificatie.TabStop = False
        Me.grp_Identificatie.Text = "Indentificatienummers licentiehouder berichtenverkeer"
        '
        'lblCentric
        '
        Me.lblCentric.AutoSize = True
        Me.lblCentric.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentric.Location = New System.Drawing.Point(18, 216)
        Me.lblCentric.Name = "lblCentric"
        Me.lblCentric.Size = New System.Drawing.Size(108, 13)
        Me.lblCentric.TabIndex = 30
        Me.lblCentric.Text = "Centric relatienummer"
        '
        'txtCentric
        '
        Me.txtCentric.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCentric.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentric.Location = New System.Drawing.Point(184, 214)
        Me.txtCentric.MaxLength = 9
        Me.txtCentric.Name = "txtCentric"
        Me.txtCentric.Size = New System.Drawing.Size(167, 20)
        Me.txtCentric.TabIndex = 13
        '
        'txtTKP
        '
        Me.txtTKP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTKP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKP.Location = New System.Drawing.Point(184, 370)
        Me.txtTKP.MaxLength = 9
        Me.txtTKP.Name = "txtTKP"
        Me.txtTKP.Size = New System.Drawing.Size(167, 20)
        Me.txtTKP.TabIndex = 19
        '
        'lblTKP
        '
        Me.lblTKP.AutoSize = True
        Me.lblTKP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTKP.Location = New System.Drawing.Point(18, 372)
        Me.lblTKP.Name = "lblTKP"
        Me.lblTKP.Size = New System.Drawing.Size(99, 13)
        Me.lblTKP.TabIndex = 27
        Me.lblTKP.Text = "TKP relatienummer "
        '
        'lblPGB
        '
        Me.lblPGB.AutoSize = True
        Me.lblPGB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPGB.Location = New System.Drawing.Point(18, 295)
        Me.lblPGB.Name = "lblPGB"
        Me.lblPGB.Size = New System.Drawing.Size(97, 13)
        Me.lblPGB.TabIndex = 26
        Me.lblPGB.Text = "PGB relatienummer"
        '
        'txtPGB
        '
        Me.txtPGB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPGB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPGB.Location = New System.Drawing.Point(184, 292)
        Me.txtPGB.MaxLength = 9
        Me.txtPGB.Name = "txtPGB"
        Me.txtPGB.Size = New System.Drawing.Size(167, 20)
        Me.txtPGB.TabIndex = 16
        '
        'lblAZL
        '
        Me.lblAZL.AutoSize = True
        Me.lblAZL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAZL.Location = New System.Drawing.Point(18, 164)
        Me.lblAZL.Name = "lblAZL"
        Me.lblAZL.Size = New System.Drawing.Size(95, 13)
        Me.lblAZL.TabIndex = 24
        Me.lblAZL.Text = "AZL relatienummer"
        '
        'txtAZL
        '
        Me.txtAZL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAZL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAZL.Location = New System.Drawing.Point(184, 162)
        Me.txtAZL.MaxLength = 9
        Me.txtAZL.Name = "txtAZL"
        Me.txtAZL.Size = New System.Drawing.Size(167, 20)
        Me.txtAZL.TabIndex = 11
        '
        'TxtAgh
        '
        Me.TxtAgh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAgh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAgh.Location = New System.Drawing.Point(184, 136)
        Me.TxtAgh.MaxLength = 9
        Me.TxtAgh.Name = "TxtAgh"
        Me.TxtAgh.Size = New System.Drawing.Size(167, 20)
        Me.TxtAgh.TabIndex = 10
        '
        'lblAgh
        '
        Me.lblAgh.AutoSize = True
        Me.lblAgh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgh.Location = New System.Drawing.Point(18, 138)
        Me.lblAgh.Name = "lblAgh"
        Me.lblAgh.Size = New System.Drawing.Size(98, 13)
        Me.lblAgh.TabIndex = 21
        Me.lblAgh.Text = "AGH relatienummer"
        '
        'lblZorgWelzijn
        '
        Me.lblZorgWelzijn.AutoSize = True
        Me.lblZorgWelzijn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZorgWelzijn.Location = New System.Drawing.Point(18, 398)
        Me.lblZorgWelzijn.Name = "lblZorgWelzijn"
        Me.lblZorgWelzijn.Size = New System.Drawing.Size(134, 13)
        Me.lblZorgWelzijn.TabIndex = 20
        Me.lblZorgWelzijn.Text = "Zorg Welzijn relatienummer"
        '
        'txt_RelNrZorgWelzijn
        '
        Me.txt_RelNrZorgWelzijn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_RelNrZorgWelzijn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RelNrZorgWelzijn.Location = New System.Drawing.Point(184, 396)
        Me.txt_RelNrZorgWelzijn.MaxLength = 9
        Me.txt_RelNrZorgWelzijn.Name = "txt_RelNrZorgWelzijn"
        Me.txt_RelNrZorgWelzijn.Size = New System.Drawing.Size(167, 20)
        Me.txt_RelNrZorgWelzijn.TabIndex = 20
        '
        'lgs_RelatieNummerRenlavio
        '
        Me.lgs_RelatieNummerRenlavio.AllowZeros = True
        Me.lgs_RelatieNummerRenlavio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_RelatieNummerRenlavio.Culture = New System.Globalization.CultureInfo("en-US")
        Me.lgs_RelatieNummerRenlavio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_RelatieNummerRenlavio.Location = New System.Drawing.Point(184, 188)
        Me.lgs_RelatieNummerRenlavio.Mask = "0000000"
        Me.lgs_RelatieNummerRenlavio.Name = "lgs_RelatieNummerRenlavio"
        Me.lgs_RelatieNummerRenlavio.SelectAllOnFocus = True
        Me.lgs_RelatieNummerRenlavio.Size = New System.Drawing.Size(167, 20)
        Me.lgs_RelatieNummerRenlavio.TabIndex = 12
        Me.lgs_RelatieNummerRenlavio.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(18, 190)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "RENLAVIO relatienummer"
        '
        'lgs_InzendNummerAO
        '
        Me.lgs_InzendNummerAO.AllowZeros = True
        Me.lgs_InzendNummerAO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_InzendNummerAO.Culture = New System.Globalization.CultureInfo("en-US")
        Me.lgs_InzendNummerAO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_InzendNummerAO.Location = New System.Drawing.Point(184, 318)
        Me.lgs_InzendNummerAO.Mask = "000-000000000000"
        Me.lgs_InzendNummerAO.Name = "lgs_InzendNummerAO"
        Me.lgs_InzendNummerAO.SelectAllOnFocus = True
        Me.lgs_InzendNummerAO.Size = New System.Drawing.Size(167, 20)
        Me.lgs_InzendNummerAO.TabIndex = 17
        Me.lgs_InzendNummerAO.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lgs_CordaresNummer
        '
        Me.lgs_CordaresNummer.AantalDecimalen = 0
        Me.lgs_CordaresNummer.AllowMinSign = False
        Me.lgs_CordaresNummer.AutoFill = True
        Me.lgs_CordaresNummer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_CordaresNummer.Currency = False
        Me.lgs_CordaresNummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_CordaresNummer.Location = New System.Drawing.Point(184, 240)
        Me.lgs_CordaresNummer.MaxLength = 10
        Me.lgs_CordaresNummer.Name = "lgs_CordaresNummer"
        Me.lgs_CordaresNummer.Percentage = False
        Me.lgs_CordaresNummer.SelectAllOnFocus = True
        Me.lgs_CordaresNummer.Size = New System.Drawing.Size(167, 20)
        Me.lgs_CordaresNummer.TabIndex = 14
        Me.lgs_CordaresNummer.VerplichtNegatief = False
        '
        'lgs_RelatieNummerGuo
        '
        Me.lgs_RelatieNummerGuo.AllowZeros = True
        Me.lgs_RelatieNummerGuo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_RelatieNummerGuo.Culture = New System.Globalization.CultureInfo("en-US")
        Me.lgs_RelatieNummerGuo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_RelatieNummerGuo.Location = New System.Drawing.Point(184, 266)
        Me.lgs_RelatieNummerGuo.Mask = "000000"
        Me.lgs_RelatieNummerGuo.Name = "lgs_RelatieNummerGuo"
        Me.lgs_RelatieNummerGuo.SelectAllOnFocus = True
        Me.lgs_RelatieNummerGuo.Size = New System.Drawing.Size(167, 20)
        Me.lgs_RelatieNummerGuo.TabIndex = 15
        Me.lgs_RelatieNummerGuo.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lgs_AansluitNummerUvi
        '
        Me.lgs_AansluitNummerUvi.AllowZeros = True
        Me.lgs_AansluitNummerUvi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_AansluitNummerUvi.Culture = New System.Globalization.CultureInfo("en-US")
        Me.lgs_AansluitNummerUvi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_AansluitNummerUvi.Location = New System.Drawing.Point(184, 110)
        Me.lgs_AansluitNummerUvi.Mask = "000-000000000000"
        Me.lgs_AansluitNummerUvi.Name = "lgs_AansluitNummerUvi"
        Me.lgs_AansluitNummerUvi.SelectAllOnFocus = True
        Me.lgs_AansluitNummerUvi.Size = New System.Drawing.Size(167, 20)
        Me.lgs_AansluitNummerUvi.TabIndex = 9
        Me.lgs_AansluitNummerUvi.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lgs_BeconNummer
        '
        Me.lgs_BeconNummer.AllowZeros = True
        Me.lgs_BeconNummer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_BeconNummer.Culture = New System.Globalization.CultureInfo("en-US")
        Me.lgs_BeconNummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_BeconNummer.Location = New System.Drawing.Point(184, 58)
        Me.lgs_BeconNummer.Mask = "000000"
        Me.lgs_BeconNummer.Name = "lgs_BeconNummer"
        Me.lgs_BeconNummer.SelectAllOnFocus = True
        Me.lgs_BeconNummer.Size = New System.Drawing.Size(167, 20)
        Me.lgs_BeconNummer.TabIndex = 7
        Me.lgs_BeconNummer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lgs_LoonBelastingNummer
        '
        Me.lgs_LoonBelastingNummer.AllowZeros = True
        Me.lgs_LoonBelastingNummer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_LoonBelastingNummer.Culture = New System.Globalization.CultureInfo("en-US")
        Me.lgs_LoonBelastingNummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_LoonBelastingNummer.Location = New System.Drawing.Point(184, 84)
        Me.lgs_LoonBelastingNummer.Mask = "0000.00.000.\L.00"
        Me.lgs_LoonBelastingNummer.Name = "lgs_LoonBelastingNummer"
        Me.lgs_LoonBelastingNummer.SelectAllOnFocus = True
        Me.lgs_LoonBelastingNummer.Size = New System.Drawing.Size(167, 20)
        Me.lgs_LoonBelastingNummer.TabIndex = 8
        Me.lgs_LoonBelastingNummer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txt_RelatieNummerRecreatie
        '
        Me.txt_RelatieNummerRecreatie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_RelatieNummerRecreatie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RelatieNummerRecreatie.Location = New System.Drawing.Point(184, 344)
        Me.txt_RelatieNummerRecreatie.MaxLength = 6
        Me.txt_RelatieNummerRecreatie.Name = "txt_RelatieNummerRecreatie"
        Me.txt_RelatieNummerRecreatie.Size = New System.Drawing.Size(167, 20)
        Me.txt_RelatieNummerRecreatie.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 346)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Recreatie relatienummer (6 pos)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 269)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "GUO relatienummer (6 pos)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 242)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Cordares relatienummer (max 10)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 322)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "PGGM schilders regelingnr"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Aansluitnummer UVI"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Loonheffingennummer"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(18, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Beconnummer"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Naam Intermediair in 10 pos."
        '
        'txt_Intermediair
        '
        Me.txt_Intermediair.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Intermediair.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Intermediair.Location = New System.Drawing.Point(184, 32)
        Me.txt_Intermediair.MaxLength = 10
        Me.txt_Intermediair.Name = "txt_Intermediair"
        Me.txt_Intermediair.Size = New System.Drawing.Size(167, 20)
        Me.txt_Intermediair.TabIndex = 6
        '
        'lgs_AdministratieNummer
        '
        Me.lgs_AdministratieNummer.AantalDecimalen = 0
        Me.lgs_AdministratieNummer.AllowMinSign = False
        Me.lgs_AdministratieNummer.AutoFill = False
        Me.lgs_AdministratieNummer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgs_AdministratieNummer.Currency = False
        Me.lgs_AdministratieNummer.Location = New System.Drawing.Point(328, 425)
        Me.lgs_AdministratieNummer.MaxLength = 5
        Me.lgs_AdministratieNummer.Name = "lgs_AdministratieNummer"
        Me.lgs_AdministratieNummer.Percentage = False
        Me.lgs_AdministratieNummer.SelectAllOnFocus = True
        Me.lgs_AdministratieNummer.Size = New System.Drawing.Size(45, 20)
        Me.lgs_AdministratieNummer.TabIndex = 32
        Me.lgs_AdministratieNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_AdministratieNummer.VerplichtNegatief = False
        Me.lgs_AdministratieNummer.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(26, 427)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(194, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Geef 3-cijferig nummer van administratie"
        Me.Label9.Visible = False
        '
        'chk_LandControle
        '
        Me.chk_LandControle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LandControle.Location = New System.Drawing.Point(24, 384)
        Me.chk_LandControle.Name = "chk_LandControle"
        Me.chk_LandControle.Size = New System.Drawing.Size(349, 17)
        Me.chk_LandControle.TabIndex = 31
        Me.chk_LandControle.Text = "Landcontrole uitschakelen (i.o.m. helpdesk)"
        Me.chk_LandControle.UseVisualStyleBackColor = True
        Me.chk_LandControle.Visible = False
        '
        'grp_LoonAangifte
        '
        Me.grp_LoonAangifte.Controls.Add(Me.cmd_AangifteProgramma)
        Me.grp_LoonAangifte.Controls.Add(Me.cmd_AangifteXml)
        Me.grp_LoonAangifte.Controls.Add(Me.Label11)
        Me.grp_LoonAangifte.Controls.Add(Me.Label10)
        Me.grp_LoonAangifte.Controls.Add(Me.txt_AangifteProgramma)
        Me.grp_LoonAangifte.Controls.Add(Me.txt_AangifteXml)
        Me.grp_LoonAangifte.Location = New System.Drawing.Point(26, 552)
        Me.grp_LoonAangifte.Name = "grp_LoonAangifte"
        Me.grp_LoonAangifte.Size = New System.Drawing.Size(737, 76)
        Me.grp_LoonAangifte.TabIndex = 36
        Me.grp_LoonAangifte.TabStop = False
        Me.grp_LoonAangifte.Text = "Loonaangifte verzenden"
        '
        'cmd_AangifteProgramma
        '
        Me.cmd_AangifteProgramma.Location = New System.Drawing.Point(685, 46)
        Me.cmd_AangifteProgramma.Name = "cmd_AangifteProgramma"
        Me.cmd_AangifteProgramma.Size = New System.Drawing.Size(35, 23)
        Me.cmd_AangifteProgramma.TabIndex = 43
        Me.cmd_AangifteProgramma.Text = "\.."
        Me.cmd_AangifteProgramma.UseVisualStyleBackColor = True
        '
        'cmd_AangifteXml
        '
        Me.cmd_AangifteXml.Location = New System.Drawing.Point(685, 20)
        Me.cmd_AangifteXml.Name = "cmd_AangifteXml"
        Me.cmd_AangifteXml.Size = New System.Drawing.Size(35, 23)
        Me.cmd_AangifteXml.TabIndex = 41
        Me.cmd_AangifteXml.Text = "\.."
        Me.cmd_AangifteXml.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(416, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Programma dat gestart dient te worden voor het verzenden van de aangifte loonhef" & _
            "fing"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(300, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Map waarin XML aangifte loonheffing opgeslagen kan worden"
        '
        'txt_AangifteProgramma
        '
        Me.txt_AangifteProgramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_AangifteProgramma.Location = New System.Drawing.Point(461, 46)
        Me.txt_AangifteProgramma.Name = "txt_AangifteProgramma"
        Me.txt_AangifteProgramma.Size = New System.Drawing.Size(219, 20)
        Me.txt_AangifteProgramma.TabIndex = 42
        '
        'txt_AangifteXml
        '
        Me.txt_AangifteXml.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_AangifteXml.Location = New System.Drawing.Point(461, 20)
        Me.txt_AangifteXml.Name = "txt_AangifteXml"
        Me.txt_AangifteXml.Size = New System.Drawing.Size(219, 20)
        Me.txt_AangifteXml.TabIndex = 40
        '
        'chk_CheckRenlavioUpdate
        '
        Me.chk_CheckRenlavioUpdate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_CheckRenlavioUpdate.Location = New System.Drawing.Point(24, 361)
        Me.chk_CheckRenlavioUpdate.Name = "chk_CheckRenlavioUpdate"
        Me.chk_CheckRenlavioUpdate.Size = New System.Drawing.Size(349, 17)
        Me.chk_CheckRenlavioUpdate.TabIndex = 30
        Me.chk_CheckRenlavioUpdate.Text = "Automatische update modules berichtenverkeer uit zetten."
        Me.chk_CheckRenlavioUpdate.UseVisualStyleBackColor = True
        Me.chk_CheckRenlavioUpdate.Visible = False
        '
        'frm_LicentieGegevens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(895, 640)
        Me.Controls.Add(Me.grp_Identificatie)
        Me.Controls.Add(Me.chk_CheckRenlavioUpdate)
        Me.Controls.Add(Me.grp_LoonAangifte)
        Me.Controls.Add(Me.chk_LandControle)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lgs_AdministratieNummer)
        Me.Controls.Add(Me.grp_AlgemeneGegevens)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_LicentieGegevens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gegevens licentiehouder"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_AlgemeneGegevens.ResumeLayout(False)
        Me.grp_AlgemeneGegevens.PerformLayout()
        Me.grp_Identificatie.ResumeLayout(False)
        Me.grp_Identificatie.PerformLayout()
        Me.grp_LoonAangifte.ResumeLayout(False)
        Me.grp_LoonAangifte.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents grp_AlgemeneGegevens As System.Windows.Forms.GroupBox
    Friend WithEvents lblContactPersoonTel As System.Windows.Forms.Label
    Friend WithEvents txt_ContactPersoonTel As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ContactPersoon As System.Windows.Forms.Label
    Friend WithEvents txt_ContactPersoon As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ContactPersoonPlaats1 As System.Windows.Forms.Label
    Friend WithEvents txt_ContactPersoonPlaats1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ContactPersoonStraat2 As System.Windows.Forms.Label
    Friend WithEvents txt_ContactPersoonStraat2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ContactPersoonStraat1 As System.Windows.Forms.Label
    Friend WithEvents txt_ContactPersoonStraat1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ContactPersoonEmail As System.Windows.Forms.Label
    Friend WithEvents txt_ContactPersoonEmail As System.Windows.Forms.TextBox
    Friend WithEvents grp_Identificatie As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Intermediair As System.Windows.Forms.TextBox
    Friend WithEvents txt_RelatieNummerRecreatie As System.Windows.Forms.TextBox
    Friend WithEvents lgs_LoonBelastingNummer As SelnoDor.SelnoDorMaskedBox
    Friend WithEvents lgs_BeconNummer As SelnoDor.SelnoDorMaskedBox
    Friend WithEvents lgs_AansluitNummerUvi As SelnoDor.SelnoDorMaskedBox
    Friend WithEvents lgs_RelatieNummerGuo As SelnoDor.SelnoDorMaskedBox
    Friend WithEvents lgs_AdministratieNummer As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chk_LandControle As System.Windows.Forms.CheckBox
    Friend WithEvents grp_LoonAangifte As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_AangifteProgramma As System.Windows.Forms.Button
    Friend WithEvents cmd_AangifteXml As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_AangifteProgramma As System.Windows.Forms.TextBox
    Friend WithEvents txt_AangifteXml As System.Windows.Forms.TextBox
    Friend WithEvents lgs_CordaresNummer As SelnoDor.SelnoDorNumberBox
    Friend WithEvents fld_AangifteXml As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ofd_AangifteProgramma As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lgs_InzendNummerAO As SelnoDor.SelnoDorMaskedBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lgs_RelatieNummerRenlavio As SelnoDor.SelnoDorMaskedBox
    Friend WithEvents lblZorgWelzijn As System.Windows.Forms.Label
    Friend WithEvents txt_RelNrZorgWelzijn As System.Windows.Forms.TextBox
    Friend WithEvents chk_CheckRenlavioUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents TxtAgh As TextBox
    Friend WithEvents lblAgh As Label
    Friend WithEvents lblAZL As Label
    Friend WithEvents txtAZL As TextBox
    Friend WithEvents lblPGB As Label
    Friend WithEvents txtPGB As TextBox
    Friend WithEvents txtTKP As TextBox
    Friend WithEvents lblTKP As Label
    Friend WithEvents txtLicentiehoudernaam As TextBox
    Friend WithEvents lblCentric As Label
    Friend WithEvents txtCentric As TextBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
