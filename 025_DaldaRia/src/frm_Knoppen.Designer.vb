<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Knoppen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Knoppen))
        Me.btn_KleurBereken = New System.Windows.Forms.Button()
        Me.clr_KiesKleur = New System.Windows.Forms.ColorDialog()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lgs_Hoogte = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_Breedte = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_Hoogte = New System.Windows.Forms.Label()
        Me.lbl_Breedte = New System.Windows.Forms.Label()
        Me.btn_KleurPrintenSlips = New System.Windows.Forms.Button()
        Me.btn_KleurBetalen = New System.Windows.Forms.Button()
        Me.btn_KleurWkr = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_KleurLA = New System.Windows.Forms.Button()
        Me.btn_KleurJournaal = New System.Windows.Forms.Button()
        Me.btn_KleurWg = New System.Windows.Forms.Button()
        Me.btn_KleurEmp = New System.Windows.Forms.Button()
        Me.btn_KleurLooncode = New System.Windows.Forms.Button()
        Me.btn_KleurVerwijder = New System.Windows.Forms.Button()
        Me.btn_KleurHelp = New System.Windows.Forms.Button()
        Me.btn_KleurEinde = New System.Windows.Forms.Button()
        Me.btn_Default = New System.Windows.Forms.Button()
        Me.btn_blauw = New System.Windows.Forms.Button()
        Me.btn_AlsBereken = New System.Windows.Forms.Button()
        Me.btn_Sjabloon1 = New System.Windows.Forms.Button()
        Me.btn_Sjabloon2 = New System.Windows.Forms.Button()
        Me.btn_sjabloon3 = New System.Windows.Forms.Button()
        Me.btn_Sjabloon4 = New System.Windows.Forms.Button()
        Me.btn_Sjabloon5 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rad_2 = New System.Windows.Forms.RadioButton()
        Me.rad_1 = New System.Windows.Forms.RadioButton()
        Me.btn_KleurKnoppen = New System.Windows.Forms.Button()
        Me.btn_sjabloon6 = New System.Windows.Forms.Button()
        Me.btn_Sjabloon7 = New System.Windows.Forms.Button()
        Me.btn_Sjabloon8 = New System.Windows.Forms.Button()
        Me.btn_Sjabloon9 = New System.Windows.Forms.Button()
        Me.btn_Zeegroen = New System.Windows.Forms.Button()
        Me.btn_Website = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_KleurBereken
        '
        Me.btn_KleurBereken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurBereken.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurBereken.ForeColor = System.Drawing.Color.White
        Me.btn_KleurBereken.Location = New System.Drawing.Point(19, 204)
        Me.btn_KleurBereken.Name = "btn_KleurBereken"
        Me.btn_KleurBereken.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurBereken.TabIndex = 15
        Me.btn_KleurBereken.Text = "Bereken"
        Me.btn_KleurBereken.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(417, 123)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(93, 23)
        Me.cmd_Einde.TabIndex = 32
        Me.cmd_Einde.Text = "&OK"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(537, 85)
        Me.Panel1.TabIndex = 33
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(378, 73)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(417, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lgs_Hoogte
        '
        Me.lgs_Hoogte.AantalDecimalen = 0
        Me.lgs_Hoogte.AllowMinSign = False
        Me.lgs_Hoogte.AutoFill = False
        Me.lgs_Hoogte.Currency = False
        Me.lgs_Hoogte.Location = New System.Drawing.Point(221, 125)
        Me.lgs_Hoogte.MaxLength = 3
        Me.lgs_Hoogte.Name = "lgs_Hoogte"
        Me.lgs_Hoogte.Percentage = False
        Me.lgs_Hoogte.SelectAllOnFocus = True
        Me.lgs_Hoogte.Size = New System.Drawing.Size(60, 20)
        Me.lgs_Hoogte.TabIndex = 34
        Me.lgs_Hoogte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Hoogte.VerplichtNegatief = False
        '
        'lgs_Breedte
        '
        Me.lgs_Breedte.AantalDecimalen = 0
        Me.lgs_Breedte.AllowMinSign = False
        Me.lgs_Breedte.AutoFill = False
        Me.lgs_Breedte.Currency = False
        Me.lgs_Breedte.Location = New System.Drawing.Point(221, 154)
        Me.lgs_Breedte.MaxLength = 3
        Me.lgs_Breedte.Name = "lgs_Breedte"
        Me.lgs_Breedte.Percentage = False
        Me.lgs_Breedte.SelectAllOnFocus = True
        Me.lgs_Breedte.Size = New System.Drawing.Size(60, 20)
        Me.lgs_Breedte.TabIndex = 35
        Me.lgs_Breedte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Breedte.VerplichtNegatief = False
        '
        'lbl_Hoogte
        '
        Me.lbl_Hoogte.AutoSize = True
        Me.lbl_Hoogte.Location = New System.Drawing.Point(17, 128)
        Me.lbl_Hoogte.Name = "lbl_Hoogte"
        Me.lbl_Hoogte.Size = New System.Drawing.Size(133, 13)
        Me.lbl_Hoogte.TabIndex = 36
        Me.lbl_Hoogte.Text = "Hoogte (tussen 50 en 500)"
        '
        'lbl_Breedte
        '
        Me.lbl_Breedte.AutoSize = True
        Me.lbl_Breedte.Location = New System.Drawing.Point(17, 157)
        Me.lbl_Breedte.Name = "lbl_Breedte"
        Me.lbl_Breedte.Size = New System.Drawing.Size(135, 13)
        Me.lbl_Breedte.TabIndex = 37
        Me.lbl_Breedte.Text = "Breedte (tussen 50 en 300)"
        '
        'btn_KleurPrintenSlips
        '
        Me.btn_KleurPrintenSlips.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurPrintenSlips.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurPrintenSlips.ForeColor = System.Drawing.Color.White
        Me.btn_KleurPrintenSlips.Location = New System.Drawing.Point(101, 204)
        Me.btn_KleurPrintenSlips.Name = "btn_KleurPrintenSlips"
        Me.btn_KleurPrintenSlips.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurPrintenSlips.TabIndex = 38
        Me.btn_KleurPrintenSlips.Text = "Printen Slips"
        Me.btn_KleurPrintenSlips.UseVisualStyleBackColor = True
        '
        'btn_KleurBetalen
        '
        Me.btn_KleurBetalen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurBetalen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurBetalen.ForeColor = System.Drawing.Color.White
        Me.btn_KleurBetalen.Location = New System.Drawing.Point(183, 204)
        Me.btn_KleurBetalen.Name = "btn_KleurBetalen"
        Me.btn_KleurBetalen.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurBetalen.TabIndex = 39
        Me.btn_KleurBetalen.Text = "Betalen"
        Me.btn_KleurBetalen.UseVisualStyleBackColor = True
        '
        'btn_KleurWkr
        '
        Me.btn_KleurWkr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurWkr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurWkr.ForeColor = System.Drawing.Color.White
        Me.btn_KleurWkr.Location = New System.Drawing.Point(265, 204)
        Me.btn_KleurWkr.Name = "btn_KleurWkr"
        Me.btn_KleurWkr.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurWkr.TabIndex = 40
        Me.btn_KleurWkr.Text = "SPAWW"
        Me.btn_KleurWkr.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(417, 152)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(93, 23)
        Me.btn_Cancel.TabIndex = 41
        Me.btn_Cancel.Text = "&Annuleer"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_KleurLA
        '
        Me.btn_KleurLA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurLA.ForeColor = System.Drawing.Color.White
        Me.btn_KleurLA.Location = New System.Drawing.Point(347, 204)
        Me.btn_KleurLA.Name = "btn_KleurLA"
        Me.btn_KleurLA.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurLA.TabIndex = 42
        Me.btn_KleurLA.Text = "Loonaangifte"
        Me.btn_KleurLA.UseVisualStyleBackColor = True
        '
        'btn_KleurJournaal
        '
        Me.btn_KleurJournaal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurJournaal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurJournaal.ForeColor = System.Drawing.Color.White
        Me.btn_KleurJournaal.Location = New System.Drawing.Point(429, 204)
        Me.btn_KleurJournaal.Name = "btn_KleurJournaal"
        Me.btn_KleurJournaal.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurJournaal.TabIndex = 43
        Me.btn_KleurJournaal.Text = "Journaal"
        Me.btn_KleurJournaal.UseVisualStyleBackColor = True
        '
        'btn_KleurWg
        '
        Me.btn_KleurWg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurWg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurWg.ForeColor = System.Drawing.Color.White
        Me.btn_KleurWg.Location = New System.Drawing.Point(19, 290)
        Me.btn_KleurWg.Name = "btn_KleurWg"
        Me.btn_KleurWg.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurWg.TabIndex = 44
        Me.btn_KleurWg.Text = "Werkgever"
        Me.btn_KleurWg.UseVisualStyleBackColor = True
        '
        'btn_KleurEmp
        '
        Me.btn_KleurEmp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurEmp.ForeColor = System.Drawing.Color.White
        Me.btn_KleurEmp.Location = New System.Drawing.Point(101, 290)
        Me.btn_KleurEmp.Name = "btn_KleurEmp"
        Me.btn_KleurEmp.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurEmp.TabIndex = 45
        Me.btn_KleurEmp.Text = "Werknemer"
        Me.btn_KleurEmp.UseVisualStyleBackColor = True
        '
        'btn_KleurLooncode
        '
        Me.btn_KleurLooncode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurLooncode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurLooncode.ForeColor = System.Drawing.Color.White
        Me.btn_KleurLooncode.Location = New System.Drawing.Point(183, 290)
        Me.btn_KleurLooncode.Name = "btn_KleurLooncode"
        Me.btn_KleurLooncode.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurLooncode.TabIndex = 46
        Me.btn_KleurLooncode.Text = "Looncode"
        Me.btn_KleurLooncode.UseVisualStyleBackColor = True
        '
        'btn_KleurVerwijder
        '
        Me.btn_KleurVerwijder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurVerwijder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurVerwijder.ForeColor = System.Drawing.Color.White
        Me.btn_KleurVerwijder.Location = New System.Drawing.Point(265, 290)
        Me.btn_KleurVerwijder.Name = "btn_KleurVerwijder"
        Me.btn_KleurVerwijder.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurVerwijder.TabIndex = 47
        Me.btn_KleurVerwijder.Text = "Verwijder"
        Me.btn_KleurVerwijder.UseVisualStyleBackColor = True
        '
        'btn_KleurHelp
        '
        Me.btn_KleurHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurHelp.ForeColor = System.Drawing.Color.White
        Me.btn_KleurHelp.Location = New System.Drawing.Point(347, 290)
        Me.btn_KleurHelp.Name = "btn_KleurHelp"
        Me.btn_KleurHelp.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurHelp.TabIndex = 48
        Me.btn_KleurHelp.Text = "Help"
        Me.btn_KleurHelp.UseVisualStyleBackColor = True
        '
        'btn_KleurEinde
        '
        Me.btn_KleurEinde.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurEinde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurEinde.ForeColor = System.Drawing.Color.White
        Me.btn_KleurEinde.Location = New System.Drawing.Point(429, 290)
        Me.btn_KleurEinde.Name = "btn_KleurEinde"
        Me.btn_KleurEinde.Size = New System.Drawing.Size(80, 80)
        Me.btn_KleurEinde.TabIndex = 49
        Me.btn_KleurEinde.Text = "Exit"
        Me.btn_KleurEinde.UseVisualStyleBackColor = True
        '
        'btn_Default
        '
        Me.btn_Default.Location = New System.Drawing.Point(218, 455)
        Me.btn_Default.Name = "btn_Default"
        Me.btn_Default.Size = New System.Drawing.Size(93, 23)
        Me.btn_Default.TabIndex = 50
        Me.btn_Default.Text = "&Regenboog"
        Me.btn_Default.UseVisualStyleBackColor = True
        '
        'btn_blauw
        '
        Me.btn_blauw.BackColor = System.Drawing.SystemColors.Control
        Me.btn_blauw.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_blauw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_blauw.Location = New System.Drawing.Point(118, 397)
        Me.btn_blauw.Name = "btn_blauw"
        Me.btn_blauw.Size = New System.Drawing.Size(93, 23)
        Me.btn_blauw.TabIndex = 51
        Me.btn_blauw.Text = "Alles &blauw"
        Me.btn_blauw.UseVisualStyleBackColor = False
        '
        'btn_AlsBereken
        '
        Me.btn_AlsBereken.Location = New System.Drawing.Point(19, 455)
        Me.btn_AlsBereken.Name = "btn_AlsBereken"
        Me.btn_AlsBereken.Size = New System.Drawing.Size(93, 23)
        Me.btn_AlsBereken.TabIndex = 52
        Me.btn_AlsBereken.Text = "Als Bereken"
        Me.btn_AlsBereken.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon1
        '
        Me.btn_Sjabloon1.Location = New System.Drawing.Point(218, 426)
        Me.btn_Sjabloon1.Name = "btn_Sjabloon1"
        Me.btn_Sjabloon1.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon1.TabIndex = 53
        Me.btn_Sjabloon1.Text = "Rood en Blauw"
        Me.btn_Sjabloon1.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon2
        '
        Me.btn_Sjabloon2.Location = New System.Drawing.Point(318, 455)
        Me.btn_Sjabloon2.Name = "btn_Sjabloon2"
        Me.btn_Sjabloon2.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon2.TabIndex = 54
        Me.btn_Sjabloon2.Text = "Regenboog 2"
        Me.btn_Sjabloon2.UseVisualStyleBackColor = True
        '
        'btn_sjabloon3
        '
        Me.btn_sjabloon3.Location = New System.Drawing.Point(118, 426)
        Me.btn_sjabloon3.Name = "btn_sjabloon3"
        Me.btn_sjabloon3.Size = New System.Drawing.Size(93, 23)
        Me.btn_sjabloon3.TabIndex = 55
        Me.btn_sjabloon3.Text = "Groen blauw"
        Me.btn_sjabloon3.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon4
        '
        Me.btn_Sjabloon4.Location = New System.Drawing.Point(416, 455)
        Me.btn_Sjabloon4.Name = "btn_Sjabloon4"
        Me.btn_Sjabloon4.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon4.TabIndex = 56
        Me.btn_Sjabloon4.Text = "Regenboog 3"
        Me.btn_Sjabloon4.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon5
        '
        Me.btn_Sjabloon5.Location = New System.Drawing.Point(318, 426)
        Me.btn_Sjabloon5.Name = "btn_Sjabloon5"
        Me.btn_Sjabloon5.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon5.TabIndex = 57
        Me.btn_Sjabloon5.Text = "4 kleuren"
        Me.btn_Sjabloon5.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rad_2)
        Me.GroupBox1.Controls.Add(Me.rad_1)
        Me.GroupBox1.Controls.Add(Me.btn_KleurKnoppen)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 514)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(385, 97)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Achtergrondkleur van de knoppen op de printschermen"
        '
        'rad_2
        '
        Me.rad_2.AutoSize = True
        Me.rad_2.Location = New System.Drawing.Point(16, 60)
        Me.rad_2.Name = "rad_2"
        Me.rad_2.Size = New System.Drawing.Size(152, 17)
        Me.rad_2.TabIndex = 61
        Me.rad_2.TabStop = True
        Me.rad_2.Text = "Vaste kleur (kies hiernaast)"
        Me.rad_2.UseVisualStyleBackColor = True
        '
        'rad_1
        '
        Me.rad_1.AutoSize = True
        Me.rad_1.Location = New System.Drawing.Point(15, 28)
        Me.rad_1.Name = "rad_1"
        Me.rad_1.Size = New System.Drawing.Size(182, 17)
        Me.rad_1.TabIndex = 60
        Me.rad_1.TabStop = True
        Me.rad_1.Text = "Corresponderend met hoofdmenu"
        Me.rad_1.UseVisualStyleBackColor = True
        '
        'btn_KleurKnoppen
        '
        Me.btn_KleurKnoppen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_KleurKnoppen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_KleurKnoppen.ForeColor = System.Drawing.Color.White
        Me.btn_KleurKnoppen.Image = My.Resources.Resources.Printer50
        Me.btn_KleurKnoppen.Location = New System.Drawing.Point(293, 41)
        Me.btn_KleurKnoppen.Name = "btn_KleurKnoppen"
        Me.btn_KleurKnoppen.Size = New System.Drawing.Size(55, 47)
        Me.btn_KleurKnoppen.TabIndex = 59
        Me.btn_KleurKnoppen.UseVisualStyleBackColor = True
        '
        'btn_sjabloon6
        '
        Me.btn_sjabloon6.Location = New System.Drawing.Point(19, 426)
        Me.btn_sjabloon6.Name = "btn_sjabloon6"
        Me.btn_sjabloon6.Size = New System.Drawing.Size(93, 23)
        Me.btn_sjabloon6.TabIndex = 60
        Me.btn_sjabloon6.Text = "Grijs aflopend"
        Me.btn_sjabloon6.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon7
        '
        Me.btn_Sjabloon7.Location = New System.Drawing.Point(318, 397)
        Me.btn_Sjabloon7.Name = "btn_Sjabloon7"
        Me.btn_Sjabloon7.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon7.TabIndex = 61
        Me.btn_Sjabloon7.Text = "Blauw oplopend"
        Me.btn_Sjabloon7.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon8
        '
        Me.btn_Sjabloon8.Location = New System.Drawing.Point(416, 397)
        Me.btn_Sjabloon8.Name = "btn_Sjabloon8"
        Me.btn_Sjabloon8.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon8.TabIndex = 62
        Me.btn_Sjabloon8.Text = "Rood aflopend"
        Me.btn_Sjabloon8.UseVisualStyleBackColor = True
        '
        'btn_Sjabloon9
        '
        Me.btn_Sjabloon9.Location = New System.Drawing.Point(416, 426)
        Me.btn_Sjabloon9.Name = "btn_Sjabloon9"
        Me.btn_Sjabloon9.Size = New System.Drawing.Size(93, 23)
        Me.btn_Sjabloon9.TabIndex = 63
        Me.btn_Sjabloon9.Text = "Zee"
        Me.btn_Sjabloon9.UseVisualStyleBackColor = True
        '
        'btn_Zeegroen
        '
        Me.btn_Zeegroen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Zeegroen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Zeegroen.Location = New System.Drawing.Point(218, 397)
        Me.btn_Zeegroen.Name = "btn_Zeegroen"
        Me.btn_Zeegroen.Size = New System.Drawing.Size(93, 23)
        Me.btn_Zeegroen.TabIndex = 64
        Me.btn_Zeegroen.Text = "Alles &Groen"
        Me.btn_Zeegroen.UseVisualStyleBackColor = True
        '
        'btn_Website
        '
        Me.btn_Website.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Website.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Website.Location = New System.Drawing.Point(19, 397)
        Me.btn_Website.Name = "btn_Website"
        Me.btn_Website.Size = New System.Drawing.Size(93, 23)
        Me.btn_Website.TabIndex = 65
        Me.btn_Website.Text = "&Website"
        Me.btn_Website.UseVisualStyleBackColor = True
        '
        'frm_Knoppen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 623)
        Me.Controls.Add(Me.btn_Website)
        Me.Controls.Add(Me.btn_Zeegroen)
        Me.Controls.Add(Me.btn_Sjabloon9)
        Me.Controls.Add(Me.btn_Sjabloon8)
        Me.Controls.Add(Me.btn_Sjabloon7)
        Me.Controls.Add(Me.btn_sjabloon6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_Sjabloon5)
        Me.Controls.Add(Me.btn_Sjabloon4)
        Me.Controls.Add(Me.btn_sjabloon3)
        Me.Controls.Add(Me.btn_Sjabloon2)
        Me.Controls.Add(Me.btn_Sjabloon1)
        Me.Controls.Add(Me.btn_AlsBereken)
        Me.Controls.Add(Me.btn_blauw)
        Me.Controls.Add(Me.btn_Default)
        Me.Controls.Add(Me.btn_KleurEinde)
        Me.Controls.Add(Me.btn_KleurHelp)
        Me.Controls.Add(Me.btn_KleurVerwijder)
        Me.Controls.Add(Me.btn_KleurLooncode)
        Me.Controls.Add(Me.btn_KleurEmp)
        Me.Controls.Add(Me.btn_KleurWg)
        Me.Controls.Add(Me.btn_KleurJournaal)
        Me.Controls.Add(Me.btn_KleurLA)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_KleurWkr)
        Me.Controls.Add(Me.btn_KleurBetalen)
        Me.Controls.Add(Me.btn_KleurPrintenSlips)
        Me.Controls.Add(Me.lbl_Breedte)
        Me.Controls.Add(Me.lbl_Hoogte)
        Me.Controls.Add(Me.lgs_Breedte)
        Me.Controls.Add(Me.lgs_Hoogte)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.btn_KleurBereken)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Knoppen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aanpassen knoppen hoofdmenu"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_KleurBereken As System.Windows.Forms.Button
    Friend WithEvents clr_KiesKleur As System.Windows.Forms.ColorDialog
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lgs_Hoogte As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_Breedte As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_Hoogte As System.Windows.Forms.Label
    Friend WithEvents lbl_Breedte As System.Windows.Forms.Label
    Friend WithEvents btn_KleurPrintenSlips As System.Windows.Forms.Button
    Friend WithEvents btn_KleurBetalen As System.Windows.Forms.Button
    Friend WithEvents btn_KleurWkr As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_KleurLA As System.Windows.Forms.Button
    Friend WithEvents btn_KleurJournaal As System.Windows.Forms.Button
    Friend WithEvents btn_KleurWg As System.Windows.Forms.Button
    Friend WithEvents btn_KleurEmp As System.Windows.Forms.Button
    Friend WithEvents btn_KleurLooncode As System.Windows.Forms.Button
    Friend WithEvents btn_KleurVerwijder As System.Windows.Forms.Button
    Friend WithEvents btn_KleurHelp As System.Windows.Forms.Button
    Friend WithEvents btn_KleurEinde As System.Windows.Forms.Button
    Friend WithEvents btn_Default As System.Windows.Forms.Button
    Friend WithEvents btn_blauw As System.Windows.Forms.Button
    Friend WithEvents btn_AlsBereken As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon1 As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon2 As System.Windows.Forms.Button
    Friend WithEvents btn_sjabloon3 As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon4 As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon5 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_KleurKnoppen As System.Windows.Forms.Button
    Friend WithEvents rad_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rad_1 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_sjabloon6 As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon7 As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon8 As System.Windows.Forms.Button
    Friend WithEvents btn_Sjabloon9 As System.Windows.Forms.Button
    Friend WithEvents btn_Zeegroen As System.Windows.Forms.Button
    Friend WithEvents btn_Website As System.Windows.Forms.Button
End Class
