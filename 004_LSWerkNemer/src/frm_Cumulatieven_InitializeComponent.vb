Partial Class frm_Cumulatieven
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Cumulatieven))
        Me.tbc_Cumulatieven = New System.Windows.Forms.TabControl
        Me.tbp_Diversen = New System.Windows.Forms.TabPage
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting = New SelnoDor.SelnoDorNumberBox
        Me.lgs_AantalJarenLevensLoopVerlofKorting = New SelnoDor.SelnoDorNumberBox
        Me.lgs_ArbeidsKorting = New SelnoDor.SelnoDorNumberBox
        Me.lgs_LoonHeffing = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GewerkteUren = New SelnoDor.SelnoDorNumberBox
        Me.lgs_LoonDagen = New SelnoDor.SelnoDorNumberBox
        Me.lbl_OpgenomenJarenLevenVerlofKorting = New System.Windows.Forms.Label
        Me.lbl_AantalJarenLevensLoopKorting = New System.Windows.Forms.Label
        Me.lbl_ArbeidsKorting = New System.Windows.Forms.Label
        Me.lbl_LoonHeffing = New System.Windows.Forms.Label
        Me.lbl_GewerkteUren = New System.Windows.Forms.Label
        Me.lbl_LoonDagen = New System.Windows.Forms.Label
        Me.tbp_Grondslagen = New System.Windows.Forms.TabPage
        Me.grb_Grondslagen = New System.Windows.Forms.GroupBox
        Me.lgs_GrondslagNettoB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagNettoG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_Grondslag9BB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_Grondslag9BG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_Grondslag8AB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_Grondslag8AG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagSvwLoonB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagSvwLoonG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagZvwLoonB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagZvwLoonG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagLoonvdLoonheffingB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagLoonvdLoonheffingG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagWaoGatB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagWaoGatG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagVutB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagVutG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagPensioenB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagPensioenG = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagLoonB = New SelnoDor.SelnoDorNumberBox
        Me.lgs_GrondslagLoonG = New SelnoDor.SelnoDorNumberBox
        Me.lbl_GrondslagBijzonder = New System.Windows.Forms.Label
        Me.lbl_GrondslagGewoon = New System.Windows.Forms.Label
        Me.lbl_GrondslagNetto = New System.Windows.Forms.Label
        Me.lbl_Grondslag9B = New System.Windows.Forms.Label
        Me.lbl_Grondslag8A = New System.Windows.Forms.Label
        Me.lbl_GrondslagSvwLoon = New System.Windows.Forms.Label
        Me.lbl_GrondslagZvwLoon = New System.Windows.Forms.Label
        Me.lbl_GrondslagLoonvdLoonheffing = New System.Windows.Forms.Label
        Me.lbl_GrondslagWaoGat = New System.Windows.Forms.Label
        Me.lbl_GrondslagVut = New System.Windows.Forms.Label
        Me.lbl_GrondslagPensioen = New System.Windows.Forms.Label
        Me.lbl_GrondslagLoon = New System.Windows.Forms.Label
        Me.tbp_Pensioen = New System.Windows.Forms.TabPage
        Me.grb_Pensioen = New System.Windows.Forms.GroupBox
        Me.lgs_PensioenWerknemersDeel10 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel10 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel9 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel9 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel8 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel8 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel7 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel7 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel6 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel6 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel5 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel5 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel4 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel4 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel3 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel3 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel2 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel2 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerknemersDeel1 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_PensioenWerkgeversDeel1 = New SelnoDor.SelnoDorNumberBox
        Me.lbl_PensioenWerknemer = New System.Windows.Forms.Label
        Me.lbl_PensioenWerkgever = New System.Windows.Forms.Label
        Me.lbl_Pensioen10 = New System.Windows.Forms.Label
        Me.lbl_Pensioen9 = New System.Windows.Forms.Label
        Me.lbl_Pensioen8 = New System.Windows.Forms.Label
        Me.lbl_Pensioen7 = New System.Windows.Forms.Label
        Me.lbl_Pensioen6 = New System.Windows.Forms.Label
        Me.lbl_Pensioen5 = New System.Windows.Forms.Label
        Me.lbl_Pensioen4 = New System.Windows.Forms.Label
        Me.lbl_Pensioen3 = New System.Windows.Forms.Label
        Me.lbl_Pensioen2 = New System.Windows.Forms.Label
        Me.lbl_Pensioen1 = New System.Windows.Forms.Label
        Me.tbp_WerkNemerVerzekeringen = New System.Windows.Forms.TabPage
        Me.lgs_WerkgeverVerbinden = New SelnoDor.SelnoDorNumberBox
        Me.lbl_WerknemerVerbinden = New System.Windows.Forms.Label
        Me.grb_WerknemersVerzekeringen = New System.Windows.Forms.GroupBox
        Me.lbl_VerzekeringWerknemersDeel = New System.Windows.Forms.Label
        Me.lgs_VerzekeringWerknemerDeel10 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel9 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel8 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel7 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel6 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel5 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel4 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel3 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel2 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerknemerDeel1 = New SelnoDor.SelnoDorNumberBox
        Me.lbl_VerzekeringWerkgeversDeel = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering10 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering9 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering8 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering7 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering6 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering5 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering4 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering3 = New System.Windows.Forms.Label
        Me.lbl_WerknemersVerzekering2 = New System.Windows.Forms.Label
        Me.lgs_VerzekeringWerkgeverDeel10 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel9 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel8 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel7 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel6 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel5 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel4 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel3 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel2 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_VerzekeringWerkgeverDeel1 = New SelnoDor.SelnoDorNumberBox
        Me.lbl_WerknemersVerzekering1 = New System.Windows.Forms.Label
        Me.tbp_SocialeFondsen = New System.Windows.Forms.TabPage
        Me.grb_SocialeFondsen = New System.Windows.Forms.GroupBox
        Me.lbl_SocialeFondsenWerknemer = New System.Windows.Forms.Label
        Me.lgs_SociaalFondsWerknemer10 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer9 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer8 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer7 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer6 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer5 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer4 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer3 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer2 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerknemer1 = New SelnoDor.SelnoDorNumberBox
        Me.lbl_SocialeFondsenWerkgever = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds10 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds9 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds8 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds7 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds6 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds5 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds4 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds3 = New System.Windows.Forms.Label
        Me.lbl_SociaalFonds2 = New System.Windows.Forms.Label
        Me.lgs_SociaalFondsWerkgever10 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever9 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever8 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever7 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever6 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever5 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever4 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever3 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever2 = New SelnoDor.SelnoDorNumberBox
        Me.lgs_SociaalFondsWerkgever1 = New SelnoDor.SelnoDorNumberBox
        Me.lbl_SociaalFonds1 = New System.Windows.Forms.Label
        Me.cmd_Einde = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbl_FormTitle = New System.Windows.Forms.Label
        Me.pcb_Logo = New System.Windows.Forms.PictureBox
        Me.tbc_Cumulatieven.SuspendLayout()
        Me.tbp_Diversen.SuspendLayout()
        Me.tbp_Grondslagen.SuspendLayout()
        Me.grb_Grondslagen.SuspendLayout()
        Me.tbp_Pensioen.SuspendLayout()
        Me.grb_Pensioen.SuspendLayout()
        Me.tbp_WerkNemerVerzekeringen.SuspendLayout()
        Me.grb_WerknemersVerzekeringen.SuspendLayout()
        Me.tbp_SocialeFondsen.SuspendLayout()
        Me.grb_SocialeFondsen.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbc_Cumulatieven
        '
        Me.tbc_Cumulatieven.Controls.Add(Me.tbp_Diversen)
        Me.tbc_Cumulatieven.Controls.Add(Me.tbp_Grondslagen)
        Me.tbc_Cumulatieven.Controls.Add(Me.tbp_Pensioen)
        Me.tbc_Cumulatieven.Controls.Add(Me.tbp_WerkNemerVerzekeringen)
        Me.tbc_Cumulatieven.Controls.Add(Me.tbp_SocialeFondsen)
        Me.tbc_Cumulatieven.ItemSize = New System.Drawing.Size(134, 18)
        Me.tbc_Cumulatieven.Location = New System.Drawing.Point(20, 122)
        Me.tbc_Cumulatieven.Name = "tbc_Cumulatieven"
        Me.tbc_Cumulatieven.SelectedIndex = 0
        Me.tbc_Cumulatieven.Size = New System.Drawing.Size(676, 407)
        Me.tbc_Cumulatieven.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbc_Cumulatieven.TabIndex = 0
        '
        'tbp_Diversen
        '
        Me.tbp_Diversen.Controls.Add(Me.lgs_OpgenomenJarenLevensLoopVerlofKorting)
        Me.tbp_Diversen.Controls.Add(Me.lgs_AantalJarenLevensLoopVerlofKorting)
        Me.tbp_Diversen.Controls.Add(Me.lgs_ArbeidsKorting)
        Me.tbp_Diversen.Controls.Add(Me.lgs_LoonHeffing)
        Me.tbp_Diversen.Controls.Add(Me.lgs_GewerkteUren)
        Me.tbp_Diversen.Controls.Add(Me.lgs_LoonDagen)
        Me.tbp_Diversen.Controls.Add(Me.lbl_OpgenomenJarenLevenVerlofKorting)
        Me.tbp_Diversen.Controls.Add(Me.lbl_AantalJarenLevensLoopKorting)
        Me.tbp_Diversen.Controls.Add(Me.lbl_ArbeidsKorting)
        Me.tbp_Diversen.Controls.Add(Me.lbl_LoonHeffing)
        Me.tbp_Diversen.Controls.Add(Me.lbl_GewerkteUren)
        Me.tbp_Diversen.Controls.Add(Me.lbl_LoonDagen)
        Me.tbp_Diversen.Location = New System.Drawing.Point(4, 22)
        Me.tbp_Diversen.Name = "tbp_Diversen"
        Me.tbp_Diversen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbp_Diversen.Size = New System.Drawing.Size(668, 381)
        Me.tbp_Diversen.TabIndex = 0
        Me.tbp_Diversen.Text = "Diversen"
        '
        'lgs_OpgenomenJarenLevensLoopVerlofKorting
        '
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.AantalDecimalen = 0
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.AllowMinSign = False
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.AutoFill = False
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.Currency = False
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.Location = New System.Drawing.Point(542, 61)
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.MaxLength = 10
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.Name = "lgs_OpgenomenJarenLevensLoopVerlofKorting"
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.Percentage = False
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.SelectAllOnFocus = True
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.Size = New System.Drawing.Size(60, 20)
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.TabIndex = 17
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_OpgenomenJarenLevensLoopVerlofKorting.VerplichtNegatief = False
        '
        'lgs_AantalJarenLevensLoopVerlofKorting
        '
        Me.lgs_AantalJarenLevensLoopVerlofKorting.AantalDecimalen = 0
        Me.lgs_AantalJarenLevensLoopVerlofKorting.AllowMinSign = False
        Me.lgs_AantalJarenLevensLoopVerlofKorting.AutoFill = False
        Me.lgs_AantalJarenLevensLoopVerlofKorting.Currency = False
        Me.lgs_AantalJarenLevensLoopVerlofKorting.Location = New System.Drawing.Point(542, 32)
        Me.lgs_AantalJarenLevensLoopVerlofKorting.MaxLength = 10
        Me.lgs_AantalJarenLevensLoopVerlofKorting.Name = "lgs_AantalJarenLevensLoopVerlofKorting"
        Me.lgs_AantalJarenLevensLoopVerlofKorting.Percentage = False
        Me.lgs_AantalJarenLevensLoopVerlofKorting.SelectAllOnFocus = True
        Me.lgs_AantalJarenLevensLoopVerlofKorting.Size = New System.Drawing.Size(60, 20)
        Me.lgs_AantalJarenLevensLoopVerlofKorting.TabIndex = 16
        Me.lgs_AantalJarenLevensLoopVerlofKorting.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_AantalJarenLevensLoopVerlofKorting.VerplichtNegatief = False
        '
        'lgs_ArbeidsKorting
        '
        Me.lgs_ArbeidsKorting.AantalDecimalen = 2
        Me.lgs_ArbeidsKorting.AllowMinSign = False
        Me.lgs_ArbeidsKorting.AutoFill = False
        Me.lgs_ArbeidsKorting.Currency = False
        Me.lgs_ArbeidsKorting.Location = New System.Drawing.Point(152, 141)
        Me.lgs_ArbeidsKorting.MaxLength = 10
        Me.lgs_ArbeidsKorting.Name = "lgs_ArbeidsKorting"
        Me.lgs_ArbeidsKorting.Percentage = False
        Me.lgs_ArbeidsKorting.SelectAllOnFocus = True
        Me.lgs_ArbeidsKorting.Size = New System.Drawing.Size(60, 20)
        Me.lgs_ArbeidsKorting.TabIndex = 15
        Me.lgs_ArbeidsKorting.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_ArbeidsKorting.VerplichtNegatief = False
        '
        'lgs_LoonHeffing
        '
        Me.lgs_LoonHeffing.AantalDecimalen = 2
        Me.lgs_LoonHeffing.AllowMinSign = True
        Me.lgs_LoonHeffing.AutoFill = False
        Me.lgs_LoonHeffing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_LoonHeffing.Currency = False
        Me.lgs_LoonHeffing.Location = New System.Drawing.Point(152, 115)
        Me.lgs_LoonHeffing.MaxLength = 10
        Me.lgs_LoonHeffing.Name = "lgs_LoonHeffing"
        Me.lgs_LoonHeffing.Percentage = False
        Me.lgs_LoonHeffing.SelectAllOnFocus = True
        Me.lgs_LoonHeffing.Size = New System.Drawing.Size(60, 20)
        Me.lgs_LoonHeffing.TabIndex = 14
        Me.lgs_LoonHeffing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LoonHeffing.VerplichtNegatief = True
        '
        'lgs_GewerkteUren
        '
        Me.lgs_GewerkteUren.AantalDecimalen = 2
        Me.lgs_GewerkteUren.AllowMinSign = False
        Me.lgs_GewerkteUren.AutoFill = False
        Me.lgs_GewerkteUren.Currency = False
        Me.lgs_GewerkteUren.Location = New System.Drawing.Point(152, 61)
        Me.lgs_GewerkteUren.MaxLength = 10
        Me.lgs_GewerkteUren.Name = "lgs_GewerkteUren"
        Me.lgs_GewerkteUren.Percentage = False
        Me.lgs_GewerkteUren.SelectAllOnFocus = True
        Me.lgs_GewerkteUren.Size = New System.Drawing.Size(60, 20)
        Me.lgs_GewerkteUren.TabIndex = 13
        Me.lgs_GewerkteUren.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GewerkteUren.VerplichtNegatief = False
        '
        'lgs_LoonDagen
        '
        Me.lgs_LoonDagen.AantalDecimalen = 2
        Me.lgs_LoonDagen.AllowMinSign = False
        Me.lgs_LoonDagen.AutoFill = False
        Me.lgs_LoonDagen.Currency = False
        Me.lgs_LoonDagen.Location = New System.Drawing.Point(152, 35)
        Me.lgs_LoonDagen.MaxLength = 10
        Me.lgs_LoonDagen.Name = "lgs_LoonDagen"
        Me.lgs_LoonDagen.Percentage = False
        Me.lgs_LoonDagen.SelectAllOnFocus = True
        Me.lgs_LoonDagen.Size = New System.Drawing.Size(60, 20)
        Me.lgs_LoonDagen.TabIndex = 12
        Me.lgs_LoonDagen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LoonDagen.VerplichtNegatief = False
        '
        'lbl_OpgenomenJarenLevenVerlofKorting
        '
        Me.lbl_OpgenomenJarenLevenVerlofKorting.AutoSize = True
        Me.lbl_OpgenomenJarenLevenVerlofKorting.Location = New System.Drawing.Point(303, 64)
        Me.lbl_OpgenomenJarenLevenVerlofKorting.Name = "lbl_OpgenomenJarenLevenVerlofKorting"
        Me.lbl_OpgenomenJarenLevenVerlofKorting.Size = New System.Drawing.Size(235, 13)
        Me.lbl_OpgenomenJarenLevenVerlofKorting.TabIndex = 11
        Me.lbl_OpgenomenJarenLevenVerlofKorting.Text = "Opgenomen levensloopverlofkorting voor dit jaar"
        '
        'lbl_AantalJarenLevensLoopKorting
        '
        Me.lbl_AantalJarenLevensLoopKorting.AutoSize = True
        Me.lbl_AantalJarenLevensLoopKorting.Location = New System.Drawing.Point(303, 35)
        Me.lbl_AantalJarenLevensLoopKorting.Name = "lbl_AantalJarenLevensLoopKorting"
        Me.lbl_AantalJarenLevensLoopKorting.Size = New System.Drawing.Size(233, 13)
        Me.lbl_AantalJarenLevensLoopKorting.TabIndex = 10
        Me.lbl_AantalJarenLevensLoopKorting.Text = "Aantal jaren levensloopverlofkorting voor dit jaar"
        '
        'lbl_ArbeidsKorting
        '
        Me.lbl_ArbeidsKorting.AutoSize = True
        Me.lbl_ArbeidsKorting.Location = New System.Drawing.Point(27, 144)
        Me.lbl_ArbeidsKorting.Name = "lbl_ArbeidsKorting"
        Me.lbl_ArbeidsKorting.Size = New System.Drawing.Size(74, 13)
        Me.lbl_ArbeidsKorting.TabIndex = 7
        Me.lbl_ArbeidsKorting.Text = "Arbeidskorting"
        '
        'lbl_LoonHeffing
        '
        Me.lbl_LoonHeffing.AutoSize = True
        Me.lbl_LoonHeffing.Location = New System.Drawing.Point(27, 118)
        Me.lbl_LoonHeffing.Name = "lbl_LoonHeffing"
        Me.lbl_LoonHeffing.Size = New System.Drawing.Size(119, 13)
        Me.lbl_LoonHeffing.TabIndex = 4
        Me.lbl_LoonHeffing.Text = "Ingehouden loonheffing"
        '
        'lbl_GewerkteUren
        '
        Me.lbl_GewerkteUren.AutoSize = True
        Me.lbl_GewerkteUren.Location = New System.Drawing.Point(27, 64)
        Me.lbl_GewerkteUren.Name = "lbl_GewerkteUren"
        Me.lbl_GewerkteUren.Size = New System.Drawing.Size(77, 13)
        Me.lbl_GewerkteUren.TabIndex = 1
        Me.lbl_GewerkteUren.Text = "Gewerkte uren"
        '
        'lbl_LoonDagen
        '
        Me.lbl_LoonDagen.AutoSize = True
        Me.lbl_LoonDagen.Location = New System.Drawing.Point(27, 35)
        Me.lbl_LoonDagen.Name = "lbl_LoonDagen"
        Me.lbl_LoonDagen.Size = New System.Drawing.Size(61, 13)
        Me.lbl_LoonDagen.TabIndex = 0
        Me.lbl_LoonDagen.Text = "Loondagen"
        '
        'tbp_Grondslagen
        '
        Me.tbp_Grondslagen.Controls.Add(Me.grb_Grondslagen)
        Me.tbp_Grondslagen.Location = New System.Drawing.Point(4, 22)
        Me.tbp_Grondslagen.Name = "tbp_Grondslagen"
        Me.tbp_Grondslagen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbp_Grondslagen.Size = New System.Drawing.Size(668, 381)
        Me.tbp_Grondslagen.TabIndex = 1
        Me.tbp_Grondslagen.Text = "Grondslagen"
        '
        'grb_Grondslagen
        '
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagNettoB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagNettoG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_Grondslag9BB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_Grondslag9BG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_Grondslag8AB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_Grondslag8AG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagSvwLoonB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagSvwLoonG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagZvwLoonB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagZvwLoonG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagLoonvdLoonheffingB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagLoonvdLoonheffingG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagWaoGatB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagWaoGatG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagVutB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagVutG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagPensioenB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagPensioenG)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagLoonB)
        Me.grb_Grondslagen.Controls.Add(Me.lgs_GrondslagLoonG)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagBijzonder)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagGewoon)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagNetto)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_Grondslag9B)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_Grondslag8A)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagSvwLoon)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagZvwLoon)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagLoonvdLoonheffing)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagWaoGat)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagVut)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagPensioen)
        Me.grb_Grondslagen.Controls.Add(Me.lbl_GrondslagLoon)
        Me.grb_Grondslagen.Location = New System.Drawing.Point(30, 17)
        Me.grb_Grondslagen.Name = "grb_Grondslagen"
        Me.grb_Grondslagen.Size = New System.Drawing.Size(444, 310)
        Me.grb_Grondslagen.TabIndex = 0
        Me.grb_Grondslagen.TabStop = False
        Me.grb_Grondslagen.Text = "Grondslagen"
        '
        'lgs_GrondslagNettoB
        '
        Me.lgs_GrondslagNettoB.AantalDecimalen = 2
        Me.lgs_GrondslagNettoB.AllowMinSign = False
        Me.lgs_GrondslagNettoB.AutoFill = False
        Me.lgs_GrondslagNettoB.Currency = False
        Me.lgs_GrondslagNettoB.Location = New System.Drawing.Point(298, 281)
        Me.lgs_GrondslagNettoB.MaxLength = 10
        Me.lgs_GrondslagNettoB.Name = "lgs_GrondslagNettoB"
        Me.lgs_GrondslagNettoB.Percentage = False
        Me.lgs_GrondslagNettoB.SelectAllOnFocus = True
        Me.lgs_GrondslagNettoB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagNettoB.TabIndex = 52
        Me.lgs_GrondslagNettoB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagNettoB.VerplichtNegatief = False
        '
        'lgs_GrondslagNettoG
        '
        Me.lgs_GrondslagNettoG.AantalDecimalen = 2
        Me.lgs_GrondslagNettoG.AllowMinSign = False
        Me.lgs_GrondslagNettoG.AutoFill = False
        Me.lgs_GrondslagNettoG.Currency = False
        Me.lgs_GrondslagNettoG.Location = New System.Drawing.Point(156, 281)
        Me.lgs_GrondslagNettoG.MaxLength = 10
        Me.lgs_GrondslagNettoG.Name = "lgs_GrondslagNettoG"
        Me.lgs_GrondslagNettoG.Percentage = False
        Me.lgs_GrondslagNettoG.SelectAllOnFocus = True
        Me.lgs_GrondslagNettoG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagNettoG.TabIndex = 51
        Me.lgs_GrondslagNettoG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagNettoG.VerplichtNegatief = False
        '
        'lgs_Grondslag9BB
        '
        Me.lgs_Grondslag9BB.AantalDecimalen = 2
        Me.lgs_Grondslag9BB.AllowMinSign = False
        Me.lgs_Grondslag9BB.AutoFill = False
        Me.lgs_Grondslag9BB.Currency = False
        Me.lgs_Grondslag9BB.Location = New System.Drawing.Point(298, 255)
        Me.lgs_Grondslag9BB.MaxLength = 10
        Me.lgs_Grondslag9BB.Name = "lgs_Grondslag9BB"
        Me.lgs_Grondslag9BB.Percentage = False
        Me.lgs_Grondslag9BB.SelectAllOnFocus = True
        Me.lgs_Grondslag9BB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_Grondslag9BB.TabIndex = 50
        Me.lgs_Grondslag9BB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Grondslag9BB.VerplichtNegatief = False
        '
        'lgs_Grondslag9BG
        '
        Me.lgs_Grondslag9BG.AantalDecimalen = 2
        Me.lgs_Grondslag9BG.AllowMinSign = False
        Me.lgs_Grondslag9BG.AutoFill = False
        Me.lgs_Grondslag9BG.Currency = False
        Me.lgs_Grondslag9BG.Location = New System.Drawing.Point(156, 255)
        Me.lgs_Grondslag9BG.MaxLength = 10
        Me.lgs_Grondslag9BG.Name = "lgs_Grondslag9BG"
        Me.lgs_Grondslag9BG.Percentage = False
        Me.lgs_Grondslag9BG.SelectAllOnFocus = True
        Me.lgs_Grondslag9BG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_Grondslag9BG.TabIndex = 49
        Me.lgs_Grondslag9BG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Grondslag9BG.VerplichtNegatief = False
        '
        'lgs_Grondslag8AB
        '
        Me.lgs_Grondslag8AB.AantalDecimalen = 2
        Me.lgs_Grondslag8AB.AllowMinSign = False
        Me.lgs_Grondslag8AB.AutoFill = False
        Me.lgs_Grondslag8AB.Currency = False
        Me.lgs_Grondslag8AB.Location = New System.Drawing.Point(298, 229)
        Me.lgs_Grondslag8AB.MaxLength = 10
        Me.lgs_Grondslag8AB.Name = "lgs_Grondslag8AB"
        Me.lgs_Grondslag8AB.Percentage = False
        Me.lgs_Grondslag8AB.SelectAllOnFocus = True
        Me.lgs_Grondslag8AB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_Grondslag8AB.TabIndex = 48
        Me.lgs_Grondslag8AB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Grondslag8AB.VerplichtNegatief = False
        '
        'lgs_Grondslag8AG
        '
        Me.lgs_Grondslag8AG.AantalDecimalen = 2
        Me.lgs_Grondslag8AG.AllowMinSign = False
        Me.lgs_Grondslag8AG.AutoFill = False
        Me.lgs_Grondslag8AG.Currency = False
        Me.lgs_Grondslag8AG.Location = New System.Drawing.Point(156, 229)
        Me.lgs_Grondslag8AG.MaxLength = 10
        Me.lgs_Grondslag8AG.Name = "lgs_Grondslag8AG"
        Me.lgs_Grondslag8AG.Percentage = False
        Me.lgs_Grondslag8AG.SelectAllOnFocus = True
        Me.lgs_Grondslag8AG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_Grondslag8AG.TabIndex = 47
        Me.lgs_Grondslag8AG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_Grondslag8AG.VerplichtNegatief = False
        '
        'lgs_GrondslagSvwLoonB
        '
        Me.lgs_GrondslagSvwLoonB.AantalDecimalen = 2
        Me.lgs_GrondslagSvwLoonB.AllowMinSign = False
        Me.lgs_GrondslagSvwLoonB.AutoFill = False
        Me.lgs_GrondslagSvwLoonB.Currency = False
        Me.lgs_GrondslagSvwLoonB.Location = New System.Drawing.Point(298, 203)
        Me.lgs_GrondslagSvwLoonB.MaxLength = 10
        Me.lgs_GrondslagSvwLoonB.Name = "lgs_GrondslagSvwLoonB"
        Me.lgs_GrondslagSvwLoonB.Percentage = False
        Me.lgs_GrondslagSvwLoonB.SelectAllOnFocus = True
        Me.lgs_GrondslagSvwLoonB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagSvwLoonB.TabIndex = 46
        Me.lgs_GrondslagSvwLoonB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagSvwLoonB.VerplichtNegatief = False
        '
        'lgs_GrondslagSvwLoonG
        '
        Me.lgs_GrondslagSvwLoonG.AantalDecimalen = 2
        Me.lgs_GrondslagSvwLoonG.AllowMinSign = False
        Me.lgs_GrondslagSvwLoonG.AutoFill = False
        Me.lgs_GrondslagSvwLoonG.Currency = False
        Me.lgs_GrondslagSvwLoonG.Location = New System.Drawing.Point(156, 203)
        Me.lgs_GrondslagSvwLoonG.MaxLength = 10
        Me.lgs_GrondslagSvwLoonG.Name = "lgs_GrondslagSvwLoonG"
        Me.lgs_GrondslagSvwLoonG.Percentage = False
        Me.lgs_GrondslagSvwLoonG.SelectAllOnFocus = True
        Me.lgs_GrondslagSvwLoonG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagSvwLoonG.TabIndex = 45
        Me.lgs_GrondslagSvwLoonG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagSvwLoonG.VerplichtNegatief = False
        '
        'lgs_GrondslagZvwLoonB
        '
        Me.lgs_GrondslagZvwLoonB.AantalDecimalen = 2
        Me.lgs_GrondslagZvwLoonB.AllowMinSign = False
        Me.lgs_GrondslagZvwLoonB.AutoFill = False
        Me.lgs_GrondslagZvwLoonB.Currency = False
        Me.lgs_GrondslagZvwLoonB.Location = New System.Drawing.Point(298, 177)
        Me.lgs_GrondslagZvwLoonB.MaxLength = 10
        Me.lgs_GrondslagZvwLoonB.Name = "lgs_GrondslagZvwLoonB"
        Me.lgs_GrondslagZvwLoonB.Percentage = False
        Me.lgs_GrondslagZvwLoonB.SelectAllOnFocus = True
        Me.lgs_GrondslagZvwLoonB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagZvwLoonB.TabIndex = 44
        Me.lgs_GrondslagZvwLoonB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagZvwLoonB.VerplichtNegatief = False
        '
        'lgs_GrondslagZvwLoonG
        '
        Me.lgs_GrondslagZvwLoonG.AantalDecimalen = 2
        Me.lgs_GrondslagZvwLoonG.AllowMinSign = False
        Me.lgs_GrondslagZvwLoonG.AutoFill = False
        Me.lgs_GrondslagZvwLoonG.Currency = False
        Me.lgs_GrondslagZvwLoonG.Location = New System.Drawing.Point(156, 177)
        Me.lgs_GrondslagZvwLoonG.MaxLength = 10
        Me.lgs_GrondslagZvwLoonG.Name = "lgs_GrondslagZvwLoonG"
        Me.lgs_GrondslagZvwLoonG.Percentage = False
        Me.lgs_GrondslagZvwLoonG.SelectAllOnFocus = True
        Me.lgs_GrondslagZvwLoonG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagZvwLoonG.TabIndex = 43
        Me.lgs_GrondslagZvwLoonG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagZvwLoonG.VerplichtNegatief = False
        '
        'lgs_GrondslagLoonvdLoonheffingB
        '
        Me.lgs_GrondslagLoonvdLoonheffingB.AantalDecimalen = 2
        Me.lgs_GrondslagLoonvdLoonheffingB.AllowMinSign = False
        Me.lgs_GrondslagLoonvdLoonheffingB.AutoFill = False
        Me.lgs_GrondslagLoonvdLoonheffingB.Currency = False
        Me.lgs_GrondslagLoonvdLoonheffingB.Location = New System.Drawing.Point(298, 151)
        Me.lgs_GrondslagLoonvdLoonheffingB.MaxLength = 10
        Me.lgs_GrondslagLoonvdLoonheffingB.Name = "lgs_GrondslagLoonvdLoonheffingB"
        Me.lgs_GrondslagLoonvdLoonheffingB.Percentage = False
        Me.lgs_GrondslagLoonvdLoonheffingB.SelectAllOnFocus = True
        Me.lgs_GrondslagLoonvdLoonheffingB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagLoonvdLoonheffingB.TabIndex = 42
        Me.lgs_GrondslagLoonvdLoonheffingB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagLoonvdLoonheffingB.VerplichtNegatief = False
        '
        'lgs_GrondslagLoonvdLoonheffingG
        '
        Me.lgs_GrondslagLoonvdLoonheffingG.AantalDecimalen = 2
        Me.lgs_GrondslagLoonvdLoonheffingG.AllowMinSign = False
        Me.lgs_GrondslagLoonvdLoonheffingG.AutoFill = False
        Me.lgs_GrondslagLoonvdLoonheffingG.Currency = False
        Me.lgs_GrondslagLoonvdLoonheffingG.Location = New System.Drawing.Point(156, 151)
        Me.lgs_GrondslagLoonvdLoonheffingG.MaxLength = 10
        Me.lgs_GrondslagLoonvdLoonheffingG.Name = "lgs_GrondslagLoonvdLoonheffingG"
        Me.lgs_GrondslagLoonvdLoonheffingG.Percentage = False
        Me.lgs_GrondslagLoonvdLoonheffingG.SelectAllOnFocus = True
        Me.lgs_GrondslagLoonvdLoonheffingG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagLoonvdLoonheffingG.TabIndex = 41
        Me.lgs_GrondslagLoonvdLoonheffingG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagLoonvdLoonheffingG.VerplichtNegatief = False
        '
        'lgs_GrondslagWaoGatB
        '
        Me.lgs_GrondslagWaoGatB.AantalDecimalen = 2
        Me.lgs_GrondslagWaoGatB.AllowMinSign = False
        Me.lgs_GrondslagWaoGatB.AutoFill = False
        Me.lgs_GrondslagWaoGatB.Currency = False
        Me.lgs_GrondslagWaoGatB.Location = New System.Drawing.Point(298, 125)
        Me.lgs_GrondslagWaoGatB.MaxLength = 10
        Me.lgs_GrondslagWaoGatB.Name = "lgs_GrondslagWaoGatB"
        Me.lgs_GrondslagWaoGatB.Percentage = False
        Me.lgs_GrondslagWaoGatB.SelectAllOnFocus = True
        Me.lgs_GrondslagWaoGatB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagWaoGatB.TabIndex = 40
        Me.lgs_GrondslagWaoGatB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagWaoGatB.VerplichtNegatief = False
        '
        'lgs_GrondslagWaoGatG
        '
        Me.lgs_GrondslagWaoGatG.AantalDecimalen = 2
        Me.lgs_GrondslagWaoGatG.AllowMinSign = False
        Me.lgs_GrondslagWaoGatG.AutoFill = False
        Me.lgs_GrondslagWaoGatG.Currency = False
        Me.lgs_GrondslagWaoGatG.Location = New System.Drawing.Point(156, 125)
        Me.lgs_GrondslagWaoGatG.MaxLength = 10
        Me.lgs_GrondslagWaoGatG.Name = "lgs_GrondslagWaoGatG"
        Me.lgs_GrondslagWaoGatG.Percentage = False
        Me.lgs_GrondslagWaoGatG.SelectAllOnFocus = True
        Me.lgs_GrondslagWaoGatG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagWaoGatG.TabIndex = 39
        Me.lgs_GrondslagWaoGatG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagWaoGatG.VerplichtNegatief = False
        '
        'lgs_GrondslagVutB
        '
        Me.lgs_GrondslagVutB.AantalDecimalen = 2
        Me.lgs_GrondslagVutB.AllowMinSign = False
        Me.lgs_GrondslagVutB.AutoFill = False
        Me.lgs_GrondslagVutB.Currency = False
        Me.lgs_GrondslagVutB.Location = New System.Drawing.Point(298, 99)
        Me.lgs_GrondslagVutB.MaxLength = 10
        Me.lgs_GrondslagVutB.Name = "lgs_GrondslagVutB"
        Me.lgs_GrondslagVutB.Percentage = False
        Me.lgs_GrondslagVutB.SelectAllOnFocus = True
        Me.lgs_GrondslagVutB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagVutB.TabIndex = 38
        Me.lgs_GrondslagVutB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagVutB.VerplichtNegatief = False
        '
        'lgs_GrondslagVutG
        '
        Me.lgs_GrondslagVutG.AantalDecimalen = 2
        Me.lgs_GrondslagVutG.AllowMinSign = False
        Me.lgs_GrondslagVutG.AutoFill = False
        Me.lgs_GrondslagVutG.Currency = False
        Me.lgs_GrondslagVutG.Location = New System.Drawing.Point(156, 99)
        Me.lgs_GrondslagVutG.MaxLength = 10
        Me.lgs_GrondslagVutG.Name = "lgs_GrondslagVutG"
        Me.lgs_GrondslagVutG.Percentage = False
        Me.lgs_GrondslagVutG.SelectAllOnFocus = True
        Me.lgs_GrondslagVutG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagVutG.TabIndex = 37
        Me.lgs_GrondslagVutG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagVutG.VerplichtNegatief = False
        '
        'lgs_GrondslagPensioenB
        '
        Me.lgs_GrondslagPensioenB.AantalDecimalen = 2
        Me.lgs_GrondslagPensioenB.AllowMinSign = False
        Me.lgs_GrondslagPensioenB.AutoFill = False
        Me.lgs_GrondslagPensioenB.Currency = False
        Me.lgs_GrondslagPensioenB.Location = New System.Drawing.Point(298, 73)
        Me.lgs_GrondslagPensioenB.MaxLength = 10
        Me.lgs_GrondslagPensioenB.Name = "lgs_GrondslagPensioenB"
        Me.lgs_GrondslagPensioenB.Percentage = False
        Me.lgs_GrondslagPensioenB.SelectAllOnFocus = True
        Me.lgs_GrondslagPensioenB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagPensioenB.TabIndex = 36
        Me.lgs_GrondslagPensioenB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagPensioenB.VerplichtNegatief = False
        '
        'lgs_GrondslagPensioenG
        '
        Me.lgs_GrondslagPensioenG.AantalDecimalen = 2
        Me.lgs_GrondslagPensioenG.AllowMinSign = False
        Me.lgs_GrondslagPensioenG.AutoFill = False
        Me.lgs_GrondslagPensioenG.Currency = False
        Me.lgs_GrondslagPensioenG.Location = New System.Drawing.Point(156, 73)
        Me.lgs_GrondslagPensioenG.MaxLength = 10
        Me.lgs_GrondslagPensioenG.Name = "lgs_GrondslagPensioenG"
        Me.lgs_GrondslagPensioenG.Percentage = False
        Me.lgs_GrondslagPensioenG.SelectAllOnFocus = True
        Me.lgs_GrondslagPensioenG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagPensioenG.TabIndex = 35
        Me.lgs_GrondslagPensioenG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagPensioenG.VerplichtNegatief = False
        '
        'lgs_GrondslagLoonB
        '
        Me.lgs_GrondslagLoonB.AantalDecimalen = 2
        Me.lgs_GrondslagLoonB.AllowMinSign = False
        Me.lgs_GrondslagLoonB.AutoFill = False
        Me.lgs_GrondslagLoonB.Currency = False
        Me.lgs_GrondslagLoonB.Location = New System.Drawing.Point(298, 47)
        Me.lgs_GrondslagLoonB.MaxLength = 10
        Me.lgs_GrondslagLoonB.Name = "lgs_GrondslagLoonB"
        Me.lgs_GrondslagLoonB.Percentage = False
        Me.lgs_GrondslagLoonB.SelectAllOnFocus = True
        Me.lgs_GrondslagLoonB.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagLoonB.TabIndex = 34
        Me.lgs_GrondslagLoonB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagLoonB.VerplichtNegatief = False
        '
        'lgs_GrondslagLoonG
        '
        Me.lgs_GrondslagLoonG.AantalDecimalen = 2
        Me.lgs_GrondslagLoonG.AllowMinSign = False
        Me.lgs_GrondslagLoonG.AutoFill = False
        Me.lgs_GrondslagLoonG.Currency = False
        Me.lgs_GrondslagLoonG.Location = New System.Drawing.Point(156, 47)
        Me.lgs_GrondslagLoonG.MaxLength = 10
        Me.lgs_GrondslagLoonG.Name = "lgs_GrondslagLoonG"
        Me.lgs_GrondslagLoonG.Percentage = False
        Me.lgs_GrondslagLoonG.SelectAllOnFocus = True
        Me.lgs_GrondslagLoonG.Size = New System.Drawing.Size(95, 20)
        Me.lgs_GrondslagLoonG.TabIndex = 33
        Me.lgs_GrondslagLoonG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_GrondslagLoonG.VerplichtNegatief = False
        '
        'lbl_GrondslagBijzonder
        '
        Me.lbl_GrondslagBijzonder.AutoSize = True
        Me.lbl_GrondslagBijzonder.Location = New System.Drawing.Point(316, 31)
        Me.lbl_GrondslagBijzonder.Name = "lbl_GrondslagBijzonder"
        Me.lbl_GrondslagBijzonder.Size = New System.Drawing.Size(73, 13)
        Me.lbl_GrondslagBijzonder.TabIndex = 32
        Me.lbl_GrondslagBijzonder.Text = "Bijzonder loon"
        '
        'lbl_GrondslagGewoon
        '
        Me.lbl_GrondslagGewoon.AutoSize = True
        Me.lbl_GrondslagGewoon.Location = New System.Drawing.Point(181, 31)
        Me.lbl_GrondslagGewoon.Name = "lbl_GrondslagGewoon"
        Me.lbl_GrondslagGewoon.Size = New System.Drawing.Size(70, 13)
        Me.lbl_GrondslagGewoon.TabIndex = 21
        Me.lbl_GrondslagGewoon.Text = "Gewoon loon"
        '
        'lbl_GrondslagNetto
        '
        Me.lbl_GrondslagNetto.AutoSize = True
        Me.lbl_GrondslagNetto.Location = New System.Drawing.Point(19, 284)
        Me.lbl_GrondslagNetto.Name = "lbl_GrondslagNetto"
        Me.lbl_GrondslagNetto.Size = New System.Drawing.Size(48, 13)
        Me.lbl_GrondslagNetto.TabIndex = 20
        Me.lbl_GrondslagNetto.Text = "10 Netto"
        '
        'lbl_Grondslag9B
        '
        Me.lbl_Grondslag9B.AutoSize = True
        Me.lbl_Grondslag9B.Location = New System.Drawing.Point(19, 258)
        Me.lbl_Grondslag9B.Name = "lbl_Grondslag9B"
        Me.lbl_Grondslag9B.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Grondslag9B.TabIndex = 19
        Me.lbl_Grondslag9B.Text = "9 B"
        '
        'lbl_Grondslag8A
        '
        Me.lbl_Grondslag8A.AutoSize = True
        Me.lbl_Grondslag8A.Location = New System.Drawing.Point(19, 232)
        Me.lbl_Grondslag8A.Name = "lbl_Grondslag8A"
        Me.lbl_Grondslag8A.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Grondslag8A.TabIndex = 18
        Me.lbl_Grondslag8A.Text = "8 A"
        '
        'lbl_GrondslagSvwLoon
        '
        Me.lbl_GrondslagSvwLoon.AutoSize = True
        Me.lbl_GrondslagSvwLoon.Location = New System.Drawing.Point(19, 206)
        Me.lbl_GrondslagSvwLoon.Name = "lbl_GrondslagSvwLoon"
        Me.lbl_GrondslagSvwLoon.Size = New System.Drawing.Size(60, 13)
        Me.lbl_GrondslagSvwLoon.TabIndex = 17
        Me.lbl_GrondslagSvwLoon.Text = "7 Svw-loon"
        '
        'lbl_GrondslagZvwLoon
        '
        Me.lbl_GrondslagZvwLoon.AutoSize = True
        Me.lbl_GrondslagZvwLoon.Location = New System.Drawing.Point(19, 180)
        Me.lbl_GrondslagZvwLoon.Name = "lbl_GrondslagZvwLoon"
        Me.lbl_GrondslagZvwLoon.Size = New System.Drawing.Size(60, 13)
        Me.lbl_GrondslagZvwLoon.TabIndex = 16
        Me.lbl_GrondslagZvwLoon.Text = "6 Zvw-loon"
        '
        'lbl_GrondslagLoonvdLoonheffing
        '
        Me.lbl_GrondslagLoonvdLoonheffing.AutoSize = True
        Me.lbl_GrondslagLoonvdLoonheffing.Location = New System.Drawing.Point(19, 154)
        Me.lbl_GrondslagLoonvdLoonheffing.Name = "lbl_GrondslagLoonvdLoonheffing"
        Me.lbl_GrondslagLoonvdLoonheffing.Size = New System.Drawing.Size(75, 13)
        Me.lbl_GrondslagLoonvdLoonheffing.TabIndex = 15
        Me.lbl_GrondslagLoonvdLoonheffing.Text = "5 Heffingsloon"
        '
        'lbl_GrondslagWaoGat
        '
        Me.lbl_GrondslagWaoGat.AutoSize = True
        Me.lbl_GrondslagWaoGat.Location = New System.Drawing.Point(19, 128)
        Me.lbl_GrondslagWaoGat.Name = "lbl_GrondslagWaoGat"
        Me.lbl_GrondslagWaoGat.Size = New System.Drawing.Size(56, 13)
        Me.lbl_GrondslagWaoGat.TabIndex = 14
        Me.lbl_GrondslagWaoGat.Text = "4 WaoGat"
        '
        'lbl_GrondslagVut
        '
        Me.lbl_GrondslagVut.AutoSize = True
        Me.lbl_GrondslagVut.Location = New System.Drawing.Point(19, 102)
        Me.lbl_GrondslagVut.Name = "lbl_GrondslagVut"
        Me.lbl_GrondslagVut.Size = New System.Drawing.Size(32, 13)
        Me.lbl_GrondslagVut.TabIndex = 13
        Me.lbl_GrondslagVut.Text = "3 Vut"
        '
        'lbl_GrondslagPensioen
        '
        Me.lbl_GrondslagPensioen.AutoSize = True
        Me.lbl_GrondslagPensioen.Location = New System.Drawing.Point(19, 76)
        Me.lbl_GrondslagPensioen.Name = "lbl_GrondslagPensioen"
        Me.lbl_GrondslagPensioen.Size = New System.Drawing.Size(60, 13)
        Me.lbl_GrondslagPensioen.TabIndex = 12
        Me.lbl_GrondslagPensioen.Text = "2 Pensioen"
        '
        'lbl_GrondslagLoon
        '
        Me.lbl_GrondslagLoon.AutoSize = True
        Me.lbl_GrondslagLoon.Location = New System.Drawing.Point(19, 50)
        Me.lbl_GrondslagLoon.Name = "lbl_GrondslagLoon"
        Me.lbl_GrondslagLoon.Size = New System.Drawing.Size(40, 13)
        Me.lbl_GrondslagLoon.TabIndex = 0
        Me.lbl_GrondslagLoon.Text = "1 Loon"
        '
        'tbp_Pensioen
        '
        Me.tbp_Pensioen.Controls.Add(Me.grb_Pensioen)
        Me.tbp_Pensioen.Location = New System.Drawing.Point(4, 22)
        Me.tbp_Pensioen.Name = "tbp_Pensioen"
        Me.tbp_Pensioen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbp_Pensioen.Size = New System.Drawing.Size(668, 381)
        Me.tbp_Pensioen.TabIndex = 2
        Me.tbp_Pensioen.Text = "Pensioen"
        '
        'grb_Pensioen
        '
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel10)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel10)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel9)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel9)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel8)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel8)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel7)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel7)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel6)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel6)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel5)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel5)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel4)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel4)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel3)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel3)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel2)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel2)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerknemersDeel1)
        Me.grb_Pensioen.Controls.Add(Me.lgs_PensioenWerkgeversDeel1)
        Me.grb_Pensioen.Controls.Add(Me.lbl_PensioenWerknemer)
        Me.grb_Pensioen.Controls.Add(Me.lbl_PensioenWerkgever)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen10)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen9)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen8)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen7)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen6)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen5)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen4)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen3)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen2)
        Me.grb_Pensioen.Controls.Add(Me.lbl_Pensioen1)
        Me.grb_Pensioen.Location = New System.Drawing.Point(30, 17)
        Me.grb_Pensioen.Name = "grb_Pensioen"
        Me.grb_Pensioen.Size = New System.Drawing.Size(444, 310)
        Me.grb_Pensioen.TabIndex = 1
        Me.grb_Pensioen.TabStop = False
        Me.grb_Pensioen.Text = "Cumulatieven Inhoudingen Pensioenachtigen"
        '
        'lgs_PensioenWerknemersDeel10
        '
        Me.lgs_PensioenWerknemersDeel10.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel10.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel10.AutoFill = False
        Me.lgs_PensioenWerknemersDeel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel10.Currency = False
        Me.lgs_PensioenWerknemersDeel10.Location = New System.Drawing.Point(294, 281)
        Me.lgs_PensioenWerknemersDeel10.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel10.Name = "lgs_PensioenWerknemersDeel10"
        Me.lgs_PensioenWerknemersDeel10.Percentage = False
        Me.lgs_PensioenWerknemersDeel10.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel10.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel10.TabIndex = 52
        Me.lgs_PensioenWerknemersDeel10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel10.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel10
        '
        Me.lgs_PensioenWerkgeversDeel10.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel10.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel10.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel10.Currency = False
        Me.lgs_PensioenWerkgeversDeel10.Location = New System.Drawing.Point(156, 281)
        Me.lgs_PensioenWerkgeversDeel10.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel10.Name = "lgs_PensioenWerkgeversDeel10"
        Me.lgs_PensioenWerkgeversDeel10.Percentage = False
        Me.lgs_PensioenWerkgeversDeel10.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel10.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel10.TabIndex = 51
        Me.lgs_PensioenWerkgeversDeel10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel10.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel9
        '
        Me.lgs_PensioenWerknemersDeel9.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel9.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel9.AutoFill = False
        Me.lgs_PensioenWerknemersDeel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel9.Currency = False
        Me.lgs_PensioenWerknemersDeel9.Location = New System.Drawing.Point(294, 255)
        Me.lgs_PensioenWerknemersDeel9.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel9.Name = "lgs_PensioenWerknemersDeel9"
        Me.lgs_PensioenWerknemersDeel9.Percentage = False
        Me.lgs_PensioenWerknemersDeel9.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel9.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel9.TabIndex = 50
        Me.lgs_PensioenWerknemersDeel9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel9.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel9
        '
        Me.lgs_PensioenWerkgeversDeel9.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel9.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel9.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel9.Currency = False
        Me.lgs_PensioenWerkgeversDeel9.Location = New System.Drawing.Point(156, 255)
        Me.lgs_PensioenWerkgeversDeel9.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel9.Name = "lgs_PensioenWerkgeversDeel9"
        Me.lgs_PensioenWerkgeversDeel9.Percentage = False
        Me.lgs_PensioenWerkgeversDeel9.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel9.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel9.TabIndex = 49
        Me.lgs_PensioenWerkgeversDeel9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel9.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel8
        '
        Me.lgs_PensioenWerknemersDeel8.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel8.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel8.AutoFill = False
        Me.lgs_PensioenWerknemersDeel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel8.Currency = False
        Me.lgs_PensioenWerknemersDeel8.Location = New System.Drawing.Point(294, 229)
        Me.lgs_PensioenWerknemersDeel8.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel8.Name = "lgs_PensioenWerknemersDeel8"
        Me.lgs_PensioenWerknemersDeel8.Percentage = False
        Me.lgs_PensioenWerknemersDeel8.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel8.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel8.TabIndex = 48
        Me.lgs_PensioenWerknemersDeel8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel8.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel8
        '
        Me.lgs_PensioenWerkgeversDeel8.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel8.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel8.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel8.Currency = False
        Me.lgs_PensioenWerkgeversDeel8.Location = New System.Drawing.Point(156, 229)
        Me.lgs_PensioenWerkgeversDeel8.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel8.Name = "lgs_PensioenWerkgeversDeel8"
        Me.lgs_PensioenWerkgeversDeel8.Percentage = False
        Me.lgs_PensioenWerkgeversDeel8.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel8.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel8.TabIndex = 47
        Me.lgs_PensioenWerkgeversDeel8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel8.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel7
        '
        Me.lgs_PensioenWerknemersDeel7.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel7.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel7.AutoFill = False
        Me.lgs_PensioenWerknemersDeel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel7.Currency = False
        Me.lgs_PensioenWerknemersDeel7.Location = New System.Drawing.Point(294, 203)
        Me.lgs_PensioenWerknemersDeel7.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel7.Name = "lgs_PensioenWerknemersDeel7"
        Me.lgs_PensioenWerknemersDeel7.Percentage = False
        Me.lgs_PensioenWerknemersDeel7.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel7.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel7.TabIndex = 46
        Me.lgs_PensioenWerknemersDeel7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel7.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel7
        '
        Me.lgs_PensioenWerkgeversDeel7.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel7.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel7.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel7.Currency = False
        Me.lgs_PensioenWerkgeversDeel7.Location = New System.Drawing.Point(156, 203)
        Me.lgs_PensioenWerkgeversDeel7.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel7.Name = "lgs_PensioenWerkgeversDeel7"
        Me.lgs_PensioenWerkgeversDeel7.Percentage = False
        Me.lgs_PensioenWerkgeversDeel7.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel7.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel7.TabIndex = 45
        Me.lgs_PensioenWerkgeversDeel7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel7.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel6
        '
        Me.lgs_PensioenWerknemersDeel6.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel6.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel6.AutoFill = False
        Me.lgs_PensioenWerknemersDeel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel6.Currency = False
        Me.lgs_PensioenWerknemersDeel6.Location = New System.Drawing.Point(294, 177)
        Me.lgs_PensioenWerknemersDeel6.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel6.Name = "lgs_PensioenWerknemersDeel6"
        Me.lgs_PensioenWerknemersDeel6.Percentage = False
        Me.lgs_PensioenWerknemersDeel6.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel6.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel6.TabIndex = 44
        Me.lgs_PensioenWerknemersDeel6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel6.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel6
        '
        Me.lgs_PensioenWerkgeversDeel6.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel6.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel6.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel6.Currency = False
        Me.lgs_PensioenWerkgeversDeel6.Location = New System.Drawing.Point(156, 177)
        Me.lgs_PensioenWerkgeversDeel6.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel6.Name = "lgs_PensioenWerkgeversDeel6"
        Me.lgs_PensioenWerkgeversDeel6.Percentage = False
        Me.lgs_PensioenWerkgeversDeel6.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel6.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel6.TabIndex = 43
        Me.lgs_PensioenWerkgeversDeel6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel6.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel5
        '
        Me.lgs_PensioenWerknemersDeel5.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel5.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel5.AutoFill = False
        Me.lgs_PensioenWerknemersDeel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel5.Currency = False
        Me.lgs_PensioenWerknemersDeel5.Location = New System.Drawing.Point(294, 151)
        Me.lgs_PensioenWerknemersDeel5.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel5.Name = "lgs_PensioenWerknemersDeel5"
        Me.lgs_PensioenWerknemersDeel5.Percentage = False
        Me.lgs_PensioenWerknemersDeel5.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel5.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel5.TabIndex = 42
        Me.lgs_PensioenWerknemersDeel5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel5.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel5
        '
        Me.lgs_PensioenWerkgeversDeel5.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel5.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel5.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel5.Currency = False
        Me.lgs_PensioenWerkgeversDeel5.Location = New System.Drawing.Point(156, 151)
        Me.lgs_PensioenWerkgeversDeel5.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel5.Name = "lgs_PensioenWerkgeversDeel5"
        Me.lgs_PensioenWerkgeversDeel5.Percentage = False
        Me.lgs_PensioenWerkgeversDeel5.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel5.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel5.TabIndex = 41
        Me.lgs_PensioenWerkgeversDeel5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel5.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel4
        '
        Me.lgs_PensioenWerknemersDeel4.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel4.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel4.AutoFill = False
        Me.lgs_PensioenWerknemersDeel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel4.Currency = False
        Me.lgs_PensioenWerknemersDeel4.Location = New System.Drawing.Point(294, 125)
        Me.lgs_PensioenWerknemersDeel4.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel4.Name = "lgs_PensioenWerknemersDeel4"
        Me.lgs_PensioenWerknemersDeel4.Percentage = False
        Me.lgs_PensioenWerknemersDeel4.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel4.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel4.TabIndex = 40
        Me.lgs_PensioenWerknemersDeel4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel4.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel4
        '
        Me.lgs_PensioenWerkgeversDeel4.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel4.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel4.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel4.Currency = False
        Me.lgs_PensioenWerkgeversDeel4.Location = New System.Drawing.Point(156, 125)
        Me.lgs_PensioenWerkgeversDeel4.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel4.Name = "lgs_PensioenWerkgeversDeel4"
        Me.lgs_PensioenWerkgeversDeel4.Percentage = False
        Me.lgs_PensioenWerkgeversDeel4.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel4.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel4.TabIndex = 39
        Me.lgs_PensioenWerkgeversDeel4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel4.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel3
        '
        Me.lgs_PensioenWerknemersDeel3.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel3.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel3.AutoFill = False
        Me.lgs_PensioenWerknemersDeel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel3.Currency = False
        Me.lgs_PensioenWerknemersDeel3.Location = New System.Drawing.Point(294, 99)
        Me.lgs_PensioenWerknemersDeel3.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel3.Name = "lgs_PensioenWerknemersDeel3"
        Me.lgs_PensioenWerknemersDeel3.Percentage = False
        Me.lgs_PensioenWerknemersDeel3.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel3.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel3.TabIndex = 38
        Me.lgs_PensioenWerknemersDeel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel3.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel3
        '
        Me.lgs_PensioenWerkgeversDeel3.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel3.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel3.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel3.Currency = False
        Me.lgs_PensioenWerkgeversDeel3.Location = New System.Drawing.Point(156, 99)
        Me.lgs_PensioenWerkgeversDeel3.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel3.Name = "lgs_PensioenWerkgeversDeel3"
        Me.lgs_PensioenWerkgeversDeel3.Percentage = False
        Me.lgs_PensioenWerkgeversDeel3.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel3.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel3.TabIndex = 37
        Me.lgs_PensioenWerkgeversDeel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel3.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel2
        '
        Me.lgs_PensioenWerknemersDeel2.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel2.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel2.AutoFill = False
        Me.lgs_PensioenWerknemersDeel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel2.Currency = False
        Me.lgs_PensioenWerknemersDeel2.Location = New System.Drawing.Point(294, 73)
        Me.lgs_PensioenWerknemersDeel2.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel2.Name = "lgs_PensioenWerknemersDeel2"
        Me.lgs_PensioenWerknemersDeel2.Percentage = False
        Me.lgs_PensioenWerknemersDeel2.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel2.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel2.TabIndex = 36
        Me.lgs_PensioenWerknemersDeel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel2.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel2
        '
        Me.lgs_PensioenWerkgeversDeel2.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel2.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel2.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel2.Currency = False
        Me.lgs_PensioenWerkgeversDeel2.Location = New System.Drawing.Point(156, 73)
        Me.lgs_PensioenWerkgeversDeel2.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel2.Name = "lgs_PensioenWerkgeversDeel2"
        Me.lgs_PensioenWerkgeversDeel2.Percentage = False
        Me.lgs_PensioenWerkgeversDeel2.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel2.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel2.TabIndex = 35
        Me.lgs_PensioenWerkgeversDeel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel2.VerplichtNegatief = False
        '
        'lgs_PensioenWerknemersDeel1
        '
        Me.lgs_PensioenWerknemersDeel1.AantalDecimalen = 2
        Me.lgs_PensioenWerknemersDeel1.AllowMinSign = True
        Me.lgs_PensioenWerknemersDeel1.AutoFill = False
        Me.lgs_PensioenWerknemersDeel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_PensioenWerknemersDeel1.Currency = False
        Me.lgs_PensioenWerknemersDeel1.Location = New System.Drawing.Point(294, 47)
        Me.lgs_PensioenWerknemersDeel1.MaxLength = 10
        Me.lgs_PensioenWerknemersDeel1.Name = "lgs_PensioenWerknemersDeel1"
        Me.lgs_PensioenWerknemersDeel1.Percentage = False
        Me.lgs_PensioenWerknemersDeel1.SelectAllOnFocus = True
        Me.lgs_PensioenWerknemersDeel1.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerknemersDeel1.TabIndex = 34
        Me.lgs_PensioenWerknemersDeel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerknemersDeel1.VerplichtNegatief = True
        '
        'lgs_PensioenWerkgeversDeel1
        '
        Me.lgs_PensioenWerkgeversDeel1.AantalDecimalen = 2
        Me.lgs_PensioenWerkgeversDeel1.AllowMinSign = False
        Me.lgs_PensioenWerkgeversDeel1.AutoFill = False
        Me.lgs_PensioenWerkgeversDeel1.Currency = False
        Me.lgs_PensioenWerkgeversDeel1.Location = New System.Drawing.Point(156, 47)
        Me.lgs_PensioenWerkgeversDeel1.MaxLength = 10
        Me.lgs_PensioenWerkgeversDeel1.Name = "lgs_PensioenWerkgeversDeel1"
        Me.lgs_PensioenWerkgeversDeel1.Percentage = False
        Me.lgs_PensioenWerkgeversDeel1.SelectAllOnFocus = True
        Me.lgs_PensioenWerkgeversDeel1.Size = New System.Drawing.Size(95, 20)
        Me.lgs_PensioenWerkgeversDeel1.TabIndex = 33
        Me.lgs_PensioenWerkgeversDeel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PensioenWerkgeversDeel1.VerplichtNegatief = False
        '
        'lbl_PensioenWerknemer
        '
        Me.lbl_PensioenWerknemer.AutoSize = True
        Me.lbl_PensioenWerknemer.Location = New System.Drawing.Point(299, 31)
        Me.lbl_PensioenWerknemer.Name = "lbl_PensioenWerknemer"
        Me.lbl_PensioenWerknemer.Size = New System.Drawing.Size(87, 13)
        Me.lbl_PensioenWerknemer.TabIndex = 32
        Me.lbl_PensioenWerknemer.Text = "Werknemersdeel"
        '
        'lbl_PensioenWerkgever
        '
        Me.lbl_PensioenWerkgever.AutoSize = True
        Me.lbl_PensioenWerkgever.Location = New System.Drawing.Point(166, 31)
        Me.lbl_PensioenWerkgever.Name = "lbl_PensioenWerkgever"
        Me.lbl_PensioenWerkgever.Size = New System.Drawing.Size(85, 13)
        Me.lbl_PensioenWerkgever.TabIndex = 21
        Me.lbl_PensioenWerkgever.Text = "Werkgeversdeel"
        '
        'lbl_Pensioen10
        '
        Me.lbl_Pensioen10.AutoSize = True
        Me.lbl_Pensioen10.Location = New System.Drawing.Point(19, 284)
        Me.lbl_Pensioen10.Name = "lbl_Pensioen10"
        Me.lbl_Pensioen10.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen10.TabIndex = 20
        Me.lbl_Pensioen10.Text = "Pensioen vrij"
        '
        'lbl_Pensioen9
        '
        Me.lbl_Pensioen9.AutoSize = True
        Me.lbl_Pensioen9.Location = New System.Drawing.Point(19, 258)
        Me.lbl_Pensioen9.Name = "lbl_Pensioen9"
        Me.lbl_Pensioen9.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen9.TabIndex = 19
        Me.lbl_Pensioen9.Text = "Pensioen vrij"
        '
        'lbl_Pensioen8
        '
        Me.lbl_Pensioen8.AutoSize = True
        Me.lbl_Pensioen8.Location = New System.Drawing.Point(19, 232)
        Me.lbl_Pensioen8.Name = "lbl_Pensioen8"
        Me.lbl_Pensioen8.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen8.TabIndex = 18
        Me.lbl_Pensioen8.Text = "Pensioen vrij"
        '
        'lbl_Pensioen7
        '
        Me.lbl_Pensioen7.AutoSize = True
        Me.lbl_Pensioen7.Location = New System.Drawing.Point(19, 206)
        Me.lbl_Pensioen7.Name = "lbl_Pensioen7"
        Me.lbl_Pensioen7.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen7.TabIndex = 17
        Me.lbl_Pensioen7.Text = "Pensioen vrij"
        '
        'lbl_Pensioen6
        '
        Me.lbl_Pensioen6.AutoSize = True
        Me.lbl_Pensioen6.Location = New System.Drawing.Point(19, 180)
        Me.lbl_Pensioen6.Name = "lbl_Pensioen6"
        Me.lbl_Pensioen6.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen6.TabIndex = 16
        Me.lbl_Pensioen6.Text = "Pensioen vrij"
        '
        'lbl_Pensioen5
        '
        Me.lbl_Pensioen5.AutoSize = True
        Me.lbl_Pensioen5.Location = New System.Drawing.Point(19, 154)
        Me.lbl_Pensioen5.Name = "lbl_Pensioen5"
        Me.lbl_Pensioen5.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen5.TabIndex = 15
        Me.lbl_Pensioen5.Text = "Pensioen vrij"
        '
        'lbl_Pensioen4
        '
        Me.lbl_Pensioen4.AutoSize = True
        Me.lbl_Pensioen4.Location = New System.Drawing.Point(19, 128)
        Me.lbl_Pensioen4.Name = "lbl_Pensioen4"
        Me.lbl_Pensioen4.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen4.TabIndex = 14
        Me.lbl_Pensioen4.Text = "Pensioen vrij"
        '
        'lbl_Pensioen3
        '
        Me.lbl_Pensioen3.AutoSize = True
        Me.lbl_Pensioen3.Location = New System.Drawing.Point(19, 102)
        Me.lbl_Pensioen3.Name = "lbl_Pensioen3"
        Me.lbl_Pensioen3.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen3.TabIndex = 13
        Me.lbl_Pensioen3.Text = "Pensioen vrij"
        '
        'lbl_Pensioen2
        '
        Me.lbl_Pensioen2.AutoSize = True
        Me.lbl_Pensioen2.Location = New System.Drawing.Point(19, 76)
        Me.lbl_Pensioen2.Name = "lbl_Pensioen2"
        Me.lbl_Pensioen2.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen2.TabIndex = 12
        Me.lbl_Pensioen2.Text = "Pensioen vrij"
        '
        'lbl_Pensioen1
        '
        Me.lbl_Pensioen1.AutoSize = True
        Me.lbl_Pensioen1.Location = New System.Drawing.Point(19, 50)
        Me.lbl_Pensioen1.Name = "lbl_Pensioen1"
        Me.lbl_Pensioen1.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Pensioen1.TabIndex = 0
        Me.lbl_Pensioen1.Text = "Pensioen vrij"
        '
        'tbp_WerkNemerVerzekeringen
        '
        Me.tbp_WerkNemerVerzekeringen.Controls.Add(Me.lgs_WerkgeverVerbinden)
        Me.tbp_WerkNemerVerzekeringen.Controls.Add(Me.lbl_WerknemerVerbinden)
        Me.tbp_WerkNemerVerzekeringen.Controls.Add(Me.grb_WerknemersVerzekeringen)
        Me.tbp_WerkNemerVerzekeringen.Location = New System.Drawing.Point(4, 22)
        Me.tbp_WerkNemerVerzekeringen.Name = "tbp_WerkNemerVerzekeringen"
        Me.tbp_WerkNemerVerzekeringen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbp_WerkNemerVerzekeringen.Size = New System.Drawing.Size(668, 381)
        Me.tbp_WerkNemerVerzekeringen.TabIndex = 3
        Me.tbp_WerkNemerVerzekeringen.Text = "Werkn. Verz."
        '
        'lgs_WerkgeverVerbinden
        '
        Me.lgs_WerkgeverVerbinden.AantalDecimalen = 0
        Me.lgs_WerkgeverVerbinden.AllowMinSign = False
        Me.lgs_WerkgeverVerbinden.AutoFill = True
        Me.lgs_WerkgeverVerbinden.Currency = False
        Me.lgs_WerkgeverVerbinden.Location = New System.Drawing.Point(351, 337)
        Me.lgs_WerkgeverVerbinden.MaxLength = 4
        Me.lgs_WerkgeverVerbinden.Name = "lgs_WerkgeverVerbinden"
        Me.lgs_WerkgeverVerbinden.Percentage = False
        Me.lgs_WerkgeverVerbinden.SelectAllOnFocus = True
        Me.lgs_WerkgeverVerbinden.Size = New System.Drawing.Size(60, 20)
        Me.lgs_WerkgeverVerbinden.TabIndex = 4
        Me.lgs_WerkgeverVerbinden.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_WerkgeverVerbinden.VerplichtNegatief = False
        '
        'lbl_WerknemerVerbinden
        '
        Me.lbl_WerknemerVerbinden.AutoSize = True
        Me.lbl_WerknemerVerbinden.Location = New System.Drawing.Point(47, 344)
        Me.lbl_WerknemerVerbinden.Name = "lbl_WerknemerVerbinden"
        Me.lbl_WerknemerVerbinden.Size = New System.Drawing.Size(199, 13)
        Me.lbl_WerknemerVerbinden.TabIndex = 3
        Me.lbl_WerknemerVerbinden.Text = "Cumulatieven verbinden met werknemer:"
        '
        'grb_WerknemersVerzekeringen
        '
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_VerzekeringWerknemersDeel)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel10)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel9)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel8)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel7)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel6)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel5)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel4)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel3)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel2)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerknemerDeel1)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_VerzekeringWerkgeversDeel)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering10)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering9)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering8)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering7)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering6)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering5)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering4)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering3)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering2)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel10)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel9)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel8)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel7)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel6)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel5)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel4)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel3)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel2)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lgs_VerzekeringWerkgeverDeel1)
        Me.grb_WerknemersVerzekeringen.Controls.Add(Me.lbl_WerknemersVerzekering1)
        Me.grb_WerknemersVerzekeringen.Location = New System.Drawing.Point(30, 17)
        Me.grb_WerknemersVerzekeringen.Name = "grb_WerknemersVerzekeringen"
        Me.grb_WerknemersVerzekeringen.Size = New System.Drawing.Size(444, 310)
        Me.grb_WerknemersVerzekeringen.TabIndex = 2
        Me.grb_WerknemersVerzekeringen.TabStop = False
        Me.grb_WerknemersVerzekeringen.Text = "Cumulatieven Inhoudingen Werknemersverzekering"
        '
        'lbl_VerzekeringWerknemersDeel
        '
        Me.lbl_VerzekeringWerknemersDeel.AutoSize = True
        Me.lbl_VerzekeringWerknemersDeel.Location = New System.Drawing.Point(299, 31)
        Me.lbl_VerzekeringWerknemersDeel.Name = "lbl_VerzekeringWerknemersDeel"
        Me.lbl_VerzekeringWerknemersDeel.Size = New System.Drawing.Size(87, 13)
        Me.lbl_VerzekeringWerknemersDeel.TabIndex = 32
        Me.lbl_VerzekeringWerknemersDeel.Text = "Werknemersdeel"
        '
        'lgs_VerzekeringWerknemerDeel10
        '
        Me.lgs_VerzekeringWerknemerDeel10.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel10.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel10.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel10.Currency = False
        Me.lgs_VerzekeringWerknemerDeel10.Location = New System.Drawing.Point(286, 281)
        Me.lgs_VerzekeringWerknemerDeel10.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel10.Name = "lgs_VerzekeringWerknemerDeel10"
        Me.lgs_VerzekeringWerknemerDeel10.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel10.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel10.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel10.TabIndex = 31
        Me.lgs_VerzekeringWerknemerDeel10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel10.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel9
        '
        Me.lgs_VerzekeringWerknemerDeel9.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel9.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel9.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel9.Currency = False
        Me.lgs_VerzekeringWerknemerDeel9.Location = New System.Drawing.Point(286, 255)
        Me.lgs_VerzekeringWerknemerDeel9.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel9.Name = "lgs_VerzekeringWerknemerDeel9"
        Me.lgs_VerzekeringWerknemerDeel9.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel9.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel9.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel9.TabIndex = 30
        Me.lgs_VerzekeringWerknemerDeel9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel9.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel8
        '
        Me.lgs_VerzekeringWerknemerDeel8.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel8.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel8.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel8.Currency = False
        Me.lgs_VerzekeringWerknemerDeel8.Location = New System.Drawing.Point(286, 229)
        Me.lgs_VerzekeringWerknemerDeel8.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel8.Name = "lgs_VerzekeringWerknemerDeel8"
        Me.lgs_VerzekeringWerknemerDeel8.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel8.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel8.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel8.TabIndex = 29
        Me.lgs_VerzekeringWerknemerDeel8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel8.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel7
        '
        Me.lgs_VerzekeringWerknemerDeel7.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel7.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel7.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel7.Currency = False
        Me.lgs_VerzekeringWerknemerDeel7.Location = New System.Drawing.Point(286, 203)
        Me.lgs_VerzekeringWerknemerDeel7.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel7.Name = "lgs_VerzekeringWerknemerDeel7"
        Me.lgs_VerzekeringWerknemerDeel7.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel7.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel7.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel7.TabIndex = 28
        Me.lgs_VerzekeringWerknemerDeel7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel7.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel6
        '
        Me.lgs_VerzekeringWerknemerDeel6.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel6.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel6.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel6.Currency = False
        Me.lgs_VerzekeringWerknemerDeel6.Location = New System.Drawing.Point(286, 177)
        Me.lgs_VerzekeringWerknemerDeel6.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel6.Name = "lgs_VerzekeringWerknemerDeel6"
        Me.lgs_VerzekeringWerknemerDeel6.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel6.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel6.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel6.TabIndex = 27
        Me.lgs_VerzekeringWerknemerDeel6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel6.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel5
        '
        Me.lgs_VerzekeringWerknemerDeel5.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel5.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel5.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel5.Currency = False
        Me.lgs_VerzekeringWerknemerDeel5.Location = New System.Drawing.Point(286, 151)
        Me.lgs_VerzekeringWerknemerDeel5.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel5.Name = "lgs_VerzekeringWerknemerDeel5"
        Me.lgs_VerzekeringWerknemerDeel5.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel5.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel5.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel5.TabIndex = 26
        Me.lgs_VerzekeringWerknemerDeel5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel5.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel4
        '
        Me.lgs_VerzekeringWerknemerDeel4.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel4.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel4.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel4.Currency = False
        Me.lgs_VerzekeringWerknemerDeel4.Location = New System.Drawing.Point(286, 125)
        Me.lgs_VerzekeringWerknemerDeel4.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel4.Name = "lgs_VerzekeringWerknemerDeel4"
        Me.lgs_VerzekeringWerknemerDeel4.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel4.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel4.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel4.TabIndex = 25
        Me.lgs_VerzekeringWerknemerDeel4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel4.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel3
        '
        Me.lgs_VerzekeringWerknemerDeel3.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel3.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel3.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel3.Currency = False
        Me.lgs_VerzekeringWerknemerDeel3.Location = New System.Drawing.Point(286, 99)
        Me.lgs_VerzekeringWerknemerDeel3.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel3.Name = "lgs_VerzekeringWerknemerDeel3"
        Me.lgs_VerzekeringWerknemerDeel3.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel3.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel3.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel3.TabIndex = 24
        Me.lgs_VerzekeringWerknemerDeel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel3.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel2
        '
        Me.lgs_VerzekeringWerknemerDeel2.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel2.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel2.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel2.Currency = False
        Me.lgs_VerzekeringWerknemerDeel2.Location = New System.Drawing.Point(286, 73)
        Me.lgs_VerzekeringWerknemerDeel2.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel2.Name = "lgs_VerzekeringWerknemerDeel2"
        Me.lgs_VerzekeringWerknemerDeel2.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel2.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel2.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel2.TabIndex = 23
        Me.lgs_VerzekeringWerknemerDeel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel2.VerplichtNegatief = True
        '
        'lgs_VerzekeringWerknemerDeel1
        '
        Me.lgs_VerzekeringWerknemerDeel1.AantalDecimalen = 2
        Me.lgs_VerzekeringWerknemerDeel1.AllowMinSign = True
        Me.lgs_VerzekeringWerknemerDeel1.AutoFill = False
        Me.lgs_VerzekeringWerknemerDeel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_VerzekeringWerknemerDeel1.Currency = False
        Me.lgs_VerzekeringWerknemerDeel1.Location = New System.Drawing.Point(286, 47)
        Me.lgs_VerzekeringWerknemerDeel1.MaxLength = 10
        Me.lgs_VerzekeringWerknemerDeel1.Name = "lgs_VerzekeringWerknemerDeel1"
        Me.lgs_VerzekeringWerknemerDeel1.Percentage = False
        Me.lgs_VerzekeringWerknemerDeel1.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerknemerDeel1.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerknemerDeel1.TabIndex = 22
        Me.lgs_VerzekeringWerknemerDeel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerknemerDeel1.VerplichtNegatief = True
        '
        'lbl_VerzekeringWerkgeversDeel
        '
        Me.lbl_VerzekeringWerkgeversDeel.AutoSize = True
        Me.lbl_VerzekeringWerkgeversDeel.Location = New System.Drawing.Point(166, 31)
        Me.lbl_VerzekeringWerkgeversDeel.Name = "lbl_VerzekeringWerkgeversDeel"
        Me.lbl_VerzekeringWerkgeversDeel.Size = New System.Drawing.Size(85, 13)
        Me.lbl_VerzekeringWerkgeversDeel.TabIndex = 21
        Me.lbl_VerzekeringWerkgeversDeel.Text = "Werkgeversdeel"
        '
        'lbl_WerknemersVerzekering10
        '
        Me.lbl_WerknemersVerzekering10.AutoSize = True
        Me.lbl_WerknemersVerzekering10.Location = New System.Drawing.Point(19, 284)
        Me.lbl_WerknemersVerzekering10.Name = "lbl_WerknemersVerzekering10"
        Me.lbl_WerknemersVerzekering10.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering10.TabIndex = 20
        Me.lbl_WerknemersVerzekering10.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering9
        '
        Me.lbl_WerknemersVerzekering9.AutoSize = True
        Me.lbl_WerknemersVerzekering9.Location = New System.Drawing.Point(19, 258)
        Me.lbl_WerknemersVerzekering9.Name = "lbl_WerknemersVerzekering9"
        Me.lbl_WerknemersVerzekering9.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering9.TabIndex = 19
        Me.lbl_WerknemersVerzekering9.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering8
        '
        Me.lbl_WerknemersVerzekering8.AutoSize = True
        Me.lbl_WerknemersVerzekering8.Location = New System.Drawing.Point(19, 232)
        Me.lbl_WerknemersVerzekering8.Name = "lbl_WerknemersVerzekering8"
        Me.lbl_WerknemersVerzekering8.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering8.TabIndex = 18
        Me.lbl_WerknemersVerzekering8.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering7
        '
        Me.lbl_WerknemersVerzekering7.AutoSize = True
        Me.lbl_WerknemersVerzekering7.Location = New System.Drawing.Point(19, 206)
        Me.lbl_WerknemersVerzekering7.Name = "lbl_WerknemersVerzekering7"
        Me.lbl_WerknemersVerzekering7.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering7.TabIndex = 17
        Me.lbl_WerknemersVerzekering7.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering6
        '
        Me.lbl_WerknemersVerzekering6.AutoSize = True
        Me.lbl_WerknemersVerzekering6.Location = New System.Drawing.Point(19, 180)
        Me.lbl_WerknemersVerzekering6.Name = "lbl_WerknemersVerzekering6"
        Me.lbl_WerknemersVerzekering6.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering6.TabIndex = 16
        Me.lbl_WerknemersVerzekering6.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering5
        '
        Me.lbl_WerknemersVerzekering5.AutoSize = True
        Me.lbl_WerknemersVerzekering5.Location = New System.Drawing.Point(19, 154)
        Me.lbl_WerknemersVerzekering5.Name = "lbl_WerknemersVerzekering5"
        Me.lbl_WerknemersVerzekering5.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering5.TabIndex = 15
        Me.lbl_WerknemersVerzekering5.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering4
        '
        Me.lbl_WerknemersVerzekering4.AutoSize = True
        Me.lbl_WerknemersVerzekering4.Location = New System.Drawing.Point(19, 128)
        Me.lbl_WerknemersVerzekering4.Name = "lbl_WerknemersVerzekering4"
        Me.lbl_WerknemersVerzekering4.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering4.TabIndex = 14
        Me.lbl_WerknemersVerzekering4.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering3
        '
        Me.lbl_WerknemersVerzekering3.AutoSize = True
        Me.lbl_WerknemersVerzekering3.Location = New System.Drawing.Point(19, 102)
        Me.lbl_WerknemersVerzekering3.Name = "lbl_WerknemersVerzekering3"
        Me.lbl_WerknemersVerzekering3.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering3.TabIndex = 13
        Me.lbl_WerknemersVerzekering3.Text = "WerknemersVerzekering"
        '
        'lbl_WerknemersVerzekering2
        '
        Me.lbl_WerknemersVerzekering2.AutoSize = True
        Me.lbl_WerknemersVerzekering2.Location = New System.Drawing.Point(19, 76)
        Me.lbl_WerknemersVerzekering2.Name = "lbl_WerknemersVerzekering2"
        Me.lbl_WerknemersVerzekering2.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering2.TabIndex = 12
        Me.lbl_WerknemersVerzekering2.Text = "WerknemersVerzekering"
        '
        'lgs_VerzekeringWerkgeverDeel10
        '
        Me.lgs_VerzekeringWerkgeverDeel10.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel10.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel10.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel10.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel10.Location = New System.Drawing.Point(151, 281)
        Me.lgs_VerzekeringWerkgeverDeel10.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel10.Name = "lgs_VerzekeringWerkgeverDeel10"
        Me.lgs_VerzekeringWerkgeverDeel10.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel10.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel10.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel10.TabIndex = 11
        Me.lgs_VerzekeringWerkgeverDeel10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel10.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel9
        '
        Me.lgs_VerzekeringWerkgeverDeel9.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel9.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel9.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel9.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel9.Location = New System.Drawing.Point(151, 255)
        Me.lgs_VerzekeringWerkgeverDeel9.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel9.Name = "lgs_VerzekeringWerkgeverDeel9"
        Me.lgs_VerzekeringWerkgeverDeel9.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel9.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel9.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel9.TabIndex = 10
        Me.lgs_VerzekeringWerkgeverDeel9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel9.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel8
        '
        Me.lgs_VerzekeringWerkgeverDeel8.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel8.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel8.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel8.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel8.Location = New System.Drawing.Point(151, 229)
        Me.lgs_VerzekeringWerkgeverDeel8.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel8.Name = "lgs_VerzekeringWerkgeverDeel8"
        Me.lgs_VerzekeringWerkgeverDeel8.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel8.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel8.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel8.TabIndex = 9
        Me.lgs_VerzekeringWerkgeverDeel8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel8.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel7
        '
        Me.lgs_VerzekeringWerkgeverDeel7.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel7.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel7.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel7.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel7.Location = New System.Drawing.Point(151, 203)
        Me.lgs_VerzekeringWerkgeverDeel7.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel7.Name = "lgs_VerzekeringWerkgeverDeel7"
        Me.lgs_VerzekeringWerkgeverDeel7.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel7.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel7.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel7.TabIndex = 8
        Me.lgs_VerzekeringWerkgeverDeel7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel7.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel6
        '
        Me.lgs_VerzekeringWerkgeverDeel6.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel6.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel6.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel6.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel6.Location = New System.Drawing.Point(151, 177)
        Me.lgs_VerzekeringWerkgeverDeel6.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel6.Name = "lgs_VerzekeringWerkgeverDeel6"
        Me.lgs_VerzekeringWerkgeverDeel6.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel6.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel6.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel6.TabIndex = 7
        Me.lgs_VerzekeringWerkgeverDeel6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel6.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel5
        '
        Me.lgs_VerzekeringWerkgeverDeel5.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel5.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel5.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel5.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel5.Location = New System.Drawing.Point(151, 151)
        Me.lgs_VerzekeringWerkgeverDeel5.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel5.Name = "lgs_VerzekeringWerkgeverDeel5"
        Me.lgs_VerzekeringWerkgeverDeel5.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel5.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel5.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel5.TabIndex = 6
        Me.lgs_VerzekeringWerkgeverDeel5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel5.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel4
        '
        Me.lgs_VerzekeringWerkgeverDeel4.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel4.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel4.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel4.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel4.Location = New System.Drawing.Point(151, 125)
        Me.lgs_VerzekeringWerkgeverDeel4.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel4.Name = "lgs_VerzekeringWerkgeverDeel4"
        Me.lgs_VerzekeringWerkgeverDeel4.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel4.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel4.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel4.TabIndex = 5
        Me.lgs_VerzekeringWerkgeverDeel4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel4.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel3
        '
        Me.lgs_VerzekeringWerkgeverDeel3.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel3.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel3.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel3.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel3.Location = New System.Drawing.Point(151, 99)
        Me.lgs_VerzekeringWerkgeverDeel3.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel3.Name = "lgs_VerzekeringWerkgeverDeel3"
        Me.lgs_VerzekeringWerkgeverDeel3.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel3.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel3.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel3.TabIndex = 4
        Me.lgs_VerzekeringWerkgeverDeel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel3.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel2
        '
        Me.lgs_VerzekeringWerkgeverDeel2.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel2.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel2.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel2.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel2.Location = New System.Drawing.Point(151, 73)
        Me.lgs_VerzekeringWerkgeverDeel2.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel2.Name = "lgs_VerzekeringWerkgeverDeel2"
        Me.lgs_VerzekeringWerkgeverDeel2.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel2.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel2.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel2.TabIndex = 3
        Me.lgs_VerzekeringWerkgeverDeel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel2.VerplichtNegatief = False
        '
        'lgs_VerzekeringWerkgeverDeel1
        '
        Me.lgs_VerzekeringWerkgeverDeel1.AantalDecimalen = 2
        Me.lgs_VerzekeringWerkgeverDeel1.AllowMinSign = False
        Me.lgs_VerzekeringWerkgeverDeel1.AutoFill = False
        Me.lgs_VerzekeringWerkgeverDeel1.Currency = False
        Me.lgs_VerzekeringWerkgeverDeel1.Location = New System.Drawing.Point(151, 47)
        Me.lgs_VerzekeringWerkgeverDeel1.MaxLength = 10
        Me.lgs_VerzekeringWerkgeverDeel1.Name = "lgs_VerzekeringWerkgeverDeel1"
        Me.lgs_VerzekeringWerkgeverDeel1.Percentage = False
        Me.lgs_VerzekeringWerkgeverDeel1.SelectAllOnFocus = True
        Me.lgs_VerzekeringWerkgeverDeel1.Size = New System.Drawing.Size(95, 20)
        Me.lgs_VerzekeringWerkgeverDeel1.TabIndex = 2
        Me.lgs_VerzekeringWerkgeverDeel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_VerzekeringWerkgeverDeel1.VerplichtNegatief = False
        '
        'lbl_WerknemersVerzekering1
        '
        Me.lbl_WerknemersVerzekering1.AutoSize = True
        Me.lbl_WerknemersVerzekering1.Location = New System.Drawing.Point(19, 50)
        Me.lbl_WerknemersVerzekering1.Name = "lbl_WerknemersVerzekering1"
        Me.lbl_WerknemersVerzekering1.Size = New System.Drawing.Size(123, 13)
        Me.lbl_WerknemersVerzekering1.TabIndex = 0
        Me.lbl_WerknemersVerzekering1.Text = "WerknemersVerzekering"
        '
        'tbp_SocialeFondsen
        '
        Me.tbp_SocialeFondsen.Controls.Add(Me.grb_SocialeFondsen)
        Me.tbp_SocialeFondsen.Location = New System.Drawing.Point(4, 22)
        Me.tbp_SocialeFondsen.Name = "tbp_SocialeFondsen"
        Me.tbp_SocialeFondsen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbp_SocialeFondsen.Size = New System.Drawing.Size(668, 381)
        Me.tbp_SocialeFondsen.TabIndex = 4
        Me.tbp_SocialeFondsen.Text = "Sociale Fondsen"
        '
        'grb_SocialeFondsen
        '
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SocialeFondsenWerknemer)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer10)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer9)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer8)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer7)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer6)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer5)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer4)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer3)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer2)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerknemer1)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SocialeFondsenWerkgever)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds10)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds9)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds8)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds7)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds6)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds5)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds4)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds3)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds2)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever10)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever9)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever8)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever7)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever6)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever5)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever4)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever3)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever2)
        Me.grb_SocialeFondsen.Controls.Add(Me.lgs_SociaalFondsWerkgever1)
        Me.grb_SocialeFondsen.Controls.Add(Me.lbl_SociaalFonds1)
        Me.grb_SocialeFondsen.Location = New System.Drawing.Point(30, 17)
        Me.grb_SocialeFondsen.Name = "grb_SocialeFondsen"
        Me.grb_SocialeFondsen.Size = New System.Drawing.Size(444, 310)
        Me.grb_SocialeFondsen.TabIndex = 3
        Me.grb_SocialeFondsen.TabStop = False
        Me.grb_SocialeFondsen.Text = "Cumulatieven Inhoudingen Sociale Fondsen ed"
        '
        'lbl_SocialeFondsenWerknemer
        '
        Me.lbl_SocialeFondsenWerknemer.AutoSize = True
        Me.lbl_SocialeFondsenWerknemer.Location = New System.Drawing.Point(299, 31)
        Me.lbl_SocialeFondsenWerknemer.Name = "lbl_SocialeFondsenWerknemer"
        Me.lbl_SocialeFondsenWerknemer.Size = New System.Drawing.Size(87, 13)
        Me.lbl_SocialeFondsenWerknemer.TabIndex = 32
        Me.lbl_SocialeFondsenWerknemer.Text = "Werknemersdeel"
        '
        'lgs_SociaalFondsWerknemer10
        '
        Me.lgs_SociaalFondsWerknemer10.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer10.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer10.AutoFill = False
        Me.lgs_SociaalFondsWerknemer10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer10.Currency = False
        Me.lgs_SociaalFondsWerknemer10.Location = New System.Drawing.Point(286, 281)
        Me.lgs_SociaalFondsWerknemer10.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer10.Name = "lgs_SociaalFondsWerknemer10"
        Me.lgs_SociaalFondsWerknemer10.Percentage = False
        Me.lgs_SociaalFondsWerknemer10.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer10.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer10.TabIndex = 31
        Me.lgs_SociaalFondsWerknemer10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer10.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer9
        '
        Me.lgs_SociaalFondsWerknemer9.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer9.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer9.AutoFill = False
        Me.lgs_SociaalFondsWerknemer9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer9.Currency = False
        Me.lgs_SociaalFondsWerknemer9.Location = New System.Drawing.Point(286, 255)
        Me.lgs_SociaalFondsWerknemer9.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer9.Name = "lgs_SociaalFondsWerknemer9"
        Me.lgs_SociaalFondsWerknemer9.Percentage = False
        Me.lgs_SociaalFondsWerknemer9.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer9.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer9.TabIndex = 30
        Me.lgs_SociaalFondsWerknemer9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer9.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer8
        '
        Me.lgs_SociaalFondsWerknemer8.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer8.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer8.AutoFill = False
        Me.lgs_SociaalFondsWerknemer8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer8.Currency = False
        Me.lgs_SociaalFondsWerknemer8.Location = New System.Drawing.Point(286, 229)
        Me.lgs_SociaalFondsWerknemer8.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer8.Name = "lgs_SociaalFondsWerknemer8"
        Me.lgs_SociaalFondsWerknemer8.Percentage = False
        Me.lgs_SociaalFondsWerknemer8.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer8.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer8.TabIndex = 29
        Me.lgs_SociaalFondsWerknemer8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer8.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer7
        '
        Me.lgs_SociaalFondsWerknemer7.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer7.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer7.AutoFill = False
        Me.lgs_SociaalFondsWerknemer7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer7.Currency = False
        Me.lgs_SociaalFondsWerknemer7.Location = New System.Drawing.Point(286, 203)
        Me.lgs_SociaalFondsWerknemer7.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer7.Name = "lgs_SociaalFondsWerknemer7"
        Me.lgs_SociaalFondsWerknemer7.Percentage = False
        Me.lgs_SociaalFondsWerknemer7.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer7.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer7.TabIndex = 28
        Me.lgs_SociaalFondsWerknemer7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer7.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer6
        '
        Me.lgs_SociaalFondsWerknemer6.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer6.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer6.AutoFill = False
        Me.lgs_SociaalFondsWerknemer6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer6.Currency = False
        Me.lgs_SociaalFondsWerknemer6.Location = New System.Drawing.Point(286, 177)
        Me.lgs_SociaalFondsWerknemer6.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer6.Name = "lgs_SociaalFondsWerknemer6"
        Me.lgs_SociaalFondsWerknemer6.Percentage = False
        Me.lgs_SociaalFondsWerknemer6.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer6.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer6.TabIndex = 27
        Me.lgs_SociaalFondsWerknemer6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer6.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer5
        '
        Me.lgs_SociaalFondsWerknemer5.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer5.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer5.AutoFill = False
        Me.lgs_SociaalFondsWerknemer5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer5.Currency = False
        Me.lgs_SociaalFondsWerknemer5.Location = New System.Drawing.Point(286, 151)
        Me.lgs_SociaalFondsWerknemer5.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer5.Name = "lgs_SociaalFondsWerknemer5"
        Me.lgs_SociaalFondsWerknemer5.Percentage = False
        Me.lgs_SociaalFondsWerknemer5.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer5.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer5.TabIndex = 26
        Me.lgs_SociaalFondsWerknemer5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer5.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer4
        '
        Me.lgs_SociaalFondsWerknemer4.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer4.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer4.AutoFill = False
        Me.lgs_SociaalFondsWerknemer4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer4.Currency = False
        Me.lgs_SociaalFondsWerknemer4.Location = New System.Drawing.Point(286, 125)
        Me.lgs_SociaalFondsWerknemer4.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer4.Name = "lgs_SociaalFondsWerknemer4"
        Me.lgs_SociaalFondsWerknemer4.Percentage = False
        Me.lgs_SociaalFondsWerknemer4.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer4.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer4.TabIndex = 25
        Me.lgs_SociaalFondsWerknemer4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer4.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer3
        '
        Me.lgs_SociaalFondsWerknemer3.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer3.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer3.AutoFill = False
        Me.lgs_SociaalFondsWerknemer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer3.Currency = False
        Me.lgs_SociaalFondsWerknemer3.Location = New System.Drawing.Point(286, 99)
        Me.lgs_SociaalFondsWerknemer3.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer3.Name = "lgs_SociaalFondsWerknemer3"
        Me.lgs_SociaalFondsWerknemer3.Percentage = False
        Me.lgs_SociaalFondsWerknemer3.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer3.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer3.TabIndex = 24
        Me.lgs_SociaalFondsWerknemer3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer3.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer2
        '
        Me.lgs_SociaalFondsWerknemer2.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer2.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer2.AutoFill = False
        Me.lgs_SociaalFondsWerknemer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer2.Currency = False
        Me.lgs_SociaalFondsWerknemer2.Location = New System.Drawing.Point(286, 73)
        Me.lgs_SociaalFondsWerknemer2.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer2.Name = "lgs_SociaalFondsWerknemer2"
        Me.lgs_SociaalFondsWerknemer2.Percentage = False
        Me.lgs_SociaalFondsWerknemer2.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer2.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer2.TabIndex = 23
        Me.lgs_SociaalFondsWerknemer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer2.VerplichtNegatief = True
        '
        'lgs_SociaalFondsWerknemer1
        '
        Me.lgs_SociaalFondsWerknemer1.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerknemer1.AllowMinSign = True
        Me.lgs_SociaalFondsWerknemer1.AutoFill = False
        Me.lgs_SociaalFondsWerknemer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lgs_SociaalFondsWerknemer1.Currency = False
        Me.lgs_SociaalFondsWerknemer1.Location = New System.Drawing.Point(286, 47)
        Me.lgs_SociaalFondsWerknemer1.MaxLength = 10
        Me.lgs_SociaalFondsWerknemer1.Name = "lgs_SociaalFondsWerknemer1"
        Me.lgs_SociaalFondsWerknemer1.Percentage = False
        Me.lgs_SociaalFondsWerknemer1.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerknemer1.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerknemer1.TabIndex = 22
        Me.lgs_SociaalFondsWerknemer1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerknemer1.VerplichtNegatief = True
        '
        'lbl_SocialeFondsenWerkgever
        '
        Me.lbl_SocialeFondsenWerkgever.AutoSize = True
        Me.lbl_SocialeFondsenWerkgever.Location = New System.Drawing.Point(166, 31)
        Me.lbl_SocialeFondsenWerkgever.Name = "lbl_SocialeFondsenWerkgever"
        Me.lbl_SocialeFondsenWerkgever.Size = New System.Drawing.Size(85, 13)
        Me.lbl_SocialeFondsenWerkgever.TabIndex = 21
        Me.lbl_SocialeFondsenWerkgever.Text = "Werkgeversdeel"
        '
        'lbl_SociaalFonds10
        '
        Me.lbl_SociaalFonds10.AutoSize = True
        Me.lbl_SociaalFonds10.Location = New System.Drawing.Point(19, 284)
        Me.lbl_SociaalFonds10.Name = "lbl_SociaalFonds10"
        Me.lbl_SociaalFonds10.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds10.TabIndex = 20
        Me.lbl_SociaalFonds10.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds9
        '
        Me.lbl_SociaalFonds9.AutoSize = True
        Me.lbl_SociaalFonds9.Location = New System.Drawing.Point(19, 258)
        Me.lbl_SociaalFonds9.Name = "lbl_SociaalFonds9"
        Me.lbl_SociaalFonds9.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds9.TabIndex = 19
        Me.lbl_SociaalFonds9.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds8
        '
        Me.lbl_SociaalFonds8.AutoSize = True
        Me.lbl_SociaalFonds8.Location = New System.Drawing.Point(19, 232)
        Me.lbl_SociaalFonds8.Name = "lbl_SociaalFonds8"
        Me.lbl_SociaalFonds8.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds8.TabIndex = 18
        Me.lbl_SociaalFonds8.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds7
        '
        Me.lbl_SociaalFonds7.AutoSize = True
        Me.lbl_SociaalFonds7.Location = New System.Drawing.Point(19, 206)
        Me.lbl_SociaalFonds7.Name = "lbl_SociaalFonds7"
        Me.lbl_SociaalFonds7.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds7.TabIndex = 17
        Me.lbl_SociaalFonds7.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds6
        '
        Me.lbl_SociaalFonds6.AutoSize = True
        Me.lbl_SociaalFonds6.Location = New System.Drawing.Point(19, 180)
        Me.lbl_SociaalFonds6.Name = "lbl_SociaalFonds6"
        Me.lbl_SociaalFonds6.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds6.TabIndex = 16
        Me.lbl_SociaalFonds6.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds5
        '
        Me.lbl_SociaalFonds5.AutoSize = True
        Me.lbl_SociaalFonds5.Location = New System.Drawing.Point(19, 154)
        Me.lbl_SociaalFonds5.Name = "lbl_SociaalFonds5"
        Me.lbl_SociaalFonds5.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds5.TabIndex = 15
        Me.lbl_SociaalFonds5.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds4
        '
        Me.lbl_SociaalFonds4.AutoSize = True
        Me.lbl_SociaalFonds4.Location = New System.Drawing.Point(19, 128)
        Me.lbl_SociaalFonds4.Name = "lbl_SociaalFonds4"
        Me.lbl_SociaalFonds4.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds4.TabIndex = 14
        Me.lbl_SociaalFonds4.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds3
        '
        Me.lbl_SociaalFonds3.AutoSize = True
        Me.lbl_SociaalFonds3.Location = New System.Drawing.Point(19, 102)
        Me.lbl_SociaalFonds3.Name = "lbl_SociaalFonds3"
        Me.lbl_SociaalFonds3.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds3.TabIndex = 13
        Me.lbl_SociaalFonds3.Text = "Sociale Fondsen"
        '
        'lbl_SociaalFonds2
        '
        Me.lbl_SociaalFonds2.AutoSize = True
        Me.lbl_SociaalFonds2.Location = New System.Drawing.Point(19, 76)
        Me.lbl_SociaalFonds2.Name = "lbl_SociaalFonds2"
        Me.lbl_SociaalFonds2.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds2.TabIndex = 12
        Me.lbl_SociaalFonds2.Text = "Sociale Fondsen"
        '
        'lgs_SociaalFondsWerkgever10
        '
        Me.lgs_SociaalFondsWerkgever10.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever10.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever10.AutoFill = False
        Me.lgs_SociaalFondsWerkgever10.Currency = False
        Me.lgs_SociaalFondsWerkgever10.Location = New System.Drawing.Point(151, 281)
        Me.lgs_SociaalFondsWerkgever10.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever10.Name = "lgs_SociaalFondsWerkgever10"
        Me.lgs_SociaalFondsWerkgever10.Percentage = False
        Me.lgs_SociaalFondsWerkgever10.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever10.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever10.TabIndex = 11
        Me.lgs_SociaalFondsWerkgever10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever10.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever9
        '
        Me.lgs_SociaalFondsWerkgever9.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever9.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever9.AutoFill = False
        Me.lgs_SociaalFondsWerkgever9.Currency = False
        Me.lgs_SociaalFondsWerkgever9.Location = New System.Drawing.Point(151, 255)
        Me.lgs_SociaalFondsWerkgever9.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever9.Name = "lgs_SociaalFondsWerkgever9"
        Me.lgs_SociaalFondsWerkgever9.Percentage = False
        Me.lgs_SociaalFondsWerkgever9.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever9.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever9.TabIndex = 10
        Me.lgs_SociaalFondsWerkgever9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever9.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever8
        '
        Me.lgs_SociaalFondsWerkgever8.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever8.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever8.AutoFill = False
        Me.lgs_SociaalFondsWerkgever8.Currency = False
        Me.lgs_SociaalFondsWerkgever8.Location = New System.Drawing.Point(151, 229)
        Me.lgs_SociaalFondsWerkgever8.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever8.Name = "lgs_SociaalFondsWerkgever8"
        Me.lgs_SociaalFondsWerkgever8.Percentage = False
        Me.lgs_SociaalFondsWerkgever8.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever8.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever8.TabIndex = 9
        Me.lgs_SociaalFondsWerkgever8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever8.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever7
        '
        Me.lgs_SociaalFondsWerkgever7.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever7.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever7.AutoFill = False
        Me.lgs_SociaalFondsWerkgever7.Currency = False
        Me.lgs_SociaalFondsWerkgever7.Location = New System.Drawing.Point(151, 203)
        Me.lgs_SociaalFondsWerkgever7.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever7.Name = "lgs_SociaalFondsWerkgever7"
        Me.lgs_SociaalFondsWerkgever7.Percentage = False
        Me.lgs_SociaalFondsWerkgever7.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever7.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever7.TabIndex = 8
        Me.lgs_SociaalFondsWerkgever7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever7.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever6
        '
        Me.lgs_SociaalFondsWerkgever6.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever6.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever6.AutoFill = False
        Me.lgs_SociaalFondsWerkgever6.Currency = False
        Me.lgs_SociaalFondsWerkgever6.Location = New System.Drawing.Point(151, 177)
        Me.lgs_SociaalFondsWerkgever6.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever6.Name = "lgs_SociaalFondsWerkgever6"
        Me.lgs_SociaalFondsWerkgever6.Percentage = False
        Me.lgs_SociaalFondsWerkgever6.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever6.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever6.TabIndex = 7
        Me.lgs_SociaalFondsWerkgever6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever6.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever5
        '
        Me.lgs_SociaalFondsWerkgever5.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever5.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever5.AutoFill = False
        Me.lgs_SociaalFondsWerkgever5.Currency = False
        Me.lgs_SociaalFondsWerkgever5.Location = New System.Drawing.Point(151, 151)
        Me.lgs_SociaalFondsWerkgever5.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever5.Name = "lgs_SociaalFondsWerkgever5"
        Me.lgs_SociaalFondsWerkgever5.Percentage = False
        Me.lgs_SociaalFondsWerkgever5.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever5.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever5.TabIndex = 6
        Me.lgs_SociaalFondsWerkgever5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever5.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever4
        '
        Me.lgs_SociaalFondsWerkgever4.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever4.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever4.AutoFill = False
        Me.lgs_SociaalFondsWerkgever4.Currency = False
        Me.lgs_SociaalFondsWerkgever4.Location = New System.Drawing.Point(151, 125)
        Me.lgs_SociaalFondsWerkgever4.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever4.Name = "lgs_SociaalFondsWerkgever4"
        Me.lgs_SociaalFondsWerkgever4.Percentage = False
        Me.lgs_SociaalFondsWerkgever4.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever4.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever4.TabIndex = 5
        Me.lgs_SociaalFondsWerkgever4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever4.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever3
        '
        Me.lgs_SociaalFondsWerkgever3.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever3.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever3.AutoFill = False
        Me.lgs_SociaalFondsWerkgever3.Currency = False
        Me.lgs_SociaalFondsWerkgever3.Location = New System.Drawing.Point(151, 99)
        Me.lgs_SociaalFondsWerkgever3.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever3.Name = "lgs_SociaalFondsWerkgever3"
        Me.lgs_SociaalFondsWerkgever3.Percentage = False
        Me.lgs_SociaalFondsWerkgever3.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever3.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever3.TabIndex = 4
        Me.lgs_SociaalFondsWerkgever3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever3.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever2
        '
        Me.lgs_SociaalFondsWerkgever2.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever2.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever2.AutoFill = False
        Me.lgs_SociaalFondsWerkgever2.Currency = False
        Me.lgs_SociaalFondsWerkgever2.Location = New System.Drawing.Point(151, 73)
        Me.lgs_SociaalFondsWerkgever2.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever2.Name = "lgs_SociaalFondsWerkgever2"
        Me.lgs_SociaalFondsWerkgever2.Percentage = False
        Me.lgs_SociaalFondsWerkgever2.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever2.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever2.TabIndex = 3
        Me.lgs_SociaalFondsWerkgever2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever2.VerplichtNegatief = False
        '
        'lgs_SociaalFondsWerkgever1
        '
        Me.lgs_SociaalFondsWerkgever1.AantalDecimalen = 2
        Me.lgs_SociaalFondsWerkgever1.AllowMinSign = False
        Me.lgs_SociaalFondsWerkgever1.AutoFill = False
        Me.lgs_SociaalFondsWerkgever1.Currency = False
        Me.lgs_SociaalFondsWerkgever1.Location = New System.Drawing.Point(151, 47)
        Me.lgs_SociaalFondsWerkgever1.MaxLength = 10
        Me.lgs_SociaalFondsWerkgever1.Name = "lgs_SociaalFondsWerkgever1"
        Me.lgs_SociaalFondsWerkgever1.Percentage = False
        Me.lgs_SociaalFondsWerkgever1.SelectAllOnFocus = True
        Me.lgs_SociaalFondsWerkgever1.Size = New System.Drawing.Size(95, 20)
        Me.lgs_SociaalFondsWerkgever1.TabIndex = 2
        Me.lgs_SociaalFondsWerkgever1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SociaalFondsWerkgever1.VerplichtNegatief = False
        '
        'lbl_SociaalFonds1
        '
        Me.lbl_SociaalFonds1.AutoSize = True
        Me.lbl_SociaalFonds1.Location = New System.Drawing.Point(19, 50)
        Me.lbl_SociaalFonds1.Name = "lbl_SociaalFonds1"
        Me.lbl_SociaalFonds1.Size = New System.Drawing.Size(86, 13)
        Me.lbl_SociaalFonds1.TabIndex = 0
        Me.lbl_SociaalFonds1.Text = "Sociale Fondsen"
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(713, 122)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 2
        Me.cmd_Einde.Text = "Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(829, 85)
        Me.Panel1.TabIndex = 24
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FormTitle.Location = New System.Drawing.Point(21, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(504, 26)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Dit zijn cumulatieven die vooraf gaan aan de slips (dus per begin boekjaar). Zie h" & _
            "elp F1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "De velden met een achtergrondkleur vult u NEGATIEF in."
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(718, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'frm_Cumulatieven
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 557)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.tbc_Cumulatieven)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Cumulatieven"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cumulatieven"
        Me.tbc_Cumulatieven.ResumeLayout(False)
        Me.tbp_Diversen.ResumeLayout(False)
        Me.tbp_Diversen.PerformLayout()
        Me.tbp_Grondslagen.ResumeLayout(False)
        Me.grb_Grondslagen.ResumeLayout(False)
        Me.grb_Grondslagen.PerformLayout()
        Me.tbp_Pensioen.ResumeLayout(False)
        Me.grb_Pensioen.ResumeLayout(False)
        Me.grb_Pensioen.PerformLayout()
        Me.tbp_WerkNemerVerzekeringen.ResumeLayout(False)
        Me.tbp_WerkNemerVerzekeringen.PerformLayout()
        Me.grb_WerknemersVerzekeringen.ResumeLayout(False)
        Me.grb_WerknemersVerzekeringen.PerformLayout()
        Me.tbp_SocialeFondsen.ResumeLayout(False)
        Me.grb_SocialeFondsen.ResumeLayout(False)
        Me.grb_SocialeFondsen.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
