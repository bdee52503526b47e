<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_About))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_ApplicationTitle = New System.Windows.Forms.Label()
        Me.cmd_OK = New System.Windows.Forms.Button()
        Me.lbl_Omschrijving = New System.Windows.Forms.Label()
        Me.cmd_Verkenner = New System.Windows.Forms.Button()
        Me.lbl_Disclaimer = New System.Windows.Forms.Label()
        Me.lbl_Dll1 = New System.Windows.Forms.Label()
        Me.lbl_Dll2 = New System.Windows.Forms.Label()
        Me.lbl_Dll3 = New System.Windows.Forms.Label()
        Me.lbl_VersieHeader = New System.Windows.Forms.Label()
        Me.lbl_Versie = New System.Windows.Forms.Label()
        Me.lbl_LocatieHeader = New System.Windows.Forms.Label()
        Me.lbl_Locatie = New System.Windows.Forms.Label()
        Me.lbl_HulpProgramma = New System.Windows.Forms.Label()
        Me.lbl_Dll1Versie = New System.Windows.Forms.Label()
        Me.lbl_Dll2Versie = New System.Windows.Forms.Label()
        Me.lbl_Dll3Versie = New System.Windows.Forms.Label()
        Me.lbl_Systeem = New System.Windows.Forms.Label()
        Me.lbl_OsVersieHeader = New System.Windows.Forms.Label()
        Me.lbl_OsVersie = New System.Windows.Forms.Label()
        Me.lbl_FrameworkVersieHeader = New System.Windows.Forms.Label()
        Me.lbl_FrameworkVersie = New System.Windows.Forms.Label()
        Me.lbl_Berichtverkeer = New System.Windows.Forms.Label()
        Me.lblBV1nm = New System.Windows.Forms.Label()
        Me.lblBV1Versie = New System.Windows.Forms.Label()
        Me.lblBV2Versie = New System.Windows.Forms.Label()
        Me.lblBV2nm = New System.Windows.Forms.Label()
        Me.lblBV3Versie = New System.Windows.Forms.Label()
        Me.lblBV3nm = New System.Windows.Forms.Label()
        Me.lblBV4Versie = New System.Windows.Forms.Label()
        Me.lblBV4nm = New System.Windows.Forms.Label()
        Me.lblKlantnr = New System.Windows.Forms.Label()
        Me.lblKlantHeader = New System.Windows.Forms.Label()
        Me.lbl_Url = New System.Windows.Forms.Label()
        Me.lblBV5nm = New System.Windows.Forms.Label()
        Me.lblBV5Versie = New System.Windows.Forms.Label()
        Me.lbl_Licentie = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(676, 85)
        Me.Panel1.TabIndex = 28
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(490, 52)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(565, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_ApplicationTitle
        '
        Me.lbl_ApplicationTitle.AutoSize = True
        Me.lbl_ApplicationTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ApplicationTitle.Location = New System.Drawing.Point(18, 160)
        Me.lbl_ApplicationTitle.Name = "lbl_ApplicationTitle"
        Me.lbl_ApplicationTitle.Size = New System.Drawing.Size(115, 13)
        Me.lbl_ApplicationTitle.TabIndex = 29
        Me.lbl_ApplicationTitle.Text = "lbl_ApplicationTitle"
        '
        'cmd_OK
        '
        Me.cmd_OK.Location = New System.Drawing.Point(565, 111)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(95, 25)
        Me.cmd_OK.TabIndex = 32
        Me.cmd_OK.Text = "&OK"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'lbl_Omschrijving
        '
        Me.lbl_Omschrijving.AutoSize = True
        Me.lbl_Omschrijving.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Omschrijving.Location = New System.Drawing.Point(21, 112)
        Me.lbl_Omschrijving.Name = "lbl_Omschrijving"
        Me.lbl_Omschrijving.Size = New System.Drawing.Size(278, 13)
        Me.lbl_Omschrijving.TabIndex = 33
        Me.lbl_Omschrijving.Text = "LogiSal is een programma van Renvofen b.v. 012-3456789"
        '
        'cmd_Verkenner
        '
        Me.cmd_Verkenner.Location = New System.Drawing.Point(565, 142)
        Me.cmd_Verkenner.Name = "cmd_Verkenner"
        Me.cmd_Verkenner.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Verkenner.TabIndex = 34
        Me.cmd_Verkenner.Text = "&Verkenner"
        Me.cmd_Verkenner.UseVisualStyleBackColor = True
        '
        'lbl_Disclaimer
        '
        Me.lbl_Disclaimer.AutoSize = True
        Me.lbl_Disclaimer.Location = New System.Drawing.Point(146, 546)
        Me.lbl_Disclaimer.Name = "lbl_Disclaimer"
        Me.lbl_Disclaimer.Size = New System.Drawing.Size(363, 26)
        Me.lbl_Disclaimer.TabIndex = 35
        Me.lbl_Disclaimer.Text = "Waarschuwing: Het kopieren van LogiSal is verboden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LogiSal is een geregistr" & _
    "eerd merk en mag niet door derden gebruikt worden."
        Me.lbl_Disclaimer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_Dll1
        '
        Me.lbl_Dll1.AutoSize = True
        Me.lbl_Dll1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll1.Location = New System.Drawing.Point(18, 291)
        Me.lbl_Dll1.Name = "lbl_Dll1"
        Me.lbl_Dll1.Size = New System.Drawing.Size(28, 13)
        Me.lbl_Dll1.TabIndex = 36
        Me.lbl_Dll1.Text = "Dll 1"
        '
        'lbl_Dll2
        '
        Me.lbl_Dll2.AutoSize = True
        Me.lbl_Dll2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll2.Location = New System.Drawing.Point(18, 308)
        Me.lbl_Dll2.Name = "lbl_Dll2"
        Me.lbl_Dll2.Size = New System.Drawing.Size(25, 13)
        Me.lbl_Dll2.TabIndex = 37
        Me.lbl_Dll2.Text = "Dll2"
        '
        'lbl_Dll3
        '
        Me.lbl_Dll3.AutoSize = True
        Me.lbl_Dll3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll3.Location = New System.Drawing.Point(20, 321)
        Me.lbl_Dll3.Name = "lbl_Dll3"
        Me.lbl_Dll3.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll3.TabIndex = 38
        Me.lbl_Dll3.Text = "LogiSal Controls"
        '
        'lbl_VersieHeader
        '
        Me.lbl_VersieHeader.AutoSize = True
        Me.lbl_VersieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VersieHeader.Location = New System.Drawing.Point(18, 183)
        Me.lbl_VersieHeader.Name = "lbl_VersieHeader"
        Me.lbl_VersieHeader.Size = New System.Drawing.Size(36, 13)
        Me.lbl_VersieHeader.TabIndex = 40
        Me.lbl_VersieHeader.Text = "Versie"
        '
        'lbl_Versie
        '
        Me.lbl_Versie.AutoSize = True
        Me.lbl_Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Versie.Location = New System.Drawing.Point(134, 183)
        Me.lbl_Versie.Name = "lbl_Versie"
        Me.lbl_Versie.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Versie.TabIndex = 41
        Me.lbl_Versie.Text = "Versie"
        '
        'lbl_LocatieHeader
        '
        Me.lbl_LocatieHeader.AutoSize = True
        Me.lbl_LocatieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LocatieHeader.Location = New System.Drawing.Point(21, 197)
        Me.lbl_LocatieHeader.Name = "lbl_LocatieHeader"
        Me.lbl_LocatieHeader.Size = New System.Drawing.Size(28, 13)
        Me.lbl_LocatieHeader.TabIndex = 42
        Me.lbl_LocatieHeader.Text = "Map"
        '
        'lbl_Locatie
        '
        Me.lbl_Locatie.AutoSize = True
        Me.lbl_Locatie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Locatie.Location = New System.Drawing.Point(134, 197)
        Me.lbl_Locatie.Name = "lbl_Locatie"
        Me.lbl_Locatie.Size = New System.Drawing.Size(38, 13)
        Me.lbl_Locatie.TabIndex = 43
        Me.lbl_Locatie.Text = "locatie"
        '
        'lbl_HulpProgramma
        '
        Me.lbl_HulpProgramma.AutoSize = True
        Me.lbl_HulpProgramma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_HulpProgramma.Location = New System.Drawing.Point(18, 266)
        Me.lbl_HulpProgramma.Name = "lbl_HulpProgramma"
        Me.lbl_HulpProgramma.Size = New System.Drawing.Size(103, 13)
        Me.lbl_HulpProgramma.TabIndex = 44
        Me.lbl_HulpProgramma.Text = "Hulpprogramma's"
        '
        'lbl_Dll1Versie
        '
        Me.lbl_Dll1Versie.AutoSize = True
        Me.lbl_Dll1Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll1Versie.Location = New System.Drawing.Point(134, 290)
        Me.lbl_Dll1Versie.Name = "lbl_Dll1Versie"
        Me.lbl_Dll1Versie.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll1Versie.TabIndex = 45
        Me.lbl_Dll1Versie.Text = "LogiSal Controls"
        '
        'lbl_Dll2Versie
        '
        Me.lbl_Dll2Versie.AutoSize = True
        Me.lbl_Dll2Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll2Versie.Location = New System.Drawing.Point(134, 308)
        Me.lbl_Dll2Versie.Name = "lbl_Dll2Versie"
        Me.lbl_Dll2Versie.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll2Versie.TabIndex = 46
        Me.lbl_Dll2Versie.Text = "LogiSal Controls"
        '
        'lbl_Dll3Versie
        '
        Me.lbl_Dll3Versie.AutoSize = True
        Me.lbl_Dll3Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll3Versie.Location = New System.Drawing.Point(136, 331)
        Me.lbl_Dll3Versie.Name = "lbl_Dll3Versie"
        Me.lbl_Dll3Versie.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll3Versie.TabIndex = 47
        Me.lbl_Dll3Versie.Text = "LogiSal Controls"
        '
        'lbl_Systeem
        '
        Me.lbl_Systeem.AutoSize = True
        Me.lbl_Systeem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Systeem.Location = New System.Drawing.Point(18, 474)
        Me.lbl_Systeem.Name = "lbl_Systeem"
        Me.lbl_Systeem.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Systeem.TabIndex = 48
        Me.lbl_Systeem.Text = "Systeem"
        '
        'lbl_OsVersieHeader
        '
        Me.lbl_OsVersieHeader.AutoSize = True
        Me.lbl_OsVersieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OsVersieHeader.Location = New System.Drawing.Point(18, 495)
        Me.lbl_OsVersieHeader.Name = "lbl_OsVersieHeader"
        Me.lbl_OsVersieHeader.Size = New System.Drawing.Size(82, 13)
        Me.lbl_OsVersieHeader.TabIndex = 49
        Me.lbl_OsVersieHeader.Text = "Windows versie"
        '
        'lbl_OsVersie
        '
        Me.lbl_OsVersie.AutoSize = True
        Me.lbl_OsVersie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OsVersie.Location = New System.Drawing.Point(134, 495)
        Me.lbl_OsVersie.Name = "lbl_OsVersie"
        Me.lbl_OsVersie.Size = New System.Drawing.Size(82, 13)
        Me.lbl_OsVersie.TabIndex = 50
        Me.lbl_OsVersie.Text = "Windows versie"
        '
        'lbl_FrameworkVersieHeader
        '
        Me.lbl_FrameworkVersieHeader.AutoSize = True
        Me.lbl_FrameworkVersieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrameworkVersieHeader.Location = New System.Drawing.Point(19, 513)
        Me.lbl_FrameworkVersieHeader.Name = "lbl_FrameworkVersieHeader"
        Me.lbl_FrameworkVersieHeader.Size = New System.Drawing.Size(90, 13)
        Me.lbl_FrameworkVersieHeader.TabIndex = 51
        Me.lbl_FrameworkVersieHeader.Text = "Framework versie"
        '
        'lbl_FrameworkVersie
        '
        Me.lbl_FrameworkVersie.AutoSize = True
        Me.lbl_FrameworkVersie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrameworkVersie.Location = New System.Drawing.Point(134, 513)
        Me.lbl_FrameworkVersie.Name = "lbl_FrameworkVersie"
        Me.lbl_FrameworkVersie.Size = New System.Drawing.Size(90, 13)
        Me.lbl_FrameworkVersie.TabIndex = 52
        Me.lbl_FrameworkVersie.Text = "Framework versie"
        '
        'lbl_Berichtverkeer
        '
        Me.lbl_Berichtverkeer.AutoSize = True
        Me.lbl_Berichtverkeer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Berichtverkeer.Location = New System.Drawing.Point(18, 357)
        Me.lbl_Berichtverkeer.Name = "lbl_Berichtverkeer"
        Me.lbl_Berichtverkeer.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Berichtverkeer.TabIndex = 55
        Me.lbl_Berichtverkeer.Text = "Berichtenverkeer"
        '
        'lblBV1nm
        '
        Me.lblBV1nm.AutoSize = True
        Me.lblBV1nm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV1nm.Location = New System.Drawing.Point(18, 400)
        Me.lblBV1nm.Name = "lblBV1nm"
        Me.lblBV1nm.Size = New System.Drawing.Size(36, 13)
        Me.lblBV1nm.TabIndex = 56
        Me.lblBV1nm.Text = "Versie"
        '
        'lblBV1Versie
        '
        Me.lblBV1Versie.AutoSize = True
        Me.lblBV1Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV1Versie.Location = New System.Drawing.Point(134, 400)
        Me.lblBV1Versie.Name = "lblBV1Versie"
        Me.lblBV1Versie.Size = New System.Drawing.Size(36, 13)
        Me.lblBV1Versie.TabIndex = 57
        Me.lblBV1Versie.Text = "Versie"
        '
        'lblBV2Versie
        '
        Me.lblBV2Versie.AutoSize = True
        Me.lblBV2Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV2Versie.Location = New System.Drawing.Point(134, 423)
        Me.lblBV2Versie.Name = "lblBV2Versie"
        Me.lblBV2Versie.Size = New System.Drawing.Size(36, 13)
        Me.lblBV2Versie.TabIndex = 59
        Me.lblBV2Versie.Text = "Versie"
        '
        'lblBV2nm
        '
        Me.lblBV2nm.AutoSize = True
        Me.lblBV2nm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV2nm.Location = New System.Drawing.Point(18, 423)
        Me.lblBV2nm.Name = "lblBV2nm"
        Me.lblBV2nm.Size = New System.Drawing.Size(36, 13)
        Me.lblBV2nm.TabIndex = 58
        Me.lblBV2nm.Text = "Versie"
        '
        'lblBV3Versie
        '
        Me.lblBV3Versie.AutoSize = True
        Me.lblBV3Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV3Versie.Location = New System.Drawing.Point(134, 436)
        Me.lblBV3Versie.Name = "lblBV3Versie"
        Me.lblBV3Versie.Size = New System.Drawing.Size(36, 13)
        Me.lblBV3Versie.TabIndex = 61
        Me.lblBV3Versie.Text = "Versie"
        '
        'lblBV3nm
        '
        Me.lblBV3nm.AutoSize = True
        Me.lblBV3nm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV3nm.Location = New System.Drawing.Point(18, 436)
        Me.lblBV3nm.Name = "lblBV3nm"
        Me.lblBV3nm.Size = New System.Drawing.Size(36, 13)
        Me.lblBV3nm.TabIndex = 60
        Me.lblBV3nm.Text = "Versie"
        '
        'lblBV4Versie
        '
        Me.lblBV4Versie.AutoSize = True
        Me.lblBV4Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV4Versie.Location = New System.Drawing.Point(137, 461)
        Me.lblBV4Versie.Name = "lblBV4Versie"
        Me.lblBV4Versie.Size = New System.Drawing.Size(36, 13)
        Me.lblBV4Versie.TabIndex = 63
        Me.lblBV4Versie.Text = "Versie"
        '
        'lblBV4nm
        '
        Me.lblBV4nm.AutoSize = True
        Me.lblBV4nm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV4nm.Location = New System.Drawing.Point(21, 461)
        Me.lblBV4nm.Name = "lblBV4nm"
        Me.lblBV4nm.Size = New System.Drawing.Size(36, 13)
        Me.lblBV4nm.TabIndex = 62
        Me.lblBV4nm.Text = "Versie"
        '
        'lblKlantnr
        '
        Me.lblKlantnr.AutoSize = True
        Me.lblKlantnr.Location = New System.Drawing.Point(136, 241)
        Me.lblKlantnr.Name = "lblKlantnr"
        Me.lblKlantnr.Size = New System.Drawing.Size(71, 13)
        Me.lblKlantnr.TabIndex = 64
        Me.lblKlantnr.Text = "Klantnummer "
        '
        'lblKlantHeader
        '
        Me.lblKlantHeader.AutoSize = True
        Me.lblKlantHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKlantHeader.Location = New System.Drawing.Point(21, 241)
        Me.lblKlantHeader.Name = "lblKlantHeader"
        Me.lblKlantHeader.Size = New System.Drawing.Size(68, 13)
        Me.lblKlantHeader.TabIndex = 65
        Me.lblKlantHeader.Text = "Klantnummer"
        '
        'lbl_Url
        '
        Me.lbl_Url.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Url.Location = New System.Drawing.Point(21, 130)
        Me.lbl_Url.Name = "lbl_Url"
        Me.lbl_Url.Size = New System.Drawing.Size(278, 13)
        Me.lbl_Url.TabIndex = 39
        Me.lbl_Url.Text = "Meer informatie vindt u op onze website salarisprogramma.example"
        '
        'lblBV5nm
        '
        Me.lblBV5nm.AutoSize = True
        Me.lblBV5nm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV5nm.Location = New System.Drawing.Point(233, 461)
        Me.lblBV5nm.Name = "lblBV5nm"
        Me.lblBV5nm.Size = New System.Drawing.Size(36, 13)
        Me.lblBV5nm.TabIndex = 67
        Me.lblBV5nm.Text = "Versie"
        '
        'lblBV5Versie
        '
        Me.lblBV5Versie.AutoSize = True
        Me.lblBV5Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBV5Versie.Location = New System.Drawing.Point(296, 461)
        Me.lblBV5Versie.Name = "lblBV5Versie"
        Me.lblBV5Versie.Size = New System.Drawing.Size(36, 13)
        Me.lblBV5Versie.TabIndex = 68
        Me.lblBV5Versie.Text = "Versie"
        '
        'lbl_Licentie
        '
        Me.lbl_Licentie.AutoSize = True
        Me.lbl_Licentie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Licentie.Location = New System.Drawing.Point(21, 90)
        Me.lbl_Licentie.Name = "lbl_Licentie"
        Me.lbl_Licentie.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Licentie.TabIndex = 70
        Me.lbl_Licentie.Text = "licentie"
        '
        'frm_About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 600)
        Me.Controls.Add(Me.lbl_Licentie)
        Me.Controls.Add(Me.lblBV5Versie)
        Me.Controls.Add(Me.lblBV5nm)
        Me.Controls.Add(Me.lblKlantHeader)
        Me.Controls.Add(Me.lblKlantnr)
        Me.Controls.Add(Me.lblBV4Versie)
        Me.Controls.Add(Me.lblBV4nm)
        Me.Controls.Add(Me.lblBV3Versie)
        Me.Controls.Add(Me.lblBV3nm)
        Me.Controls.Add(Me.lblBV2Versie)
        Me.Controls.Add(Me.lblBV2nm)
        Me.Controls.Add(Me.lblBV1Versie)
        Me.Controls.Add(Me.lblBV1nm)
        Me.Controls.Add(Me.lbl_Berichtverkeer)
        Me.Controls.Add(Me.lbl_FrameworkVersie)
        Me.Controls.Add(Me.lbl_FrameworkVersieHeader)
        Me.Controls.Add(Me.lbl_OsVersie)
        Me.Controls.Add(Me.lbl_OsVersieHeader)
        Me.Controls.Add(Me.lbl_Systeem)
        Me.Controls.Add(Me.lbl_Dll3Versie)
        Me.Controls.Add(Me.lbl_Dll2Versie)
        Me.Controls.Add(Me.lbl_Dll1Versie)
        Me.Controls.Add(Me.lbl_HulpProgramma)
        Me.Controls.Add(Me.lbl_Locatie)
        Me.Controls.Add(Me.lbl_LocatieHeader)
        Me.Controls.Add(Me.lbl_Versie)
        Me.Controls.Add(Me.lbl_VersieHeader)
        Me.Controls.Add(Me.lbl_Url)
        Me.Controls.Add(Me.lbl_Dll3)
        Me.Controls.Add(Me.lbl_Dll2)
        Me.Controls.Add(Me.lbl_Dll1)
        Me.Controls.Add(Me.lbl_Disclaimer)
        Me.Controls.Add(Me.cmd_Verkenner)
        Me.Controls.Add(Me.lbl_Omschrijving)
        Me.Controls.Add(Me.cmd_OK)
        Me.Controls.Add(Me.lbl_ApplicationTitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Over LogiSal"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Omschrijving As System.Windows.Forms.Label
    Friend WithEvents cmd_Verkenner As System.Windows.Forms.Button
    Friend WithEvents lbl_Disclaimer As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll3 As System.Windows.Forms.Label
    Friend WithEvents lbl_VersieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_LocatieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_Locatie As System.Windows.Forms.Label
    Friend WithEvents lbl_HulpProgramma As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll1Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll2Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll3Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_Systeem As System.Windows.Forms.Label
    Friend WithEvents lbl_OsVersieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_OsVersie As System.Windows.Forms.Label
    Friend WithEvents lbl_FrameworkVersieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_FrameworkVersie As System.Windows.Forms.Label
    Friend WithEvents lbl_Berichtverkeer As System.Windows.Forms.Label
    Friend WithEvents lblBV1nm As System.Windows.Forms.Label
    Friend WithEvents lblBV1Versie As System.Windows.Forms.Label
    Friend WithEvents lblBV2Versie As System.Windows.Forms.Label
    Friend WithEvents lblBV2nm As System.Windows.Forms.Label
    Friend WithEvents lblBV3Versie As System.Windows.Forms.Label
    Friend WithEvents lblBV3nm As System.Windows.Forms.Label
    Friend WithEvents lblBV4Versie As System.Windows.Forms.Label
    Friend WithEvents lblBV4nm As System.Windows.Forms.Label
    Friend WithEvents lblKlantnr As System.Windows.Forms.Label
    Friend WithEvents lblKlantHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_Url As Label
    Friend WithEvents lblBV5nm As Label
    Friend WithEvents lblBV5Versie As Label
    Friend WithEvents lbl_Licentie As Label
End Class
