<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Gebruiker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Gebruiker))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_RechtenAan = New System.Windows.Forms.Button()
        Me.cmd_RechtenUit = New System.Windows.Forms.Button()
        Me.cmd_Assistent = New System.Windows.Forms.Button()
        Me.txt_VolledigeNaam = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Wachtwoord = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_LoonAangifteTelNr = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_LoonAangifteNaam = New System.Windows.Forms.TextBox()
        Me.chk_Berekenen = New System.Windows.Forms.CheckBox()
        Me.chk_PrintenSlips = New System.Windows.Forms.CheckBox()
        Me.chk_LoonAangifte = New System.Windows.Forms.CheckBox()
        Me.chk_Betalen = New System.Windows.Forms.CheckBox()
        Me.chk_Looncode = New System.Windows.Forms.CheckBox()
        Me.chk_Werknemer = New System.Windows.Forms.CheckBox()
        Me.chk_Werkgever = New System.Windows.Forms.CheckBox()
        Me.chk_Journaal = New System.Windows.Forms.CheckBox()
        Me.chk_Berichtenverkeer = New System.Windows.Forms.CheckBox()
        Me.chk_AfdrachtsVermindering = New System.Windows.Forms.CheckBox()
        Me.chk_EindHeffing = New System.Windows.Forms.CheckBox()
        Me.chk_Premies = New System.Windows.Forms.CheckBox()
        Me.chk_GrootBoek = New System.Windows.Forms.CheckBox()
        Me.chk_Grondslagen = New System.Windows.Forms.CheckBox()
        Me.chk_LoonStaat = New System.Windows.Forms.CheckBox()
        Me.chk_Import = New System.Windows.Forms.CheckBox()
        Me.chk_Export = New System.Windows.Forms.CheckBox()
        Me.chk_VerwijderenWgWn = New System.Windows.Forms.CheckBox()
        Me.chk_VerwijderenSlips = New System.Windows.Forms.CheckBox()
        Me.chk_Printer = New System.Windows.Forms.CheckBox()
        Me.chk_Reorganiseren = New System.Windows.Forms.CheckBox()
        Me.chk_Copieren = New System.Windows.Forms.CheckBox()
        Me.chk_LicentieHouder = New System.Windows.Forms.CheckBox()
        Me.chk_LayOut = New System.Windows.Forms.CheckBox()
        Me.chk_FondsenKoppelen = New System.Windows.Forms.CheckBox()
        Me.chk_FondsenControle = New System.Windows.Forms.CheckBox()
        Me.chk_JaarOpgaveWN = New System.Windows.Forms.CheckBox()
        Me.chk_Wkr = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeLasten = New System.Windows.Forms.CheckBox()
        Me.chk_VerzamelLoonstaat = New System.Windows.Forms.CheckBox()
        Me.chk_Opslag = New System.Windows.Forms.CheckBox()
        Me.chk_CheckList = New System.Windows.Forms.CheckBox()
        Me.grp_Toegangen = New System.Windows.Forms.GroupBox()
        Me.lgs_AdministratieToegang = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_Toegangen2 = New System.Windows.Forms.Label()
        Me.lgs_Administratie4 = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_Administratie3 = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_Administratie2 = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_Administratie1 = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_Toegangen1 = New System.Windows.Forms.Label()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkPaww = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Toegangen.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(926, 85)
        Me.Panel1.TabIndex = 30
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(98, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Lijst van gebruikers"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(806, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(805, 123)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Ok.TabIndex = 31
        Me.cmd_Ok.Text = "&OK"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_RechtenAan
        '
        Me.cmd_RechtenAan.Location = New System.Drawing.Point(805, 154)
        Me.cmd_RechtenAan.Name = "cmd_RechtenAan"
        Me.cmd_RechtenAan.Size = New System.Drawing.Size(95, 25)
        Me.cmd_RechtenAan.TabIndex = 32
        Me.cmd_RechtenAan.Text = "&Alle rechten aan"
        Me.cmd_RechtenAan.UseVisualStyleBackColor = True
        '
        'cmd_RechtenUit
        '
        Me.cmd_RechtenUit.Location = New System.Drawing.Point(805, 185)
        Me.cmd_RechtenUit.Name = "cmd_RechtenUit"
        Me.cmd_RechtenUit.Size = New System.Drawing.Size(95, 25)
        Me.cmd_RechtenUit.TabIndex = 33
        Me.cmd_RechtenUit.Text = "Alle rechten &uit"
        Me.cmd_RechtenUit.UseVisualStyleBackColor = True
        '
        'cmd_Assistent
        '
        Me.cmd_Assistent.Location = New System.Drawing.Point(805, 216)
        Me.cmd_Assistent.Name = "cmd_Assistent"
        Me.cmd_Assistent.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Assistent.TabIndex = 34
        Me.cmd_Assistent.Text = "A&ssistent"
        Me.cmd_Assistent.UseVisualStyleBackColor = True
        '
        'txt_VolledigeNaam
        '
        Me.txt_VolledigeNaam.Location = New System.Drawing.Point(190, 125)
        Me.txt_VolledigeNaam.Name = "txt_VolledigeNaam"
        Me.txt_VolledigeNaam.Size = New System.Drawing.Size(175, 20)
        Me.txt_VolledigeNaam.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Volledige naam"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Wachtwoord (max 10 tekens)"
        '
        'txt_Wachtwoord
        '
        Me.txt_Wachtwoord.Location = New System.Drawing.Point(190, 151)
        Me.txt_Wachtwoord.MaxLength = 10
        Me.txt_Wachtwoord.Name = "txt_Wachtwoord"
        Me.txt_Wachtwoord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Wachtwoord.Size = New System.Drawing.Size(175, 20)
        Me.txt_Wachtwoord.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(409, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Telnr in loonaangifte"
        '
        'txt_LoonAangifteTelNr
        '
        Me.txt_LoonAangifteTelNr.Location = New System.Drawing.Point(528, 151)
        Me.txt_LoonAangifteTelNr.Name = "txt_LoonAangifteTelNr"
        Me.txt_LoonAangifteTelNr.Size = New System.Drawing.Size(175, 20)
        Me.txt_LoonAangifteTelNr.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(409, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "Naam in loonaangifte"
        '
        'txt_LoonAangifteNaam
        '
        Me.txt_LoonAangifteNaam.Location = New System.Drawing.Point(528, 125)
        Me.txt_LoonAangifteNaam.Name = "txt_LoonAangifteNaam"
        Me.txt_LoonAangifteNaam.Size = New System.Drawing.Size(175, 20)
        Me.txt_LoonAangifteNaam.TabIndex = 2
        '
        'chk_Berekenen
        '
        Me.chk_Berekenen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Berekenen.Location = New System.Drawing.Point(25, 211)
        Me.chk_Berekenen.Name = "chk_Berekenen"
        Me.chk_Berekenen.Size = New System.Drawing.Size(180, 17)
        Me.chk_Berekenen.TabIndex = 4
        Me.chk_Berekenen.Text = "Berekenen"
        Me.chk_Berekenen.UseVisualStyleBackColor = True
        '
        'chk_PrintenSlips
        '
        Me.chk_PrintenSlips.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PrintenSlips.Location = New System.Drawing.Point(25, 230)
        Me.chk_PrintenSlips.Name = "chk_PrintenSlips"
        Me.chk_PrintenSlips.Size = New System.Drawing.Size(180, 17)
        Me.chk_PrintenSlips.TabIndex = 5
        Me.chk_PrintenSlips.Text = "Printen slips"
        Me.chk_PrintenSlips.UseVisualStyleBackColor = True
        '
        'chk_LoonAangifte
        '
        Me.chk_LoonAangifte.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LoonAangifte.Location = New System.Drawing.Point(25, 266)
        Me.chk_LoonAangifte.Name = "chk_LoonAangifte"
        Me.chk_LoonAangifte.Size = New System.Drawing.Size(180, 17)
        Me.chk_LoonAangifte.TabIndex = 7
        Me.chk_LoonAangifte.Text = "Loonaangifte"
        Me.chk_LoonAangifte.UseVisualStyleBackColor = True
        '
        'chk_Betalen
        '
        Me.chk_Betalen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Betalen.Location = New System.Drawing.Point(25, 248)
        Me.chk_Betalen.Name = "chk_Betalen"
        Me.chk_Betalen.Size = New System.Drawing.Size(180, 17)
        Me.chk_Betalen.TabIndex = 6
        Me.chk_Betalen.Text = "Betalen"
        Me.chk_Betalen.UseVisualStyleBackColor = True
        '
        'chk_Looncode
        '
        Me.chk_Looncode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Looncode.Location = New System.Drawing.Point(25, 366)
        Me.chk_Looncode.Name = "chk_Looncode"
        Me.chk_Looncode.Size = New System.Drawing.Size(180, 17)
        Me.chk_Looncode.TabIndex = 11
        Me.chk_Looncode.Text = "Looncode"
        Me.chk_Looncode.UseVisualStyleBackColor = True
        '
        'chk_Werknemer
        '
        Me.chk_Werknemer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Werknemer.Location = New System.Drawing.Point(25, 349)
        Me.chk_Werknemer.Name = "chk_Werknemer"
        Me.chk_Werknemer.Size = New System.Drawing.Size(180, 17)
        Me.chk_Werknemer.TabIndex = 10
        Me.chk_Werknemer.Text = "Werknemer"
        Me.chk_Werknemer.UseVisualStyleBackColor = True
        '
        'chk_Werkgever
        '
        Me.chk_Werkgever.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Werkgever.Location = New System.Drawing.Point(25, 332)
        Me.chk_Werkgever.Name = "chk_Werkgever"
        Me.chk_Werkgever.Size = New System.Drawing.Size(180, 17)
        Me.chk_Werkgever.TabIndex = 9
        Me.chk_Werkgever.Text = "Werkgever"
        Me.chk_Werkgever.UseVisualStyleBackColor = True
        '
        'chk_Journaal
        '
        Me.chk_Journaal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Journaal.Location = New System.Drawing.Point(25, 284)
        Me.chk_Journaal.Name = "chk_Journaal"
        Me.chk_Journaal.Size = New System.Drawing.Size(180, 17)
        Me.chk_Journaal.TabIndex = 8
        Me.chk_Journaal.Text = "Journaal"
        Me.chk_Journaal.UseVisualStyleBackColor = True
        '
        'chk_Berichtenverkeer
        '
        Me.chk_Berichtenverkeer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Berichtenverkeer.Location = New System.Drawing.Point(25, 453)
        Me.chk_Berichtenverkeer.Name = "chk_Berichtenverkeer"
        Me.chk_Berichtenverkeer.Size = New System.Drawing.Size(180, 17)
        Me.chk_Berichtenverkeer.TabIndex = 16
        Me.chk_Berichtenverkeer.Text = "Berichtenverkeer"
        Me.chk_Berichtenverkeer.UseVisualStyleBackColor = True
        '
        'chk_AfdrachtsVermindering
        '
        Me.chk_AfdrachtsVermindering.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AfdrachtsVermindering.Location = New System.Drawing.Point(25, 435)
        Me.chk_AfdrachtsVermindering.Name = "chk_AfdrachtsVermindering"
        Me.chk_AfdrachtsVermindering.Size = New System.Drawing.Size(180, 17)
        Me.chk_AfdrachtsVermindering.TabIndex = 15
        Me.chk_AfdrachtsVermindering.Text = "Afdrachtvermindering"
        Me.chk_AfdrachtsVermindering.UseVisualStyleBackColor = True
        '
        'chk_EindHeffing
        '
        Me.chk_EindHeffing.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_EindHeffing.Location = New System.Drawing.Point(25, 418)
        Me.chk_EindHeffing.Name = "chk_EindHeffing"
        Me.chk_EindHeffing.Size = New System.Drawing.Size(180, 17)
        Me.chk_EindHeffing.TabIndex = 14
        Me.chk_EindHeffing.Text = "Eindheffing"
        Me.chk_EindHeffing.UseVisualStyleBackColor = True
        '
        'chk_Premies
        '
        Me.chk_Premies.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Premies.Location = New System.Drawing.Point(25, 401)
        Me.chk_Premies.Name = "chk_Premies"
        Me.chk_Premies.Size = New System.Drawing.Size(180, 17)
        Me.chk_Premies.TabIndex = 13
        Me.chk_Premies.Text = "Corrigeren premies"
        Me.chk_Premies.UseVisualStyleBackColor = True
        '
        'chk_GrootBoek
        '
        Me.chk_GrootBoek.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GrootBoek.Location = New System.Drawing.Point(25, 384)
        Me.chk_GrootBoek.Name = "chk_GrootBoek"
        Me.chk_GrootBoek.Size = New System.Drawing.Size(180, 17)
        Me.chk_GrootBoek.TabIndex = 12
        Me.chk_GrootBoek.Text = "Grootboek"
        Me.chk_GrootBoek.UseVisualStyleBackColor = True
        '
        'chk_Grondslagen
        '
        Me.chk_Grondslagen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Grondslagen.Location = New System.Drawing.Point(25, 499)
        Me.chk_Grondslagen.Name = "chk_Grondslagen"
        Me.chk_Grondslagen.Size = New System.Drawing.Size(180, 17)
        Me.chk_Grondslagen.TabIndex = 22
        Me.chk_Grondslagen.Text = "Grondslagen en Premies"
        Me.chk_Grondslagen.UseVisualStyleBackColor = True
        '
        'chk_LoonStaat
        '
        Me.chk_LoonStaat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LoonStaat.Location = New System.Drawing.Point(25, 482)
        Me.chk_LoonStaat.Name = "chk_LoonStaat"
        Me.chk_LoonStaat.Size = New System.Drawing.Size(180, 17)
        Me.chk_LoonStaat.TabIndex = 21
        Me.chk_LoonStaat.Text = "Loonstaat"
        Me.chk_LoonStaat.UseVisualStyleBackColor = True
        '
        'chk_Import
        '
        Me.chk_Import.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Import.Location = New System.Drawing.Point(230, 471)
        Me.chk_Import.Name = "chk_Import"
        Me.chk_Import.Size = New System.Drawing.Size(180, 17)
        Me.chk_Import.TabIndex = 79
        Me.chk_Import.Text = "Importeren"
        Me.chk_Import.UseVisualStyleBackColor = True
        '
        'chk_Export
        '
        Me.chk_Export.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Export.Location = New System.Drawing.Point(230, 453)
        Me.chk_Export.Name = "chk_Export"
        Me.chk_Export.Size = New System.Drawing.Size(180, 17)
        Me.chk_Export.TabIndex = 78
        Me.chk_Export.Text = "Exporteren werknemers Excel enxz"
        Me.chk_Export.UseVisualStyleBackColor = True
        '
        'chk_VerwijderenWgWn
        '
        Me.chk_VerwijderenWgWn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerwijderenWgWn.Location = New System.Drawing.Point(230, 435)
        Me.chk_VerwijderenWgWn.Name = "chk_VerwijderenWgWn"
        Me.chk_VerwijderenWgWn.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerwijderenWgWn.TabIndex = 77
        Me.chk_VerwijderenWgWn.Text = "Verwijderen wg/wn"
        Me.chk_VerwijderenWgWn.UseVisualStyleBackColor = True
        '
        'chk_VerwijderenSlips
        '
        Me.chk_VerwijderenSlips.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerwijderenSlips.Location = New System.Drawing.Point(230, 418)
        Me.chk_VerwijderenSlips.Name = "chk_VerwijderenSlips"
        Me.chk_VerwijderenSlips.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerwijderenSlips.TabIndex = 76
        Me.chk_VerwijderenSlips.Text = "Verwijderen"
        Me.chk_VerwijderenSlips.UseVisualStyleBackColor = True
        '
        'chk_Printer
        '
        Me.chk_Printer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Printer.Location = New System.Drawing.Point(230, 401)
        Me.chk_Printer.Name = "chk_Printer"
        Me.chk_Printer.Size = New System.Drawing.Size(180, 17)
        Me.chk_Printer.TabIndex = 75
        Me.chk_Printer.Text = "Printer instellen"
        Me.chk_Printer.UseVisualStyleBackColor = True
        '
        'chk_Reorganiseren
        '
        Me.chk_Reorganiseren.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Reorganiseren.Location = New System.Drawing.Point(230, 384)
        Me.chk_Reorganiseren.Name = "chk_Reorganiseren"
        Me.chk_Reorganiseren.Size = New System.Drawing.Size(180, 17)
        Me.chk_Reorganiseren.TabIndex = 73
        Me.chk_Reorganiseren.Text = "Reorganiseren"
        Me.chk_Reorganiseren.UseVisualStyleBackColor = True
        '
        'chk_Copieren
        '
        Me.chk_Copieren.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Copieren.Location = New System.Drawing.Point(230, 366)
        Me.chk_Copieren.Name = "chk_Copieren"
        Me.chk_Copieren.Size = New System.Drawing.Size(180, 17)
        Me.chk_Copieren.TabIndex = 69
        Me.chk_Copieren.Text = "Kopieren"
        Me.chk_Copieren.UseVisualStyleBackColor = True
        '
        'chk_LicentieHouder
        '
        Me.chk_LicentieHouder.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LicentieHouder.Location = New System.Drawing.Point(230, 349)
        Me.chk_LicentieHouder.Name = "chk_LicentieHouder"
        Me.chk_LicentieHouder.Size = New System.Drawing.Size(180, 17)
        Me.chk_LicentieHouder.TabIndex = 66
        Me.chk_LicentieHouder.Text = "Gegegvens licentiehouder"
        Me.chk_LicentieHouder.UseVisualStyleBackColor = True
        '
        'chk_LayOut
        '
        Me.chk_LayOut.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LayOut.Location = New System.Drawing.Point(230, 332)
        Me.chk_LayOut.Name = "chk_LayOut"
        Me.chk_LayOut.Size = New System.Drawing.Size(180, 17)
        Me.chk_LayOut.TabIndex = 65
        Me.chk_LayOut.Text = "Lay out salarisspecificatie"
        Me.chk_LayOut.UseVisualStyleBackColor = True
        '
        'chk_FondsenKoppelen
        '
        Me.chk_FondsenKoppelen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_FondsenKoppelen.Location = New System.Drawing.Point(230, 301)
        Me.chk_FondsenKoppelen.Name = "chk_FondsenKoppelen"
        Me.chk_FondsenKoppelen.Size = New System.Drawing.Size(180, 17)
        Me.chk_FondsenKoppelen.TabIndex = 62
        Me.chk_FondsenKoppelen.Text = "Fondsen koppelen"
        Me.chk_FondsenKoppelen.UseVisualStyleBackColor = True
        '
        'chk_FondsenControle
        '
        Me.chk_FondsenControle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_FondsenControle.Location = New System.Drawing.Point(230, 284)
        Me.chk_FondsenControle.Name = "chk_FondsenControle"
        Me.chk_FondsenControle.Size = New System.Drawing.Size(180, 17)
        Me.chk_FondsenControle.TabIndex = 60
        Me.chk_FondsenControle.Text = "Fondsen controlelijst"
        Me.chk_FondsenControle.UseVisualStyleBackColor = True
        '
        'chk_JaarOpgaveWN
        '
        Me.chk_JaarOpgaveWN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_JaarOpgaveWN.Location = New System.Drawing.Point(230, 266)
        Me.chk_JaarOpgaveWN.Name = "chk_JaarOpgaveWN"
        Me.chk_JaarOpgaveWN.Size = New System.Drawing.Size(180, 17)
        Me.chk_JaarOpgaveWN.TabIndex = 55
        Me.chk_JaarOpgaveWN.Text = "Jaaropgaven"
        Me.chk_JaarOpgaveWN.UseVisualStyleBackColor = True
        '
        'chk_Wkr
        '
        Me.chk_Wkr.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Wkr.Location = New System.Drawing.Point(230, 249)
        Me.chk_Wkr.Name = "chk_Wkr"
        Me.chk_Wkr.Size = New System.Drawing.Size(180, 17)
        Me.chk_Wkr.TabIndex = 52
        Me.chk_Wkr.Text = "Werkkostenregeling"
        Me.chk_Wkr.UseVisualStyleBackColor = True
        '
        'chk_SocialeLasten
        '
        Me.chk_SocialeLasten.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeLasten.Location = New System.Drawing.Point(230, 230)
        Me.chk_SocialeLasten.Name = "chk_SocialeLasten"
        Me.chk_SocialeLasten.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeLasten.TabIndex = 51
        Me.chk_SocialeLasten.Text = "Sociale lasten"
        Me.chk_SocialeLasten.UseVisualStyleBackColor = True
        '
        'chk_VerzamelLoonstaat
        '
        Me.chk_VerzamelLoonstaat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzamelLoonstaat.Location = New System.Drawing.Point(230, 211)
        Me.chk_VerzamelLoonstaat.Name = "chk_VerzamelLoonstaat"
        Me.chk_VerzamelLoonstaat.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzamelLoonstaat.TabIndex = 46
        Me.chk_VerzamelLoonstaat.Text = "Verzamelloonstaat"
        Me.chk_VerzamelLoonstaat.UseVisualStyleBackColor = True
        '
        'chk_Opslag
        '
        Me.chk_Opslag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Opslag.Location = New System.Drawing.Point(230, 516)
        Me.chk_Opslag.Name = "chk_Opslag"
        Me.chk_Opslag.Size = New System.Drawing.Size(180, 17)
        Me.chk_Opslag.TabIndex = 87
        Me.chk_Opslag.Text = "Automatische opslag"
        Me.chk_Opslag.UseVisualStyleBackColor = True
        '
        'chk_CheckList
        '
        Me.chk_CheckList.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_CheckList.Location = New System.Drawing.Point(230, 499)
        Me.chk_CheckList.Name = "chk_CheckList"
        Me.chk_CheckList.Size = New System.Drawing.Size(180, 17)
        Me.chk_CheckList.TabIndex = 86
        Me.chk_CheckList.Text = "Checklist printen"
        Me.chk_CheckList.UseVisualStyleBackColor = True
        '
        'grp_Toegangen
        '
        Me.grp_Toegangen.Controls.Add(Me.lgs_AdministratieToegang)
        Me.grp_Toegangen.Controls.Add(Me.lbl_Toegangen2)
        Me.grp_Toegangen.Controls.Add(Me.lgs_Administratie4)
        Me.grp_Toegangen.Controls.Add(Me.lgs_Administratie3)
        Me.grp_Toegangen.Controls.Add(Me.lgs_Administratie2)
        Me.grp_Toegangen.Controls.Add(Me.lgs_Administratie1)
        Me.grp_Toegangen.Controls.Add(Me.lbl_Toegangen1)
        Me.grp_Toegangen.Location = New System.Drawing.Point(565, 332)
        Me.grp_Toegangen.Name = "grp_Toegangen"
        Me.grp_Toegangen.Size = New System.Drawing.Size(335, 183)
        Me.grp_Toegangen.TabIndex = 91
        Me.grp_Toegangen.TabStop = False
        Me.grp_Toegangen.Text = "Toegang"
        '
        'lgs_AdministratieToegang
        '
        Me.lgs_AdministratieToegang.AantalDecimalen = 0
        Me.lgs_AdministratieToegang.AllowMinSign = False
        Me.lgs_AdministratieToegang.AutoFill = True
        Me.lgs_AdministratieToegang.Currency = False
        Me.lgs_AdministratieToegang.Location = New System.Drawing.Point(19, 153)
        Me.lgs_AdministratieToegang.MaxLength = 3
        Me.lgs_AdministratieToegang.Name = "lgs_AdministratieToegang"
        Me.lgs_AdministratieToegang.Percentage = False
        Me.lgs_AdministratieToegang.SelectAllOnFocus = True
        Me.lgs_AdministratieToegang.Size = New System.Drawing.Size(47, 20)
        Me.lgs_AdministratieToegang.TabIndex = 6
        Me.lgs_AdministratieToegang.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_AdministratieToegang.VerplichtNegatief = False
        '
        'lbl_Toegangen2
        '
        Me.lbl_Toegangen2.AutoSize = True
        Me.lbl_Toegangen2.Location = New System.Drawing.Point(16, 119)
        Me.lbl_Toegangen2.Name = "lbl_Toegangen2"
        Me.lbl_Toegangen2.Size = New System.Drawing.Size(252, 26)
        Me.lbl_Toegangen2.TabIndex = 5
        Me.lbl_Toegangen2.Text = "Of benoem hier een administratie waar de gebruiker " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "uitsluitend t" & _
    "oegang tot heeft"
        '
        'lgs_Administratie4
        '
        Me.lgs_Administratie4.AantalDecimalen = 0
        Me.lgs_Administratie4.AllowMinSign = False
        Me.lgs_Administratie4.AutoFill = True
        Me.lgs_Administratie4.Currency = False
        Me.lgs_Administratie4.Location = New System.Drawing.Point(178, 69)
        Me.lgs_Administratie4.MaxLength = 3
        Me.lgs_Administratie4.Name = "lgs_Administratie4"
        Me.lgs_Administratie4.Percentage = False
        Me.lgs_Administratie4.SelectAllOnFocus = True
        Me.lgs_Administratie4.Size = New System.Drawing.Size(47, 20)
        Me.lgs_Administratie4.TabIndex = 4
        Me.lgs_Administratie4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Administratie4.VerplichtNegatief = False
        '
        'lgs_Administratie3
        '
        Me.lgs_Administratie3.AantalDecimalen = 0
        Me.lgs_Administratie3.AllowMinSign = False
        Me.lgs_Administratie3.AutoFill = True
        Me.lgs_Administratie3.Currency = False
        Me.lgs_Administratie3.Location = New System.Drawing.Point(125, 69)
        Me.lgs_Administratie3.MaxLength = 3
        Me.lgs_Administratie3.Name = "lgs_Administratie3"
        Me.lgs_Administratie3.Percentage = False
        Me.lgs_Administratie3.SelectAllOnFocus = True
        Me.lgs_Administratie3.Size = New System.Drawing.Size(47, 20)
        Me.lgs_Administratie3.TabIndex = 3
        Me.lgs_Administratie3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Administratie3.VerplichtNegatief = False
        '
        'lgs_Administratie2
        '
        Me.lgs_Administratie2.AantalDecimalen = 0
        Me.lgs_Administratie2.AllowMinSign = False
        Me.lgs_Administratie2.AutoFill = True
        Me.lgs_Administratie2.Currency = False
        Me.lgs_Administratie2.Location = New System.Drawing.Point(72, 69)
        Me.lgs_Administratie2.MaxLength = 3
        Me.lgs_Administratie2.Name = "lgs_Administratie2"
        Me.lgs_Administratie2.Percentage = False
        Me.lgs_Administratie2.SelectAllOnFocus = True
        Me.lgs_Administratie2.Size = New System.Drawing.Size(47, 20)
        Me.lgs_Administratie2.TabIndex = 2
        Me.lgs_Administratie2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Administratie2.VerplichtNegatief = False
        '
        'lgs_Administratie1
        '
        Me.lgs_Administratie1.AantalDecimalen = 0
        Me.lgs_Administratie1.AllowMinSign = False
        Me.lgs_Administratie1.AutoFill = True
        Me.lgs_Administratie1.Currency = False
        Me.lgs_Administratie1.Location = New System.Drawing.Point(19, 69)
        Me.lgs_Administratie1.MaxLength = 3
        Me.lgs_Administratie1.Name = "lgs_Administratie1"
        Me.lgs_Administratie1.Percentage = False
        Me.lgs_Administratie1.SelectAllOnFocus = True
        Me.lgs_Administratie1.Size = New System.Drawing.Size(47, 20)
        Me.lgs_Administratie1.TabIndex = 1
        Me.lgs_Administratie1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Administratie1.VerplichtNegatief = False
        '
        'lbl_Toegangen1
        '
        Me.lbl_Toegangen1.AutoSize = True
        Me.lbl_Toegangen1.Location = New System.Drawing.Point(16, 35)
        Me.lbl_Toegangen1.Name = "lbl_Toegangen1"
        Me.lbl_Toegangen1.Size = New System.Drawing.Size(273, 26)
        Me.lbl_Toegangen1.TabIndex = 0
        Me.lbl_Toegangen1.Text = "Hieronder kunt u 4 administraties benoemen waartoe de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "gebruiker geen toe" & _
    "gang krijgt"
        '
        'txt_Email
        '
        Me.txt_Email.Location = New System.Drawing.Point(528, 177)
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(175, 20)
        Me.txt_Email.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(410, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 93
        Me.Label5.Text = "Email gebruiker"
        '
        'chkPaww
        '
        Me.chkPaww.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPaww.Location = New System.Drawing.Point(25, 301)
        Me.chkPaww.Name = "chkPaww"
        Me.chkPaww.Size = New System.Drawing.Size(180, 17)
        Me.chkPaww.TabIndex = 94
        Me.chkPaww.Text = "PaWW"
        Me.chkPaww.UseVisualStyleBackColor = True
        '
        'frm_Gebruiker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 552)
        Me.Controls.Add(Me.chkPaww)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_Email)
        Me.Controls.Add(Me.grp_Toegangen)
        Me.Controls.Add(Me.chk_Opslag)
        Me.Controls.Add(Me.chk_CheckList)
        Me.Controls.Add(Me.chk_Import)
        Me.Controls.Add(Me.chk_Export)
        Me.Controls.Add(Me.chk_VerwijderenWgWn)
        Me.Controls.Add(Me.chk_VerwijderenSlips)
        Me.Controls.Add(Me.chk_Printer)
        Me.Controls.Add(Me.chk_Reorganiseren)
        Me.Controls.Add(Me.chk_Copieren)
        Me.Controls.Add(Me.chk_LicentieHouder)
        Me.Controls.Add(Me.chk_LayOut)
        Me.Controls.Add(Me.chk_FondsenKoppelen)
        Me.Controls.Add(Me.chk_FondsenControle)
        Me.Controls.Add(Me.chk_JaarOpgaveWN)
        Me.Controls.Add(Me.chk_Wkr)
        Me.Controls.Add(Me.chk_SocialeLasten)
        Me.Controls.Add(Me.chk_VerzamelLoonstaat)
        Me.Controls.Add(Me.chk_Grondslagen)
        Me.Controls.Add(Me.chk_LoonStaat)
        Me.Controls.Add(Me.chk_Berichtenverkeer)
        Me.Controls.Add(Me.chk_AfdrachtsVermindering)
        Me.Controls.Add(Me.chk_EindHeffing)
        Me.Controls.Add(Me.chk_Premies)
        Me.Controls.Add(Me.chk_GrootBoek)
        Me.Controls.Add(Me.chk_Looncode)
        Me.Controls.Add(Me.chk_Werknemer)
        Me.Controls.Add(Me.chk_Werkgever)
        Me.Controls.Add(Me.chk_Journaal)
        Me.Controls.Add(Me.chk_LoonAangifte)
        Me.Controls.Add(Me.chk_Betalen)
        Me.Controls.Add(Me.chk_PrintenSlips)
        Me.Controls.Add(Me.chk_Berekenen)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_LoonAangifteTelNr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_LoonAangifteNaam)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Wachtwoord)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_VolledigeNaam)
        Me.Controls.Add(Me.cmd_Assistent)
        Me.Controls.Add(Me.cmd_RechtenUit)
        Me.Controls.Add(Me.cmd_RechtenAan)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Gebruiker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Muteren gebruiker"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Toegangen.ResumeLayout(False)
        Me.grp_Toegangen.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents cmd_RechtenAan As Button
    Friend WithEvents cmd_RechtenUit As Button
    Friend WithEvents cmd_Assistent As Button
    Friend WithEvents txt_VolledigeNaam As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txt_Wachtwoord As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_LoonAangifteTelNr As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_LoonAangifteNaam As TextBox
    Friend WithEvents chk_Berekenen As CheckBox
    Friend WithEvents chk_PrintenSlips As CheckBox
    Friend WithEvents chk_LoonAangifte As CheckBox
    Friend WithEvents chk_Betalen As CheckBox
    Friend WithEvents chk_Looncode As CheckBox
    Friend WithEvents chk_Werknemer As CheckBox
    Friend WithEvents chk_Werkgever As CheckBox
    Friend WithEvents chk_Journaal As CheckBox
    Friend WithEvents chk_Berichtenverkeer As CheckBox
    Friend WithEvents chk_AfdrachtsVermindering As CheckBox
    Friend WithEvents chk_EindHeffing As CheckBox
    Friend WithEvents chk_Premies As CheckBox
    Friend WithEvents chk_GrootBoek As CheckBox
    Friend WithEvents chk_Grondslagen As CheckBox
    Friend WithEvents chk_LoonStaat As CheckBox
    Friend WithEvents chk_Import As CheckBox
    Friend WithEvents chk_Export As CheckBox
    Friend WithEvents chk_VerwijderenWgWn As CheckBox
    Friend WithEvents chk_VerwijderenSlips As CheckBox
    Friend WithEvents chk_Printer As CheckBox
    Friend WithEvents chk_Reorganiseren As CheckBox
    Friend WithEvents chk_Copieren As CheckBox
    Friend WithEvents chk_LicentieHouder As CheckBox
    Friend WithEvents chk_LayOut As CheckBox
    Friend WithEvents chk_FondsenKoppelen As CheckBox
    Friend WithEvents chk_FondsenControle As CheckBox
    Friend WithEvents chk_JaarOpgaveWN As CheckBox
    Friend WithEvents chk_Wkr As CheckBox
    Friend WithEvents chk_SocialeLasten As CheckBox
    Friend WithEvents chk_VerzamelLoonstaat As CheckBox
    Friend WithEvents chk_Opslag As CheckBox
    Friend WithEvents chk_CheckList As CheckBox
    Friend WithEvents grp_Toegangen As GroupBox
    Friend WithEvents lgs_AdministratieToegang As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_Toegangen2 As Label
    Friend WithEvents lgs_Administratie4 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_Administratie3 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_Administratie2 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_Administratie1 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_Toegangen1 As Label
    Friend WithEvents txt_Email As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents chkPaww As CheckBox
End Class
