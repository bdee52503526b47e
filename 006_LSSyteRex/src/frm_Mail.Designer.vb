Partial Class frm_Mail
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Mail))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_SmtpSend = New System.Windows.Forms.Button()
        Me.cmd_MailLokaal = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.txt_Aan = New System.Windows.Forms.TextBox()
        Me.txt_Onderwerp = New System.Windows.Forms.TextBox()
        Me.lbl_Aan = New System.Windows.Forms.Label()
        Me.lbl_Onderwerp = New System.Windows.Forms.Label()
        Me.txt_Body = New System.Windows.Forms.TextBox()
        Me.lsv_Bijlages = New System.Windows.Forms.ListView()
        Me.cmd_Toevoegen = New System.Windows.Forms.Button()
        Me.cmd_Verwijder = New System.Windows.Forms.Button()
        Me.cmd_VerwijderAll = New System.Windows.Forms.Button()
        Me.ofd_BestandToevoegen = New System.Windows.Forms.OpenFileDialog()
        Me.bgw_MailBulkActions = New System.ComponentModel.BackgroundWorker()
        Me.btn_T1 = New System.Windows.Forms.Button()
        Me.btn_T2 = New System.Windows.Forms.Button()
        Me.btn_T3 = New System.Windows.Forms.Button()
        Me.btn_T4 = New System.Windows.Forms.Button()
        Me.btn_T5 = New System.Windows.Forms.Button()
        Me.lbl_teksten = New System.Windows.Forms.Label()
        Me.btn_T0 = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.lbl_Commands = New System.Windows.Forms.Label()
        Me.grp_Twee = New System.Windows.Forms.GroupBox()
        Me.btnBccUitleg = New System.Windows.Forms.Button()
        Me.btnShowList = New System.Windows.Forms.Button()
        Me.lbl_Naam = New System.Windows.Forms.Label()
        Me.txt_Naam = New System.Windows.Forms.TextBox()
        Me.btnAfzKill = New System.Windows.Forms.Button()
        Me.GPoort = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_AfzEmail = New System.Windows.Forms.Label()
        Me.txt_AfzNaam = New System.Windows.Forms.TextBox()
        Me.lbl_BCC = New System.Windows.Forms.Label()
        Me.lbl_AfzNaam = New System.Windows.Forms.Label()
        Me.txt_BCC = New System.Windows.Forms.TextBox()
        Me.txt_AfzEmail = New System.Windows.Forms.TextBox()
        Me.LstServers = New System.Windows.Forms.ListBox()
        Me.lblAfzNr = New System.Windows.Forms.Label()
        Me.btnAfzVorig = New System.Windows.Forms.Button()
        Me.btnAfzVolg = New System.Windows.Forms.Button()
        Me.btnAfzOpslaan = New System.Windows.Forms.Button()
        Me.btnAfzNieuw = New System.Windows.Forms.Button()
        Me.lblPauze = New System.Windows.Forms.Label()
        Me.lgs_PauzeTussenMails = New SelnoDor.SelnoDorNumberBox()
        Me.lblSSL = New System.Windows.Forms.Label()
        Me.chk_SSLUseStart = New System.Windows.Forms.CheckBox()
        Me.lbl_Poorten = New System.Windows.Forms.Label()
        Me.lbl_Password = New System.Windows.Forms.Label()
        Me.txt_Password = New System.Windows.Forms.TextBox()
        Me.lbl_UserName = New System.Windows.Forms.Label()
        Me.txt_UserName = New System.Windows.Forms.TextBox()
        Me.lbl_Authenticatie = New System.Windows.Forms.Label()
        Me.chk_Authenticatie = New System.Windows.Forms.CheckBox()
        Me.lbl_MailServer = New System.Windows.Forms.Label()
        Me.txt_MailServer = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txt_CC = New System.Windows.Forms.TextBox()
        Me.lbl_CC = New System.Windows.Forms.Label()
        Me.GoogleSignButton = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GoogleLabel = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.grp_Twee.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(839, 99)
        Me.Panel1.TabIndex = 12
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(12, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormTitle.TabIndex = 1
        '
        'cmd_SmtpSend
        '
        Me.cmd_SmtpSend.Location = New System.Drawing.Point(672, 120)
        Me.cmd_SmtpSend.Name = "cmd_SmtpSend"
        Me.cmd_SmtpSend.Size = New System.Drawing.Size(134, 25)
        Me.cmd_SmtpSend.TabIndex = 13
        Me.cmd_SmtpSend.Text = "Verstuur via &SMTP"
        Me.cmd_SmtpSend.UseVisualStyleBackColor = True
        '
        'cmd_MailLokaal
        '
        Me.cmd_MailLokaal.Location = New System.Drawing.Point(672, 151)
        Me.cmd_MailLokaal.Name = "cmd_MailLokaal"
        Me.cmd_MailLokaal.Size = New System.Drawing.Size(134, 25)
        Me.cmd_MailLokaal.TabIndex = 14
        Me.cmd_MailLokaal.Text = "&Verstuur via e-mailpakket"
        Me.cmd_MailLokaal.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(672, 213)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(134, 25)
        Me.cmd_Einde.TabIndex = 16
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'txt_Aan
        '
        Me.txt_Aan.Location = New System.Drawing.Point(593, 274)
        Me.txt_Aan.Name = "txt_Aan"
        Me.txt_Aan.Size = New System.Drawing.Size(213, 20)
        Me.txt_Aan.TabIndex = 17
        '
        'txt_Onderwerp
        '
        Me.txt_Onderwerp.Location = New System.Drawing.Point(593, 326)
        Me.txt_Onderwerp.Name = "txt_Onderwerp"
        Me.txt_Onderwerp.Size = New System.Drawing.Size(213, 20)
        Me.txt_Onderwerp.TabIndex = 19
        '
        'lbl_Aan
        '
        Me.lbl_Aan.AutoSize = True
        Me.lbl_Aan.Location = New System.Drawing.Point(420, 277)
        Me.lbl_Aan.Name = "lbl_Aan"
        Me.lbl_Aan.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Aan.TabIndex = 22
        Me.lbl_Aan.Text = "Aan E-mailadres"
        '
        'lbl_Onderwerp
        '
        Me.lbl_Onderwerp.AutoSize = True
        Me.lbl_Onderwerp.Location = New System.Drawing.Point(420, 329)
        Me.lbl_Onderwerp.Name = "lbl_Onderwerp"
        Me.lbl_Onderwerp.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Onderwerp.TabIndex = 24
        Me.lbl_Onderwerp.Text = "Onderwerp"
        '
        'txt_Body
        '
        Me.txt_Body.Location = New System.Drawing.Point(421, 395)
        Me.txt_Body.Multiline = True
        Me.txt_Body.Name = "txt_Body"
        Me.txt_Body.Size = New System.Drawing.Size(385, 178)
        Me.txt_Body.TabIndex = 20
        '
        'lsv_Bijlages
        '
        Me.lsv_Bijlages.FullRowSelect = True
        Me.lsv_Bijlages.Location = New System.Drawing.Point(18, 612)
        Me.lsv_Bijlages.Name = "lsv_Bijlages"
        Me.lsv_Bijlages.Size = New System.Drawing.Size(788, 104)
        Me.lsv_Bijlages.TabIndex = 28
        Me.lsv_Bijlages.UseCompatibleStateImageBehavior = False
        Me.lsv_Bijlages.View = System.Windows.Forms.View.Details
        '
        'cmd_Toevoegen
        '
        Me.cmd_Toevoegen.Location = New System.Drawing.Point(18, 722)
        Me.cmd_Toevoegen.Name = "cmd_Toevoegen"
        Me.cmd_Toevoegen.Size = New System.Drawing.Size(100, 23)
        Me.cmd_Toevoegen.TabIndex = 29
        Me.cmd_Toevoegen.Text = "Bijlage toevoegen"
        Me.cmd_Toevoegen.UseVisualStyleBackColor = True
        '
        'cmd_Verwijder
        '
        Me.cmd_Verwijder.Location = New System.Drawing.Point(124, 722)
        Me.cmd_Verwijder.Name = "cmd_Verwijder"
        Me.cmd_Verwijder.Size = New System.Drawing.Size(103, 23)
        Me.cmd_Verwijder.TabIndex = 30
        Me.cmd_Verwijder.Text = "Bijlage verwijderen"
        Me.cmd_Verwijder.UseVisualStyleBackColor = True
        '
        'cmd_VerwijderAll
        '
        Me.cmd_VerwijderAll.Location = New System.Drawing.Point(233, 722)
        Me.cmd_VerwijderAll.Name = "cmd_VerwijderAll"
        Me.cmd_VerwijderAll.Size = New System.Drawing.Size(140, 23)
        Me.cmd_VerwijderAll.TabIndex = 31
        Me.cmd_VerwijderAll.Text = "Alle bijlagen verwijderen"
        Me.cmd_VerwijderAll.UseVisualStyleBackColor = True
        '
        'btn_T1
        '
        Me.btn_T1.Location = New System.Drawing.Point(596, 364)
        Me.btn_T1.Name = "btn_T1"
        Me.btn_T1.Size = New System.Drawing.Size(30, 25)
        Me.btn_T1.TabIndex = 21
        Me.btn_T1.Text = "T1"
        Me.btn_T1.UseVisualStyleBackColor = True
        '
        'btn_T2
        '
        Me.btn_T2.Location = New System.Drawing.Point(632, 364)
        Me.btn_T2.Name = "btn_T2"
        Me.btn_T2.Size = New System.Drawing.Size(30, 25)
        Me.btn_T2.TabIndex = 22
        Me.btn_T2.Text = "T2"
        Me.btn_T2.UseVisualStyleBackColor = True
        '
        'btn_T3
        '
        Me.btn_T3.Location = New System.Drawing.Point(668, 364)
        Me.btn_T3.Name = "btn_T3"
        Me.btn_T3.Size = New System.Drawing.Size(30, 25)
        Me.btn_T3.TabIndex = 23
        Me.btn_T3.Text = "T3"
        Me.btn_T3.UseVisualStyleBackColor = True
        '
        'btn_T4
        '
        Me.btn_T4.Location = New System.Drawing.Point(704, 364)
        Me.btn_T4.Name = "btn_T4"
        Me.btn_T4.Size = New System.Drawing.Size(30, 25)
        Me.btn_T4.TabIndex = 24
        Me.btn_T4.Text = "T4"
        Me.btn_T4.UseVisualStyleBackColor = True
        '
        'btn_T5
        '
        Me.btn_T5.Location = New System.Drawing.Point(740, 364)
        Me.btn_T5.Name = "btn_T5"
        Me.btn_T5.Size = New System.Drawing.Size(30, 25)
        Me.btn_T5.TabIndex = 25
        Me.btn_T5.Text = "T5"
        Me.btn_T5.UseVisualStyleBackColor = True
        '
        'lbl_teksten
        '
        Me.lbl_teksten.AutoSize = True
        Me.lbl_teksten.Location = New System.Drawing.Point(418, 370)
        Me.lbl_teksten.Name = "lbl_teksten"
        Me.lbl_teksten.Size = New System.Drawing.Size(132, 13)
        Me.lbl_teksten.TabIndex = 39
        Me.lbl_teksten.Text = "Kies een alternatieve tekst"
        '
        'btn_T0
        '
        Me.btn_T0.Location = New System.Drawing.Point(776, 364)
        Me.btn_T0.Name = "btn_T0"
        Me.btn_T0.Size = New System.Drawing.Size(30, 25)
        Me.btn_T0.TabIndex = 26
        Me.btn_T0.Text = "T0"
        Me.btn_T0.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(672, 182)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(134, 25)
        Me.btnHelp.TabIndex = 15
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lbl_Commands
        '
        Me.lbl_Commands.AutoSize = True
        Me.lbl_Commands.Location = New System.Drawing.Point(21, 758)
        Me.lbl_Commands.Name = "lbl_Commands"
        Me.lbl_Commands.Size = New System.Drawing.Size(87, 13)
        Me.lbl_Commands.TabIndex = 40
        Me.lbl_Commands.Text = "Geen commands"
        Me.lbl_Commands.Visible = False
        '
        'grp_Twee
        '
        Me.grp_Twee.Controls.Add(Me.btnBccUitleg)
        Me.grp_Twee.Controls.Add(Me.btnShowList)
        Me.grp_Twee.Controls.Add(Me.lbl_Naam)
        Me.grp_Twee.Controls.Add(Me.txt_Naam)
        Me.grp_Twee.Controls.Add(Me.btnAfzKill)
        Me.grp_Twee.Controls.Add(Me.GPoort)
        Me.grp_Twee.Controls.Add(Me.lbl_AfzEmail)
        Me.grp_Twee.Controls.Add(Me.txt_AfzNaam)
        Me.grp_Twee.Controls.Add(Me.lbl_BCC)
        Me.grp_Twee.Controls.Add(Me.lbl_AfzNaam)
        Me.grp_Twee.Controls.Add(Me.txt_BCC)
        Me.grp_Twee.Controls.Add(Me.txt_AfzEmail)
        Me.grp_Twee.Controls.Add(Me.LstServers)
        Me.grp_Twee.Controls.Add(Me.lblAfzNr)
        Me.grp_Twee.Controls.Add(Me.btnAfzVorig)
        Me.grp_Twee.Controls.Add(Me.btnAfzVolg)
        Me.grp_Twee.Controls.Add(Me.btnAfzOpslaan)
        Me.grp_Twee.Controls.Add(Me.btnAfzNieuw)
        Me.grp_Twee.Controls.Add(Me.lblPauze)
        Me.grp_Twee.Controls.Add(Me.lgs_PauzeTussenMails)
        Me.grp_Twee.Controls.Add(Me.lblSSL)
        Me.grp_Twee.Controls.Add(Me.chk_SSLUseStart)
        Me.grp_Twee.Controls.Add(Me.lbl_Poorten)
        Me.grp_Twee.Controls.Add(Me.lbl_Password)
        Me.grp_Twee.Controls.Add(Me.txt_Password)
        Me.grp_Twee.Controls.Add(Me.lbl_UserName)
        Me.grp_Twee.Controls.Add(Me.txt_UserName)
        Me.grp_Twee.Controls.Add(Me.lbl_Authenticatie)
        Me.grp_Twee.Controls.Add(Me.chk_Authenticatie)
        Me.grp_Twee.Controls.Add(Me.lbl_MailServer)
        Me.grp_Twee.Controls.Add(Me.txt_MailServer)
        Me.grp_Twee.Controls.Add(Me.PictureBox2)
        Me.grp_Twee.Location = New System.Drawing.Point(18, 120)
        Me.grp_Twee.Name = "grp_Twee"
        Me.grp_Twee.Size = New System.Drawing.Size(381, 453)
        Me.grp_Twee.TabIndex = 41
        Me.grp_Twee.TabStop = False
        Me.grp_Twee.Text = "Afzender en SMTP"
        '
        'btnBccUitleg
        '
        Me.btnBccUitleg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBccUitleg.Location = New System.Drawing.Point(76, 364)
        Me.btnBccUitleg.Name = "btnBccUitleg"
        Me.btnBccUitleg.Size = New System.Drawing.Size(26, 21)
        Me.btnBccUitleg.TabIndex = 77
        Me.btnBccUitleg.Text = "?"
        Me.btnBccUitleg.UseVisualStyleBackColor = True
        '
        'btnShowList
        '
        Me.btnShowList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowList.Location = New System.Drawing.Point(334, 111)
        Me.btnShowList.Name = "btnShowList"
        Me.btnShowList.Size = New System.Drawing.Size(20, 19)
        Me.btnShowList.TabIndex = 47
        Me.btnShowList.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btnShowList, "Laat lijst van vooringestelde  SMTP-servers zien ")
        Me.btnShowList.UseVisualStyleBackColor = True
        '
        'lbl_Naam
        '
        Me.lbl_Naam.AutoSize = True
        Me.lbl_Naam.Location = New System.Drawing.Point(7, 87)
        Me.lbl_Naam.Name = "lbl_Naam"
        Me.lbl_Naam.Size = New System.Drawing.Size(100, 13)
        Me.lbl_Naam.TabIndex = 75
        Me.lbl_Naam.Text = "Naam/Omschrijving"
        '
        'txt_Naam
        '
        Me.txt_Naam.Location = New System.Drawing.Point(142, 84)
        Me.txt_Naam.Name = "txt_Naam"
        Me.txt_Naam.Size = New System.Drawing.Size(213, 20)
        Me.txt_Naam.TabIndex = 45
        '
        'btnAfzKill
        '
        Me.btnAfzKill.Location = New System.Drawing.Point(291, 409)
        Me.btnAfzKill.Name = "btnAfzKill"
        Me.btnAfzKill.Size = New System.Drawing.Size(64, 25)
        Me.btnAfzKill.TabIndex = 74
        Me.btnAfzKill.Text = "Verwijder"
        Me.btnAfzKill.UseVisualStyleBackColor = True
        '
        'GPoort
        '
        Me.GPoort.AantalDecimalen = 0
        Me.GPoort.AllowMinSign = False
        Me.GPoort.AutoFill = False
        Me.GPoort.Currency = False
        Me.GPoort.Location = New System.Drawing.Point(142, 136)
        Me.GPoort.MaxLength = 5
        Me.GPoort.Name = "GPoort"
        Me.GPoort.Percentage = False
        Me.GPoort.SelectAllOnFocus = True
        Me.GPoort.Size = New System.Drawing.Size(60, 20)
        Me.GPoort.TabIndex = 50
        Me.GPoort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPoort.VerplichtNegatief = False
        '
        'lbl_AfzEmail
        '
        Me.lbl_AfzEmail.AutoSize = True
        Me.lbl_AfzEmail.Location = New System.Drawing.Point(7, 315)
        Me.lbl_AfzEmail.Name = "lbl_AfzEmail"
        Me.lbl_AfzEmail.Size = New System.Drawing.Size(79, 13)
        Me.lbl_AfzEmail.TabIndex = 73
        Me.lbl_AfzEmail.Text = "Afz E-mailadres"
        '
        'txt_AfzNaam
        '
        Me.txt_AfzNaam.Location = New System.Drawing.Point(142, 286)
        Me.txt_AfzNaam.Name = "txt_AfzNaam"
        Me.txt_AfzNaam.Size = New System.Drawing.Size(213, 20)
        Me.txt_AfzNaam.TabIndex = 56
        '
        'lbl_BCC
        '
        Me.lbl_BCC.AutoSize = True
        Me.lbl_BCC.Location = New System.Drawing.Point(7, 367)
        Me.lbl_BCC.Name = "lbl_BCC"
        Me.lbl_BCC.Size = New System.Drawing.Size(63, 13)
        Me.lbl_BCC.TabIndex = 72
        Me.lbl_BCC.Text = "BCC (let op)"
        Me.ToolTip1.SetToolTip(Me.lbl_BCC, "Klik op het uitroepteken voor uitleg")
        '
        'lbl_AfzNaam
        '
        Me.lbl_AfzNaam.AutoSize = True
        Me.lbl_AfzNaam.Location = New System.Drawing.Point(7, 289)
        Me.lbl_AfzNaam.Name = "lbl_AfzNaam"
        Me.lbl_AfzNaam.Size = New System.Drawing.Size(105, 13)
        Me.lbl_AfzNaam.TabIndex = 70
        Me.lbl_AfzNaam.Text = "Afz Naam (optioneel)"
        '
        'txt_BCC
        '
        Me.txt_BCC.Location = New System.Drawing.Point(142, 364)
        Me.txt_BCC.Name = "txt_BCC"
        Me.txt_BCC.Size = New System.Drawing.Size(213, 20)
        Me.txt_BCC.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.txt_BCC, "Klik op het uitroepteken voor uitleg")
        '
        'txt_AfzEmail
        '
        Me.txt_AfzEmail.Location = New System.Drawing.Point(142, 312)
        Me.txt_AfzEmail.Name = "txt_AfzEmail"
        Me.txt_AfzEmail.Size = New System.Drawing.Size(213, 20)
        Me.txt_AfzEmail.TabIndex = 57
        '
        'LstServers
        '
        Me.LstServers.FormattingEnabled = True
        Me.LstServers.Location = New System.Drawing.Point(168, 23)
        Me.LstServers.Name = "LstServers"
        Me.LstServers.Size = New System.Drawing.Size(187, 30)
        Me.LstServers.TabIndex = 46
        Me.LstServers.Visible = False
        '
        'lblAfzNr
        '
        Me.lblAfzNr.AutoSize = True
        Me.lblAfzNr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAfzNr.Location = New System.Drawing.Point(140, 23)
        Me.lblAfzNr.Name = "lblAfzNr"
        Me.lblAfzNr.Size = New System.Drawing.Size(14, 13)
        Me.lblAfzNr.TabIndex = 69
        Me.lblAfzNr.Text = "1"
        '
        'btnAfzVorig
        '
        Me.btnAfzVorig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAfzVorig.Location = New System.Drawing.Point(142, 409)
        Me.btnAfzVorig.Name = "btnAfzVorig"
        Me.btnAfzVorig.Size = New System.Drawing.Size(33, 25)
        Me.btnAfzVorig.TabIndex = 67
        Me.btnAfzVorig.Text = "<"
        Me.btnAfzVorig.UseVisualStyleBackColor = True
        '
        'btnAfzVolg
        '
        Me.btnAfzVolg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAfzVolg.Location = New System.Drawing.Point(181, 409)
        Me.btnAfzVolg.Name = "btnAfzVolg"
        Me.btnAfzVolg.Size = New System.Drawing.Size(33, 25)
        Me.btnAfzVolg.TabIndex = 68
        Me.btnAfzVolg.Text = ">"
        Me.btnAfzVolg.UseVisualStyleBackColor = True
        '
        'btnAfzOpslaan
        '
        Me.btnAfzOpslaan.Enabled = False
        Me.btnAfzOpslaan.Location = New System.Drawing.Point(81, 409)
        Me.btnAfzOpslaan.Name = "btnAfzOpslaan"
        Me.btnAfzOpslaan.Size = New System.Drawing.Size(64, 25)
        Me.btnAfzOpslaan.TabIndex = 65
        Me.btnAfzOpslaan.Text = "Opslaan"
        Me.btnAfzOpslaan.UseVisualStyleBackColor = True
        Me.btnAfzOpslaan.Visible = False
        '
        'btnAfzNieuw
        '
        Me.btnAfzNieuw.Location = New System.Drawing.Point(10, 409)
        Me.btnAfzNieuw.Name = "btnAfzNieuw"
        Me.btnAfzNieuw.Size = New System.Drawing.Size(65, 25)
        Me.btnAfzNieuw.TabIndex = 63
        Me.btnAfzNieuw.Text = "Nieuw"
        Me.btnAfzNieuw.UseVisualStyleBackColor = True
        '
        'lblPauze
        '
        Me.lblPauze.AutoSize = True
        Me.lblPauze.Location = New System.Drawing.Point(7, 189)
        Me.lblPauze.Name = "lblPauze"
        Me.lblPauze.Size = New System.Drawing.Size(123, 13)
        Me.lblPauze.TabIndex = 66
        Me.lblPauze.Text = "Pauze tussen mails (sec)"
        '
        'lgs_PauzeTussenMails
        '
        Me.lgs_PauzeTussenMails.AantalDecimalen = 0
        Me.lgs_PauzeTussenMails.AllowMinSign = False
        Me.lgs_PauzeTussenMails.AutoFill = False
        Me.lgs_PauzeTussenMails.Currency = False
        Me.lgs_PauzeTussenMails.Location = New System.Drawing.Point(142, 185)
        Me.lgs_PauzeTussenMails.MaxLength = 3
        Me.lgs_PauzeTussenMails.Name = "lgs_PauzeTussenMails"
        Me.lgs_PauzeTussenMails.Percentage = False
        Me.lgs_PauzeTussenMails.SelectAllOnFocus = True
        Me.lgs_PauzeTussenMails.Size = New System.Drawing.Size(36, 20)
        Me.lgs_PauzeTussenMails.TabIndex = 52
        Me.lgs_PauzeTussenMails.VerplichtNegatief = False
        '
        'lblSSL
        '
        Me.lblSSL.AutoSize = True
        Me.lblSSL.Location = New System.Drawing.Point(7, 164)
        Me.lblSSL.Name = "lblSSL"
        Me.lblSSL.Size = New System.Drawing.Size(94, 13)
        Me.lblSSL.TabIndex = 64
        Me.lblSSL.Text = "SSL UseStart TLS"
        '
        'chk_SSLUseStart
        '
        Me.chk_SSLUseStart.AutoSize = True
        Me.chk_SSLUseStart.Location = New System.Drawing.Point(142, 164)
        Me.chk_SSLUseStart.Name = "chk_SSLUseStart"
        Me.chk_SSLUseStart.Size = New System.Drawing.Size(15, 14)
        Me.chk_SSLUseStart.TabIndex = 51
        Me.chk_SSLUseStart.UseVisualStyleBackColor = True
        '
        'lbl_Poorten
        '
        Me.lbl_Poorten.AutoSize = True
        Me.lbl_Poorten.Location = New System.Drawing.Point(7, 139)
        Me.lbl_Poorten.Name = "lbl_Poorten"
        Me.lbl_Poorten.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Poorten.TabIndex = 60
        Me.lbl_Poorten.Text = "Poort (25/465/587/2626)"
        '
        'lbl_Password
        '
        Me.lbl_Password.AutoSize = True
        Me.lbl_Password.Location = New System.Drawing.Point(7, 262)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Password.TabIndex = 57
        Me.lbl_Password.Text = "Wachtwoord"
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(142, 259)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(213, 20)
        Me.txt_Password.TabIndex = 55
        '
        'lbl_UserName
        '
        Me.lbl_UserName.AutoSize = True
        Me.lbl_UserName.Location = New System.Drawing.Point(7, 236)
        Me.lbl_UserName.Name = "lbl_UserName"
        Me.lbl_UserName.Size = New System.Drawing.Size(84, 13)
        Me.lbl_UserName.TabIndex = 54
        Me.lbl_UserName.Text = "Gebruikersnaam"
        '
        'txt_UserName
        '
        Me.txt_UserName.Location = New System.Drawing.Point(142, 233)
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.Size = New System.Drawing.Size(213, 20)
        Me.txt_UserName.TabIndex = 54
        '
        'lbl_Authenticatie
        '
        Me.lbl_Authenticatie.AutoSize = True
        Me.lbl_Authenticatie.Location = New System.Drawing.Point(7, 213)
        Me.lbl_Authenticatie.Name = "lbl_Authenticatie"
        Me.lbl_Authenticatie.Size = New System.Drawing.Size(69, 13)
        Me.lbl_Authenticatie.TabIndex = 51
        Me.lbl_Authenticatie.Text = "Authenticatie"
        '
        'chk_Authenticatie
        '
        Me.chk_Authenticatie.AutoSize = True
        Me.chk_Authenticatie.Checked = True
        Me.chk_Authenticatie.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Authenticatie.Location = New System.Drawing.Point(142, 212)
        Me.chk_Authenticatie.Name = "chk_Authenticatie"
        Me.chk_Authenticatie.Size = New System.Drawing.Size(15, 14)
        Me.chk_Authenticatie.TabIndex = 53
        Me.chk_Authenticatie.UseVisualStyleBackColor = True
        '
        'lbl_MailServer
        '
        Me.lbl_MailServer.AutoSize = True
        Me.lbl_MailServer.Location = New System.Drawing.Point(7, 113)
        Me.lbl_MailServer.Name = "lbl_MailServer"
        Me.lbl_MailServer.Size = New System.Drawing.Size(69, 13)
        Me.lbl_MailServer.TabIndex = 48
        Me.lbl_MailServer.Text = "SMTP-server"
        '
        'txt_MailServer
        '
        Me.txt_MailServer.Location = New System.Drawing.Point(142, 110)
        Me.txt_MailServer.Name = "txt_MailServer"
        Me.txt_MailServer.Size = New System.Drawing.Size(184, 20)
        Me.txt_MailServer.TabIndex = 46
        '
        'txt_CC
        '
        Me.txt_CC.Location = New System.Drawing.Point(593, 300)
        Me.txt_CC.Name = "txt_CC"
        Me.txt_CC.Size = New System.Drawing.Size(213, 20)
        Me.txt_CC.TabIndex = 18
        '
        'lbl_CC
        '
        Me.lbl_CC.AutoSize = True
        Me.lbl_CC.Location = New System.Drawing.Point(420, 303)
        Me.lbl_CC.Name = "lbl_CC"
        Me.lbl_CC.Size = New System.Drawing.Size(21, 13)
        Me.lbl_CC.TabIndex = 72
        Me.lbl_CC.Text = "CC"
        '
        'GoogleSignButton
        '
        Me.GoogleSignButton.BackgroundImage = My.Resources.Resources.btn_google
        Me.GoogleSignButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GoogleSignButton.Location = New System.Drawing.Point(672, 100)
        Me.GoogleSignButton.Name = "GoogleSignButton"
        Me.GoogleSignButton.Size = New System.Drawing.Size(134, 50)
        Me.GoogleSignButton.TabIndex = 73
        Me.GoogleSignButton.UseVisualStyleBackColor = True
        Me.GoogleSignButton.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(369, 428)
        Me.PictureBox2.TabIndex = 76
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(710, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(95, 58)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'GoogleLabel
        '
        Me.GoogleLabel.AutoSize = True
        Me.GoogleLabel.Location = New System.Drawing.Point(590, 120)
        Me.GoogleLabel.Name = "GoogleLabel"
        Me.GoogleLabel.Size = New System.Drawing.Size(71, 13)
        Me.GoogleLabel.TabIndex = 74
        Me.GoogleLabel.Text = "Inloggen met:"
        Me.GoogleLabel.Visible = False
        '
        'frm_Mail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 777)
        Me.Controls.Add(Me.GoogleLabel)
        Me.Controls.Add(Me.GoogleSignButton)
        Me.Controls.Add(Me.lbl_CC)
        Me.Controls.Add(Me.txt_CC)
        Me.Controls.Add(Me.grp_Twee)
        Me.Controls.Add(Me.lbl_Commands)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btn_T0)
        Me.Controls.Add(Me.lbl_teksten)
        Me.Controls.Add(Me.btn_T5)
        Me.Controls.Add(Me.btn_T4)
        Me.Controls.Add(Me.btn_T3)
        Me.Controls.Add(Me.btn_T2)
        Me.Controls.Add(Me.btn_T1)
        Me.Controls.Add(Me.cmd_VerwijderAll)
        Me.Controls.Add(Me.cmd_Verwijder)
        Me.Controls.Add(Me.cmd_Toevoegen)
        Me.Controls.Add(Me.lsv_Bijlages)
        Me.Controls.Add(Me.txt_Body)
        Me.Controls.Add(Me.lbl_Onderwerp)
        Me.Controls.Add(Me.lbl_Aan)
        Me.Controls.Add(Me.txt_Onderwerp)
        Me.Controls.Add(Me.txt_Aan)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_MailLokaal)
        Me.Controls.Add(Me.cmd_SmtpSend)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Mail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyteRex e-mailprogramma"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grp_Twee.ResumeLayout(False)
        Me.grp_Twee.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
