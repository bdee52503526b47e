Partial Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LayoutOptions))
            pnl_FormHeader = New System.Windows.Forms.Panel()
            lbl_FormTitle = New System.Windows.Forms.Label()
            pcb_Logo = New System.Windows.Forms.PictureBox()
            cmd_Help = New System.Windows.Forms.Button()
            cmd_Voorbeeld = New System.Windows.Forms.Button()
            cmd_Einde = New System.Windows.Forms.Button()
            lst_LayoutCodes = New System.Windows.Forms.ListBox()
            lbl_Naam = New System.Windows.Forms.Label()
            txt_Naam = New System.Windows.Forms.TextBox()
            txt_Omschrijving = New System.Windows.Forms.TextBox()
            lbl_Omschrijving = New System.Windows.Forms.Label()
            txt_ExtraInfo = New System.Windows.Forms.TextBox()
            lbl_ExtraInfo = New System.Windows.Forms.Label()
            tbc_LayoutGegevens = New System.Windows.Forms.TabControl()
            tbp_Algemeen = New System.Windows.Forms.TabPage()
            chk_GeenKoppen = New System.Windows.Forms.CheckBox()
            grp_Kader = New System.Windows.Forms.GroupBox()
            cmd_KaderLijnKleur = New System.Windows.Forms.Button()
            Label1 = New System.Windows.Forms.Label()
            lbl_KaderRight = New System.Windows.Forms.Label()
            lgs_KaderRight = New SelnoDor.SelnoDorNumberBox()
            lgs_KaderBottom = New SelnoDor.SelnoDorNumberBox()
            chk_KaderPrinten = New System.Windows.Forms.CheckBox()
            lgs_KaderTop = New SelnoDor.SelnoDorNumberBox()
            lgs_KaderLeft = New SelnoDor.SelnoDorNumberBox()
            lblKaderBottom = New System.Windows.Forms.Label()
            lbl_KaderBovenkant = New System.Windows.Forms.Label()
            Label5 = New System.Windows.Forms.Label()
            Label6 = New System.Windows.Forms.Label()
            grb_Logo = New System.Windows.Forms.GroupBox()
            lgs_LogoBreed = New SelnoDor.SelnoDorNumberBox()
            lblLogoBreed = New System.Windows.Forms.Label()
            txt_LogoBestandsNaam = New System.Windows.Forms.TextBox()
            lgs_LogoTop = New SelnoDor.SelnoDorNumberBox()
            lgs_LogoLeft = New SelnoDor.SelnoDorNumberBox()
            lbl_LogoBestandNaam = New System.Windows.Forms.Label()
            lbl_LogoTop = New System.Windows.Forms.Label()
            lbl_LogoLeft = New System.Windows.Forms.Label()
            lbl_LogoAfdrukken = New System.Windows.Forms.Label()
            chk_LogoAfdrukken = New System.Windows.Forms.CheckBox()
            tbp_Namen = New System.Windows.Forms.TabPage()
            lbl_PaginaPos6 = New System.Windows.Forms.Label()
            lbl_PaginaPos5 = New System.Windows.Forms.Label()
            lbl_PaginaPos4 = New System.Windows.Forms.Label()
            lbl_PaginaPos3 = New System.Windows.Forms.Label()
            lbl_PaginaPos2 = New System.Windows.Forms.Label()
            lbl_PaginaPos1 = New System.Windows.Forms.Label()
            pnl_Pagina = New System.Windows.Forms.Panel()
            Label3 = New System.Windows.Forms.Label()
            chk_SelnoDorPrint = New System.Windows.Forms.CheckBox()
            chk_LicentieHouderPrint = New System.Windows.Forms.CheckBox()
            lst_Weergave = New System.Windows.Forms.ListBox()
            Label2 = New System.Windows.Forms.Label()
            lbl_Voorbeeld = New System.Windows.Forms.Label()
            txt_LicentieVoorbeeld = New System.Windows.Forms.TextBox()
            lbl_LicFontColor = New System.Windows.Forms.Label()
            cmd_LicFontColor = New System.Windows.Forms.Button()
            lbl_LicFontItalic = New System.Windows.Forms.Label()
            lbl_LicFontBold = New System.Windows.Forms.Label()
            chk_LicFontItalic = New System.Windows.Forms.CheckBox()
            chk_LicFontBold = New System.Windows.Forms.CheckBox()
            cmd_Aanpassen = New System.Windows.Forms.Button()
            lbl_Grootte = New System.Windows.Forms.Label()
            txt_LicFontSize = New System.Windows.Forms.TextBox()
            lbl_LetterType = New System.Windows.Forms.Label()
            txt_LicFontName = New System.Windows.Forms.TextBox()
            lgs_PositieSelnodor = New SelnoDor.SelnoDorNumberBox()
            lbl_PositieSelnodor = New System.Windows.Forms.Label()
            lgs_PositieLicentieHouder = New SelnoDor.SelnoDorNumberBox()
            lbl_PositieLicentieHouder = New System.Windows.Forms.Label()
            tbp_WerkgeverWerknemer = New System.Windows.Forms.TabPage()
            Label15 = New System.Windows.Forms.Label()
            Label14 = New System.Windows.Forms.Label()
            Label13 = New System.Windows.Forms.Label()
            Label12 = New System.Windows.Forms.Label()
            Label11 = New System.Windows.Forms.Label()
            Label10 = New System.Windows.Forms.Label()
            Label9 = New System.Windows.Forms.Label()
            lbl_LetterKleur = New System.Windows.Forms.Label()
            lbl_Schuin = New System.Windows.Forms.Label()
            lbl_Vet = New System.Windows.Forms.Label()
            lbl_LetterGrootte2 = New System.Windows.Forms.Label()
            lbl_Lettertype2 = New System.Windows.Forms.Label()
            Label8 = New System.Windows.Forms.Label()
            Label7 = New System.Windows.Forms.Label()
            grp_Werknemer = New System.Windows.Forms.GroupBox()
            cmd_WerknemerKaderLineColor = New System.Windows.Forms.Button()
            cmd_WerknemerkaderBackColor = New System.Windows.Forms.Button()
            lgs_WerknemerKaderPosBottom = New SelnoDor.SelnoDorNumberBox()
            lgs_WerknemerKaderPosRight = New SelnoDor.SelnoDorNumberBox()
            lgs_WerknemerKaderPosTop = New SelnoDor.SelnoDorNumberBox()
            lgs_WerknemerKaderPosLeft = New SelnoDor.SelnoDorNumberBox()
            chk_WerknemerKader = New System.Windows.Forms.CheckBox()
            cmd_WerknemerFontColor = New System.Windows.Forms.Button()
            chk_WerknemerFontItalic = New System.Windows.Forms.CheckBox()
            chk_WerknemerFontBold = New System.Windows.Forms.CheckBox()
            cmd_WerknemerFont = New System.Windows.Forms.Button()
            txt_WerknemerFontSize = New System.Windows.Forms.TextBox()
            txt_WerknemerFontName = New System.Windows.Forms.TextBox()
            lgs_WerknemerRegelAfstand = New SelnoDor.SelnoDorNumberBox()
            lgs_WerknemerPosTop = New SelnoDor.SelnoDorNumberBox()
            lgs_WerknemerPosLeft = New SelnoDor.SelnoDorNumberBox()
            grp_Werkgever = New System.Windows.Forms.GroupBox()
            cmd_WerkgeverKaderLineColor = New System.Windows.Forms.Button()
            cmd_WerkgeverKaderBackColor = New System.Windows.Forms.Button()
            lgs_WerkgeverKaderPosBottom = New SelnoDor.SelnoDorNumberBox()
            lgs_WerkgeverKaderPosRight = New SelnoDor.SelnoDorNumberBox()
            lgs_WerkgeverKaderPosTop = New SelnoDor.SelnoDorNumberBox()
            lgs_WerkgeverKaderPosLeft = New SelnoDor.SelnoDorNumberBox()
            chk_WerkgeverKader = New System.Windows.Forms.CheckBox()
            cmd_WerkgeverFontColor = New System.Windows.Forms.Button()
            chk_WerkgeverFontItalic = New System.Windows.Forms.CheckBox()
            chk_WerkgeverFontBold = New System.Windows.Forms.CheckBox()
            cmd_WerkgeverFont = New System.Windows.Forms.Button()
            txt_WerkgeverFontSize = New System.Windows.Forms.TextBox()
            txt_WerkgeverFontName = New System.Windows.Forms.TextBox()
            lgs_WerkgeverRegelafstand = New SelnoDor.SelnoDorNumberBox()
            lgs_WerkgeverPosTop = New SelnoDor.SelnoDorNumberBox()
            lgs_WerkgeverPosLeft = New SelnoDor.SelnoDorNumberBox()
            Label4 = New System.Windows.Forms.Label()
            tbp_BasisGegevens = New System.Windows.Forms.TabPage()
            lbl_BasisKaderLineColor = New System.Windows.Forms.Label()
            lbl_BasisKader = New System.Windows.Forms.Label()
            lbl_BasisKaderBackColor = New System.Windows.Forms.Label()
            lbl_BasisFontColor = New System.Windows.Forms.Label()
            grp_BasisGegevens = New System.Windows.Forms.GroupBox()
            cmd_BasisKaderLineColor = New System.Windows.Forms.Button()
            chk_BasisKader = New System.Windows.Forms.CheckBox()
            cmd_BasisKaderBackColor = New System.Windows.Forms.Button()
            cmd_BasisFontColor = New System.Windows.Forms.Button()
            chk_BasisFontItalic = New System.Windows.Forms.CheckBox()
            chk_BasisFontBold = New System.Windows.Forms.CheckBox()
            cmd_BasisSetFont = New System.Windows.Forms.Button()
            txt_BasisFontSize = New System.Windows.Forms.TextBox()
            txt_BasisFontName = New System.Windows.Forms.TextBox()
            lbl_BasisFontItalic = New System.Windows.Forms.Label()
            lbl_BasisFontBold = New System.Windows.Forms.Label()
            lbl_BasisFontSize = New System.Windows.Forms.Label()
            lbl_BasisFontName = New System.Windows.Forms.Label()
            grp_KopRegel = New System.Windows.Forms.GroupBox()
            cmd_KopRegelKaderLineColor = New System.Windows.Forms.Button()
            chk_KopregelKader = New System.Windows.Forms.CheckBox()
            cmd_KopRegelKaderBackColor = New System.Windows.Forms.Button()
            cmd_KopRegelFontColor = New System.Windows.Forms.Button()
            chk_KopRegelFontItalic = New System.Windows.Forms.CheckBox()
            chk_KopRegelFontBold = New System.Windows.Forms.CheckBox()
            cmd_KopRegelSetFont = New System.Windows.Forms.Button()
            txt_KopRegelFontSize = New System.Windows.Forms.TextBox()
            txt_KopRegelFontName = New System.Windows.Forms.TextBox()
            Label20 = New System.Windows.Forms.Label()
            Label19 = New System.Windows.Forms.Label()
            lgs_BasisKolom2Breedte = New SelnoDor.SelnoDorNumberBox()
            Label17 = New System.Windows.Forms.Label()
            lgs_BasisKolom1Breedte = New SelnoDor.SelnoDorNumberBox()
            Label18 = New System.Windows.Forms.Label()
            lgs_BasisPosTop = New SelnoDor.SelnoDorNumberBox()
            lbl_BasisPosTop = New System.Windows.Forms.Label()
            lgs_BasisPosLeft = New SelnoDor.SelnoDorNumberBox()
            Label16 = New System.Windows.Forms.Label()
            tbp_Cumulatieven = New System.Windows.Forms.TabPage()
            cmd_CumKopieren = New System.Windows.Forms.Button()
            chk_CumEvenlangBasis = New System.Windows.Forms.CheckBox()
            chk_CumDirectOnderBasis = New System.Windows.Forms.CheckBox()
            lgs_CumKolom2Breedte = New SelnoDor.SelnoDorNumberBox()
            Label31 = New System.Windows.Forms.Label()
            lgs_CumKolom1Breedte = New SelnoDor.SelnoDorNumberBox()
            Label32 = New System.Windows.Forms.Label()
            Label33 = New System.Windows.Forms.Label()
            Label34 = New System.Windows.Forms.Label()
            Label21 = New System.Windows.Forms.Label()
            Label22 = New System.Windows.Forms.Label()
            Label23 = New System.Windows.Forms.Label()
            Label24 = New System.Windows.Forms.Label()
            Label25 = New System.Windows.Forms.Label()
            Label26 = New System.Windows.Forms.Label()
            Label27 = New System.Windows.Forms.Label()
            Label28 = New System.Windows.Forms.Label()
            GroupBox2 = New System.Windows.Forms.GroupBox()
            cmd_CumGegevensKaderLineColor = New System.Windows.Forms.Button()
            chk_CumGegevensKader = New System.Windows.Forms.CheckBox()
            cmd_CumGegevensBackColor = New System.Windows.Forms.Button()
            cmd_CumGegevensFontColor = New System.Windows.Forms.Button()
            chk_CumGegevensFontItalic = New System.Windows.Forms.CheckBox()
            chk_CumGegevensFontBold = New System.Windows.Forms.CheckBox()
            cmd_CumGegevensSetFont = New System.Windows.Forms.Button()
            txt_CumGegevensFontSize = New System.Windows.Forms.TextBox()
            txt_CumGegevensFontName = New System.Windows.Forms.TextBox()
            GroupBox1 = New System.Windows.Forms.GroupBox()
            cmd_CumKopregelKaderLineColor = New System.Windows.Forms.Button()
            chk_CumKopregelKader = New System.Windows.Forms.CheckBox()
            cmd_CumKopregelBackColor = New System.Windows.Forms.Button()
            cmd_CumKopregelFontColor = New System.Windows.Forms.Button()
            chk_CumKopregelFontItalic = New System.Windows.Forms.CheckBox()
            chk_CumKopregelFontBold = New System.Windows.Forms.CheckBox()
            cmd_CumKopregelSetFont = New System.Windows.Forms.Button()
            txt_CumKopregelFontSize = New System.Windows.Forms.TextBox()
            txt_CumKopregelFontName = New System.Windows.Forms.TextBox()
            tbp_BrutoNetto = New System.Windows.Forms.TabPage()
            Label53 = New System.Windows.Forms.Label()
            cmd_BrutoNettoKopieren = New System.Windows.Forms.Button()
            lgs_BrutoNettoPosTop = New SelnoDor.SelnoDorNumberBox()
            lgs_BrutoNettoPosLeft = New SelnoDor.SelnoDorNumberBox()
            Label35 = New System.Windows.Forms.Label()
            Label36 = New System.Windows.Forms.Label()
            Label37 = New System.Windows.Forms.Label()
            Label38 = New System.Windows.Forms.Label()
            Label39 = New System.Windows.Forms.Label()
            Label40 = New System.Windows.Forms.Label()
            Label41 = New System.Windows.Forms.Label()
            Label42 = New System.Windows.Forms.Label()
            Label43 = New System.Windows.Forms.Label()
            Label44 = New System.Windows.Forms.Label()
            GroupBox3 = New System.Windows.Forms.GroupBox()
            cmd_BrutoNettoGegevensRightColumnColor = New System.Windows.Forms.Button()
            cmd_BrutoNettoGegevensKaderLineColor = New System.Windows.Forms.Button()
            chk_BrutoNettoGegevensKader = New System.Windows.Forms.CheckBox()
            cmd_BrutoNettoGegevensBackColor = New System.Windows.Forms.Button()
            cmd_BrutoNettoGegevensFontColor = New System.Windows.Forms.Button()
            chk_BrutoNettoGegevensFontItalic = New System.Windows.Forms.CheckBox()
            chk_BrutoNettoGegevensFontBold = New System.Windows.Forms.CheckBox()
            cmd_BrutoNettoGegevensSetFont = New System.Windows.Forms.Button()
            txt_BrutoNettoGegevensFontSize = New System.Windows.Forms.TextBox()
            txt_BrutoNettoGegevensFontName = New System.Windows.Forms.TextBox()
            GroupBox4 = New System.Windows.Forms.GroupBox()
            cmd_BrutoNettoKopregelKaderLineColor = New System.Windows.Forms.Button()
            chk_BrutoNettoKopregelKader = New System.Windows.Forms.CheckBox()
            cmd_BrutoNettoKopregelBackcolor = New System.Windows.Forms.Button()
            cmd_BrutoNettoKopregelFontColor = New System.Windows.Forms.Button()
            chk_BrutoNettoKopregelFontItalic = New System.Windows.Forms.CheckBox()
            chk_BrutoNettoKopregelFontBold = New System.Windows.Forms.CheckBox()
            cmd_BrutoNettoKopregelSetFont = New System.Windows.Forms.Button()
            txt_BrutoNettoKopregelFontSize = New System.Windows.Forms.TextBox()
            txt_BrutoNettoKopregelFontName = New System.Windows.Forms.TextBox()
            tbp_Reserveringen = New System.Windows.Forms.TabPage()
            cmd_ReserveringKopieer = New System.Windows.Forms.Button()
            lgs_ReserveringPosTop = New SelnoDor.SelnoDorNumberBox()
            lgs_ReserveringPosLeft = New SelnoDor.SelnoDorNumberBox()
            Label29 = New System.Windows.Forms.Label()
            Label30 = New System.Windows.Forms.Label()
            Label45 = New System.Windows.Forms.Label()
            Label46 = New System.Windows.Forms.Label()
            Label47 = New System.Windows.Forms.Label()
            Label48 = New System.Windows.Forms.Label()
            Label49 = New System.Windows.Forms.Label()
            Label50 = New System.Windows.Forms.Label()
            Label51 = New System.Windows.Forms.Label()
            Label52 = New System.Windows.Forms.Label()
            GroupBox5 = New System.Windows.Forms.GroupBox()
            cmd_ReserveringGegevensKaderLineColor = New System.Windows.Forms.Button()
            chk_ReserveringGegevensKader = New System.Windows.Forms.CheckBox()
            cmd_ReserveringGegevensBackcolor = New System.Windows.Forms.Button()
            cmd_ReserveringGegevensFontColor = New System.Windows.Forms.Button()
            chk_ReserveringGegevensFontItalic = New System.Windows.Forms.CheckBox()
            chk_ReserveringGegevensFontBold = New System.Windows.Forms.CheckBox()
            cmd_ReserveringGegevensSetFont = New System.Windows.Forms.Button()
            txt_ReserveringGegevensFontSize = New System.Windows.Forms.TextBox()
            txt_ReserveringGegevensFontName = New System.Windows.Forms.TextBox()
            GroupBox6 = New System.Windows.Forms.GroupBox()
            cmd_ReserveringKopregelKaderLineColor = New System.Windows.Forms.Button()
            chk_ReserveringKopregelKader = New System.Windows.Forms.CheckBox()
            cmd_ReserveringKopregelBackcolor = New System.Windows.Forms.Button()
            cmd_ReserveringKopregelFontColor = New System.Windows.Forms.Button()
            chk_ReserveringKopregelFontItalic = New System.Windows.Forms.CheckBox()
            chk_ReserveringKopregelFontBold = New System.Windows.Forms.CheckBox()
            cmd_ReserveringKopregelSetFont = New System.Windows.Forms.Button()
            txt_ReserveringKopregelFontSize = New System.Windows.Forms.TextBox()
            txt_ReserveringKopregelFontName = New System.Windows.Forms.TextBox()
            tbp_SnipperVakantie = New System.Windows.Forms.TabPage()
            cmd_SnipVakKopieer = New System.Windows.Forms.Button()
            chk_SnipVakOnderReserveringen = New System.Windows.Forms.CheckBox()
            lgs_SnipVakPosTop = New SelnoDor.SelnoDorNumberBox()
            Label54 = New System.Windows.Forms.Label()
            lgs_SnipVakPosLeft = New SelnoDor.SelnoDorNumberBox()
            Label55 = New System.Windows.Forms.Label()
            Label57 = New System.Windows.Forms.Label()
            Label58 = New System.Windows.Forms.Label()
            Label59 = New System.Windows.Forms.Label()
            Label60 = New System.Windows.Forms.Label()
            Label61 = New System.Windows.Forms.Label()
            Label62 = New System.Windows.Forms.Label()
            Label63 = New System.Windows.Forms.Label()
            Label64 = New System.Windows.Forms.Label()
            Label65 = New System.Windows.Forms.Label()
            GroupBox7 = New System.Windows.Forms.GroupBox()
            cmd_SnipVakGegevensKaderLineColor = New System.Windows.Forms.Button()
            chk_SnipVakGegevensKader = New System.Windows.Forms.CheckBox()
            cmd_SnipVakGegevensBackColor = New System.Windows.Forms.Button()
            cmd_SnipVakGegevensFontColor = New System.Windows.Forms.Button()
            chk_SnipVakGegevensFontItalic = New System.Windows.Forms.CheckBox()
            chk_SnipVakGegevensFontBold = New System.Windows.Forms.CheckBox()
            cmd_SnipVakGegevensSetFont = New System.Windows.Forms.Button()
            txt_SnipVakGegevensFontSize = New System.Windows.Forms.TextBox()
            txt_SnipVakGegevensFontName = New System.Windows.Forms.TextBox()
            GroupBox8 = New System.Windows.Forms.GroupBox()
            cmd_SnipVakKopregelKaderLineColor = New System.Windows.Forms.Button()
            chk_SnipVakKopregelKader = New System.Windows.Forms.CheckBox()
            cmd_SnipVakKopregelBackColor = New System.Windows.Forms.Button()
            cmd_SnipVakKopregelFontColor = New System.Windows.Forms.Button()
            chk_SnipVakKopregelFontItalic = New System.Windows.Forms.CheckBox()
            chk_SnipVakKopregelFontBold = New System.Windows.Forms.CheckBox()
            cmd_SnipVakKopregelSetFont = New System.Windows.Forms.Button()
            txt_SnipVakKopregelFontSize = New System.Windows.Forms.TextBox()
            txt_SnipVakKopregelFontName = New System.Windows.Forms.TextBox()
            TabPage4 = New System.Windows.Forms.TabPage()
            grp_Boodschap = New System.Windows.Forms.GroupBox()
            lbl_BoodschapLetterKleur = New System.Windows.Forms.Label()
            cmd_BoodschapLetterKleur = New System.Windows.Forms.Button()
            lgs_BoodschapPageTop = New SelnoDor.SelnoDorNumberBox()
            Label69 = New System.Windows.Forms.Label()
            lgs_BoodschapPageLeft = New SelnoDor.SelnoDorNumberBox()
            Label70 = New System.Windows.Forms.Label()
            Label56 = New System.Windows.Forms.Label()
            Label66 = New System.Windows.Forms.Label()
            Label67 = New System.Windows.Forms.Label()
            Label68 = New System.Windows.Forms.Label()
            chk_BoodschapFontItalic = New System.Windows.Forms.CheckBox()
            chk_BoodschapFontBold = New System.Windows.Forms.CheckBox()
            cmd_BoodschapSetFont = New System.Windows.Forms.Button()
            txt_BoodschapFontSize = New System.Windows.Forms.TextBox()
            txt_BoodschapFontName = New System.Windows.Forms.TextBox()
            tlt_ToolTipTeksten = New System.Windows.Forms.ToolTip(Me.components)
            clr_KiesKleur = New System.Windows.Forms.ColorDialog()
            fnt_KiesLettertype = New System.Windows.Forms.FontDialog()
            pnl_FormHeader.SuspendLayout()
            CType(pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
            tbc_LayoutGegevens.SuspendLayout()
            tbp_Algemeen.SuspendLayout()
            grp_Kader.SuspendLayout()
            grb_Logo.SuspendLayout()
            tbp_Namen.SuspendLayout()
            tbp_WerkgeverWerknemer.SuspendLayout()
            grp_Werknemer.SuspendLayout()
            grp_Werkgever.SuspendLayout()
            tbp_BasisGegevens.SuspendLayout()
            grp_BasisGegevens.SuspendLayout()
            grp_KopRegel.SuspendLayout()
            tbp_Cumulatieven.SuspendLayout()
            GroupBox2.SuspendLayout()
            GroupBox1.SuspendLayout()
            tbp_BrutoNetto.SuspendLayout()
            GroupBox3.SuspendLayout()
            GroupBox4.SuspendLayout()
            tbp_Reserveringen.SuspendLayout()
            GroupBox5.SuspendLayout()
            GroupBox6.SuspendLayout()
            tbp_SnipperVakantie.SuspendLayout()
            GroupBox7.SuspendLayout()
            GroupBox8.SuspendLayout()
            TabPage4.SuspendLayout()
            grp_Boodschap.SuspendLayout()
            Me.SuspendLayout()
            '
            'pnl_FormHeader
            '
            pnl_FormHeader.BackColor = System.Drawing.Color.White
            pnl_FormHeader.Controls.Add(lbl_FormTitle)
            pnl_FormHeader.Controls.Add(pcb_Logo)
            pnl_FormHeader.Location = New System.Drawing.Point(2, 2)
            pnl_FormHeader.Name = "pnl_FormHeader"
            pnl_FormHeader.Size = New System.Drawing.Size(726, 100)
            pnl_FormHeader.TabIndex = 26
            '
            'lbl_FormTitle
            '
            lbl_FormTitle.AutoSize = True
            lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
            lbl_FormTitle.Name = "lbl_FormTitle"
            lbl_FormTitle.Size = New System.Drawing.Size(520, 78)
            lbl_FormTitle.TabIndex = 25
            lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
            '
            'pcb_Logo
            '
            pcb_Logo.Image = My.Resources.LogoBoven
            pcb_Logo.Location = New System.Drawing.Point(602, 12)
            pcb_Logo.Name = "pcb_Logo"
            pcb_Logo.Size = New System.Drawing.Size(94, 44)
            pcb_Logo.TabIndex = 24
            pcb_Logo.TabStop = False
            '
            'cmd_Help
            '
            cmd_Help.Location = New System.Drawing.Point(604, 189)
            cmd_Help.Name = "cmd_Help"
            cmd_Help.Size = New System.Drawing.Size(95, 25)
            cmd_Help.TabIndex = 33
            cmd_Help.Text = "&Help"
            cmd_Help.UseVisualStyleBackColor = True
            '
            'cmd_Voorbeeld
            '
            cmd_Voorbeeld.Location = New System.Drawing.Point(604, 158)
            cmd_Voorbeeld.Name = "cmd_Voorbeeld"
            cmd_Voorbeeld.Size = New System.Drawing.Size(95, 25)
            cmd_Voorbeeld.TabIndex = 32
            cmd_Voorbeeld.Text = "&Voorbeeld"
            cmd_Voorbeeld.UseVisualStyleBackColor = True
            '
            'cmd_Einde
            '
            cmd_Einde.Location = New System.Drawing.Point(604, 127)
            cmd_Einde.Name = "cmd_Einde"
            cmd_Einde.Size = New System.Drawing.Size(95, 25)
            cmd_Einde.TabIndex = 31
            cmd_Einde.Text = "&Einde"
            cmd_Einde.UseVisualStyleBackColor = True
            '
            'lst_LayoutCodes
            '
            lst_LayoutCodes.FormattingEnabled = True
            lst_LayoutCodes.Location = New System.Drawing.Point(25, 127)
            lst_LayoutCodes.Name = "lst_LayoutCodes"
            lst_LayoutCodes.Size = New System.Drawing.Size(53, 407)
            lst_LayoutCodes.TabIndex = 34
            '
            'lbl_Naam
            '
            lbl_Naam.AutoSize = True
            lbl_Naam.Location = New System.Drawing.Point(110, 130)
            lbl_Naam.Name = "lbl_Naam"
            lbl_Naam.Size = New System.Drawing.Size(35, 13)
            lbl_Naam.TabIndex = 35
            lbl_Naam.Text = "Naam"
            '
            'txt_Naam
            '
            txt_Naam.Location = New System.Drawing.Point(186, 127)
            txt_Naam.Name = "txt_Naam"
            txt_Naam.Size = New System.Drawing.Size(236, 20)
            txt_Naam.TabIndex = 0
            '
            'txt_Omschrijving
            '
            txt_Omschrijving.Location = New System.Drawing.Point(186, 153)
            txt_Omschrijving.Name = "txt_Omschrijving"
            txt_Omschrijving.Size = New System.Drawing.Size(336, 20)
            txt_Omschrijving.TabIndex = 1
            '
            'lbl_Omschrijving
            '
            lbl_Omschrijving.AutoSize = True
            lbl_Omschrijving.Location = New System.Drawing.Point(110, 156)
            lbl_Omschrijving.Name = "lbl_Omschrijving"
            lbl_Omschrijving.Size = New System.Drawing.Size(67, 13)
            lbl_Omschrijving.TabIndex = 37
            lbl_Omschrijving.Text = "Omschrijving"
            '
            'txt_ExtraInfo
            '
            txt_ExtraInfo.Location = New System.Drawing.Point(186, 179)
            txt_ExtraInfo.Name = "txt_ExtraInfo"
            txt_ExtraInfo.Size = New System.Drawing.Size(336, 20)
            txt_ExtraInfo.TabIndex = 2
            '
            'lbl_ExtraInfo
            '
            lbl_ExtraInfo.AutoSize = True
            lbl_ExtraInfo.Location = New System.Drawing.Point(110, 182)
            lbl_ExtraInfo.Name = "lbl_ExtraInfo"
            lbl_ExtraInfo.Size = New System.Drawing.Size(51, 13)
            lbl_ExtraInfo.TabIndex = 39
            lbl_ExtraInfo.Text = "Extra info"
            '
            'tbc_LayoutGegevens
            '
            tbc_LayoutGegevens.Controls.Add(tbp_Algemeen)
            tbc_LayoutGegevens.Controls.Add(tbp_Namen)
            tbc_LayoutGegevens.Controls.Add(tbp_WerkgeverWerknemer)
            tbc_LayoutGegevens.Controls.Add(tbp_BasisGegevens)
            tbc_LayoutGegevens.Controls.Add(tbp_Cumulatieven)
            tbc_LayoutGegevens.Controls.Add(tbp_BrutoNetto)
            tbc_LayoutGegevens.Controls.Add(tbp_Reserveringen)
            tbc_LayoutGegevens.Controls.Add(tbp_SnipperVakantie)
            tbc_LayoutGegevens.Controls.Add(TabPage4)
            tbc_LayoutGegevens.Location = New System.Drawing.Point(113, 223)
            tbc_LayoutGegevens.Name = "tbc_LayoutGegevens"
            tbc_LayoutGegevens.SelectedIndex = 0
            tbc_LayoutGegevens.Size = New System.Drawing.Size(590, 410)
            tbc_LayoutGegevens.TabIndex = 41
            '
            'tbp_Algemeen
            '
            tbp_Algemeen.Controls.Add(chk_GeenKoppen)
            tbp_Algemeen.Controls.Add(grp_Kader)
            tbp_Algemeen.Controls.Add(grb_Logo)
            tbp_Algemeen.Location = New System.Drawing.Point(4, 22)
            tbp_Algemeen.Name = "tbp_Algemeen"
            tbp_Algemeen.Padding = New System.Windows.Forms.Padding(3)
            tbp_Algemeen.Size = New System.Drawing.Size(582, 384)
            tbp_Algemeen.TabIndex = 0
            tbp_Algemeen.Text = "Algemeen"
            tbp_Algemeen.UseVisualStyleBackColor = True
            '
            'chk_GeenKoppen
            '
            chk_GeenKoppen.AutoSize = True
            chk_GeenKoppen.Location = New System.Drawing.Point(323, 42)
            chk_GeenKoppen.Name = "chk_GeenKoppen"
            chk_GeenKoppen.Size = New System.Drawing.Size(165, 17)
            chk_GeenKoppen.TabIndex = 9
            chk_GeenKoppen.Text = "Geen kopjes ivm voorbedrukt"
            chk_GeenKoppen.UseVisualStyleBackColor = True
            '
            'grp_Kader
            '
            grp_Kader.Controls.Add(cmd_KaderLijnKleur)
            grp_Kader.Controls.Add(Label1)
            grp_Kader.Controls.Add(lbl_KaderRight)
            grp_Kader.Controls.Add(lgs_KaderRight)
            grp_Kader.Controls.Add(lgs_KaderBottom)
            grp_Kader.Controls.Add(chk_KaderPrinten)
            grp_Kader.Controls.Add(lgs_KaderTop)
            grp_Kader.Controls.Add(lgs_KaderLeft)
            grp_Kader.Controls.Add(lblKaderBottom)
            grp_Kader.Controls.Add(lbl_KaderBovenkant)
            grp_Kader.Controls.Add(Label5)
            grp_Kader.Controls.Add(Label6)
            grp_Kader.Location = New System.Drawing.Point(15, 191)
            grp_Kader.Name = "grp_Kader"
            grp_Kader.Size = New System.Drawing.Size(290, 173)
            grp_Kader.TabIndex = 8
            grp_Kader.TabStop = False
            grp_Kader.Text = "Kader"
            '
            'cmd_KaderLijnKleur
            '
            cmd_KaderLijnKleur.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_KaderLijnKleur.Location = New System.Drawing.Point(189, 140)
            cmd_KaderLijnKleur.Name = "cmd_KaderLijnKleur"
            cmd_KaderLijnKleur.Size = New System.Drawing.Size(42, 18)
            cmd_KaderLijnKleur.TabIndex = 13
            cmd_KaderLijnKleur.UseVisualStyleBackColor = True
            '
            'Label1
            '
            Label1.AutoSize = True
            Label1.Location = New System.Drawing.Point(14, 140)
            Label1.Name = "Label1"
            Label1.Size = New System.Drawing.Size(109, 13)
            Label1.TabIndex = 12
            Label1.Text = "Kleur van de kaderlijn"
            '
            'lbl_KaderRight
            '
            lbl_KaderRight.AutoSize = True
            lbl_KaderRight.Location = New System.Drawing.Point(14, 73)
            lbl_KaderRight.Name = "lbl_KaderRight"
            lbl_KaderRight.Size = New System.Drawing.Size(130, 13)
            lbl_KaderRight.TabIndex = 11
            lbl_KaderRight.Text = "Afstand rechterkant in mm"
            '
            'lgs_KaderRight
            '
            lgs_KaderRight.AantalDecimalen = 0
            lgs_KaderRight.AllowMinSign = False
            lgs_KaderRight.AutoFill = False
            lgs_KaderRight.Currency = False
            lgs_KaderRight.Location = New System.Drawing.Point(189, 70)
            lgs_KaderRight.MaxLength = 3
            lgs_KaderRight.Name = "lgs_KaderRight"
            lgs_KaderRight.Percentage = False
            lgs_KaderRight.SelectAllOnFocus = True
            lgs_KaderRight.Size = New System.Drawing.Size(43, 20)
            lgs_KaderRight.TabIndex = 2
            lgs_KaderRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_KaderRight.VerplichtNegatief = False
            '
            'lgs_KaderBottom
            '
            lgs_KaderBottom.AantalDecimalen = 0
            lgs_KaderBottom.AllowMinSign = False
            lgs_KaderBottom.AutoFill = False
            lgs_KaderBottom.Currency = False
            lgs_KaderBottom.Location = New System.Drawing.Point(189, 116)
            lgs_KaderBottom.MaxLength = 3
            lgs_KaderBottom.Name = "lgs_KaderBottom"
            lgs_KaderBottom.Percentage = False
            lgs_KaderBottom.SelectAllOnFocus = True
            lgs_KaderBottom.Size = New System.Drawing.Size(43, 20)
            lgs_KaderBottom.TabIndex = 4
            lgs_KaderBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_KaderBottom.VerplichtNegatief = False
            '
            'chk_KaderPrinten
            '
            chk_KaderPrinten.AutoSize = True
            chk_KaderPrinten.Location = New System.Drawing.Point(217, 28)
            chk_KaderPrinten.Name = "chk_KaderPrinten"
            chk_KaderPrinten.Size = New System.Drawing.Size(15, 14)
            chk_KaderPrinten.TabIndex = 0
            chk_KaderPrinten.UseVisualStyleBackColor = True
            '
            'lgs_KaderTop
            '
            lgs_KaderTop.AantalDecimalen = 0
            lgs_KaderTop.AllowMinSign = False
            lgs_KaderTop.AutoFill = False
            lgs_KaderTop.Currency = False
            lgs_KaderTop.Location = New System.Drawing.Point(189, 93)
            lgs_KaderTop.MaxLength = 3
            lgs_KaderTop.Name = "lgs_KaderTop"
            lgs_KaderTop.Percentage = False
            lgs_KaderTop.SelectAllOnFocus = True
            lgs_KaderTop.Size = New System.Drawing.Size(43, 20)
            lgs_KaderTop.TabIndex = 3
            lgs_KaderTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_KaderTop.VerplichtNegatief = False
            '
            'lgs_KaderLeft
            '
            lgs_KaderLeft.AantalDecimalen = 0
            lgs_KaderLeft.AllowMinSign = False
            lgs_KaderLeft.AutoFill = False
            lgs_KaderLeft.Currency = False
            lgs_KaderLeft.Location = New System.Drawing.Point(189, 47)
            lgs_KaderLeft.MaxLength = 3
            lgs_KaderLeft.Name = "lgs_KaderLeft"
            lgs_KaderLeft.Percentage = False
            lgs_KaderLeft.SelectAllOnFocus = True
            lgs_KaderLeft.Size = New System.Drawing.Size(43, 20)
            lgs_KaderLeft.TabIndex = 1
            lgs_KaderLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_KaderLeft.VerplichtNegatief = False
            '
            'lblKaderBottom
            '
            lblKaderBottom.AutoSize = True
            lblKaderBottom.Location = New System.Drawing.Point(14, 119)
            lblKaderBottom.Name = "lblKaderBottom"
            lblKaderBottom.Size = New System.Drawing.Size(124, 13)
            lblKaderBottom.TabIndex = 4
            lblKaderBottom.Text = "Afstand onderkant in mm"
            '
            'lbl_KaderBovenkant
            '
            lbl_KaderBovenkant.AutoSize = True
            lbl_KaderBovenkant.Location = New System.Drawing.Point(14, 96)
            lbl_KaderBovenkant.Name = "lbl_KaderBovenkant"
            lbl_KaderBovenkant.Size = New System.Drawing.Size(127, 13)
            lbl_KaderBovenkant.TabIndex = 3
            lbl_KaderBovenkant.Text = "Afstand bovenkant in mm"
            '
            'Label5
            '
            Label5.AutoSize = True
            Label5.Location = New System.Drawing.Point(14, 50)
            Label5.Name = "Label5"
            Label5.Size = New System.Drawing.Size(122, 13)
            Label5.TabIndex = 2
            Label5.Text = "Afstand linkerkant in mm"
            '
            'Label6
            '
            Label6.AutoSize = True
            Label6.Location = New System.Drawing.Point(14, 28)
            Label6.Name = "Label6"
            Label6.Size = New System.Drawing.Size(158, 13)
            Label6.TabIndex = 1
            Label6.Text = "Kader toepassen in deze lay-out"
            '
            'grb_Logo
            '
            grb_Logo.Controls.Add(lgs_LogoBreed)
            grb_Logo.Controls.Add(lblLogoBreed)
            grb_Logo.Controls.Add(txt_LogoBestandsNaam)
            grb_Logo.Controls.Add(lgs_LogoTop)
            grb_Logo.Controls.Add(lgs_LogoLeft)
            grb_Logo.Controls.Add(lbl_LogoBestandNaam)
            grb_Logo.Controls.Add(lbl_LogoTop)
            grb_Logo.Controls.Add(lbl_LogoLeft)
            grb_Logo.Controls.Add(lbl_LogoAfdrukken)
            grb_Logo.Controls.Add(chk_LogoAfdrukken)
            grb_Logo.Location = New System.Drawing.Point(15, 15)
            grb_Logo.Name = "grb_Logo"
            grb_Logo.Size = New System.Drawing.Size(290, 158)
            grb_Logo.TabIndex = 0
            grb_Logo.TabStop = False
            grb_Logo.Text = "Logo"
            '
            'lgs_LogoBreed
            '
            lgs_LogoBreed.AantalDecimalen = 0
            lgs_LogoBreed.AllowMinSign = False
            lgs_LogoBreed.AutoFill = False
            lgs_LogoBreed.Currency = False
            lgs_LogoBreed.Location = New System.Drawing.Point(217, 93)
            lgs_LogoBreed.MaxLength = 3
            lgs_LogoBreed.Name = "lgs_LogoBreed"
            lgs_LogoBreed.Percentage = False
            lgs_LogoBreed.SelectAllOnFocus = True
            lgs_LogoBreed.Size = New System.Drawing.Size(43, 20)
            lgs_LogoBreed.TabIndex = 6
            lgs_LogoBreed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_LogoBreed.VerplichtNegatief = False
            '
            'lblLogoBreed
            '
            lblLogoBreed.AutoSize = True
            lblLogoBreed.Location = New System.Drawing.Point(14, 95)
            lblLogoBreed.Name = "lblLogoBreed"
            lblLogoBreed.Size = New System.Drawing.Size(74, 13)
            lblLogoBreed.TabIndex = 5
            lblLogoBreed.Text = "Breedte in mm"
            '
            'txt_LogoBestandsNaam
            '
            txt_LogoBestandsNaam.Location = New System.Drawing.Point(146, 121)
            txt_LogoBestandsNaam.Name = "txt_LogoBestandsNaam"
            txt_LogoBestandsNaam.Size = New System.Drawing.Size(114, 20)
            txt_LogoBestandsNaam.TabIndex = 3
            '
            'lgs_LogoTop
            '
            lgs_LogoTop.AantalDecimalen = 0
            lgs_LogoTop.AllowMinSign = False
            lgs_LogoTop.AutoFill = False
            lgs_LogoTop.Currency = False
            lgs_LogoTop.Location = New System.Drawing.Point(217, 70)
            lgs_LogoTop.MaxLength = 3
            lgs_LogoTop.Name = "lgs_LogoTop"
            lgs_LogoTop.Percentage = False
            lgs_LogoTop.SelectAllOnFocus = True
            lgs_LogoTop.Size = New System.Drawing.Size(43, 20)
            lgs_LogoTop.TabIndex = 2
            lgs_LogoTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_LogoTop.VerplichtNegatief = False
            '
            'lgs_LogoLeft
            '
            lgs_LogoLeft.AantalDecimalen = 0
            lgs_LogoLeft.AllowMinSign = False
            lgs_LogoLeft.AutoFill = False
            lgs_LogoLeft.Currency = False
            lgs_LogoLeft.Location = New System.Drawing.Point(217, 47)
            lgs_LogoLeft.MaxLength = 3
            lgs_LogoLeft.Name = "lgs_LogoLeft"
            lgs_LogoLeft.Percentage = False
            lgs_LogoLeft.SelectAllOnFocus = True
            lgs_LogoLeft.Size = New System.Drawing.Size(43, 20)
            lgs_LogoLeft.TabIndex = 1
            lgs_LogoLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_LogoLeft.VerplichtNegatief = False
            '
            'lbl_LogoBestandNaam
            '
            lbl_LogoBestandNaam.AutoSize = True
            lbl_LogoBestandNaam.Location = New System.Drawing.Point(14, 124)
            lbl_LogoBestandNaam.Name = "lbl_LogoBestandNaam"
            lbl_LogoBestandNaam.Size = New System.Drawing.Size(77, 13)
            lbl_LogoBestandNaam.TabIndex = 4
            lbl_LogoBestandNaam.Text = "Bestandsnaam"
            '
            'lbl_LogoTop
            '
            lbl_LogoTop.AutoSize = True
            lbl_LogoTop.Location = New System.Drawing.Point(14, 73)
            lbl_LogoTop.Name = "lbl_LogoTop"
            lbl_LogoTop.Size = New System.Drawing.Size(127, 13)
            lbl_LogoTop.TabIndex = 3
            lbl_LogoTop.Text = "Afstand bovenkant in mm"
            '
            'lbl_LogoLeft
            '
            lbl_LogoLeft.AutoSize = True
            lbl_LogoLeft.Location = New System.Drawing.Point(14, 50)
            lbl_LogoLeft.Name = "lbl_LogoLeft"
            lbl_LogoLeft.Size = New System.Drawing.Size(122, 13)
            lbl_LogoLeft.TabIndex = 2
            lbl_LogoLeft.Text = "Afstand linkerkant in mm"
            '
            'lbl_LogoAfdrukken
            '
            lbl_LogoAfdrukken.AutoSize = True
            lbl_LogoAfdrukken.Location = New System.Drawing.Point(14, 28)
            lbl_LogoAfdrukken.Name = "lbl_LogoAfdrukken"
            lbl_LogoAfdrukken.Size = New System.Drawing.Size(82, 13)
            lbl_LogoAfdrukken.TabIndex = 1
            lbl_LogoAfdrukken.Text = "Logo afdrukken"
            '
            'chk_LogoAfdrukken
            '
            chk_LogoAfdrukken.AutoSize = True
            chk_LogoAfdrukken.Location = New System.Drawing.Point(245, 28)
            chk_LogoAfdrukken.Name = "chk_LogoAfdrukken"
            chk_LogoAfdrukken.Size = New System.Drawing.Size(15, 14)
            chk_LogoAfdrukken.TabIndex = 0
            chk_LogoAfdrukken.UseVisualStyleBackColor = True
            '
            'tbp_Namen
            '
            tbp_Namen.Controls.Add(lbl_PaginaPos6)
            tbp_Namen.Controls.Add(lbl_PaginaPos5)
            tbp_Namen.Controls.Add(lbl_PaginaPos4)
            tbp_Namen.Controls.Add(lbl_PaginaPos3)
            tbp_Namen.Controls.Add(lbl_PaginaPos2)
            tbp_Namen.Controls.Add(lbl_PaginaPos1)
            tbp_Namen.Controls.Add(pnl_Pagina)
            tbp_Namen.Controls.Add(Label3)
            tbp_Namen.Controls.Add(chk_SelnoDorPrint)
            tbp_Namen.Controls.Add(chk_LicentieHouderPrint)
            tbp_Namen.Controls.Add(lst_Weergave)
            tbp_Namen.Controls.Add(Label2)
            tbp_Namen.Controls.Add(lbl_Voorbeeld)
            tbp_Namen.Controls.Add(txt_LicentieVoorbeeld)
            tbp_Namen.Controls.Add(lbl_LicFontColor)
            tbp_Namen.Controls.Add(cmd_LicFontColor)
            tbp_Namen.Controls.Add(lbl_LicFontItalic)
            tbp_Namen.Controls.Add(lbl_LicFontBold)
            tbp_Namen.Controls.Add(chk_LicFontItalic)
            tbp_Namen.Controls.Add(chk_LicFontBold)
            tbp_Namen.Controls.Add(cmd_Aanpassen)
            tbp_Namen.Controls.Add(lbl_Grootte)
            tbp_Namen.Controls.Add(txt_LicFontSize)
            tbp_Namen.Controls.Add(lbl_LetterType)
            tbp_Namen.Controls.Add(txt_LicFontName)
            tbp_Namen.Controls.Add(lgs_PositieSelnodor)
            tbp_Namen.Controls.Add(lbl_PositieSelnodor)
            tbp_Namen.Controls.Add(lgs_PositieLicentieHouder)
            tbp_Namen.Controls.Add(lbl_PositieLicentieHouder)
            tbp_Namen.Location = New System.Drawing.Point(4, 22)
            tbp_Namen.Name = "tbp_Namen"
            tbp_Namen.Padding = New System.Windows.Forms.Padding(3)
            tbp_Namen.Size = New System.Drawing.Size(582, 384)
            tbp_Namen.TabIndex = 1
            tbp_Namen.Text = "Namen"
            tbp_Namen.UseVisualStyleBackColor = True
            '
            'lbl_PaginaPos6
            '
            lbl_PaginaPos6.AutoSize = True
            lbl_PaginaPos6.Location = New System.Drawing.Point(516, 155)
            lbl_PaginaPos6.Name = "lbl_PaginaPos6"
            lbl_PaginaPos6.Size = New System.Drawing.Size(13, 13)
            lbl_PaginaPos6.TabIndex = 29
            lbl_PaginaPos6.Text = "6"
            '
            'lbl_PaginaPos5
            '
            lbl_PaginaPos5.AutoSize = True
            lbl_PaginaPos5.Location = New System.Drawing.Point(481, 155)
            lbl_PaginaPos5.Name = "lbl_PaginaPos5"
            lbl_PaginaPos5.Size = New System.Drawing.Size(13, 13)
            lbl_PaginaPos5.TabIndex = 28
            lbl_PaginaPos5.Text = "5"
            '
            'lbl_PaginaPos4
            '
            lbl_PaginaPos4.AutoSize = True
            lbl_PaginaPos4.Location = New System.Drawing.Point(447, 155)
            lbl_PaginaPos4.Name = "lbl_PaginaPos4"
            lbl_PaginaPos4.Size = New System.Drawing.Size(13, 13)
            lbl_PaginaPos4.TabIndex = 27
            lbl_PaginaPos4.Text = "4"
            '
            'lbl_PaginaPos3
            '
            lbl_PaginaPos3.AutoSize = True
            lbl_PaginaPos3.Location = New System.Drawing.Point(518, 39)
            lbl_PaginaPos3.Name = "lbl_PaginaPos3"
            lbl_PaginaPos3.Size = New System.Drawing.Size(13, 13)
            lbl_PaginaPos3.TabIndex = 26
            lbl_PaginaPos3.Text = "3"
            '
            'lbl_PaginaPos2
            '
            lbl_PaginaPos2.AutoSize = True
            lbl_PaginaPos2.Location = New System.Drawing.Point(483, 39)
            lbl_PaginaPos2.Name = "lbl_PaginaPos2"
            lbl_PaginaPos2.Size = New System.Drawing.Size(13, 13)
            lbl_PaginaPos2.TabIndex = 25
            lbl_PaginaPos2.Text = "2"
            '
            'lbl_PaginaPos1
            '
            lbl_PaginaPos1.AutoSize = True
            lbl_PaginaPos1.Location = New System.Drawing.Point(449, 39)
            lbl_PaginaPos1.Name = "lbl_PaginaPos1"
            lbl_PaginaPos1.Size = New System.Drawing.Size(13, 13)
            lbl_PaginaPos1.TabIndex = 24
            lbl_PaginaPos1.Text = "1"
            '
            'pnl_Pagina
            '
            pnl_Pagina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            pnl_Pagina.Location = New System.Drawing.Point(456, 57)
            pnl_Pagina.Name = "pnl_Pagina"
            pnl_Pagina.Size = New System.Drawing.Size(66, 93)
            pnl_Pagina.TabIndex = 23
            '
            'Label3
            '
            Label3.AutoSize = True
            Label3.Location = New System.Drawing.Point(471, 15)
            Label3.Name = "Label3"
            Label3.Size = New System.Drawing.Size(38, 13)
            Label3.TabIndex = 22
            Label3.Text = "Positie"
            '
            'chk_SelnoDorPrint
            '
            chk_SelnoDorPrint.AutoSize = True
            chk_SelnoDorPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
            chk_SelnoDorPrint.Location = New System.Drawing.Point(271, 38)
            chk_SelnoDorPrint.Name = "chk_SelnoDorPrint"
            chk_SelnoDorPrint.Size = New System.Drawing.Size(75, 17)
            chk_SelnoDorPrint.TabIndex = 21
            chk_SelnoDorPrint.Text = "Afdrukken"
            chk_SelnoDorPrint.UseVisualStyleBackColor = True
            chk_SelnoDorPrint.Visible = False
            '
            'chk_LicentieHouderPrint
            '
            chk_LicentieHouderPrint.AutoSize = True
            chk_LicentieHouderPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
            chk_LicentieHouderPrint.Location = New System.Drawing.Point(271, 14)
            chk_LicentieHouderPrint.Name = "chk_LicentieHouderPrint"
            chk_LicentieHouderPrint.Size = New System.Drawing.Size(75, 17)
            chk_LicentieHouderPrint.TabIndex = 20
            chk_LicentieHouderPrint.Text = "Afdrukken"
            chk_LicentieHouderPrint.UseVisualStyleBackColor = True
            chk_LicentieHouderPrint.Visible = False
            '
            'lst_Weergave
            '
            lst_Weergave.FormattingEnabled = True
            lst_Weergave.Items.AddRange(New Object() {"Vries A.B. de", "A.B. de Vries", "Dhr Vries A.B. de", "Dhr A.B. de Vries", "DHR VRIES A.B. DE"})
            lst_Weergave.Location = New System.Drawing.Point(216, 86)
            lst_Weergave.Name = "lst_Weergave"
            lst_Weergave.Size = New System.Drawing.Size(174, 82)
            lst_Weergave.TabIndex = 19
            '
            'Label2
            '
            Label2.AutoSize = True
            Label2.Location = New System.Drawing.Point(15, 86)
            Label2.Name = "Label2"
            Label2.Size = New System.Drawing.Size(174, 13)
            Label2.TabIndex = 18
            Label2.Text = "Weergave naam werknemer op slip"
            '
            'lbl_Voorbeeld
            '
            lbl_Voorbeeld.AutoSize = True
            lbl_Voorbeeld.Location = New System.Drawing.Point(15, 312)
            lbl_Voorbeeld.Name = "lbl_Voorbeeld"
            lbl_Voorbeeld.Size = New System.Drawing.Size(55, 13)
            lbl_Voorbeeld.TabIndex = 17
            lbl_Voorbeeld.Text = "Voorbeeld"
            lbl_Voorbeeld.Visible = False
            '
            'txt_LicentieVoorbeeld
            '
            txt_LicentieVoorbeeld.Location = New System.Drawing.Point(216, 309)
            txt_LicentieVoorbeeld.Name = "txt_LicentieVoorbeeld"
            txt_LicentieVoorbeeld.Size = New System.Drawing.Size(282, 20)
            txt_LicentieVoorbeeld.TabIndex = 16
            txt_LicentieVoorbeeld.Visible = False
            '
            'lbl_LicFontColor
            '
            lbl_LicFontColor.AutoSize = True
            lbl_LicFontColor.Location = New System.Drawing.Point(15, 288)
            lbl_LicFontColor.Name = "lbl_LicFontColor"
            lbl_LicFontColor.Size = New System.Drawing.Size(31, 13)
            lbl_LicFontColor.TabIndex = 15
            lbl_LicFontColor.Text = "Kleur"
            lbl_LicFontColor.Visible = False
            '
            'cmd_LicFontColor
            '
            cmd_LicFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_LicFontColor.Location = New System.Drawing.Point(216, 285)
            cmd_LicFontColor.Name = "cmd_LicFontColor"
            cmd_LicFontColor.Size = New System.Drawing.Size(42, 18)
            cmd_LicFontColor.TabIndex = 14
            cmd_LicFontColor.UseVisualStyleBackColor = True
            cmd_LicFontColor.Visible = False
            '
            'lbl_LicFontItalic
            '
            lbl_LicFontItalic.AutoSize = True
            lbl_LicFontItalic.Location = New System.Drawing.Point(15, 265)
            lbl_LicFontItalic.Name = "lbl_LicFontItalic"
            lbl_LicFontItalic.Size = New System.Drawing.Size(40, 13)
            lbl_LicFontItalic.TabIndex = 12
            lbl_LicFontItalic.Text = "Schuin"
            lbl_LicFontItalic.Visible = False
            '
            'lbl_LicFontBold
            '
            lbl_LicFontBold.AutoSize = True
            lbl_LicFontBold.Location = New System.Drawing.Point(15, 245)
            lbl_LicFontBold.Name = "lbl_LicFontBold"
            lbl_LicFontBold.Size = New System.Drawing.Size(23, 13)
            lbl_LicFontBold.TabIndex = 11
            lbl_LicFontBold.Text = "Vet"
            lbl_LicFontBold.Visible = False
            '
            'chk_LicFontItalic
            '
            chk_LicFontItalic.AutoSize = True
            chk_LicFontItalic.Enabled = False
            chk_LicFontItalic.Location = New System.Drawing.Point(216, 265)
            chk_LicFontItalic.Name = "chk_LicFontItalic"
            chk_LicFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_LicFontItalic.TabIndex = 10
            chk_LicFontItalic.UseVisualStyleBackColor = True
            chk_LicFontItalic.Visible = False
            '
            'chk_LicFontBold
            '
            chk_LicFontBold.AutoSize = True
            chk_LicFontBold.BackColor = System.Drawing.SystemColors.Control
            chk_LicFontBold.Enabled = False
            chk_LicFontBold.Location = New System.Drawing.Point(216, 245)
            chk_LicFontBold.Name = "chk_LicFontBold"
            chk_LicFontBold.Size = New System.Drawing.Size(15, 14)
            chk_LicFontBold.TabIndex = 9
            chk_LicFontBold.UseVisualStyleBackColor = False
            chk_LicFontBold.Visible = False
            '
            'cmd_Aanpassen
            '
            cmd_Aanpassen.Location = New System.Drawing.Point(330, 193)
            cmd_Aanpassen.Name = "cmd_Aanpassen"
            cmd_Aanpassen.Size = New System.Drawing.Size(77, 23)
            cmd_Aanpassen.TabIndex = 8
            cmd_Aanpassen.Text = "&Aanpassen"
            cmd_Aanpassen.UseVisualStyleBackColor = True
            cmd_Aanpassen.Visible = False
            '
            'lbl_Grootte
            '
            lbl_Grootte.AutoSize = True
            lbl_Grootte.Location = New System.Drawing.Point(15, 222)
            lbl_Grootte.Name = "lbl_Grootte"
            lbl_Grootte.Size = New System.Drawing.Size(42, 13)
            lbl_Grootte.TabIndex = 7
            lbl_Grootte.Text = "Grootte"
            lbl_Grootte.Visible = False
            '
            'txt_LicFontSize
            '
            txt_LicFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_LicFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_LicFontSize.Enabled = False
            txt_LicFontSize.Location = New System.Drawing.Point(216, 219)
            txt_LicFontSize.Name = "txt_LicFontSize"
            txt_LicFontSize.Size = New System.Drawing.Size(100, 20)
            txt_LicFontSize.TabIndex = 6
            txt_LicFontSize.Visible = False
            '
            'lbl_LetterType
            '
            lbl_LetterType.AutoSize = True
            lbl_LetterType.Location = New System.Drawing.Point(15, 196)
            lbl_LetterType.Name = "lbl_LetterType"
            lbl_LetterType.Size = New System.Drawing.Size(54, 13)
            lbl_LetterType.TabIndex = 5
            lbl_LetterType.Text = "Lettertype"
            lbl_LetterType.Visible = False
            '
            'txt_LicFontName
            '
            txt_LicFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_LicFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_LicFontName.Enabled = False
            txt_LicFontName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            txt_LicFontName.Location = New System.Drawing.Point(216, 193)
            txt_LicFontName.Name = "txt_LicFontName"
            txt_LicFontName.Size = New System.Drawing.Size(100, 20)
            txt_LicFontName.TabIndex = 4
            txt_LicFontName.Visible = False
            '
            'lgs_PositieSelnodor
            '
            lgs_PositieSelnodor.AantalDecimalen = 0
            lgs_PositieSelnodor.AllowMinSign = False
            lgs_PositieSelnodor.AutoFill = False
            lgs_PositieSelnodor.Currency = False
            lgs_PositieSelnodor.Location = New System.Drawing.Point(216, 38)
            lgs_PositieSelnodor.MaxLength = 1
            lgs_PositieSelnodor.Name = "lgs_PositieSelnodor"
            lgs_PositieSelnodor.Percentage = False
            lgs_PositieSelnodor.SelectAllOnFocus = True
            lgs_PositieSelnodor.Size = New System.Drawing.Size(49, 20)
            lgs_PositieSelnodor.TabIndex = 3
            lgs_PositieSelnodor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_PositieSelnodor.VerplichtNegatief = False
            '
            'lbl_PositieSelnodor
            '
            lbl_PositieSelnodor.AutoSize = True
            lbl_PositieSelnodor.Location = New System.Drawing.Point(15, 41)
            lbl_PositieSelnodor.Name = "lbl_PositieSelnodor"
            lbl_PositieSelnodor.Size = New System.Drawing.Size(160, 13)
            lbl_PositieSelnodor.TabIndex = 2
            lbl_PositieSelnodor.Text = "Positie SelnoDor op salspecificatie"
            '
            'lgs_PositieLicentieHouder
            '
            lgs_PositieLicentieHouder.AantalDecimalen = 0
            lgs_PositieLicentieHouder.AllowMinSign = False
            lgs_PositieLicentieHouder.AutoFill = False
            lgs_PositieLicentieHouder.Currency = False
            lgs_PositieLicentieHouder.Location = New System.Drawing.Point(216, 12)
            lgs_PositieLicentieHouder.MaxLength = 1
            lgs_PositieLicentieHouder.Name = "lgs_PositieLicentieHouder"
            lgs_PositieLicentieHouder.Percentage = False
            lgs_PositieLicentieHouder.SelectAllOnFocus = True
            lgs_PositieLicentieHouder.Size = New System.Drawing.Size(49, 20)
            lgs_PositieLicentieHouder.TabIndex = 1
            lgs_PositieLicentieHouder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_PositieLicentieHouder.VerplichtNegatief = False
            '
            'lbl_PositieLicentieHouder
            '
            lbl_PositieLicentieHouder.AutoSize = True
            lbl_PositieLicentieHouder.Location = New System.Drawing.Point(15, 15)
            lbl_PositieLicentieHouder.Name = "lbl_PositieLicentieHouder"
            lbl_PositieLicentieHouder.Size = New System.Drawing.Size(195, 13)
            lbl_PositieLicentieHouder.TabIndex = 0
            lbl_PositieLicentieHouder.Text = "Positie Licentiehouder op salspecificatie"
            '
            'tbp_WerkgeverWerknemer
            '
            tbp_WerkgeverWerknemer.Controls.Add(Label15)
            tbp_WerkgeverWerknemer.Controls.Add(Label14)
            tbp_WerkgeverWerknemer.Controls.Add(Label13)
            tbp_WerkgeverWerknemer.Controls.Add(Label12)
            tbp_WerkgeverWerknemer.Controls.Add(Label11)
            tbp_WerkgeverWerknemer.Controls.Add(Label10)
            tbp_WerkgeverWerknemer.Controls.Add(Label9)
            tbp_WerkgeverWerknemer.Controls.Add(lbl_LetterKleur)
            tbp_WerkgeverWerknemer.Controls.Add(lbl_Schuin)
            tbp_WerkgeverWerknemer.Controls.Add(lbl_Vet)
            tbp_WerkgeverWerknemer.Controls.Add(lbl_LetterGrootte2)
            tbp_WerkgeverWerknemer.Controls.Add(lbl_Lettertype2)
            tbp_WerkgeverWerknemer.Controls.Add(Label8)
            tbp_WerkgeverWerknemer.Controls.Add(Label7)
            tbp_WerkgeverWerknemer.Controls.Add(grp_Werknemer)
            tbp_WerkgeverWerknemer.Controls.Add(grp_Werkgever)
            tbp_WerkgeverWerknemer.Controls.Add(Label4)
            tbp_WerkgeverWerknemer.Location = New System.Drawing.Point(4, 22)
            tbp_WerkgeverWerknemer.Name = "tbp_WerkgeverWerknemer"
            tbp_WerkgeverWerknemer.Padding = New System.Windows.Forms.Padding(3)
            tbp_WerkgeverWerknemer.Size = New System.Drawing.Size(582, 384)
            tbp_WerkgeverWerknemer.TabIndex = 2
            tbp_WerkgeverWerknemer.Text = "Wg en Wn"
            tbp_WerkgeverWerknemer.UseVisualStyleBackColor = True
            '
            'Label15
            '
            Label15.AutoSize = True
            Label15.Location = New System.Drawing.Point(15, 223)
            Label15.Name = "Label15"
            Label15.Size = New System.Drawing.Size(175, 13)
            Label15.TabIndex = 17
            Label15.Text = "Afstand in mm linksboven naar links"
            '
            'Label14
            '
            Label14.AutoSize = True
            Label14.Location = New System.Drawing.Point(15, 336)
            Label14.Name = "Label14"
            Label14.Size = New System.Drawing.Size(109, 13)
            Label14.TabIndex = 16
            Label14.Text = "Kleur van de kaderlijn"
            '
            'Label13
            '
            Label13.AutoSize = True
            Label13.Location = New System.Drawing.Point(15, 315)
            Label13.Name = "Label13"
            Label13.Size = New System.Drawing.Size(127, 13)
            Label13.TabIndex = 15
            Label13.Text = "Kleur van de achtergrond"
            '
            'Label12
            '
            Label12.AutoSize = True
            Label12.Location = New System.Drawing.Point(15, 292)
            Label12.Name = "Label12"
            Label12.Size = New System.Drawing.Size(189, 13)
            Label12.TabIndex = 14
            Label12.Text = "Afstand in mm rechtsonder naar boven"
            '
            'Label11
            '
            Label11.AutoSize = True
            Label11.Location = New System.Drawing.Point(15, 269)
            Label11.Name = "Label11"
            Label11.Size = New System.Drawing.Size(180, 13)
            Label11.TabIndex = 13
            Label11.Text = "Afstand in mm rechtsonder naar links"
            '
            'Label10
            '
            Label10.AutoSize = True
            Label10.Location = New System.Drawing.Point(15, 246)
            Label10.Name = "Label10"
            Label10.Size = New System.Drawing.Size(184, 13)
            Label10.TabIndex = 12
            Label10.Text = "Afstand in mm linksboven naar boven"
            '
            'Label9
            '
            Label9.AutoSize = True
            Label9.Location = New System.Drawing.Point(15, 204)
            Label9.Name = "Label9"
            Label9.Size = New System.Drawing.Size(163, 13)
            Label9.TabIndex = 11
            Label9.Text = "Kader cq blokje om de gegevens"
            '
            'lbl_LetterKleur
            '
            lbl_LetterKleur.AutoSize = True
            lbl_LetterKleur.Location = New System.Drawing.Point(15, 186)
            lbl_LetterKleur.Name = "lbl_LetterKleur"
            lbl_LetterKleur.Size = New System.Drawing.Size(98, 13)
            lbl_LetterKleur.TabIndex = 10
            lbl_LetterKleur.Text = "Kleur van de letters"
            '
            'lbl_Schuin
            '
            lbl_Schuin.AutoSize = True
            lbl_Schuin.Location = New System.Drawing.Point(15, 167)
            lbl_Schuin.Name = "lbl_Schuin"
            lbl_Schuin.Size = New System.Drawing.Size(40, 13)
            lbl_Schuin.TabIndex = 9
            lbl_Schuin.Text = "Schuin"
            '
            'lbl_Vet
            '
            lbl_Vet.AutoSize = True
            lbl_Vet.Location = New System.Drawing.Point(15, 148)
            lbl_Vet.Name = "lbl_Vet"
            lbl_Vet.Size = New System.Drawing.Size(23, 13)
            lbl_Vet.TabIndex = 8
            lbl_Vet.Text = "Vet"
            '
            'lbl_LetterGrootte2
            '
            lbl_LetterGrootte2.AutoSize = True
            lbl_LetterGrootte2.Location = New System.Drawing.Point(15, 130)
            lbl_LetterGrootte2.Name = "lbl_LetterGrootte2"
            lbl_LetterGrootte2.Size = New System.Drawing.Size(42, 13)
            lbl_LetterGrootte2.TabIndex = 7
            lbl_LetterGrootte2.Text = "Grootte"
            '
            'lbl_Lettertype2
            '
            lbl_Lettertype2.AutoSize = True
            lbl_Lettertype2.Location = New System.Drawing.Point(15, 107)
            lbl_Lettertype2.Name = "lbl_Lettertype2"
            lbl_Lettertype2.Size = New System.Drawing.Size(54, 13)
            lbl_Lettertype2.TabIndex = 6
            lbl_Lettertype2.Text = "Lettertype"
            '
            'Label8
            '
            Label8.AutoSize = True
            Label8.Location = New System.Drawing.Point(15, 82)
            Label8.Name = "Label8"
            Label8.Size = New System.Drawing.Size(100, 13)
            Label8.TabIndex = 5
            Label8.Text = "Regelafstand in mm"
            '
            'Label7
            '
            Label7.AutoSize = True
            Label7.Location = New System.Drawing.Point(15, 60)
            Label7.Name = "Label7"
            Label7.Size = New System.Drawing.Size(179, 13)
            Label7.TabIndex = 4
            Label7.Text = "Afstand tot bovengrens papier in mm"
            '
            'grp_Werknemer
            '
            grp_Werknemer.Controls.Add(cmd_WerknemerKaderLineColor)
            grp_Werknemer.Controls.Add(cmd_WerknemerkaderBackColor)
            grp_Werknemer.Controls.Add(lgs_WerknemerKaderPosBottom)
            grp_Werknemer.Controls.Add(lgs_WerknemerKaderPosRight)
            grp_Werknemer.Controls.Add(lgs_WerknemerKaderPosTop)
            grp_Werknemer.Controls.Add(lgs_WerknemerKaderPosLeft)
            grp_Werknemer.Controls.Add(chk_WerknemerKader)
            grp_Werknemer.Controls.Add(cmd_WerknemerFontColor)
            grp_Werknemer.Controls.Add(chk_WerknemerFontItalic)
            grp_Werknemer.Controls.Add(chk_WerknemerFontBold)
            grp_Werknemer.Controls.Add(cmd_WerknemerFont)
            grp_Werknemer.Controls.Add(txt_WerknemerFontSize)
            grp_Werknemer.Controls.Add(txt_WerknemerFontName)
            grp_Werknemer.Controls.Add(lgs_WerknemerRegelAfstand)
            grp_Werknemer.Controls.Add(lgs_WerknemerPosTop)
            grp_Werknemer.Controls.Add(lgs_WerknemerPosLeft)
            grp_Werknemer.Location = New System.Drawing.Point(398, 15)
            grp_Werknemer.Name = "grp_Werknemer"
            grp_Werknemer.Size = New System.Drawing.Size(161, 348)
            grp_Werknemer.TabIndex = 3
            grp_Werknemer.TabStop = False
            grp_Werknemer.Text = "Werknemer"
            '
            'cmd_WerknemerKaderLineColor
            '
            cmd_WerknemerKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_WerknemerKaderLineColor.Location = New System.Drawing.Point(84, 316)
            cmd_WerknemerKaderLineColor.Name = "cmd_WerknemerKaderLineColor"
            cmd_WerknemerKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_WerknemerKaderLineColor.TabIndex = 37
            cmd_WerknemerKaderLineColor.UseVisualStyleBackColor = True
            '
            'cmd_WerknemerkaderBackColor
            '
            cmd_WerknemerkaderBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_WerknemerkaderBackColor.Location = New System.Drawing.Point(84, 295)
            cmd_WerknemerkaderBackColor.Name = "cmd_WerknemerkaderBackColor"
            cmd_WerknemerkaderBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_WerknemerkaderBackColor.TabIndex = 36
            cmd_WerknemerkaderBackColor.UseVisualStyleBackColor = True
            '
            'lgs_WerknemerKaderPosBottom
            '
            lgs_WerknemerKaderPosBottom.AantalDecimalen = 0
            lgs_WerknemerKaderPosBottom.AllowMinSign = False
            lgs_WerknemerKaderPosBottom.AutoFill = False
            lgs_WerknemerKaderPosBottom.Currency = False
            lgs_WerknemerKaderPosBottom.Location = New System.Drawing.Point(84, 272)
            lgs_WerknemerKaderPosBottom.MaxLength = 3
            lgs_WerknemerKaderPosBottom.Name = "lgs_WerknemerKaderPosBottom"
            lgs_WerknemerKaderPosBottom.Percentage = False
            lgs_WerknemerKaderPosBottom.SelectAllOnFocus = True
            lgs_WerknemerKaderPosBottom.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerKaderPosBottom.TabIndex = 35
            lgs_WerknemerKaderPosBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerKaderPosBottom.VerplichtNegatief = False
            '
            'lgs_WerknemerKaderPosRight
            '
            lgs_WerknemerKaderPosRight.AantalDecimalen = 0
            lgs_WerknemerKaderPosRight.AllowMinSign = False
            lgs_WerknemerKaderPosRight.AutoFill = False
            lgs_WerknemerKaderPosRight.Currency = False
            lgs_WerknemerKaderPosRight.Location = New System.Drawing.Point(84, 249)
            lgs_WerknemerKaderPosRight.MaxLength = 3
            lgs_WerknemerKaderPosRight.Name = "lgs_WerknemerKaderPosRight"
            lgs_WerknemerKaderPosRight.Percentage = False
            lgs_WerknemerKaderPosRight.SelectAllOnFocus = True
            lgs_WerknemerKaderPosRight.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerKaderPosRight.TabIndex = 34
            lgs_WerknemerKaderPosRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerKaderPosRight.VerplichtNegatief = False
            '
            'lgs_WerknemerKaderPosTop
            '
            lgs_WerknemerKaderPosTop.AantalDecimalen = 0
            lgs_WerknemerKaderPosTop.AllowMinSign = False
            lgs_WerknemerKaderPosTop.AutoFill = False
            lgs_WerknemerKaderPosTop.Currency = False
            lgs_WerknemerKaderPosTop.Location = New System.Drawing.Point(84, 226)
            lgs_WerknemerKaderPosTop.MaxLength = 3
            lgs_WerknemerKaderPosTop.Name = "lgs_WerknemerKaderPosTop"
            lgs_WerknemerKaderPosTop.Percentage = False
            lgs_WerknemerKaderPosTop.SelectAllOnFocus = True
            lgs_WerknemerKaderPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerKaderPosTop.TabIndex = 33
            lgs_WerknemerKaderPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerKaderPosTop.VerplichtNegatief = False
            '
            'lgs_WerknemerKaderPosLeft
            '
            lgs_WerknemerKaderPosLeft.AantalDecimalen = 0
            lgs_WerknemerKaderPosLeft.AllowMinSign = False
            lgs_WerknemerKaderPosLeft.AutoFill = False
            lgs_WerknemerKaderPosLeft.Currency = False
            lgs_WerknemerKaderPosLeft.Location = New System.Drawing.Point(84, 203)
            lgs_WerknemerKaderPosLeft.MaxLength = 3
            lgs_WerknemerKaderPosLeft.Name = "lgs_WerknemerKaderPosLeft"
            lgs_WerknemerKaderPosLeft.Percentage = False
            lgs_WerknemerKaderPosLeft.SelectAllOnFocus = True
            lgs_WerknemerKaderPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerKaderPosLeft.TabIndex = 32
            lgs_WerknemerKaderPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerKaderPosLeft.VerplichtNegatief = False
            '
            'chk_WerknemerKader
            '
            chk_WerknemerKader.AutoSize = True
            chk_WerknemerKader.Location = New System.Drawing.Point(129, 187)
            chk_WerknemerKader.Name = "chk_WerknemerKader"
            chk_WerknemerKader.Size = New System.Drawing.Size(15, 14)
            chk_WerknemerKader.TabIndex = 31
            chk_WerknemerKader.UseVisualStyleBackColor = True
            '
            'cmd_WerknemerFontColor
            '
            cmd_WerknemerFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_WerknemerFontColor.Location = New System.Drawing.Point(84, 166)
            cmd_WerknemerFontColor.Name = "cmd_WerknemerFontColor"
            cmd_WerknemerFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_WerknemerFontColor.TabIndex = 30
            cmd_WerknemerFontColor.UseVisualStyleBackColor = True
            '
            'chk_WerknemerFontItalic
            '
            chk_WerknemerFontItalic.AutoSize = True
            chk_WerknemerFontItalic.Enabled = False
            chk_WerknemerFontItalic.Location = New System.Drawing.Point(96, 149)
            chk_WerknemerFontItalic.Name = "chk_WerknemerFontItalic"
            chk_WerknemerFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_WerknemerFontItalic.TabIndex = 29
            chk_WerknemerFontItalic.UseVisualStyleBackColor = True
            '
            'chk_WerknemerFontBold
            '
            chk_WerknemerFontBold.AutoSize = True
            chk_WerknemerFontBold.Enabled = False
            chk_WerknemerFontBold.Location = New System.Drawing.Point(96, 133)
            chk_WerknemerFontBold.Name = "chk_WerknemerFontBold"
            chk_WerknemerFontBold.Size = New System.Drawing.Size(15, 14)
            chk_WerknemerFontBold.TabIndex = 28
            chk_WerknemerFontBold.UseVisualStyleBackColor = True
            '
            'cmd_WerknemerFont
            '
            cmd_WerknemerFont.Location = New System.Drawing.Point(119, 87)
            cmd_WerknemerFont.Name = "cmd_WerknemerFont"
            cmd_WerknemerFont.Size = New System.Drawing.Size(25, 76)
            cmd_WerknemerFont.TabIndex = 27
            cmd_WerknemerFont.Text = "X"
            cmd_WerknemerFont.UseVisualStyleBackColor = True
            '
            'txt_WerknemerFontSize
            '
            txt_WerknemerFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_WerknemerFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_WerknemerFontSize.Enabled = False
            txt_WerknemerFontSize.Location = New System.Drawing.Point(16, 111)
            txt_WerknemerFontSize.Name = "txt_WerknemerFontSize"
            txt_WerknemerFontSize.Size = New System.Drawing.Size(95, 20)
            txt_WerknemerFontSize.TabIndex = 26
            '
            'txt_WerknemerFontName
            '
            txt_WerknemerFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_WerknemerFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_WerknemerFontName.Enabled = False
            txt_WerknemerFontName.Location = New System.Drawing.Point(16, 88)
            txt_WerknemerFontName.Name = "txt_WerknemerFontName"
            txt_WerknemerFontName.Size = New System.Drawing.Size(95, 20)
            txt_WerknemerFontName.TabIndex = 25
            '
            'lgs_WerknemerRegelAfstand
            '
            lgs_WerknemerRegelAfstand.AantalDecimalen = 0
            lgs_WerknemerRegelAfstand.AllowMinSign = False
            lgs_WerknemerRegelAfstand.AutoFill = False
            lgs_WerknemerRegelAfstand.Currency = False
            lgs_WerknemerRegelAfstand.Location = New System.Drawing.Point(83, 62)
            lgs_WerknemerRegelAfstand.MaxLength = 3
            lgs_WerknemerRegelAfstand.Name = "lgs_WerknemerRegelAfstand"
            lgs_WerknemerRegelAfstand.Percentage = False
            lgs_WerknemerRegelAfstand.SelectAllOnFocus = True
            lgs_WerknemerRegelAfstand.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerRegelAfstand.TabIndex = 24
            lgs_WerknemerRegelAfstand.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerRegelAfstand.VerplichtNegatief = False
            '
            'lgs_WerknemerPosTop
            '
            lgs_WerknemerPosTop.AantalDecimalen = 0
            lgs_WerknemerPosTop.AllowMinSign = False
            lgs_WerknemerPosTop.AutoFill = False
            lgs_WerknemerPosTop.Currency = False
            lgs_WerknemerPosTop.Location = New System.Drawing.Point(83, 40)
            lgs_WerknemerPosTop.MaxLength = 3
            lgs_WerknemerPosTop.Name = "lgs_WerknemerPosTop"
            lgs_WerknemerPosTop.Percentage = False
            lgs_WerknemerPosTop.SelectAllOnFocus = True
            lgs_WerknemerPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerPosTop.TabIndex = 23
            lgs_WerknemerPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerPosTop.VerplichtNegatief = False
            '
            'lgs_WerknemerPosLeft
            '
            lgs_WerknemerPosLeft.AantalDecimalen = 0
            lgs_WerknemerPosLeft.AllowMinSign = False
            lgs_WerknemerPosLeft.AutoFill = False
            lgs_WerknemerPosLeft.Currency = False
            lgs_WerknemerPosLeft.Location = New System.Drawing.Point(83, 18)
            lgs_WerknemerPosLeft.MaxLength = 3
            lgs_WerknemerPosLeft.Name = "lgs_WerknemerPosLeft"
            lgs_WerknemerPosLeft.Percentage = False
            lgs_WerknemerPosLeft.SelectAllOnFocus = True
            lgs_WerknemerPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_WerknemerPosLeft.TabIndex = 22
            lgs_WerknemerPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerknemerPosLeft.VerplichtNegatief = False
            '
            'grp_Werkgever
            '
            grp_Werkgever.Controls.Add(cmd_WerkgeverKaderLineColor)
            grp_Werkgever.Controls.Add(cmd_WerkgeverKaderBackColor)
            grp_Werkgever.Controls.Add(lgs_WerkgeverKaderPosBottom)
            grp_Werkgever.Controls.Add(lgs_WerkgeverKaderPosRight)
            grp_Werkgever.Controls.Add(lgs_WerkgeverKaderPosTop)
            grp_Werkgever.Controls.Add(lgs_WerkgeverKaderPosLeft)
            grp_Werkgever.Controls.Add(chk_WerkgeverKader)
            grp_Werkgever.Controls.Add(cmd_WerkgeverFontColor)
            grp_Werkgever.Controls.Add(chk_WerkgeverFontItalic)
            grp_Werkgever.Controls.Add(chk_WerkgeverFontBold)
            grp_Werkgever.Controls.Add(cmd_WerkgeverFont)
            grp_Werkgever.Controls.Add(txt_WerkgeverFontSize)
            grp_Werkgever.Controls.Add(txt_WerkgeverFontName)
            grp_Werkgever.Controls.Add(lgs_WerkgeverRegelafstand)
            grp_Werkgever.Controls.Add(lgs_WerkgeverPosTop)
            grp_Werkgever.Controls.Add(lgs_WerkgeverPosLeft)
            grp_Werkgever.Location = New System.Drawing.Point(218, 15)
            grp_Werkgever.Name = "grp_Werkgever"
            grp_Werkgever.Size = New System.Drawing.Size(161, 348)
            grp_Werkgever.TabIndex = 2
            grp_Werkgever.TabStop = False
            grp_Werkgever.Text = "Werkgever"
            '
            'cmd_WerkgeverKaderLineColor
            '
            cmd_WerkgeverKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_WerkgeverKaderLineColor.Location = New System.Drawing.Point(87, 318)
            cmd_WerkgeverKaderLineColor.Name = "cmd_WerkgeverKaderLineColor"
            cmd_WerkgeverKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_WerkgeverKaderLineColor.TabIndex = 21
            cmd_WerkgeverKaderLineColor.UseVisualStyleBackColor = True
            '
            'cmd_WerkgeverKaderBackColor
            '
            cmd_WerkgeverKaderBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_WerkgeverKaderBackColor.Location = New System.Drawing.Point(87, 297)
            cmd_WerkgeverKaderBackColor.Name = "cmd_WerkgeverKaderBackColor"
            cmd_WerkgeverKaderBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_WerkgeverKaderBackColor.TabIndex = 20
            cmd_WerkgeverKaderBackColor.UseVisualStyleBackColor = True
            '
            'lgs_WerkgeverKaderPosBottom
            '
            lgs_WerkgeverKaderPosBottom.AantalDecimalen = 0
            lgs_WerkgeverKaderPosBottom.AllowMinSign = False
            lgs_WerkgeverKaderPosBottom.AutoFill = False
            lgs_WerkgeverKaderPosBottom.Currency = False
            lgs_WerkgeverKaderPosBottom.Location = New System.Drawing.Point(87, 274)
            lgs_WerkgeverKaderPosBottom.MaxLength = 3
            lgs_WerkgeverKaderPosBottom.Name = "lgs_WerkgeverKaderPosBottom"
            lgs_WerkgeverKaderPosBottom.Percentage = False
            lgs_WerkgeverKaderPosBottom.SelectAllOnFocus = True
            lgs_WerkgeverKaderPosBottom.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverKaderPosBottom.TabIndex = 19
            lgs_WerkgeverKaderPosBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverKaderPosBottom.VerplichtNegatief = False
            '
            'lgs_WerkgeverKaderPosRight
            '
            lgs_WerkgeverKaderPosRight.AantalDecimalen = 0
            lgs_WerkgeverKaderPosRight.AllowMinSign = False
            lgs_WerkgeverKaderPosRight.AutoFill = False
            lgs_WerkgeverKaderPosRight.Currency = False
            lgs_WerkgeverKaderPosRight.Location = New System.Drawing.Point(87, 251)
            lgs_WerkgeverKaderPosRight.MaxLength = 3
            lgs_WerkgeverKaderPosRight.Name = "lgs_WerkgeverKaderPosRight"
            lgs_WerkgeverKaderPosRight.Percentage = False
            lgs_WerkgeverKaderPosRight.SelectAllOnFocus = True
            lgs_WerkgeverKaderPosRight.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverKaderPosRight.TabIndex = 18
            lgs_WerkgeverKaderPosRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverKaderPosRight.VerplichtNegatief = False
            '
            'lgs_WerkgeverKaderPosTop
            '
            lgs_WerkgeverKaderPosTop.AantalDecimalen = 0
            lgs_WerkgeverKaderPosTop.AllowMinSign = False
            lgs_WerkgeverKaderPosTop.AutoFill = False
            lgs_WerkgeverKaderPosTop.Currency = False
            lgs_WerkgeverKaderPosTop.Location = New System.Drawing.Point(87, 228)
            lgs_WerkgeverKaderPosTop.MaxLength = 3
            lgs_WerkgeverKaderPosTop.Name = "lgs_WerkgeverKaderPosTop"
            lgs_WerkgeverKaderPosTop.Percentage = False
            lgs_WerkgeverKaderPosTop.SelectAllOnFocus = True
            lgs_WerkgeverKaderPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverKaderPosTop.TabIndex = 17
            lgs_WerkgeverKaderPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverKaderPosTop.VerplichtNegatief = False
            '
            'lgs_WerkgeverKaderPosLeft
            '
            lgs_WerkgeverKaderPosLeft.AantalDecimalen = 0
            lgs_WerkgeverKaderPosLeft.AllowMinSign = False
            lgs_WerkgeverKaderPosLeft.AutoFill = False
            lgs_WerkgeverKaderPosLeft.Currency = False
            lgs_WerkgeverKaderPosLeft.Location = New System.Drawing.Point(87, 205)
            lgs_WerkgeverKaderPosLeft.MaxLength = 3
            lgs_WerkgeverKaderPosLeft.Name = "lgs_WerkgeverKaderPosLeft"
            lgs_WerkgeverKaderPosLeft.Percentage = False
            lgs_WerkgeverKaderPosLeft.SelectAllOnFocus = True
            lgs_WerkgeverKaderPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverKaderPosLeft.TabIndex = 16
            lgs_WerkgeverKaderPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverKaderPosLeft.VerplichtNegatief = False
            '
            'chk_WerkgeverKader
            '
            chk_WerkgeverKader.AutoSize = True
            chk_WerkgeverKader.Location = New System.Drawing.Point(132, 189)
            chk_WerkgeverKader.Name = "chk_WerkgeverKader"
            chk_WerkgeverKader.Size = New System.Drawing.Size(15, 14)
            chk_WerkgeverKader.TabIndex = 15
            chk_WerkgeverKader.UseVisualStyleBackColor = True
            '
            'cmd_WerkgeverFontColor
            '
            cmd_WerkgeverFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_WerkgeverFontColor.Location = New System.Drawing.Point(87, 168)
            cmd_WerkgeverFontColor.Name = "cmd_WerkgeverFontColor"
            cmd_WerkgeverFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_WerkgeverFontColor.TabIndex = 14
            cmd_WerkgeverFontColor.UseVisualStyleBackColor = True
            '
            'chk_WerkgeverFontItalic
            '
            chk_WerkgeverFontItalic.AutoSize = True
            chk_WerkgeverFontItalic.Enabled = False
            chk_WerkgeverFontItalic.Location = New System.Drawing.Point(99, 151)
            chk_WerkgeverFontItalic.Name = "chk_WerkgeverFontItalic"
            chk_WerkgeverFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_WerkgeverFontItalic.TabIndex = 12
            chk_WerkgeverFontItalic.UseVisualStyleBackColor = True
            '
            'chk_WerkgeverFontBold
            '
            chk_WerkgeverFontBold.AutoSize = True
            chk_WerkgeverFontBold.Enabled = False
            chk_WerkgeverFontBold.Location = New System.Drawing.Point(99, 135)
            chk_WerkgeverFontBold.Name = "chk_WerkgeverFontBold"
            chk_WerkgeverFontBold.Size = New System.Drawing.Size(15, 14)
            chk_WerkgeverFontBold.TabIndex = 11
            chk_WerkgeverFontBold.UseVisualStyleBackColor = True
            '
            'cmd_WerkgeverFont
            '
            cmd_WerkgeverFont.Location = New System.Drawing.Point(122, 89)
            cmd_WerkgeverFont.Name = "cmd_WerkgeverFont"
            cmd_WerkgeverFont.Size = New System.Drawing.Size(25, 76)
            cmd_WerkgeverFont.TabIndex = 5
            cmd_WerkgeverFont.Text = "X"
            cmd_WerkgeverFont.UseVisualStyleBackColor = True
            '
            'txt_WerkgeverFontSize
            '
            txt_WerkgeverFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_WerkgeverFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_WerkgeverFontSize.Enabled = False
            txt_WerkgeverFontSize.Location = New System.Drawing.Point(19, 113)
            txt_WerkgeverFontSize.Name = "txt_WerkgeverFontSize"
            txt_WerkgeverFontSize.Size = New System.Drawing.Size(95, 20)
            txt_WerkgeverFontSize.TabIndex = 4
            '
            'txt_WerkgeverFontName
            '
            txt_WerkgeverFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_WerkgeverFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_WerkgeverFontName.Enabled = False
            txt_WerkgeverFontName.Location = New System.Drawing.Point(19, 90)
            txt_WerkgeverFontName.Name = "txt_WerkgeverFontName"
            txt_WerkgeverFontName.Size = New System.Drawing.Size(95, 20)
            txt_WerkgeverFontName.TabIndex = 3
            '
            'lgs_WerkgeverRegelafstand
            '
            lgs_WerkgeverRegelafstand.AantalDecimalen = 0
            lgs_WerkgeverRegelafstand.AllowMinSign = False
            lgs_WerkgeverRegelafstand.AutoFill = False
            lgs_WerkgeverRegelafstand.Currency = False
            lgs_WerkgeverRegelafstand.Location = New System.Drawing.Point(86, 64)
            lgs_WerkgeverRegelafstand.MaxLength = 3
            lgs_WerkgeverRegelafstand.Name = "lgs_WerkgeverRegelafstand"
            lgs_WerkgeverRegelafstand.Percentage = False
            lgs_WerkgeverRegelafstand.SelectAllOnFocus = True
            lgs_WerkgeverRegelafstand.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverRegelafstand.TabIndex = 2
            lgs_WerkgeverRegelafstand.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverRegelafstand.VerplichtNegatief = False
            '
            'lgs_WerkgeverPosTop
            '
            lgs_WerkgeverPosTop.AantalDecimalen = 0
            lgs_WerkgeverPosTop.AllowMinSign = False
            lgs_WerkgeverPosTop.AutoFill = False
            lgs_WerkgeverPosTop.Currency = False
            lgs_WerkgeverPosTop.Location = New System.Drawing.Point(86, 42)
            lgs_WerkgeverPosTop.MaxLength = 3
            lgs_WerkgeverPosTop.Name = "lgs_WerkgeverPosTop"
            lgs_WerkgeverPosTop.Percentage = False
            lgs_WerkgeverPosTop.SelectAllOnFocus = True
            lgs_WerkgeverPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverPosTop.TabIndex = 1
            lgs_WerkgeverPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverPosTop.VerplichtNegatief = False
            '
            'lgs_WerkgeverPosLeft
            '
            lgs_WerkgeverPosLeft.AantalDecimalen = 0
            lgs_WerkgeverPosLeft.AllowMinSign = False
            lgs_WerkgeverPosLeft.AutoFill = False
            lgs_WerkgeverPosLeft.Currency = False
            lgs_WerkgeverPosLeft.Location = New System.Drawing.Point(86, 20)
            lgs_WerkgeverPosLeft.MaxLength = 3
            lgs_WerkgeverPosLeft.Name = "lgs_WerkgeverPosLeft"
            lgs_WerkgeverPosLeft.Percentage = False
            lgs_WerkgeverPosLeft.SelectAllOnFocus = True
            lgs_WerkgeverPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_WerkgeverPosLeft.TabIndex = 0
            lgs_WerkgeverPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_WerkgeverPosLeft.VerplichtNegatief = False
            '
            'Label4
            '
            Label4.AutoSize = True
            Label4.Location = New System.Drawing.Point(15, 38)
            Label4.Name = "Label4"
            Label4.Size = New System.Drawing.Size(174, 13)
            Label4.TabIndex = 1
            Label4.Text = "Afstand tot linkergrens papier in mm"
            '
            'tbp_BasisGegevens
            '
            tbp_BasisGegevens.Controls.Add(lbl_BasisKaderLineColor)
            tbp_BasisGegevens.Controls.Add(lbl_BasisKader)
            tbp_BasisGegevens.Controls.Add(lbl_BasisKaderBackColor)
            tbp_BasisGegevens.Controls.Add(lbl_BasisFontColor)
            tbp_BasisGegevens.Controls.Add(grp_BasisGegevens)
            tbp_BasisGegevens.Controls.Add(lbl_BasisFontItalic)
            tbp_BasisGegevens.Controls.Add(lbl_BasisFontBold)
            tbp_BasisGegevens.Controls.Add(lbl_BasisFontSize)
            tbp_BasisGegevens.Controls.Add(lbl_BasisFontName)
            tbp_BasisGegevens.Controls.Add(grp_KopRegel)
            tbp_BasisGegevens.Controls.Add(Label20)
            tbp_BasisGegevens.Controls.Add(Label19)
            tbp_BasisGegevens.Controls.Add(lgs_BasisKolom2Breedte)
            tbp_BasisGegevens.Controls.Add(Label17)
            tbp_BasisGegevens.Controls.Add(lgs_BasisKolom1Breedte)
            tbp_BasisGegevens.Controls.Add(Label18)
            tbp_BasisGegevens.Controls.Add(lgs_BasisPosTop)
            tbp_BasisGegevens.Controls.Add(lbl_BasisPosTop)
            tbp_BasisGegevens.Controls.Add(lgs_BasisPosLeft)
            tbp_BasisGegevens.Controls.Add(Label16)
            tbp_BasisGegevens.Location = New System.Drawing.Point(4, 22)
            tbp_BasisGegevens.Name = "tbp_BasisGegevens"
            tbp_BasisGegevens.Padding = New System.Windows.Forms.Padding(3)
            tbp_BasisGegevens.Size = New System.Drawing.Size(582, 384)
            tbp_BasisGegevens.TabIndex = 3
            tbp_BasisGegevens.Text = "Basisgegevens"
            tbp_BasisGegevens.UseVisualStyleBackColor = True
            '
            'lbl_BasisKaderLineColor
            '
            lbl_BasisKaderLineColor.AutoSize = True
            lbl_BasisKaderLineColor.Location = New System.Drawing.Point(15, 316)
            lbl_BasisKaderLineColor.Name = "lbl_BasisKaderLineColor"
            lbl_BasisKaderLineColor.Size = New System.Drawing.Size(82, 13)
            lbl_BasisKaderLineColor.TabIndex = 19
            lbl_BasisKaderLineColor.Text = "Kleur van de lijn"
            '
            'lbl_BasisKader
            '
            lbl_BasisKader.AutoSize = True
            lbl_BasisKader.Location = New System.Drawing.Point(15, 294)
            lbl_BasisKader.Name = "lbl_BasisKader"
            lbl_BasisKader.Size = New System.Drawing.Size(163, 13)
            lbl_BasisKader.TabIndex = 18
            lbl_BasisKader.Text = "Kader cq blokje om de gegevens"
            '
            'lbl_BasisKaderBackColor
            '
            lbl_BasisKaderBackColor.AutoSize = True
            lbl_BasisKaderBackColor.Location = New System.Drawing.Point(15, 272)
            lbl_BasisKaderBackColor.Name = "lbl_BasisKaderBackColor"
            lbl_BasisKaderBackColor.Size = New System.Drawing.Size(127, 13)
            lbl_BasisKaderBackColor.TabIndex = 17
            lbl_BasisKaderBackColor.Text = "Kleur van de achtergrond"
            '
            'lbl_BasisFontColor
            '
            lbl_BasisFontColor.AutoSize = True
            lbl_BasisFontColor.Location = New System.Drawing.Point(15, 248)
            lbl_BasisFontColor.Name = "lbl_BasisFontColor"
            lbl_BasisFontColor.Size = New System.Drawing.Size(98, 13)
            lbl_BasisFontColor.TabIndex = 16
            lbl_BasisFontColor.Text = "Kleur van de letters"
            '
            'grp_BasisGegevens
            '
            grp_BasisGegevens.Controls.Add(cmd_BasisKaderLineColor)
            grp_BasisGegevens.Controls.Add(chk_BasisKader)
            grp_BasisGegevens.Controls.Add(cmd_BasisKaderBackColor)
            grp_BasisGegevens.Controls.Add(cmd_BasisFontColor)
            grp_BasisGegevens.Controls.Add(chk_BasisFontItalic)
            grp_BasisGegevens.Controls.Add(chk_BasisFontBold)
            grp_BasisGegevens.Controls.Add(cmd_BasisSetFont)
            grp_BasisGegevens.Controls.Add(txt_BasisFontSize)
            grp_BasisGegevens.Controls.Add(txt_BasisFontName)
            grp_BasisGegevens.Location = New System.Drawing.Point(386, 145)
            grp_BasisGegevens.Name = "grp_BasisGegevens"
            grp_BasisGegevens.Size = New System.Drawing.Size(157, 200)
            grp_BasisGegevens.TabIndex = 15
            grp_BasisGegevens.TabStop = False
            grp_BasisGegevens.Text = "Gegevens"
            '
            'cmd_BasisKaderLineColor
            '
            cmd_BasisKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BasisKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_BasisKaderLineColor.Name = "cmd_BasisKaderLineColor"
            cmd_BasisKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_BasisKaderLineColor.TabIndex = 25
            cmd_BasisKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_BasisKader
            '
            chk_BasisKader.AutoSize = True
            chk_BasisKader.Location = New System.Drawing.Point(127, 148)
            chk_BasisKader.Name = "chk_BasisKader"
            chk_BasisKader.Size = New System.Drawing.Size(15, 14)
            chk_BasisKader.TabIndex = 24
            chk_BasisKader.UseVisualStyleBackColor = True
            '
            'cmd_BasisKaderBackColor
            '
            cmd_BasisKaderBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BasisKaderBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_BasisKaderBackColor.Name = "cmd_BasisKaderBackColor"
            cmd_BasisKaderBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_BasisKaderBackColor.TabIndex = 23
            cmd_BasisKaderBackColor.UseVisualStyleBackColor = True
            '
            'cmd_BasisFontColor
            '
            cmd_BasisFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BasisFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_BasisFontColor.Name = "cmd_BasisFontColor"
            cmd_BasisFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_BasisFontColor.TabIndex = 22
            cmd_BasisFontColor.UseVisualStyleBackColor = True
            '
            'chk_BasisFontItalic
            '
            chk_BasisFontItalic.AutoSize = True
            chk_BasisFontItalic.Enabled = False
            chk_BasisFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_BasisFontItalic.Name = "chk_BasisFontItalic"
            chk_BasisFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_BasisFontItalic.TabIndex = 17
            chk_BasisFontItalic.UseVisualStyleBackColor = True
            '
            'chk_BasisFontBold
            '
            chk_BasisFontBold.AutoSize = True
            chk_BasisFontBold.Enabled = False
            chk_BasisFontBold.Location = New System.Drawing.Point(94, 64)
            chk_BasisFontBold.Name = "chk_BasisFontBold"
            chk_BasisFontBold.Size = New System.Drawing.Size(15, 14)
            chk_BasisFontBold.TabIndex = 16
            chk_BasisFontBold.UseVisualStyleBackColor = True
            '
            'cmd_BasisSetFont
            '
            cmd_BasisSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_BasisSetFont.Name = "cmd_BasisSetFont"
            cmd_BasisSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_BasisSetFont.TabIndex = 15
            cmd_BasisSetFont.Text = "X"
            cmd_BasisSetFont.UseVisualStyleBackColor = True
            '
            'txt_BasisFontSize
            '
            txt_BasisFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BasisFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BasisFontSize.Enabled = False
            txt_BasisFontSize.Location = New System.Drawing.Point(14, 42)
            txt_BasisFontSize.Name = "txt_BasisFontSize"
            txt_BasisFontSize.Size = New System.Drawing.Size(95, 20)
            txt_BasisFontSize.TabIndex = 14
            '
            'txt_BasisFontName
            '
            txt_BasisFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BasisFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BasisFontName.Enabled = False
            txt_BasisFontName.Location = New System.Drawing.Point(14, 19)
            txt_BasisFontName.Name = "txt_BasisFontName"
            txt_BasisFontName.Size = New System.Drawing.Size(95, 20)
            txt_BasisFontName.TabIndex = 13
            '
            'lbl_BasisFontItalic
            '
            lbl_BasisFontItalic.AutoSize = True
            lbl_BasisFontItalic.Location = New System.Drawing.Point(15, 226)
            lbl_BasisFontItalic.Name = "lbl_BasisFontItalic"
            lbl_BasisFontItalic.Size = New System.Drawing.Size(40, 13)
            lbl_BasisFontItalic.TabIndex = 14
            lbl_BasisFontItalic.Text = "Schuin"
            '
            'lbl_BasisFontBold
            '
            lbl_BasisFontBold.AutoSize = True
            lbl_BasisFontBold.Location = New System.Drawing.Point(15, 210)
            lbl_BasisFontBold.Name = "lbl_BasisFontBold"
            lbl_BasisFontBold.Size = New System.Drawing.Size(23, 13)
            lbl_BasisFontBold.TabIndex = 13
            lbl_BasisFontBold.Text = "Vet"
            '
            'lbl_BasisFontSize
            '
            lbl_BasisFontSize.AutoSize = True
            lbl_BasisFontSize.Location = New System.Drawing.Point(15, 189)
            lbl_BasisFontSize.Name = "lbl_BasisFontSize"
            lbl_BasisFontSize.Size = New System.Drawing.Size(42, 13)
            lbl_BasisFontSize.TabIndex = 12
            lbl_BasisFontSize.Text = "Grootte"
            '
            'lbl_BasisFontName
            '
            lbl_BasisFontName.AutoSize = True
            lbl_BasisFontName.Location = New System.Drawing.Point(15, 166)
            lbl_BasisFontName.Name = "lbl_BasisFontName"
            lbl_BasisFontName.Size = New System.Drawing.Size(54, 13)
            lbl_BasisFontName.TabIndex = 11
            lbl_BasisFontName.Text = "Lettertype"
            '
            'grp_KopRegel
            '
            grp_KopRegel.Controls.Add(cmd_KopRegelKaderLineColor)
            grp_KopRegel.Controls.Add(chk_KopregelKader)
            grp_KopRegel.Controls.Add(cmd_KopRegelKaderBackColor)
            grp_KopRegel.Controls.Add(cmd_KopRegelFontColor)
            grp_KopRegel.Controls.Add(chk_KopRegelFontItalic)
            grp_KopRegel.Controls.Add(chk_KopRegelFontBold)
            grp_KopRegel.Controls.Add(cmd_KopRegelSetFont)
            grp_KopRegel.Controls.Add(txt_KopRegelFontSize)
            grp_KopRegel.Controls.Add(txt_KopRegelFontName)
            grp_KopRegel.Location = New System.Drawing.Point(209, 145)
            grp_KopRegel.Name = "grp_KopRegel"
            grp_KopRegel.Size = New System.Drawing.Size(157, 200)
            grp_KopRegel.TabIndex = 10
            grp_KopRegel.TabStop = False
            grp_KopRegel.Text = "Kopregel"
            '
            'cmd_KopRegelKaderLineColor
            '
            cmd_KopRegelKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_KopRegelKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_KopRegelKaderLineColor.Name = "cmd_KopRegelKaderLineColor"
            cmd_KopRegelKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_KopRegelKaderLineColor.TabIndex = 25
            cmd_KopRegelKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_KopregelKader
            '
            chk_KopregelKader.AutoSize = True
            chk_KopregelKader.Location = New System.Drawing.Point(127, 148)
            chk_KopregelKader.Name = "chk_KopregelKader"
            chk_KopregelKader.Size = New System.Drawing.Size(15, 14)
            chk_KopregelKader.TabIndex = 24
            chk_KopregelKader.UseVisualStyleBackColor = True
            '
            'cmd_KopRegelKaderBackColor
            '
            cmd_KopRegelKaderBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_KopRegelKaderBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_KopRegelKaderBackColor.Name = "cmd_KopRegelKaderBackColor"
            cmd_KopRegelKaderBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_KopRegelKaderBackColor.TabIndex = 23
            cmd_KopRegelKaderBackColor.UseVisualStyleBackColor = True
            '
            'cmd_KopRegelFontColor
            '
            cmd_KopRegelFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_KopRegelFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_KopRegelFontColor.Name = "cmd_KopRegelFontColor"
            cmd_KopRegelFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_KopRegelFontColor.TabIndex = 22
            cmd_KopRegelFontColor.UseVisualStyleBackColor = True
            '
            'chk_KopRegelFontItalic
            '
            chk_KopRegelFontItalic.AutoSize = True
            chk_KopRegelFontItalic.Enabled = False
            chk_KopRegelFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_KopRegelFontItalic.Name = "chk_KopRegelFontItalic"
            chk_KopRegelFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_KopRegelFontItalic.TabIndex = 17
            chk_KopRegelFontItalic.UseVisualStyleBackColor = True
            '
            'chk_KopRegelFontBold
            '
            chk_KopRegelFontBold.AutoSize = True
            chk_KopRegelFontBold.Enabled = False
            chk_KopRegelFontBold.Location = New System.Drawing.Point(94, 64)
            chk_KopRegelFontBold.Name = "chk_KopRegelFontBold"
            chk_KopRegelFontBold.Size = New System.Drawing.Size(15, 14)
            chk_KopRegelFontBold.TabIndex = 16
            chk_KopRegelFontBold.UseVisualStyleBackColor = True
            '
            'cmd_KopRegelSetFont
            '
            cmd_KopRegelSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_KopRegelSetFont.Name = "cmd_KopRegelSetFont"
            cmd_KopRegelSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_KopRegelSetFont.TabIndex = 15
            cmd_KopRegelSetFont.Text = "X"
            cmd_KopRegelSetFont.UseVisualStyleBackColor = True
            '
            'txt_KopRegelFontSize
            '
            txt_KopRegelFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_KopRegelFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_KopRegelFontSize.Enabled = False
            txt_KopRegelFontSize.Location = New System.Drawing.Point(14, 42)
            txt_KopRegelFontSize.Name = "txt_KopRegelFontSize"
            txt_KopRegelFontSize.Size = New System.Drawing.Size(95, 20)
            txt_KopRegelFontSize.TabIndex = 14
            '
            'txt_KopRegelFontName
            '
            txt_KopRegelFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_KopRegelFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_KopRegelFontName.Enabled = False
            txt_KopRegelFontName.Location = New System.Drawing.Point(14, 19)
            txt_KopRegelFontName.Name = "txt_KopRegelFontName"
            txt_KopRegelFontName.Size = New System.Drawing.Size(95, 20)
            txt_KopRegelFontName.TabIndex = 13
            '
            'Label20
            '
            Label20.AutoSize = True
            Label20.Location = New System.Drawing.Point(334, 93)
            Label20.Name = "Label20"
            Label20.Size = New System.Drawing.Size(143, 13)
            Label20.TabIndex = 9
            Label20.Text = "Geldt ook voor cumulatieven"
            '
            'Label19
            '
            Label19.AutoSize = True
            Label19.Location = New System.Drawing.Point(334, 67)
            Label19.Name = "Label19"
            Label19.Size = New System.Drawing.Size(143, 13)
            Label19.TabIndex = 8
            Label19.Text = "Geldt ook voor cumulatieven"
            '
            'lgs_BasisKolom2Breedte
            '
            lgs_BasisKolom2Breedte.AantalDecimalen = 0
            lgs_BasisKolom2Breedte.AllowMinSign = False
            lgs_BasisKolom2Breedte.AutoFill = False
            lgs_BasisKolom2Breedte.Currency = False
            lgs_BasisKolom2Breedte.Location = New System.Drawing.Point(268, 90)
            lgs_BasisKolom2Breedte.MaxLength = 3
            lgs_BasisKolom2Breedte.Name = "lgs_BasisKolom2Breedte"
            lgs_BasisKolom2Breedte.Percentage = False
            lgs_BasisKolom2Breedte.SelectAllOnFocus = True
            lgs_BasisKolom2Breedte.Size = New System.Drawing.Size(60, 20)
            lgs_BasisKolom2Breedte.TabIndex = 7
            lgs_BasisKolom2Breedte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BasisKolom2Breedte.VerplichtNegatief = False
            '
            'Label17
            '
            Label17.AutoSize = True
            Label17.Location = New System.Drawing.Point(15, 93)
            Label17.Name = "Label17"
            Label17.Size = New System.Drawing.Size(231, 13)
            Label17.TabIndex = 6
            Label17.Text = "Breedte van de rechterkolom (kolom gegevens)"
            '
            'lgs_BasisKolom1Breedte
            '
            lgs_BasisKolom1Breedte.AantalDecimalen = 0
            lgs_BasisKolom1Breedte.AllowMinSign = False
            lgs_BasisKolom1Breedte.AutoFill = False
            lgs_BasisKolom1Breedte.Currency = False
            lgs_BasisKolom1Breedte.Location = New System.Drawing.Point(268, 64)
            lgs_BasisKolom1Breedte.MaxLength = 3
            lgs_BasisKolom1Breedte.Name = "lgs_BasisKolom1Breedte"
            lgs_BasisKolom1Breedte.Percentage = False
            lgs_BasisKolom1Breedte.SelectAllOnFocus = True
            lgs_BasisKolom1Breedte.Size = New System.Drawing.Size(60, 20)
            lgs_BasisKolom1Breedte.TabIndex = 5
            lgs_BasisKolom1Breedte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BasisKolom1Breedte.VerplichtNegatief = False
            '
            'Label18
            '
            Label18.AutoSize = True
            Label18.Location = New System.Drawing.Point(15, 67)
            Label18.Name = "Label18"
            Label18.Size = New System.Drawing.Size(234, 13)
            Label18.TabIndex = 4
            Label18.Text = "Breedte van de linkerkolom (kolom omschrijving)"
            '
            'lgs_BasisPosTop
            '
            lgs_BasisPosTop.AantalDecimalen = 0
            lgs_BasisPosTop.AllowMinSign = False
            lgs_BasisPosTop.AutoFill = False
            lgs_BasisPosTop.Currency = False
            lgs_BasisPosTop.Location = New System.Drawing.Point(268, 38)
            lgs_BasisPosTop.MaxLength = 3
            lgs_BasisPosTop.Name = "lgs_BasisPosTop"
            lgs_BasisPosTop.Percentage = False
            lgs_BasisPosTop.SelectAllOnFocus = True
            lgs_BasisPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_BasisPosTop.TabIndex = 3
            lgs_BasisPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BasisPosTop.VerplichtNegatief = False
            '
            'lbl_BasisPosTop
            '
            lbl_BasisPosTop.AutoSize = True
            lbl_BasisPosTop.Location = New System.Drawing.Point(15, 41)
            lbl_BasisPosTop.Name = "lbl_BasisPosTop"
            lbl_BasisPosTop.Size = New System.Drawing.Size(179, 13)
            lbl_BasisPosTop.TabIndex = 2
            lbl_BasisPosTop.Text = "Afstand tot bovengrens papier in mm"
            '
            'lgs_BasisPosLeft
            '
            lgs_BasisPosLeft.AantalDecimalen = 0
            lgs_BasisPosLeft.AllowMinSign = False
            lgs_BasisPosLeft.AutoFill = False
            lgs_BasisPosLeft.Currency = False
            lgs_BasisPosLeft.Location = New System.Drawing.Point(268, 12)
            lgs_BasisPosLeft.MaxLength = 3
            lgs_BasisPosLeft.Name = "lgs_BasisPosLeft"
            lgs_BasisPosLeft.Percentage = False
            lgs_BasisPosLeft.SelectAllOnFocus = True
            lgs_BasisPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_BasisPosLeft.TabIndex = 1
            lgs_BasisPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BasisPosLeft.VerplichtNegatief = False
            '
            'Label16
            '
            Label16.AutoSize = True
            Label16.Location = New System.Drawing.Point(15, 15)
            Label16.Name = "Label16"
            Label16.Size = New System.Drawing.Size(174, 13)
            Label16.TabIndex = 0
            Label16.Text = "Afstand tot linkergrens papier in mm"
            '
            'tbp_Cumulatieven
            '
            tbp_Cumulatieven.Controls.Add(cmd_CumKopieren)
            tbp_Cumulatieven.Controls.Add(chk_CumEvenlangBasis)
            tbp_Cumulatieven.Controls.Add(chk_CumDirectOnderBasis)
            tbp_Cumulatieven.Controls.Add(lgs_CumKolom2Breedte)
            tbp_Cumulatieven.Controls.Add(Label31)
            tbp_Cumulatieven.Controls.Add(lgs_CumKolom1Breedte)
            tbp_Cumulatieven.Controls.Add(Label32)
            tbp_Cumulatieven.Controls.Add(Label33)
            tbp_Cumulatieven.Controls.Add(Label34)
            tbp_Cumulatieven.Controls.Add(Label21)
            tbp_Cumulatieven.Controls.Add(Label22)
            tbp_Cumulatieven.Controls.Add(Label23)
            tbp_Cumulatieven.Controls.Add(Label24)
            tbp_Cumulatieven.Controls.Add(Label25)
            tbp_Cumulatieven.Controls.Add(Label26)
            tbp_Cumulatieven.Controls.Add(Label27)
            tbp_Cumulatieven.Controls.Add(Label28)
            tbp_Cumulatieven.Controls.Add(GroupBox2)
            tbp_Cumulatieven.Controls.Add(GroupBox1)
            tbp_Cumulatieven.Location = New System.Drawing.Point(4, 22)
            tbp_Cumulatieven.Name = "tbp_Cumulatieven"
            tbp_Cumulatieven.Padding = New System.Windows.Forms.Padding(3)
            tbp_Cumulatieven.Size = New System.Drawing.Size(582, 384)
            tbp_Cumulatieven.TabIndex = 4
            tbp_Cumulatieven.Text = "Cumulatieven"
            tbp_Cumulatieven.UseVisualStyleBackColor = True
            '
            'cmd_CumKopieren
            '
            cmd_CumKopieren.Location = New System.Drawing.Point(390, 12)
            cmd_CumKopieren.Name = "cmd_CumKopieren"
            cmd_CumKopieren.Size = New System.Drawing.Size(86, 34)
            cmd_CumKopieren.TabIndex = 38
            cmd_CumKopieren.Text = "&kopieren van basisgegevens"
            cmd_CumKopieren.UseVisualStyleBackColor = True
            '
            'chk_CumEvenlangBasis
            '
            chk_CumEvenlangBasis.AutoSize = True
            chk_CumEvenlangBasis.Location = New System.Drawing.Point(313, 41)
            chk_CumEvenlangBasis.Name = "chk_CumEvenlangBasis"
            chk_CumEvenlangBasis.Size = New System.Drawing.Size(15, 14)
            chk_CumEvenlangBasis.TabIndex = 37
            chk_CumEvenlangBasis.UseVisualStyleBackColor = True
            '
            'chk_CumDirectOnderBasis
            '
            chk_CumDirectOnderBasis.AutoSize = True
            chk_CumDirectOnderBasis.Location = New System.Drawing.Point(313, 15)
            chk_CumDirectOnderBasis.Name = "chk_CumDirectOnderBasis"
            chk_CumDirectOnderBasis.Size = New System.Drawing.Size(15, 14)
            chk_CumDirectOnderBasis.TabIndex = 36
            chk_CumDirectOnderBasis.UseVisualStyleBackColor = True
            '
            'lgs_CumKolom2Breedte
            '
            lgs_CumKolom2Breedte.AantalDecimalen = 0
            lgs_CumKolom2Breedte.AllowMinSign = False
            lgs_CumKolom2Breedte.AutoFill = False
            lgs_CumKolom2Breedte.Currency = False
            lgs_CumKolom2Breedte.Location = New System.Drawing.Point(268, 90)
            lgs_CumKolom2Breedte.MaxLength = 3
            lgs_CumKolom2Breedte.Name = "lgs_CumKolom2Breedte"
            lgs_CumKolom2Breedte.Percentage = False
            lgs_CumKolom2Breedte.SelectAllOnFocus = True
            lgs_CumKolom2Breedte.Size = New System.Drawing.Size(60, 20)
            lgs_CumKolom2Breedte.TabIndex = 35
            lgs_CumKolom2Breedte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_CumKolom2Breedte.VerplichtNegatief = False
            '
            'Label31
            '
            Label31.AutoSize = True
            Label31.Location = New System.Drawing.Point(15, 93)
            Label31.Name = "Label31"
            Label31.Size = New System.Drawing.Size(179, 13)
            Label31.TabIndex = 34
            Label31.Text = "Afstand tot bovengrens papier in mm"
            '
            'lgs_CumKolom1Breedte
            '
            lgs_CumKolom1Breedte.AantalDecimalen = 0
            lgs_CumKolom1Breedte.AllowMinSign = False
            lgs_CumKolom1Breedte.AutoFill = False
            lgs_CumKolom1Breedte.Currency = False
            lgs_CumKolom1Breedte.Location = New System.Drawing.Point(268, 64)
            lgs_CumKolom1Breedte.MaxLength = 3
            lgs_CumKolom1Breedte.Name = "lgs_CumKolom1Breedte"
            lgs_CumKolom1Breedte.Percentage = False
            lgs_CumKolom1Breedte.SelectAllOnFocus = True
            lgs_CumKolom1Breedte.Size = New System.Drawing.Size(60, 20)
            lgs_CumKolom1Breedte.TabIndex = 33
            lgs_CumKolom1Breedte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_CumKolom1Breedte.VerplichtNegatief = False
            '
            'Label32
            '
            Label32.AutoSize = True
            Label32.Location = New System.Drawing.Point(15, 67)
            Label32.Name = "Label32"
            Label32.Size = New System.Drawing.Size(174, 13)
            Label32.TabIndex = 32
            Label32.Text = "Afstand tot linkergrens papier in mm"
            '
            'Label33
            '
            Label33.AutoSize = True
            Label33.Location = New System.Drawing.Point(15, 41)
            Label33.Name = "Label33"
            Label33.Size = New System.Drawing.Size(242, 13)
            Label33.TabIndex = 30
            Label33.Text = "Het blok Basis en Cumulatieven even lang maken"
            '
            'Label34
            '
            Label34.AutoSize = True
            Label34.Location = New System.Drawing.Point(15, 15)
            Label34.Name = "Label34"
            Label34.Size = New System.Drawing.Size(250, 13)
            Label34.TabIndex = 28
            Label34.Text = "Dit blok direct onder het blok Basisgegevens zetten"
            '
            'Label21
            '
            Label21.AutoSize = True
            Label21.Location = New System.Drawing.Point(15, 316)
            Label21.Name = "Label21"
            Label21.Size = New System.Drawing.Size(82, 13)
            Label21.TabIndex = 27
            Label21.Text = "Kleur van de lijn"
            '
            'Label22
            '
            Label22.AutoSize = True
            Label22.Location = New System.Drawing.Point(15, 294)
            Label22.Name = "Label22"
            Label22.Size = New System.Drawing.Size(163, 13)
            Label22.TabIndex = 26
            Label22.Text = "Kader cq blokje om de gegevens"
            '
            'Label23
            '
            Label23.AutoSize = True
            Label23.Location = New System.Drawing.Point(15, 272)
            Label23.Name = "Label23"
            Label23.Size = New System.Drawing.Size(127, 13)
            Label23.TabIndex = 25
            Label23.Text = "Kleur van de achtergrond"
            '
            'Label24
            '
            Label24.AutoSize = True
            Label24.Location = New System.Drawing.Point(15, 248)
            Label24.Name = "Label24"
            Label24.Size = New System.Drawing.Size(98, 13)
            Label24.TabIndex = 24
            Label24.Text = "Kleur van de letters"
            '
            'Label25
            '
            Label25.AutoSize = True
            Label25.Location = New System.Drawing.Point(15, 226)
            Label25.Name = "Label25"
            Label25.Size = New System.Drawing.Size(40, 13)
            Label25.TabIndex = 23
            Label25.Text = "Schuin"
            '
            'Label26
            '
            Label26.AutoSize = True
            Label26.Location = New System.Drawing.Point(15, 210)
            Label26.Name = "Label26"
            Label26.Size = New System.Drawing.Size(23, 13)
            Label26.TabIndex = 22
            Label26.Text = "Vet"
            '
            'Label27
            '
            Label27.AutoSize = True
            Label27.Location = New System.Drawing.Point(15, 189)
            Label27.Name = "Label27"
            Label27.Size = New System.Drawing.Size(42, 13)
            Label27.TabIndex = 21
            Label27.Text = "Grootte"
            '
            'Label28
            '
            Label28.AutoSize = True
            Label28.Location = New System.Drawing.Point(15, 166)
            Label28.Name = "Label28"
            Label28.Size = New System.Drawing.Size(54, 13)
            Label28.TabIndex = 20
            Label28.Text = "Lettertype"
            '
            'GroupBox2
            '
            GroupBox2.Controls.Add(cmd_CumGegevensKaderLineColor)
            GroupBox2.Controls.Add(chk_CumGegevensKader)
            GroupBox2.Controls.Add(cmd_CumGegevensBackColor)
            GroupBox2.Controls.Add(cmd_CumGegevensFontColor)
            GroupBox2.Controls.Add(chk_CumGegevensFontItalic)
            GroupBox2.Controls.Add(chk_CumGegevensFontBold)
            GroupBox2.Controls.Add(cmd_CumGegevensSetFont)
            GroupBox2.Controls.Add(txt_CumGegevensFontSize)
            GroupBox2.Controls.Add(txt_CumGegevensFontName)
            GroupBox2.Location = New System.Drawing.Point(386, 145)
            GroupBox2.Name = "GroupBox2"
            GroupBox2.Size = New System.Drawing.Size(157, 200)
            GroupBox2.TabIndex = 16
            GroupBox2.TabStop = False
            GroupBox2.Text = "Gegevens"
            '
            'cmd_CumGegevensKaderLineColor
            '
            cmd_CumGegevensKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_CumGegevensKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_CumGegevensKaderLineColor.Name = "cmd_CumGegevensKaderLineColor"
            cmd_CumGegevensKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_CumGegevensKaderLineColor.TabIndex = 25
            cmd_CumGegevensKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_CumGegevensKader
            '
            chk_CumGegevensKader.AutoSize = True
            chk_CumGegevensKader.Location = New System.Drawing.Point(127, 148)
            chk_CumGegevensKader.Name = "chk_CumGegevensKader"
            chk_CumGegevensKader.Size = New System.Drawing.Size(15, 14)
            chk_CumGegevensKader.TabIndex = 24
            chk_CumGegevensKader.UseVisualStyleBackColor = True
            '
            'cmd_CumGegevensBackColor
            '
            cmd_CumGegevensBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_CumGegevensBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_CumGegevensBackColor.Name = "cmd_CumGegevensBackColor"
            cmd_CumGegevensBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_CumGegevensBackColor.TabIndex = 23
            cmd_CumGegevensBackColor.UseVisualStyleBackColor = True
            '
            'cmd_CumGegevensFontColor
            '
            cmd_CumGegevensFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_CumGegevensFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_CumGegevensFontColor.Name = "cmd_CumGegevensFontColor"
            cmd_CumGegevensFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_CumGegevensFontColor.TabIndex = 22
            cmd_CumGegevensFontColor.UseVisualStyleBackColor = True
            '
            'chk_CumGegevensFontItalic
            '
            chk_CumGegevensFontItalic.AutoSize = True
            chk_CumGegevensFontItalic.Enabled = False
            chk_CumGegevensFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_CumGegevensFontItalic.Name = "chk_CumGegevensFontItalic"
            chk_CumGegevensFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_CumGegevensFontItalic.TabIndex = 17
            chk_CumGegevensFontItalic.UseVisualStyleBackColor = True
            '
            'chk_CumGegevensFontBold
            '
            chk_CumGegevensFontBold.AutoSize = True
            chk_CumGegevensFontBold.Enabled = False
            chk_CumGegevensFontBold.Location = New System.Drawing.Point(94, 64)
            chk_CumGegevensFontBold.Name = "chk_CumGegevensFontBold"
            chk_CumGegevensFontBold.Size = New System.Drawing.Size(15, 14)
            chk_CumGegevensFontBold.TabIndex = 16
            chk_CumGegevensFontBold.UseVisualStyleBackColor = True
            '
            'cmd_CumGegevensSetFont
            '
            cmd_CumGegevensSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_CumGegevensSetFont.Name = "cmd_CumGegevensSetFont"
            cmd_CumGegevensSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_CumGegevensSetFont.TabIndex = 15
            cmd_CumGegevensSetFont.Text = "X"
            cmd_CumGegevensSetFont.UseVisualStyleBackColor = True
            '
            'txt_CumGegevensFontSize
            '
            txt_CumGegevensFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_CumGegevensFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_CumGegevensFontSize.Enabled = False
            txt_CumGegevensFontSize.Location = New System.Drawing.Point(14, 42)
            txt_CumGegevensFontSize.Name = "txt_CumGegevensFontSize"
            txt_CumGegevensFontSize.Size = New System.Drawing.Size(95, 20)
            txt_CumGegevensFontSize.TabIndex = 14
            '
            'txt_CumGegevensFontName
            '
            txt_CumGegevensFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_CumGegevensFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_CumGegevensFontName.Enabled = False
            txt_CumGegevensFontName.Location = New System.Drawing.Point(14, 19)
            txt_CumGegevensFontName.Name = "txt_CumGegevensFontName"
            txt_CumGegevensFontName.Size = New System.Drawing.Size(95, 20)
            txt_CumGegevensFontName.TabIndex = 13
            '
            'GroupBox1
            '
            GroupBox1.Controls.Add(cmd_CumKopregelKaderLineColor)
            GroupBox1.Controls.Add(chk_CumKopregelKader)
            GroupBox1.Controls.Add(cmd_CumKopregelBackColor)
            GroupBox1.Controls.Add(cmd_CumKopregelFontColor)
            GroupBox1.Controls.Add(chk_CumKopregelFontItalic)
            GroupBox1.Controls.Add(chk_CumKopregelFontBold)
            GroupBox1.Controls.Add(cmd_CumKopregelSetFont)
            GroupBox1.Controls.Add(txt_CumKopregelFontSize)
            GroupBox1.Controls.Add(txt_CumKopregelFontName)
            GroupBox1.Location = New System.Drawing.Point(209, 145)
            GroupBox1.Name = "GroupBox1"
            GroupBox1.Size = New System.Drawing.Size(157, 200)
            GroupBox1.TabIndex = 11
            GroupBox1.TabStop = False
            GroupBox1.Text = "Kopregel"
            '
            'cmd_CumKopregelKaderLineColor
            '
            cmd_CumKopregelKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_CumKopregelKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_CumKopregelKaderLineColor.Name = "cmd_CumKopregelKaderLineColor"
            cmd_CumKopregelKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_CumKopregelKaderLineColor.TabIndex = 25
            cmd_CumKopregelKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_CumKopregelKader
            '
            chk_CumKopregelKader.AutoSize = True
            chk_CumKopregelKader.Location = New System.Drawing.Point(127, 148)
            chk_CumKopregelKader.Name = "chk_CumKopregelKader"
            chk_CumKopregelKader.Size = New System.Drawing.Size(15, 14)
            chk_CumKopregelKader.TabIndex = 24
            chk_CumKopregelKader.UseVisualStyleBackColor = True
            '
            'cmd_CumKopregelBackColor
            '
            cmd_CumKopregelBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_CumKopregelBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_CumKopregelBackColor.Name = "cmd_CumKopregelBackColor"
            cmd_CumKopregelBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_CumKopregelBackColor.TabIndex = 23
            cmd_CumKopregelBackColor.UseVisualStyleBackColor = True
            '
            'cmd_CumKopregelFontColor
            '
            cmd_CumKopregelFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_CumKopregelFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_CumKopregelFontColor.Name = "cmd_CumKopregelFontColor"
            cmd_CumKopregelFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_CumKopregelFontColor.TabIndex = 22
            cmd_CumKopregelFontColor.UseVisualStyleBackColor = True
            '
            'chk_CumKopregelFontItalic
            '
            chk_CumKopregelFontItalic.AutoSize = True
            chk_CumKopregelFontItalic.Enabled = False
            chk_CumKopregelFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_CumKopregelFontItalic.Name = "chk_CumKopregelFontItalic"
            chk_CumKopregelFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_CumKopregelFontItalic.TabIndex = 17
            chk_CumKopregelFontItalic.UseVisualStyleBackColor = True
            '
            'chk_CumKopregelFontBold
            '
            chk_CumKopregelFontBold.AutoSize = True
            chk_CumKopregelFontBold.Enabled = False
            chk_CumKopregelFontBold.Location = New System.Drawing.Point(94, 64)
            chk_CumKopregelFontBold.Name = "chk_CumKopregelFontBold"
            chk_CumKopregelFontBold.Size = New System.Drawing.Size(15, 14)
            chk_CumKopregelFontBold.TabIndex = 16
            chk_CumKopregelFontBold.UseVisualStyleBackColor = True
            '
            'cmd_CumKopregelSetFont
            '
            cmd_CumKopregelSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_CumKopregelSetFont.Name = "cmd_CumKopregelSetFont"
            cmd_CumKopregelSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_CumKopregelSetFont.TabIndex = 15
            cmd_CumKopregelSetFont.Text = "X"
            cmd_CumKopregelSetFont.UseVisualStyleBackColor = True
            '
            'txt_CumKopregelFontSize
            '
            txt_CumKopregelFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_CumKopregelFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_CumKopregelFontSize.Enabled = False
            txt_CumKopregelFontSize.Location = New System.Drawing.Point(14, 42)
            txt_CumKopregelFontSize.Name = "txt_CumKopregelFontSize"
            txt_CumKopregelFontSize.Size = New System.Drawing.Size(95, 20)
            txt_CumKopregelFontSize.TabIndex = 14
            '
            'txt_CumKopregelFontName
            '
            txt_CumKopregelFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_CumKopregelFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_CumKopregelFontName.Enabled = False
            txt_CumKopregelFontName.Location = New System.Drawing.Point(14, 19)
            txt_CumKopregelFontName.Name = "txt_CumKopregelFontName"
            txt_CumKopregelFontName.Size = New System.Drawing.Size(95, 20)
            txt_CumKopregelFontName.TabIndex = 13
            '
            'tbp_BrutoNetto
            '
            tbp_BrutoNetto.Controls.Add(Label53)
            tbp_BrutoNetto.Controls.Add(cmd_BrutoNettoKopieren)
            tbp_BrutoNetto.Controls.Add(lgs_BrutoNettoPosTop)
            tbp_BrutoNetto.Controls.Add(lgs_BrutoNettoPosLeft)
            tbp_BrutoNetto.Controls.Add(Label35)
            tbp_BrutoNetto.Controls.Add(Label36)
            tbp_BrutoNetto.Controls.Add(Label37)
            tbp_BrutoNetto.Controls.Add(Label38)
            tbp_BrutoNetto.Controls.Add(Label39)
            tbp_BrutoNetto.Controls.Add(Label40)
            tbp_BrutoNetto.Controls.Add(Label41)
            tbp_BrutoNetto.Controls.Add(Label42)
            tbp_BrutoNetto.Controls.Add(Label43)
            tbp_BrutoNetto.Controls.Add(Label44)
            tbp_BrutoNetto.Controls.Add(GroupBox3)
            tbp_BrutoNetto.Controls.Add(GroupBox4)
            tbp_BrutoNetto.Location = New System.Drawing.Point(4, 22)
            tbp_BrutoNetto.Name = "tbp_BrutoNetto"
            tbp_BrutoNetto.Padding = New System.Windows.Forms.Padding(3)
            tbp_BrutoNetto.Size = New System.Drawing.Size(582, 384)
            tbp_BrutoNetto.TabIndex = 5
            tbp_BrutoNetto.Text = "Bruto-Netto"
            tbp_BrutoNetto.UseVisualStyleBackColor = True
            '
            'Label53
            '
            Label53.AutoSize = True
            Label53.Location = New System.Drawing.Point(15, 340)
            Label53.Name = "Label53"
            Label53.Size = New System.Drawing.Size(194, 13)
            Label53.TabIndex = 58
            Label53.Text = "Kleur van de rechterkolom (Bruto-Netto)"
            '
            'cmd_BrutoNettoKopieren
            '
            cmd_BrutoNettoKopieren.Location = New System.Drawing.Point(390, 12)
            cmd_BrutoNettoKopieren.Name = "cmd_BrutoNettoKopieren"
            cmd_BrutoNettoKopieren.Size = New System.Drawing.Size(86, 34)
            cmd_BrutoNettoKopieren.TabIndex = 57
            cmd_BrutoNettoKopieren.Text = "&kopieren van basisgegevens"
            cmd_BrutoNettoKopieren.UseVisualStyleBackColor = True
            '
            'lgs_BrutoNettoPosTop
            '
            lgs_BrutoNettoPosTop.AantalDecimalen = 0
            lgs_BrutoNettoPosTop.AllowMinSign = False
            lgs_BrutoNettoPosTop.AutoFill = False
            lgs_BrutoNettoPosTop.Currency = False
            lgs_BrutoNettoPosTop.Location = New System.Drawing.Point(268, 38)
            lgs_BrutoNettoPosTop.MaxLength = 3
            lgs_BrutoNettoPosTop.Name = "lgs_BrutoNettoPosTop"
            lgs_BrutoNettoPosTop.Percentage = False
            lgs_BrutoNettoPosTop.SelectAllOnFocus = True
            lgs_BrutoNettoPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_BrutoNettoPosTop.TabIndex = 54
            lgs_BrutoNettoPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BrutoNettoPosTop.VerplichtNegatief = False
            '
            'lgs_BrutoNettoPosLeft
            '
            lgs_BrutoNettoPosLeft.AantalDecimalen = 0
            lgs_BrutoNettoPosLeft.AllowMinSign = False
            lgs_BrutoNettoPosLeft.AutoFill = False
            lgs_BrutoNettoPosLeft.Currency = False
            lgs_BrutoNettoPosLeft.Location = New System.Drawing.Point(268, 12)
            lgs_BrutoNettoPosLeft.MaxLength = 3
            lgs_BrutoNettoPosLeft.Name = "lgs_BrutoNettoPosLeft"
            lgs_BrutoNettoPosLeft.Percentage = False
            lgs_BrutoNettoPosLeft.SelectAllOnFocus = True
            lgs_BrutoNettoPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_BrutoNettoPosLeft.TabIndex = 52
            lgs_BrutoNettoPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BrutoNettoPosLeft.VerplichtNegatief = False
            '
            'Label35
            '
            Label35.AutoSize = True
            Label35.Location = New System.Drawing.Point(15, 41)
            Label35.Name = "Label35"
            Label35.Size = New System.Drawing.Size(179, 13)
            Label35.TabIndex = 50
            Label35.Text = "Afstand tot bovengrens papier in mm"
            '
            'Label36
            '
            Label36.AutoSize = True
            Label36.Location = New System.Drawing.Point(15, 15)
            Label36.Name = "Label36"
            Label36.Size = New System.Drawing.Size(174, 13)
            Label36.TabIndex = 49
            Label36.Text = "Afstand tot linkergrens papier in mm"
            '
            'Label37
            '
            Label37.AutoSize = True
            Label37.Location = New System.Drawing.Point(15, 316)
            Label37.Name = "Label37"
            Label37.Size = New System.Drawing.Size(82, 13)
            Label37.TabIndex = 48
            Label37.Text = "Kleur van de lijn"
            '
            'Label38
            '
            Label38.AutoSize = True
            Label38.Location = New System.Drawing.Point(15, 294)
            Label38.Name = "Label38"
            Label38.Size = New System.Drawing.Size(163, 13)
            Label38.TabIndex = 47
            Label38.Text = "Kader cq blokje om de gegevens"
            '
            'Label39
            '
            Label39.AutoSize = True
            Label39.Location = New System.Drawing.Point(15, 272)
            Label39.Name = "Label39"
            Label39.Size = New System.Drawing.Size(127, 13)
            Label39.TabIndex = 46
            Label39.Text = "Kleur van de achtergrond"
            '
            'Label40
            '
            Label40.AutoSize = True
            Label40.Location = New System.Drawing.Point(15, 248)
            Label40.Name = "Label40"
            Label40.Size = New System.Drawing.Size(98, 13)
            Label40.TabIndex = 45
            Label40.Text = "Kleur van de letters"
            '
            'Label41
            '
            Label41.AutoSize = True
            Label41.Location = New System.Drawing.Point(15, 226)
            Label41.Name = "Label41"
            Label41.Size = New System.Drawing.Size(40, 13)
            Label41.TabIndex = 44
            Label41.Text = "Schuin"
            '
            'Label42
            '
            Label42.AutoSize = True
            Label42.Location = New System.Drawing.Point(15, 210)
            Label42.Name = "Label42"
            Label42.Size = New System.Drawing.Size(23, 13)
            Label42.TabIndex = 43
            Label42.Text = "Vet"
            '
            'Label43
            '
            Label43.AutoSize = True
            Label43.Location = New System.Drawing.Point(15, 189)
            Label43.Name = "Label43"
            Label43.Size = New System.Drawing.Size(42, 13)
            Label43.TabIndex = 42
            Label43.Text = "Grootte"
            '
            'Label44
            '
            Label44.AutoSize = True
            Label44.Location = New System.Drawing.Point(15, 166)
            Label44.Name = "Label44"
            Label44.Size = New System.Drawing.Size(54, 13)
            Label44.TabIndex = 41
            Label44.Text = "Lettertype"
            '
            'GroupBox3
            '
            GroupBox3.Controls.Add(cmd_BrutoNettoGegevensRightColumnColor)
            GroupBox3.Controls.Add(cmd_BrutoNettoGegevensKaderLineColor)
            GroupBox3.Controls.Add(chk_BrutoNettoGegevensKader)
            GroupBox3.Controls.Add(cmd_BrutoNettoGegevensBackColor)
            GroupBox3.Controls.Add(cmd_BrutoNettoGegevensFontColor)
            GroupBox3.Controls.Add(chk_BrutoNettoGegevensFontItalic)
            GroupBox3.Controls.Add(chk_BrutoNettoGegevensFontBold)
            GroupBox3.Controls.Add(cmd_BrutoNettoGegevensSetFont)
            GroupBox3.Controls.Add(txt_BrutoNettoGegevensFontSize)
            GroupBox3.Controls.Add(txt_BrutoNettoGegevensFontName)
            GroupBox3.Location = New System.Drawing.Point(386, 145)
            GroupBox3.Name = "GroupBox3"
            GroupBox3.Size = New System.Drawing.Size(157, 219)
            GroupBox3.TabIndex = 40
            GroupBox3.TabStop = False
            GroupBox3.Text = "Gegevens"
            '
            'cmd_BrutoNettoGegevensRightColumnColor
            '
            cmd_BrutoNettoGegevensRightColumnColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoGegevensRightColumnColor.Location = New System.Drawing.Point(82, 192)
            cmd_BrutoNettoGegevensRightColumnColor.Name = "cmd_BrutoNettoGegevensRightColumnColor"
            cmd_BrutoNettoGegevensRightColumnColor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoGegevensRightColumnColor.TabIndex = 26
            cmd_BrutoNettoGegevensRightColumnColor.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoGegevensKaderLineColor
            '
            cmd_BrutoNettoGegevensKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoGegevensKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_BrutoNettoGegevensKaderLineColor.Name = "cmd_BrutoNettoGegevensKaderLineColor"
            cmd_BrutoNettoGegevensKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoGegevensKaderLineColor.TabIndex = 25
            cmd_BrutoNettoGegevensKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_BrutoNettoGegevensKader
            '
            chk_BrutoNettoGegevensKader.AutoSize = True
            chk_BrutoNettoGegevensKader.Location = New System.Drawing.Point(127, 148)
            chk_BrutoNettoGegevensKader.Name = "chk_BrutoNettoGegevensKader"
            chk_BrutoNettoGegevensKader.Size = New System.Drawing.Size(15, 14)
            chk_BrutoNettoGegevensKader.TabIndex = 24
            chk_BrutoNettoGegevensKader.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoGegevensBackColor
            '
            cmd_BrutoNettoGegevensBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoGegevensBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_BrutoNettoGegevensBackColor.Name = "cmd_BrutoNettoGegevensBackColor"
            cmd_BrutoNettoGegevensBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoGegevensBackColor.TabIndex = 23
            cmd_BrutoNettoGegevensBackColor.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoGegevensFontColor
            '
            cmd_BrutoNettoGegevensFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoGegevensFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_BrutoNettoGegevensFontColor.Name = "cmd_BrutoNettoGegevensFontColor"
            cmd_BrutoNettoGegevensFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoGegevensFontColor.TabIndex = 22
            cmd_BrutoNettoGegevensFontColor.UseVisualStyleBackColor = True
            '
            'chk_BrutoNettoGegevensFontItalic
            '
            chk_BrutoNettoGegevensFontItalic.AutoSize = True
            chk_BrutoNettoGegevensFontItalic.Enabled = False
            chk_BrutoNettoGegevensFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_BrutoNettoGegevensFontItalic.Name = "chk_BrutoNettoGegevensFontItalic"
            chk_BrutoNettoGegevensFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_BrutoNettoGegevensFontItalic.TabIndex = 17
            chk_BrutoNettoGegevensFontItalic.UseVisualStyleBackColor = True
            '
            'chk_BrutoNettoGegevensFontBold
            '
            chk_BrutoNettoGegevensFontBold.AutoSize = True
            chk_BrutoNettoGegevensFontBold.Enabled = False
            chk_BrutoNettoGegevensFontBold.Location = New System.Drawing.Point(94, 64)
            chk_BrutoNettoGegevensFontBold.Name = "chk_BrutoNettoGegevensFontBold"
            chk_BrutoNettoGegevensFontBold.Size = New System.Drawing.Size(15, 14)
            chk_BrutoNettoGegevensFontBold.TabIndex = 16
            chk_BrutoNettoGegevensFontBold.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoGegevensSetFont
            '
            cmd_BrutoNettoGegevensSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_BrutoNettoGegevensSetFont.Name = "cmd_BrutoNettoGegevensSetFont"
            cmd_BrutoNettoGegevensSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_BrutoNettoGegevensSetFont.TabIndex = 15
            cmd_BrutoNettoGegevensSetFont.Text = "X"
            cmd_BrutoNettoGegevensSetFont.UseVisualStyleBackColor = True
            '
            'txt_BrutoNettoGegevensFontSize
            '
            txt_BrutoNettoGegevensFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BrutoNettoGegevensFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BrutoNettoGegevensFontSize.Enabled = False
            txt_BrutoNettoGegevensFontSize.Location = New System.Drawing.Point(14, 42)
            txt_BrutoNettoGegevensFontSize.Name = "txt_BrutoNettoGegevensFontSize"
            txt_BrutoNettoGegevensFontSize.Size = New System.Drawing.Size(95, 20)
            txt_BrutoNettoGegevensFontSize.TabIndex = 14
            '
            'txt_BrutoNettoGegevensFontName
            '
            txt_BrutoNettoGegevensFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BrutoNettoGegevensFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BrutoNettoGegevensFontName.Enabled = False
            txt_BrutoNettoGegevensFontName.Location = New System.Drawing.Point(14, 19)
            txt_BrutoNettoGegevensFontName.Name = "txt_BrutoNettoGegevensFontName"
            txt_BrutoNettoGegevensFontName.Size = New System.Drawing.Size(95, 20)
            txt_BrutoNettoGegevensFontName.TabIndex = 13
            '
            'GroupBox4
            '
            GroupBox4.Controls.Add(cmd_BrutoNettoKopregelKaderLineColor)
            GroupBox4.Controls.Add(chk_BrutoNettoKopregelKader)
            GroupBox4.Controls.Add(cmd_BrutoNettoKopregelBackcolor)
            GroupBox4.Controls.Add(cmd_BrutoNettoKopregelFontColor)
            GroupBox4.Controls.Add(chk_BrutoNettoKopregelFontItalic)
            GroupBox4.Controls.Add(chk_BrutoNettoKopregelFontBold)
            GroupBox4.Controls.Add(cmd_BrutoNettoKopregelSetFont)
            GroupBox4.Controls.Add(txt_BrutoNettoKopregelFontSize)
            GroupBox4.Controls.Add(txt_BrutoNettoKopregelFontName)
            GroupBox4.Location = New System.Drawing.Point(209, 145)
            GroupBox4.Name = "GroupBox4"
            GroupBox4.Size = New System.Drawing.Size(157, 219)
            GroupBox4.TabIndex = 39
            GroupBox4.TabStop = False
            GroupBox4.Text = "Kopregel"
            '
            'cmd_BrutoNettoKopregelKaderLineColor
            '
            cmd_BrutoNettoKopregelKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoKopregelKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_BrutoNettoKopregelKaderLineColor.Name = "cmd_BrutoNettoKopregelKaderLineColor"
            cmd_BrutoNettoKopregelKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoKopregelKaderLineColor.TabIndex = 25
            cmd_BrutoNettoKopregelKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_BrutoNettoKopregelKader
            '
            chk_BrutoNettoKopregelKader.AutoSize = True
            chk_BrutoNettoKopregelKader.Location = New System.Drawing.Point(127, 148)
            chk_BrutoNettoKopregelKader.Name = "chk_BrutoNettoKopregelKader"
            chk_BrutoNettoKopregelKader.Size = New System.Drawing.Size(15, 14)
            chk_BrutoNettoKopregelKader.TabIndex = 24
            chk_BrutoNettoKopregelKader.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoKopregelBackcolor
            '
            cmd_BrutoNettoKopregelBackcolor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoKopregelBackcolor.Location = New System.Drawing.Point(82, 124)
            cmd_BrutoNettoKopregelBackcolor.Name = "cmd_BrutoNettoKopregelBackcolor"
            cmd_BrutoNettoKopregelBackcolor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoKopregelBackcolor.TabIndex = 23
            cmd_BrutoNettoKopregelBackcolor.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoKopregelFontColor
            '
            cmd_BrutoNettoKopregelFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BrutoNettoKopregelFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_BrutoNettoKopregelFontColor.Name = "cmd_BrutoNettoKopregelFontColor"
            cmd_BrutoNettoKopregelFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_BrutoNettoKopregelFontColor.TabIndex = 22
            cmd_BrutoNettoKopregelFontColor.UseVisualStyleBackColor = True
            '
            'chk_BrutoNettoKopregelFontItalic
            '
            chk_BrutoNettoKopregelFontItalic.AutoSize = True
            chk_BrutoNettoKopregelFontItalic.Enabled = False
            chk_BrutoNettoKopregelFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_BrutoNettoKopregelFontItalic.Name = "chk_BrutoNettoKopregelFontItalic"
            chk_BrutoNettoKopregelFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_BrutoNettoKopregelFontItalic.TabIndex = 17
            chk_BrutoNettoKopregelFontItalic.UseVisualStyleBackColor = True
            '
            'chk_BrutoNettoKopregelFontBold
            '
            chk_BrutoNettoKopregelFontBold.AutoSize = True
            chk_BrutoNettoKopregelFontBold.Enabled = False
            chk_BrutoNettoKopregelFontBold.Location = New System.Drawing.Point(94, 64)
            chk_BrutoNettoKopregelFontBold.Name = "chk_BrutoNettoKopregelFontBold"
            chk_BrutoNettoKopregelFontBold.Size = New System.Drawing.Size(15, 14)
            chk_BrutoNettoKopregelFontBold.TabIndex = 16
            chk_BrutoNettoKopregelFontBold.UseVisualStyleBackColor = True
            '
            'cmd_BrutoNettoKopregelSetFont
            '
            cmd_BrutoNettoKopregelSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_BrutoNettoKopregelSetFont.Name = "cmd_BrutoNettoKopregelSetFont"
            cmd_BrutoNettoKopregelSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_BrutoNettoKopregelSetFont.TabIndex = 15
            cmd_BrutoNettoKopregelSetFont.Text = "X"
            cmd_BrutoNettoKopregelSetFont.UseVisualStyleBackColor = True
            '
            'txt_BrutoNettoKopregelFontSize
            '
            txt_BrutoNettoKopregelFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BrutoNettoKopregelFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BrutoNettoKopregelFontSize.Enabled = False
            txt_BrutoNettoKopregelFontSize.Location = New System.Drawing.Point(14, 42)
            txt_BrutoNettoKopregelFontSize.Name = "txt_BrutoNettoKopregelFontSize"
            txt_BrutoNettoKopregelFontSize.Size = New System.Drawing.Size(95, 20)
            txt_BrutoNettoKopregelFontSize.TabIndex = 14
            '
            'txt_BrutoNettoKopregelFontName
            '
            txt_BrutoNettoKopregelFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BrutoNettoKopregelFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BrutoNettoKopregelFontName.Enabled = False
            txt_BrutoNettoKopregelFontName.Location = New System.Drawing.Point(14, 19)
            txt_BrutoNettoKopregelFontName.Name = "txt_BrutoNettoKopregelFontName"
            txt_BrutoNettoKopregelFontName.Size = New System.Drawing.Size(95, 20)
            txt_BrutoNettoKopregelFontName.TabIndex = 13
            '
            'tbp_Reserveringen
            '
            tbp_Reserveringen.Controls.Add(cmd_ReserveringKopieer)
            tbp_Reserveringen.Controls.Add(lgs_ReserveringPosTop)
            tbp_Reserveringen.Controls.Add(lgs_ReserveringPosLeft)
            tbp_Reserveringen.Controls.Add(Label29)
            tbp_Reserveringen.Controls.Add(Label30)
            tbp_Reserveringen.Controls.Add(Label45)
            tbp_Reserveringen.Controls.Add(Label46)
            tbp_Reserveringen.Controls.Add(Label47)
            tbp_Reserveringen.Controls.Add(Label48)
            tbp_Reserveringen.Controls.Add(Label49)
            tbp_Reserveringen.Controls.Add(Label50)
            tbp_Reserveringen.Controls.Add(Label51)
            tbp_Reserveringen.Controls.Add(Label52)
            tbp_Reserveringen.Controls.Add(GroupBox5)
            tbp_Reserveringen.Controls.Add(GroupBox6)
            tbp_Reserveringen.Location = New System.Drawing.Point(4, 22)
            tbp_Reserveringen.Name = "tbp_Reserveringen"
            tbp_Reserveringen.Padding = New System.Windows.Forms.Padding(3)
            tbp_Reserveringen.Size = New System.Drawing.Size(582, 384)
            tbp_Reserveringen.TabIndex = 7
            tbp_Reserveringen.Text = "Reservering"
            tbp_Reserveringen.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringKopieer
            '
            cmd_ReserveringKopieer.Location = New System.Drawing.Point(390, 12)
            cmd_ReserveringKopieer.Name = "cmd_ReserveringKopieer"
            cmd_ReserveringKopieer.Size = New System.Drawing.Size(86, 34)
            cmd_ReserveringKopieer.TabIndex = 57
            cmd_ReserveringKopieer.Text = "&kopieren van basisgegevens"
            cmd_ReserveringKopieer.UseVisualStyleBackColor = True
            '
            'lgs_ReserveringPosTop
            '
            lgs_ReserveringPosTop.AantalDecimalen = 0
            lgs_ReserveringPosTop.AllowMinSign = False
            lgs_ReserveringPosTop.AutoFill = False
            lgs_ReserveringPosTop.Currency = False
            lgs_ReserveringPosTop.Location = New System.Drawing.Point(268, 38)
            lgs_ReserveringPosTop.MaxLength = 3
            lgs_ReserveringPosTop.Name = "lgs_ReserveringPosTop"
            lgs_ReserveringPosTop.Percentage = False
            lgs_ReserveringPosTop.SelectAllOnFocus = True
            lgs_ReserveringPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_ReserveringPosTop.TabIndex = 54
            lgs_ReserveringPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_ReserveringPosTop.VerplichtNegatief = False
            '
            'lgs_ReserveringPosLeft
            '
            lgs_ReserveringPosLeft.AantalDecimalen = 0
            lgs_ReserveringPosLeft.AllowMinSign = False
            lgs_ReserveringPosLeft.AutoFill = False
            lgs_ReserveringPosLeft.Currency = False
            lgs_ReserveringPosLeft.Location = New System.Drawing.Point(268, 12)
            lgs_ReserveringPosLeft.MaxLength = 3
            lgs_ReserveringPosLeft.Name = "lgs_ReserveringPosLeft"
            lgs_ReserveringPosLeft.Percentage = False
            lgs_ReserveringPosLeft.SelectAllOnFocus = True
            lgs_ReserveringPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_ReserveringPosLeft.TabIndex = 52
            lgs_ReserveringPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_ReserveringPosLeft.VerplichtNegatief = False
            '
            'Label29
            '
            Label29.AutoSize = True
            Label29.Location = New System.Drawing.Point(15, 41)
            Label29.Name = "Label29"
            Label29.Size = New System.Drawing.Size(179, 13)
            Label29.TabIndex = 50
            Label29.Text = "Afstand tot bovengrens papier in mm"
            '
            'Label30
            '
            Label30.AutoSize = True
            Label30.Location = New System.Drawing.Point(15, 15)
            Label30.Name = "Label30"
            Label30.Size = New System.Drawing.Size(174, 13)
            Label30.TabIndex = 49
            Label30.Text = "Afstand tot linkergrens papier in mm"
            '
            'Label45
            '
            Label45.AutoSize = True
            Label45.Location = New System.Drawing.Point(15, 316)
            Label45.Name = "Label45"
            Label45.Size = New System.Drawing.Size(82, 13)
            Label45.TabIndex = 48
            Label45.Text = "Kleur van de lijn"
            '
            'Label46
            '
            Label46.AutoSize = True
            Label46.Location = New System.Drawing.Point(15, 294)
            Label46.Name = "Label46"
            Label46.Size = New System.Drawing.Size(163, 13)
            Label46.TabIndex = 47
            Label46.Text = "Kader cq blokje om de gegevens"
            '
            'Label47
            '
            Label47.AutoSize = True
            Label47.Location = New System.Drawing.Point(15, 272)
            Label47.Name = "Label47"
            Label47.Size = New System.Drawing.Size(127, 13)
            Label47.TabIndex = 46
            Label47.Text = "Kleur van de achtergrond"
            '
            'Label48
            '
            Label48.AutoSize = True
            Label48.Location = New System.Drawing.Point(15, 248)
            Label48.Name = "Label48"
            Label48.Size = New System.Drawing.Size(98, 13)
            Label48.TabIndex = 45
            Label48.Text = "Kleur van de letters"
            '
            'Label49
            '
            Label49.AutoSize = True
            Label49.Location = New System.Drawing.Point(15, 226)
            Label49.Name = "Label49"
            Label49.Size = New System.Drawing.Size(40, 13)
            Label49.TabIndex = 44
            Label49.Text = "Schuin"
            '
            'Label50
            '
            Label50.AutoSize = True
            Label50.Location = New System.Drawing.Point(15, 210)
            Label50.Name = "Label50"
            Label50.Size = New System.Drawing.Size(23, 13)
            Label50.TabIndex = 43
            Label50.Text = "Vet"
            '
            'Label51
            '
            Label51.AutoSize = True
            Label51.Location = New System.Drawing.Point(15, 189)
            Label51.Name = "Label51"
            Label51.Size = New System.Drawing.Size(42, 13)
            Label51.TabIndex = 42
            Label51.Text = "Grootte"
            '
            'Label52
            '
            Label52.AutoSize = True
            Label52.Location = New System.Drawing.Point(15, 166)
            Label52.Name = "Label52"
            Label52.Size = New System.Drawing.Size(54, 13)
            Label52.TabIndex = 41
            Label52.Text = "Lettertype"
            '
            'GroupBox5
            '
            GroupBox5.Controls.Add(cmd_ReserveringGegevensKaderLineColor)
            GroupBox5.Controls.Add(chk_ReserveringGegevensKader)
            GroupBox5.Controls.Add(cmd_ReserveringGegevensBackcolor)
            GroupBox5.Controls.Add(cmd_ReserveringGegevensFontColor)
            GroupBox5.Controls.Add(chk_ReserveringGegevensFontItalic)
            GroupBox5.Controls.Add(chk_ReserveringGegevensFontBold)
            GroupBox5.Controls.Add(cmd_ReserveringGegevensSetFont)
            GroupBox5.Controls.Add(txt_ReserveringGegevensFontSize)
            GroupBox5.Controls.Add(txt_ReserveringGegevensFontName)
            GroupBox5.Location = New System.Drawing.Point(386, 145)
            GroupBox5.Name = "GroupBox5"
            GroupBox5.Size = New System.Drawing.Size(157, 200)
            GroupBox5.TabIndex = 40
            GroupBox5.TabStop = False
            GroupBox5.Text = "Gegevens"
            '
            'cmd_ReserveringGegevensKaderLineColor
            '
            cmd_ReserveringGegevensKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_ReserveringGegevensKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_ReserveringGegevensKaderLineColor.Name = "cmd_ReserveringGegevensKaderLineColor"
            cmd_ReserveringGegevensKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_ReserveringGegevensKaderLineColor.TabIndex = 25
            cmd_ReserveringGegevensKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_ReserveringGegevensKader
            '
            chk_ReserveringGegevensKader.AutoSize = True
            chk_ReserveringGegevensKader.Location = New System.Drawing.Point(127, 148)
            chk_ReserveringGegevensKader.Name = "chk_ReserveringGegevensKader"
            chk_ReserveringGegevensKader.Size = New System.Drawing.Size(15, 14)
            chk_ReserveringGegevensKader.TabIndex = 24
            chk_ReserveringGegevensKader.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringGegevensBackcolor
            '
            cmd_ReserveringGegevensBackcolor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_ReserveringGegevensBackcolor.Location = New System.Drawing.Point(82, 124)
            cmd_ReserveringGegevensBackcolor.Name = "cmd_ReserveringGegevensBackcolor"
            cmd_ReserveringGegevensBackcolor.Size = New System.Drawing.Size(60, 18)
            cmd_ReserveringGegevensBackcolor.TabIndex = 23
            cmd_ReserveringGegevensBackcolor.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringGegevensFontColor
            '
            cmd_ReserveringGegevensFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_ReserveringGegevensFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_ReserveringGegevensFontColor.Name = "cmd_ReserveringGegevensFontColor"
            cmd_ReserveringGegevensFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_ReserveringGegevensFontColor.TabIndex = 22
            cmd_ReserveringGegevensFontColor.UseVisualStyleBackColor = True
            '
            'chk_ReserveringGegevensFontItalic
            '
            chk_ReserveringGegevensFontItalic.AutoSize = True
            chk_ReserveringGegevensFontItalic.Enabled = False
            chk_ReserveringGegevensFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_ReserveringGegevensFontItalic.Name = "chk_ReserveringGegevensFontItalic"
            chk_ReserveringGegevensFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_ReserveringGegevensFontItalic.TabIndex = 17
            chk_ReserveringGegevensFontItalic.UseVisualStyleBackColor = True
            '
            'chk_ReserveringGegevensFontBold
            '
            chk_ReserveringGegevensFontBold.AutoSize = True
            chk_ReserveringGegevensFontBold.Enabled = False
            chk_ReserveringGegevensFontBold.Location = New System.Drawing.Point(94, 64)
            chk_ReserveringGegevensFontBold.Name = "chk_ReserveringGegevensFontBold"
            chk_ReserveringGegevensFontBold.Size = New System.Drawing.Size(15, 14)
            chk_ReserveringGegevensFontBold.TabIndex = 16
            chk_ReserveringGegevensFontBold.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringGegevensSetFont
            '
            cmd_ReserveringGegevensSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_ReserveringGegevensSetFont.Name = "cmd_ReserveringGegevensSetFont"
            cmd_ReserveringGegevensSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_ReserveringGegevensSetFont.TabIndex = 15
            cmd_ReserveringGegevensSetFont.Text = "X"
            cmd_ReserveringGegevensSetFont.UseVisualStyleBackColor = True
            '
            'txt_ReserveringGegevensFontSize
            '
            txt_ReserveringGegevensFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_ReserveringGegevensFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_ReserveringGegevensFontSize.Enabled = False
            txt_ReserveringGegevensFontSize.Location = New System.Drawing.Point(14, 42)
            txt_ReserveringGegevensFontSize.Name = "txt_ReserveringGegevensFontSize"
            txt_ReserveringGegevensFontSize.Size = New System.Drawing.Size(95, 20)
            txt_ReserveringGegevensFontSize.TabIndex = 14
            '
            'txt_ReserveringGegevensFontName
            '
            txt_ReserveringGegevensFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_ReserveringGegevensFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_ReserveringGegevensFontName.Enabled = False
            txt_ReserveringGegevensFontName.Location = New System.Drawing.Point(14, 19)
            txt_ReserveringGegevensFontName.Name = "txt_ReserveringGegevensFontName"
            txt_ReserveringGegevensFontName.Size = New System.Drawing.Size(95, 20)
            txt_ReserveringGegevensFontName.TabIndex = 13
            '
            'GroupBox6
            '
            GroupBox6.Controls.Add(cmd_ReserveringKopregelKaderLineColor)
            GroupBox6.Controls.Add(chk_ReserveringKopregelKader)
            GroupBox6.Controls.Add(cmd_ReserveringKopregelBackcolor)
            GroupBox6.Controls.Add(cmd_ReserveringKopregelFontColor)
            GroupBox6.Controls.Add(chk_ReserveringKopregelFontItalic)
            GroupBox6.Controls.Add(chk_ReserveringKopregelFontBold)
            GroupBox6.Controls.Add(cmd_ReserveringKopregelSetFont)
            GroupBox6.Controls.Add(txt_ReserveringKopregelFontSize)
            GroupBox6.Controls.Add(txt_ReserveringKopregelFontName)
            GroupBox6.Location = New System.Drawing.Point(209, 145)
            GroupBox6.Name = "GroupBox6"
            GroupBox6.Size = New System.Drawing.Size(157, 200)
            GroupBox6.TabIndex = 39
            GroupBox6.TabStop = False
            GroupBox6.Text = "Kopregel"
            '
            'cmd_ReserveringKopregelKaderLineColor
            '
            cmd_ReserveringKopregelKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_ReserveringKopregelKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_ReserveringKopregelKaderLineColor.Name = "cmd_ReserveringKopregelKaderLineColor"
            cmd_ReserveringKopregelKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_ReserveringKopregelKaderLineColor.TabIndex = 25
            cmd_ReserveringKopregelKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_ReserveringKopregelKader
            '
            chk_ReserveringKopregelKader.AutoSize = True
            chk_ReserveringKopregelKader.Location = New System.Drawing.Point(127, 148)
            chk_ReserveringKopregelKader.Name = "chk_ReserveringKopregelKader"
            chk_ReserveringKopregelKader.Size = New System.Drawing.Size(15, 14)
            chk_ReserveringKopregelKader.TabIndex = 24
            chk_ReserveringKopregelKader.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringKopregelBackcolor
            '
            cmd_ReserveringKopregelBackcolor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_ReserveringKopregelBackcolor.Location = New System.Drawing.Point(82, 124)
            cmd_ReserveringKopregelBackcolor.Name = "cmd_ReserveringKopregelBackcolor"
            cmd_ReserveringKopregelBackcolor.Size = New System.Drawing.Size(60, 18)
            cmd_ReserveringKopregelBackcolor.TabIndex = 23
            cmd_ReserveringKopregelBackcolor.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringKopregelFontColor
            '
            cmd_ReserveringKopregelFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_ReserveringKopregelFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_ReserveringKopregelFontColor.Name = "cmd_ReserveringKopregelFontColor"
            cmd_ReserveringKopregelFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_ReserveringKopregelFontColor.TabIndex = 22
            cmd_ReserveringKopregelFontColor.UseVisualStyleBackColor = True
            '
            'chk_ReserveringKopregelFontItalic
            '
            chk_ReserveringKopregelFontItalic.AutoSize = True
            chk_ReserveringKopregelFontItalic.Enabled = False
            chk_ReserveringKopregelFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_ReserveringKopregelFontItalic.Name = "chk_ReserveringKopregelFontItalic"
            chk_ReserveringKopregelFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_ReserveringKopregelFontItalic.TabIndex = 17
            chk_ReserveringKopregelFontItalic.UseVisualStyleBackColor = True
            '
            'chk_ReserveringKopregelFontBold
            '
            chk_ReserveringKopregelFontBold.AutoSize = True
            chk_ReserveringKopregelFontBold.Enabled = False
            chk_ReserveringKopregelFontBold.Location = New System.Drawing.Point(94, 64)
            chk_ReserveringKopregelFontBold.Name = "chk_ReserveringKopregelFontBold"
            chk_ReserveringKopregelFontBold.Size = New System.Drawing.Size(15, 14)
            chk_ReserveringKopregelFontBold.TabIndex = 16
            chk_ReserveringKopregelFontBold.UseVisualStyleBackColor = True
            '
            'cmd_ReserveringKopregelSetFont
            '
            cmd_ReserveringKopregelSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_ReserveringKopregelSetFont.Name = "cmd_ReserveringKopregelSetFont"
            cmd_ReserveringKopregelSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_ReserveringKopregelSetFont.TabIndex = 15
            cmd_ReserveringKopregelSetFont.Text = "X"
            cmd_ReserveringKopregelSetFont.UseVisualStyleBackColor = True
            '
            'txt_ReserveringKopregelFontSize
            '
            txt_ReserveringKopregelFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_ReserveringKopregelFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_ReserveringKopregelFontSize.Enabled = False
            txt_ReserveringKopregelFontSize.Location = New System.Drawing.Point(14, 42)
            txt_ReserveringKopregelFontSize.Name = "txt_ReserveringKopregelFontSize"
            txt_ReserveringKopregelFontSize.Size = New System.Drawing.Size(95, 20)
            txt_ReserveringKopregelFontSize.TabIndex = 14
            '
            'txt_ReserveringKopregelFontName
            '
            txt_ReserveringKopregelFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_ReserveringKopregelFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_ReserveringKopregelFontName.Enabled = False
            txt_ReserveringKopregelFontName.Location = New System.Drawing.Point(14, 19)
            txt_ReserveringKopregelFontName.Name = "txt_ReserveringKopregelFontName"
            txt_ReserveringKopregelFontName.Size = New System.Drawing.Size(95, 20)
            txt_ReserveringKopregelFontName.TabIndex = 13
            '
            'tbp_SnipperVakantie
            '
            tbp_SnipperVakantie.Controls.Add(cmd_SnipVakKopieer)
            tbp_SnipperVakantie.Controls.Add(chk_SnipVakOnderReserveringen)
            tbp_SnipperVakantie.Controls.Add(lgs_SnipVakPosTop)
            tbp_SnipperVakantie.Controls.Add(Label54)
            tbp_SnipperVakantie.Controls.Add(lgs_SnipVakPosLeft)
            tbp_SnipperVakantie.Controls.Add(Label55)
            tbp_SnipperVakantie.Controls.Add(Label57)
            tbp_SnipperVakantie.Controls.Add(Label58)
            tbp_SnipperVakantie.Controls.Add(Label59)
            tbp_SnipperVakantie.Controls.Add(Label60)
            tbp_SnipperVakantie.Controls.Add(Label61)
            tbp_SnipperVakantie.Controls.Add(Label62)
            tbp_SnipperVakantie.Controls.Add(Label63)
            tbp_SnipperVakantie.Controls.Add(Label64)
            tbp_SnipperVakantie.Controls.Add(Label65)
            tbp_SnipperVakantie.Controls.Add(GroupBox7)
            tbp_SnipperVakantie.Controls.Add(GroupBox8)
            tbp_SnipperVakantie.Location = New System.Drawing.Point(4, 22)
            tbp_SnipperVakantie.Name = "tbp_SnipperVakantie"
            tbp_SnipperVakantie.Padding = New System.Windows.Forms.Padding(3)
            tbp_SnipperVakantie.Size = New System.Drawing.Size(582, 384)
            tbp_SnipperVakantie.TabIndex = 8
            tbp_SnipperVakantie.Text = "Snip/Vak"
            tbp_SnipperVakantie.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakKopieer
            '
            cmd_SnipVakKopieer.Location = New System.Drawing.Point(390, 12)
            cmd_SnipVakKopieer.Name = "cmd_SnipVakKopieer"
            cmd_SnipVakKopieer.Size = New System.Drawing.Size(86, 34)
            cmd_SnipVakKopieer.TabIndex = 38
            cmd_SnipVakKopieer.Text = "&kopieren van basisgegevens"
            cmd_SnipVakKopieer.UseVisualStyleBackColor = True
            '
            'chk_SnipVakOnderReserveringen
            '
            chk_SnipVakOnderReserveringen.AutoSize = True
            chk_SnipVakOnderReserveringen.Location = New System.Drawing.Point(313, 15)
            chk_SnipVakOnderReserveringen.Name = "chk_SnipVakOnderReserveringen"
            chk_SnipVakOnderReserveringen.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakOnderReserveringen.TabIndex = 36
            chk_SnipVakOnderReserveringen.UseVisualStyleBackColor = True
            '
            'lgs_SnipVakPosTop
            '
            lgs_SnipVakPosTop.AantalDecimalen = 0
            lgs_SnipVakPosTop.AllowMinSign = False
            lgs_SnipVakPosTop.AutoFill = False
            lgs_SnipVakPosTop.Currency = False
            lgs_SnipVakPosTop.Location = New System.Drawing.Point(268, 61)
            lgs_SnipVakPosTop.MaxLength = 3
            lgs_SnipVakPosTop.Name = "lgs_SnipVakPosTop"
            lgs_SnipVakPosTop.Percentage = False
            lgs_SnipVakPosTop.SelectAllOnFocus = True
            lgs_SnipVakPosTop.Size = New System.Drawing.Size(60, 20)
            lgs_SnipVakPosTop.TabIndex = 35
            lgs_SnipVakPosTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_SnipVakPosTop.VerplichtNegatief = False
            '
            'Label54
            '
            Label54.AutoSize = True
            Label54.Location = New System.Drawing.Point(15, 64)
            Label54.Name = "Label54"
            Label54.Size = New System.Drawing.Size(178, 13)
            Label54.TabIndex = 34
            Label54.Text = "afstand tot bovengrens papier in mm"
            '
            'lgs_SnipVakPosLeft
            '
            lgs_SnipVakPosLeft.AantalDecimalen = 0
            lgs_SnipVakPosLeft.AllowMinSign = False
            lgs_SnipVakPosLeft.AutoFill = False
            lgs_SnipVakPosLeft.Currency = False
            lgs_SnipVakPosLeft.Location = New System.Drawing.Point(268, 35)
            lgs_SnipVakPosLeft.MaxLength = 3
            lgs_SnipVakPosLeft.Name = "lgs_SnipVakPosLeft"
            lgs_SnipVakPosLeft.Percentage = False
            lgs_SnipVakPosLeft.SelectAllOnFocus = True
            lgs_SnipVakPosLeft.Size = New System.Drawing.Size(60, 20)
            lgs_SnipVakPosLeft.TabIndex = 33
            lgs_SnipVakPosLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_SnipVakPosLeft.VerplichtNegatief = False
            '
            'Label55
            '
            Label55.AutoSize = True
            Label55.Location = New System.Drawing.Point(15, 38)
            Label55.Name = "Label55"
            Label55.Size = New System.Drawing.Size(174, 13)
            Label55.TabIndex = 32
            Label55.Text = "Afstand tot linkergrens papier in mm"
            '
            'Label57
            '
            Label57.AutoSize = True
            Label57.Location = New System.Drawing.Point(15, 15)
            Label57.Name = "Label57"
            Label57.Size = New System.Drawing.Size(247, 13)
            Label57.TabIndex = 28
            Label57.Text = "Dit blok direct onder het blok Reserveringen zetten"
            '
            'Label58
            '
            Label58.AutoSize = True
            Label58.Location = New System.Drawing.Point(15, 316)
            Label58.Name = "Label58"
            Label58.Size = New System.Drawing.Size(82, 13)
            Label58.TabIndex = 27
            Label58.Text = "Kleur van de lijn"
            '
            'Label59
            '
            Label59.AutoSize = True
            Label59.Location = New System.Drawing.Point(15, 294)
            Label59.Name = "Label59"
            Label59.Size = New System.Drawing.Size(163, 13)
            Label59.TabIndex = 26
            Label59.Text = "Kader cq blokje om de gegevens"
            '
            'Label60
            '
            Label60.AutoSize = True
            Label60.Location = New System.Drawing.Point(15, 272)
            Label60.Name = "Label60"
            Label60.Size = New System.Drawing.Size(127, 13)
            Label60.TabIndex = 25
            Label60.Text = "Kleur van de achtergrond"
            '
            'Label61
            '
            Label61.AutoSize = True
            Label61.Location = New System.Drawing.Point(15, 248)
            Label61.Name = "Label61"
            Label61.Size = New System.Drawing.Size(98, 13)
            Label61.TabIndex = 24
            Label61.Text = "Kleur van de letters"
            '
            'Label62
            '
            Label62.AutoSize = True
            Label62.Location = New System.Drawing.Point(15, 226)
            Label62.Name = "Label62"
            Label62.Size = New System.Drawing.Size(40, 13)
            Label62.TabIndex = 23
            Label62.Text = "Schuin"
            '
            'Label63
            '
            Label63.AutoSize = True
            Label63.Location = New System.Drawing.Point(15, 210)
            Label63.Name = "Label63"
            Label63.Size = New System.Drawing.Size(23, 13)
            Label63.TabIndex = 22
            Label63.Text = "Vet"
            '
            'Label64
            '
            Label64.AutoSize = True
            Label64.Location = New System.Drawing.Point(15, 189)
            Label64.Name = "Label64"
            Label64.Size = New System.Drawing.Size(42, 13)
            Label64.TabIndex = 21
            Label64.Text = "Grootte"
            '
            'Label65
            '
            Label65.AutoSize = True
            Label65.Location = New System.Drawing.Point(15, 166)
            Label65.Name = "Label65"
            Label65.Size = New System.Drawing.Size(54, 13)
            Label65.TabIndex = 20
            Label65.Text = "Lettertype"
            '
            'GroupBox7
            '
            GroupBox7.Controls.Add(cmd_SnipVakGegevensKaderLineColor)
            GroupBox7.Controls.Add(chk_SnipVakGegevensKader)
            GroupBox7.Controls.Add(cmd_SnipVakGegevensBackColor)
            GroupBox7.Controls.Add(cmd_SnipVakGegevensFontColor)
            GroupBox7.Controls.Add(chk_SnipVakGegevensFontItalic)
            GroupBox7.Controls.Add(chk_SnipVakGegevensFontBold)
            GroupBox7.Controls.Add(cmd_SnipVakGegevensSetFont)
            GroupBox7.Controls.Add(txt_SnipVakGegevensFontSize)
            GroupBox7.Controls.Add(txt_SnipVakGegevensFontName)
            GroupBox7.Location = New System.Drawing.Point(386, 145)
            GroupBox7.Name = "GroupBox7"
            GroupBox7.Size = New System.Drawing.Size(157, 200)
            GroupBox7.TabIndex = 16
            GroupBox7.TabStop = False
            GroupBox7.Text = "Gegevens"
            '
            'cmd_SnipVakGegevensKaderLineColor
            '
            cmd_SnipVakGegevensKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_SnipVakGegevensKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_SnipVakGegevensKaderLineColor.Name = "cmd_SnipVakGegevensKaderLineColor"
            cmd_SnipVakGegevensKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_SnipVakGegevensKaderLineColor.TabIndex = 25
            cmd_SnipVakGegevensKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_SnipVakGegevensKader
            '
            chk_SnipVakGegevensKader.AutoSize = True
            chk_SnipVakGegevensKader.Location = New System.Drawing.Point(127, 148)
            chk_SnipVakGegevensKader.Name = "chk_SnipVakGegevensKader"
            chk_SnipVakGegevensKader.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakGegevensKader.TabIndex = 24
            chk_SnipVakGegevensKader.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakGegevensBackColor
            '
            cmd_SnipVakGegevensBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_SnipVakGegevensBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_SnipVakGegevensBackColor.Name = "cmd_SnipVakGegevensBackColor"
            cmd_SnipVakGegevensBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_SnipVakGegevensBackColor.TabIndex = 23
            cmd_SnipVakGegevensBackColor.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakGegevensFontColor
            '
            cmd_SnipVakGegevensFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_SnipVakGegevensFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_SnipVakGegevensFontColor.Name = "cmd_SnipVakGegevensFontColor"
            cmd_SnipVakGegevensFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_SnipVakGegevensFontColor.TabIndex = 22
            cmd_SnipVakGegevensFontColor.UseVisualStyleBackColor = True
            '
            'chk_SnipVakGegevensFontItalic
            '
            chk_SnipVakGegevensFontItalic.AutoSize = True
            chk_SnipVakGegevensFontItalic.Enabled = False
            chk_SnipVakGegevensFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_SnipVakGegevensFontItalic.Name = "chk_SnipVakGegevensFontItalic"
            chk_SnipVakGegevensFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakGegevensFontItalic.TabIndex = 17
            chk_SnipVakGegevensFontItalic.UseVisualStyleBackColor = True
            '
            'chk_SnipVakGegevensFontBold
            '
            chk_SnipVakGegevensFontBold.AutoSize = True
            chk_SnipVakGegevensFontBold.Enabled = False
            chk_SnipVakGegevensFontBold.Location = New System.Drawing.Point(94, 64)
            chk_SnipVakGegevensFontBold.Name = "chk_SnipVakGegevensFontBold"
            chk_SnipVakGegevensFontBold.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakGegevensFontBold.TabIndex = 16
            chk_SnipVakGegevensFontBold.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakGegevensSetFont
            '
            cmd_SnipVakGegevensSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_SnipVakGegevensSetFont.Name = "cmd_SnipVakGegevensSetFont"
            cmd_SnipVakGegevensSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_SnipVakGegevensSetFont.TabIndex = 15
            cmd_SnipVakGegevensSetFont.Text = "X"
            cmd_SnipVakGegevensSetFont.UseVisualStyleBackColor = True
            '
            'txt_SnipVakGegevensFontSize
            '
            txt_SnipVakGegevensFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_SnipVakGegevensFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_SnipVakGegevensFontSize.Enabled = False
            txt_SnipVakGegevensFontSize.Location = New System.Drawing.Point(14, 42)
            txt_SnipVakGegevensFontSize.Name = "txt_SnipVakGegevensFontSize"
            txt_SnipVakGegevensFontSize.Size = New System.Drawing.Size(95, 20)
            txt_SnipVakGegevensFontSize.TabIndex = 14
            '
            'txt_SnipVakGegevensFontName
            '
            txt_SnipVakGegevensFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_SnipVakGegevensFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_SnipVakGegevensFontName.Enabled = False
            txt_SnipVakGegevensFontName.Location = New System.Drawing.Point(14, 19)
            txt_SnipVakGegevensFontName.Name = "txt_SnipVakGegevensFontName"
            txt_SnipVakGegevensFontName.Size = New System.Drawing.Size(95, 20)
            txt_SnipVakGegevensFontName.TabIndex = 13
            '
            'GroupBox8
            '
            GroupBox8.Controls.Add(cmd_SnipVakKopregelKaderLineColor)
            GroupBox8.Controls.Add(chk_SnipVakKopregelKader)
            GroupBox8.Controls.Add(cmd_SnipVakKopregelBackColor)
            GroupBox8.Controls.Add(cmd_SnipVakKopregelFontColor)
            GroupBox8.Controls.Add(chk_SnipVakKopregelFontItalic)
            GroupBox8.Controls.Add(chk_SnipVakKopregelFontBold)
            GroupBox8.Controls.Add(cmd_SnipVakKopregelSetFont)
            GroupBox8.Controls.Add(txt_SnipVakKopregelFontSize)
            GroupBox8.Controls.Add(txt_SnipVakKopregelFontName)
            GroupBox8.Location = New System.Drawing.Point(209, 145)
            GroupBox8.Name = "GroupBox8"
            GroupBox8.Size = New System.Drawing.Size(157, 200)
            GroupBox8.TabIndex = 11
            GroupBox8.TabStop = False
            GroupBox8.Text = "Kopregel"
            '
            'cmd_SnipVakKopregelKaderLineColor
            '
            cmd_SnipVakKopregelKaderLineColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_SnipVakKopregelKaderLineColor.Location = New System.Drawing.Point(82, 168)
            cmd_SnipVakKopregelKaderLineColor.Name = "cmd_SnipVakKopregelKaderLineColor"
            cmd_SnipVakKopregelKaderLineColor.Size = New System.Drawing.Size(60, 18)
            cmd_SnipVakKopregelKaderLineColor.TabIndex = 25
            cmd_SnipVakKopregelKaderLineColor.UseVisualStyleBackColor = True
            '
            'chk_SnipVakKopregelKader
            '
            chk_SnipVakKopregelKader.AutoSize = True
            chk_SnipVakKopregelKader.Location = New System.Drawing.Point(127, 148)
            chk_SnipVakKopregelKader.Name = "chk_SnipVakKopregelKader"
            chk_SnipVakKopregelKader.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakKopregelKader.TabIndex = 24
            chk_SnipVakKopregelKader.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakKopregelBackColor
            '
            cmd_SnipVakKopregelBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_SnipVakKopregelBackColor.Location = New System.Drawing.Point(82, 124)
            cmd_SnipVakKopregelBackColor.Name = "cmd_SnipVakKopregelBackColor"
            cmd_SnipVakKopregelBackColor.Size = New System.Drawing.Size(60, 18)
            cmd_SnipVakKopregelBackColor.TabIndex = 23
            cmd_SnipVakKopregelBackColor.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakKopregelFontColor
            '
            cmd_SnipVakKopregelFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_SnipVakKopregelFontColor.Location = New System.Drawing.Point(82, 100)
            cmd_SnipVakKopregelFontColor.Name = "cmd_SnipVakKopregelFontColor"
            cmd_SnipVakKopregelFontColor.Size = New System.Drawing.Size(60, 18)
            cmd_SnipVakKopregelFontColor.TabIndex = 22
            cmd_SnipVakKopregelFontColor.UseVisualStyleBackColor = True
            '
            'chk_SnipVakKopregelFontItalic
            '
            chk_SnipVakKopregelFontItalic.AutoSize = True
            chk_SnipVakKopregelFontItalic.Enabled = False
            chk_SnipVakKopregelFontItalic.Location = New System.Drawing.Point(94, 80)
            chk_SnipVakKopregelFontItalic.Name = "chk_SnipVakKopregelFontItalic"
            chk_SnipVakKopregelFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakKopregelFontItalic.TabIndex = 17
            chk_SnipVakKopregelFontItalic.UseVisualStyleBackColor = True
            '
            'chk_SnipVakKopregelFontBold
            '
            chk_SnipVakKopregelFontBold.AutoSize = True
            chk_SnipVakKopregelFontBold.Enabled = False
            chk_SnipVakKopregelFontBold.Location = New System.Drawing.Point(94, 64)
            chk_SnipVakKopregelFontBold.Name = "chk_SnipVakKopregelFontBold"
            chk_SnipVakKopregelFontBold.Size = New System.Drawing.Size(15, 14)
            chk_SnipVakKopregelFontBold.TabIndex = 16
            chk_SnipVakKopregelFontBold.UseVisualStyleBackColor = True
            '
            'cmd_SnipVakKopregelSetFont
            '
            cmd_SnipVakKopregelSetFont.Location = New System.Drawing.Point(117, 18)
            cmd_SnipVakKopregelSetFont.Name = "cmd_SnipVakKopregelSetFont"
            cmd_SnipVakKopregelSetFont.Size = New System.Drawing.Size(25, 76)
            cmd_SnipVakKopregelSetFont.TabIndex = 15
            cmd_SnipVakKopregelSetFont.Text = "X"
            cmd_SnipVakKopregelSetFont.UseVisualStyleBackColor = True
            '
            'txt_SnipVakKopregelFontSize
            '
            txt_SnipVakKopregelFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_SnipVakKopregelFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_SnipVakKopregelFontSize.Enabled = False
            txt_SnipVakKopregelFontSize.Location = New System.Drawing.Point(14, 42)
            txt_SnipVakKopregelFontSize.Name = "txt_SnipVakKopregelFontSize"
            txt_SnipVakKopregelFontSize.Size = New System.Drawing.Size(95, 20)
            txt_SnipVakKopregelFontSize.TabIndex = 14
            '
            'txt_SnipVakKopregelFontName
            '
            txt_SnipVakKopregelFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_SnipVakKopregelFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_SnipVakKopregelFontName.Enabled = False
            txt_SnipVakKopregelFontName.Location = New System.Drawing.Point(14, 19)
            txt_SnipVakKopregelFontName.Name = "txt_SnipVakKopregelFontName"
            txt_SnipVakKopregelFontName.Size = New System.Drawing.Size(95, 20)
            txt_SnipVakKopregelFontName.TabIndex = 13
            '
            'TabPage4
            '
            TabPage4.Controls.Add(grp_Boodschap)
            TabPage4.Location = New System.Drawing.Point(4, 22)
            TabPage4.Name = "TabPage4"
            TabPage4.Padding = New System.Windows.Forms.Padding(3)
            TabPage4.Size = New System.Drawing.Size(582, 384)
            TabPage4.TabIndex = 9
            TabPage4.Text = "Boodschap"
            TabPage4.UseVisualStyleBackColor = True
            '
            'grp_Boodschap
            '
            grp_Boodschap.Controls.Add(lbl_BoodschapLetterKleur)
            grp_Boodschap.Controls.Add(cmd_BoodschapLetterKleur)
            grp_Boodschap.Controls.Add(lgs_BoodschapPageTop)
            grp_Boodschap.Controls.Add(Label69)
            grp_Boodschap.Controls.Add(lgs_BoodschapPageLeft)
            grp_Boodschap.Controls.Add(Label70)
            grp_Boodschap.Controls.Add(Label56)
            grp_Boodschap.Controls.Add(Label66)
            grp_Boodschap.Controls.Add(Label67)
            grp_Boodschap.Controls.Add(Label68)
            grp_Boodschap.Controls.Add(chk_BoodschapFontItalic)
            grp_Boodschap.Controls.Add(chk_BoodschapFontBold)
            grp_Boodschap.Controls.Add(cmd_BoodschapSetFont)
            grp_Boodschap.Controls.Add(txt_BoodschapFontSize)
            grp_Boodschap.Controls.Add(txt_BoodschapFontName)
            grp_Boodschap.Location = New System.Drawing.Point(15, 15)
            grp_Boodschap.Name = "grp_Boodschap"
            grp_Boodschap.Size = New System.Drawing.Size(312, 220)
            grp_Boodschap.TabIndex = 0
            grp_Boodschap.TabStop = False
            grp_Boodschap.Text = "Boodschap op slip"
            '
            'lbl_BoodschapLetterKleur
            '
            lbl_BoodschapLetterKleur.AutoSize = True
            lbl_BoodschapLetterKleur.Location = New System.Drawing.Point(16, 128)
            lbl_BoodschapLetterKleur.Name = "lbl_BoodschapLetterKleur"
            lbl_BoodschapLetterKleur.Size = New System.Drawing.Size(98, 13)
            lbl_BoodschapLetterKleur.TabIndex = 41
            lbl_BoodschapLetterKleur.Text = "Kleur van de letters"
            '
            'cmd_BoodschapLetterKleur
            '
            cmd_BoodschapLetterKleur.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmd_BoodschapLetterKleur.Location = New System.Drawing.Point(222, 125)
            cmd_BoodschapLetterKleur.Name = "cmd_BoodschapLetterKleur"
            cmd_BoodschapLetterKleur.Size = New System.Drawing.Size(60, 18)
            cmd_BoodschapLetterKleur.TabIndex = 40
            cmd_BoodschapLetterKleur.UseVisualStyleBackColor = True
            '
            'lgs_BoodschapPageTop
            '
            lgs_BoodschapPageTop.AantalDecimalen = 0
            lgs_BoodschapPageTop.AllowMinSign = False
            lgs_BoodschapPageTop.AutoFill = False
            lgs_BoodschapPageTop.Currency = False
            lgs_BoodschapPageTop.Location = New System.Drawing.Point(222, 176)
            lgs_BoodschapPageTop.MaxLength = 3
            lgs_BoodschapPageTop.Name = "lgs_BoodschapPageTop"
            lgs_BoodschapPageTop.Percentage = False
            lgs_BoodschapPageTop.SelectAllOnFocus = True
            lgs_BoodschapPageTop.Size = New System.Drawing.Size(60, 20)
            lgs_BoodschapPageTop.TabIndex = 39
            lgs_BoodschapPageTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BoodschapPageTop.VerplichtNegatief = False
            '
            'Label69
            '
            Label69.AutoSize = True
            Label69.Location = New System.Drawing.Point(16, 179)
            Label69.Name = "Label69"
            Label69.Size = New System.Drawing.Size(179, 13)
            Label69.TabIndex = 38
            Label69.Text = "Afstand tot bovengrens papier in mm"
            '
            'lgs_BoodschapPageLeft
            '
            lgs_BoodschapPageLeft.AantalDecimalen = 0
            lgs_BoodschapPageLeft.AllowMinSign = False
            lgs_BoodschapPageLeft.AutoFill = False
            lgs_BoodschapPageLeft.Currency = False
            lgs_BoodschapPageLeft.Location = New System.Drawing.Point(222, 150)
            lgs_BoodschapPageLeft.MaxLength = 3
            lgs_BoodschapPageLeft.Name = "lgs_BoodschapPageLeft"
            lgs_BoodschapPageLeft.Percentage = False
            lgs_BoodschapPageLeft.SelectAllOnFocus = True
            lgs_BoodschapPageLeft.Size = New System.Drawing.Size(60, 20)
            lgs_BoodschapPageLeft.TabIndex = 37
            lgs_BoodschapPageLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            lgs_BoodschapPageLeft.VerplichtNegatief = False
            '
            'Label70
            '
            Label70.AutoSize = True
            Label70.Location = New System.Drawing.Point(16, 153)
            Label70.Name = "Label70"
            Label70.Size = New System.Drawing.Size(174, 13)
            Label70.TabIndex = 36
            Label70.Text = "Afstand tot linkergrens papier in mm"
            '
            'Label56
            '
            Label56.AutoSize = True
            Label56.Location = New System.Drawing.Point(16, 99)
            Label56.Name = "Label56"
            Label56.Size = New System.Drawing.Size(40, 13)
            Label56.TabIndex = 27
            Label56.Text = "Schuin"
            '
            'Label66
            '
            Label66.AutoSize = True
            Label66.Location = New System.Drawing.Point(16, 79)
            Label66.Name = "Label66"
            Label66.Size = New System.Drawing.Size(23, 13)
            Label66.TabIndex = 26
            Label66.Text = "Vet"
            '
            'Label67
            '
            Label67.AutoSize = True
            Label67.Location = New System.Drawing.Point(16, 55)
            Label67.Name = "Label67"
            Label67.Size = New System.Drawing.Size(42, 13)
            Label67.TabIndex = 25
            Label67.Text = "Grootte"
            '
            'Label68
            '
            Label68.AutoSize = True
            Label68.Location = New System.Drawing.Point(16, 29)
            Label68.Name = "Label68"
            Label68.Size = New System.Drawing.Size(54, 13)
            Label68.TabIndex = 24
            Label68.Text = "Lettertype"
            '
            'chk_BoodschapFontItalic
            '
            chk_BoodschapFontItalic.AutoSize = True
            chk_BoodschapFontItalic.Enabled = False
            chk_BoodschapFontItalic.Location = New System.Drawing.Point(234, 99)
            chk_BoodschapFontItalic.Name = "chk_BoodschapFontItalic"
            chk_BoodschapFontItalic.Size = New System.Drawing.Size(15, 14)
            chk_BoodschapFontItalic.TabIndex = 22
            chk_BoodschapFontItalic.UseVisualStyleBackColor = True
            '
            'chk_BoodschapFontBold
            '
            chk_BoodschapFontBold.AutoSize = True
            chk_BoodschapFontBold.Enabled = False
            chk_BoodschapFontBold.Location = New System.Drawing.Point(234, 79)
            chk_BoodschapFontBold.Name = "chk_BoodschapFontBold"
            chk_BoodschapFontBold.Size = New System.Drawing.Size(15, 14)
            chk_BoodschapFontBold.TabIndex = 21
            chk_BoodschapFontBold.UseVisualStyleBackColor = True
            '
            'cmd_BoodschapSetFont
            '
            cmd_BoodschapSetFont.Location = New System.Drawing.Point(257, 26)
            cmd_BoodschapSetFont.Name = "cmd_BoodschapSetFont"
            cmd_BoodschapSetFont.Size = New System.Drawing.Size(25, 88)
            cmd_BoodschapSetFont.TabIndex = 20
            cmd_BoodschapSetFont.Text = "X"
            cmd_BoodschapSetFont.UseVisualStyleBackColor = True
            '
            'txt_BoodschapFontSize
            '
            txt_BoodschapFontSize.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BoodschapFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BoodschapFontSize.Enabled = False
            txt_BoodschapFontSize.Location = New System.Drawing.Point(154, 53)
            txt_BoodschapFontSize.Name = "txt_BoodschapFontSize"
            txt_BoodschapFontSize.Size = New System.Drawing.Size(95, 20)
            txt_BoodschapFontSize.TabIndex = 19
            '
            'txt_BoodschapFontName
            '
            txt_BoodschapFontName.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
            txt_BoodschapFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            txt_BoodschapFontName.Enabled = False
            txt_BoodschapFontName.Location = New System.Drawing.Point(154, 27)
            txt_BoodschapFontName.Name = "txt_BoodschapFontName"
            txt_BoodschapFontName.Size = New System.Drawing.Size(95, 20)
            txt_BoodschapFontName.TabIndex = 18
            '
            'frm_LayoutOptions
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(727, 645)
            Me.Controls.Add(tbc_LayoutGegevens)
            Me.Controls.Add(txt_ExtraInfo)
            Me.Controls.Add(lbl_ExtraInfo)
            Me.Controls.Add(txt_Omschrijving)
            Me.Controls.Add(lbl_Omschrijving)
            Me.Controls.Add(txt_Naam)
            Me.Controls.Add(lbl_Naam)
            Me.Controls.Add(lst_LayoutCodes)
            Me.Controls.Add(cmd_Help)
            Me.Controls.Add(cmd_Voorbeeld)
            Me.Controls.Add(cmd_Einde)
            Me.Controls.Add(pnl_FormHeader)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Name = "frm_LayoutOptions"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Lay-out salarisspecificatie instellen"
            pnl_FormHeader.ResumeLayout(False)
            pnl_FormHeader.PerformLayout()
            CType(pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
            tbc_LayoutGegevens.ResumeLayout(False)
            tbp_Algemeen.ResumeLayout(False)
            tbp_Algemeen.PerformLayout()
            grp_Kader.ResumeLayout(False)
            grp_Kader.PerformLayout()
            grb_Logo.ResumeLayout(False)
            grb_Logo.PerformLayout()
            tbp_Namen.ResumeLayout(False)
            tbp_Namen.PerformLayout()
            tbp_WerkgeverWerknemer.ResumeLayout(False)
            tbp_WerkgeverWerknemer.PerformLayout()
            grp_Werknemer.ResumeLayout(False)
            grp_Werknemer.PerformLayout()
            grp_Werkgever.ResumeLayout(False)
            grp_Werkgever.PerformLayout()
            tbp_BasisGegevens.ResumeLayout(False)
            tbp_BasisGegevens.PerformLayout()
            grp_BasisGegevens.ResumeLayout(False)
            grp_BasisGegevens.PerformLayout()
            grp_KopRegel.ResumeLayout(False)
            grp_KopRegel.PerformLayout()
            tbp_Cumulatieven.ResumeLayout(False)
            tbp_Cumulatieven.PerformLayout()
            GroupBox2.ResumeLayout(False)
            GroupBox2.PerformLayout()
            GroupBox1.ResumeLayout(False)
            GroupBox1.PerformLayout()
            tbp_BrutoNetto.ResumeLayout(False)
            tbp_BrutoNetto.PerformLayout()
            GroupBox3.ResumeLayout(False)
            GroupBox3.PerformLayout()
            GroupBox4.ResumeLayout(False)
            GroupBox4.PerformLayout()
            tbp_Reserveringen.ResumeLayout(False)
            tbp_Reserveringen.PerformLayout()
            GroupBox5.ResumeLayout(False)
            GroupBox5.PerformLayout()
            GroupBox6.ResumeLayout(False)
            GroupBox6.PerformLayout()
            tbp_SnipperVakantie.ResumeLayout(False)
            tbp_SnipperVakantie.PerformLayout()
            GroupBox7.ResumeLayout(False)
            GroupBox7.PerformLayout()
            GroupBox8.ResumeLayout(False)
            GroupBox8.PerformLayout()
            TabPage4.ResumeLayout(False)
            grp_Boodschap.ResumeLayout(False)
            grp_Boodschap.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
        Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
        Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
        Friend WithEvents cmd_Help As System.Windows.Forms.Button
        Friend WithEvents cmd_Voorbeeld As System.Windows.Forms.Button
        Friend WithEvents cmd_Einde As System.Windows.Forms.Button
        Friend WithEvents lst_LayoutCodes As System.Windows.Forms.ListBox
        Friend WithEvents lbl_Naam As System.Windows.Forms.Label
        Friend WithEvents txt_Naam As System.Windows.Forms.TextBox
        Friend WithEvents txt_Omschrijving As System.Windows.Forms.TextBox
        Friend WithEvents lbl_Omschrijving As System.Windows.Forms.Label
        Friend WithEvents txt_ExtraInfo As System.Windows.Forms.TextBox
        Friend WithEvents lbl_ExtraInfo As System.Windows.Forms.Label
        Friend WithEvents tbc_LayoutGegevens As System.Windows.Forms.TabControl
        Friend WithEvents tbp_Algemeen As System.Windows.Forms.TabPage
        Friend WithEvents tbp_Namen As System.Windows.Forms.TabPage
        Friend WithEvents tbp_WerkgeverWerknemer As System.Windows.Forms.TabPage
        Friend WithEvents tbp_BasisGegevens As System.Windows.Forms.TabPage
        Friend WithEvents tbp_Cumulatieven As System.Windows.Forms.TabPage
        Friend WithEvents tbp_BrutoNetto As System.Windows.Forms.TabPage
        Friend WithEvents chk_GeenKoppen As System.Windows.Forms.CheckBox
        Friend WithEvents grp_Kader As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_KaderLijnKleur As System.Windows.Forms.Button
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents lbl_KaderRight As System.Windows.Forms.Label
        Friend WithEvents lgs_KaderRight As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_KaderBottom As SelnoDor.SelnoDorNumberBox
        Friend WithEvents chk_KaderPrinten As System.Windows.Forms.CheckBox
        Friend WithEvents lgs_KaderTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_KaderLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lblKaderBottom As System.Windows.Forms.Label
        Friend WithEvents lbl_KaderBovenkant As System.Windows.Forms.Label
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents grb_Logo As System.Windows.Forms.GroupBox
        Friend WithEvents lgs_LogoBreed As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lblLogoBreed As System.Windows.Forms.Label
        Friend WithEvents txt_LogoBestandsNaam As System.Windows.Forms.TextBox
        Friend WithEvents lgs_LogoTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_LogoLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lbl_LogoBestandNaam As System.Windows.Forms.Label
        Friend WithEvents lbl_LogoTop As System.Windows.Forms.Label
        Friend WithEvents lbl_LogoLeft As System.Windows.Forms.Label
        Friend WithEvents lbl_LogoAfdrukken As System.Windows.Forms.Label
        Friend WithEvents chk_LogoAfdrukken As System.Windows.Forms.CheckBox
        Friend WithEvents lbl_PaginaPos6 As System.Windows.Forms.Label
        Friend WithEvents lbl_PaginaPos5 As System.Windows.Forms.Label
        Friend WithEvents lbl_PaginaPos4 As System.Windows.Forms.Label
        Friend WithEvents lbl_PaginaPos3 As System.Windows.Forms.Label
        Friend WithEvents lbl_PaginaPos2 As System.Windows.Forms.Label
        Friend WithEvents lbl_PaginaPos1 As System.Windows.Forms.Label
        Friend WithEvents pnl_Pagina As System.Windows.Forms.Panel
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents chk_SelnoDorPrint As System.Windows.Forms.CheckBox
        Friend WithEvents chk_LicentieHouderPrint As System.Windows.Forms.CheckBox
        Friend WithEvents lst_Weergave As System.Windows.Forms.ListBox
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents lbl_Voorbeeld As System.Windows.Forms.Label
        Friend WithEvents txt_LicentieVoorbeeld As System.Windows.Forms.TextBox
        Friend WithEvents lbl_LicFontColor As System.Windows.Forms.Label
        Friend WithEvents cmd_LicFontColor As System.Windows.Forms.Button
        Friend WithEvents lbl_LicFontItalic As System.Windows.Forms.Label
        Friend WithEvents lbl_LicFontBold As System.Windows.Forms.Label
        Friend WithEvents chk_LicFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_LicFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_Aanpassen As System.Windows.Forms.Button
        Friend WithEvents lbl_Grootte As System.Windows.Forms.Label
        Friend WithEvents txt_LicFontSize As System.Windows.Forms.TextBox
        Friend WithEvents lbl_LetterType As System.Windows.Forms.Label
        Friend WithEvents txt_LicFontName As System.Windows.Forms.TextBox
        Friend WithEvents lgs_PositieSelnodor As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lbl_PositieSelnodor As System.Windows.Forms.Label
        Friend WithEvents lgs_PositieLicentieHouder As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lbl_PositieLicentieHouder As System.Windows.Forms.Label
        Friend WithEvents grp_Werknemer As System.Windows.Forms.GroupBox
        Friend WithEvents grp_Werkgever As System.Windows.Forms.GroupBox
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label15 As System.Windows.Forms.Label
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents Label13 As System.Windows.Forms.Label
        Friend WithEvents Label12 As System.Windows.Forms.Label
        Friend WithEvents Label11 As System.Windows.Forms.Label
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents lbl_LetterKleur As System.Windows.Forms.Label
        Friend WithEvents lbl_Schuin As System.Windows.Forms.Label
        Friend WithEvents lbl_Vet As System.Windows.Forms.Label
        Friend WithEvents lbl_LetterGrootte2 As System.Windows.Forms.Label
        Friend WithEvents lbl_Lettertype2 As System.Windows.Forms.Label
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents cmd_WerknemerKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents cmd_WerknemerkaderBackColor As System.Windows.Forms.Button
        Friend WithEvents lgs_WerknemerKaderPosBottom As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerknemerKaderPosRight As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerknemerKaderPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerknemerKaderPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents chk_WerknemerKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_WerknemerFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_WerknemerFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_WerknemerFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_WerknemerFont As System.Windows.Forms.Button
        Friend WithEvents txt_WerknemerFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_WerknemerFontName As System.Windows.Forms.TextBox
        Friend WithEvents lgs_WerknemerRegelAfstand As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerknemerPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerknemerPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents cmd_WerkgeverKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents cmd_WerkgeverKaderBackColor As System.Windows.Forms.Button
        Friend WithEvents lgs_WerkgeverKaderPosBottom As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerkgeverKaderPosRight As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerkgeverKaderPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerkgeverKaderPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents chk_WerkgeverKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_WerkgeverFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_WerkgeverFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_WerkgeverFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_WerkgeverFont As System.Windows.Forms.Button
        Friend WithEvents txt_WerkgeverFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_WerkgeverFontName As System.Windows.Forms.TextBox
        Friend WithEvents lgs_WerkgeverRegelafstand As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerkgeverPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_WerkgeverPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lbl_BasisKaderLineColor As System.Windows.Forms.Label
        Friend WithEvents lbl_BasisKader As System.Windows.Forms.Label
        Friend WithEvents lbl_BasisKaderBackColor As System.Windows.Forms.Label
        Friend WithEvents lbl_BasisFontColor As System.Windows.Forms.Label
        Friend WithEvents grp_BasisGegevens As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_BasisKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_BasisKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BasisKaderBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_BasisFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_BasisFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_BasisFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BasisSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_BasisFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_BasisFontName As System.Windows.Forms.TextBox
        Friend WithEvents lbl_BasisFontItalic As System.Windows.Forms.Label
        Friend WithEvents lbl_BasisFontBold As System.Windows.Forms.Label
        Friend WithEvents lbl_BasisFontSize As System.Windows.Forms.Label
        Friend WithEvents lbl_BasisFontName As System.Windows.Forms.Label
        Friend WithEvents grp_KopRegel As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_KopRegelKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_KopregelKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_KopRegelKaderBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_KopRegelFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_KopRegelFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_KopRegelFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_KopRegelSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_KopRegelFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_KopRegelFontName As System.Windows.Forms.TextBox
        Friend WithEvents Label20 As System.Windows.Forms.Label
        Friend WithEvents Label19 As System.Windows.Forms.Label
        Friend WithEvents lgs_BasisKolom2Breedte As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label17 As System.Windows.Forms.Label
        Friend WithEvents lgs_BasisKolom1Breedte As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label18 As System.Windows.Forms.Label
        Friend WithEvents lgs_BasisPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lbl_BasisPosTop As System.Windows.Forms.Label
        Friend WithEvents lgs_BasisPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label16 As System.Windows.Forms.Label
        Friend WithEvents cmd_CumKopieren As System.Windows.Forms.Button
        Friend WithEvents chk_CumEvenlangBasis As System.Windows.Forms.CheckBox
        Friend WithEvents chk_CumDirectOnderBasis As System.Windows.Forms.CheckBox
        Friend WithEvents lgs_CumKolom2Breedte As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label31 As System.Windows.Forms.Label
        Friend WithEvents lgs_CumKolom1Breedte As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label32 As System.Windows.Forms.Label
        Friend WithEvents Label33 As System.Windows.Forms.Label
        Friend WithEvents Label34 As System.Windows.Forms.Label
        Friend WithEvents Label21 As System.Windows.Forms.Label
        Friend WithEvents Label22 As System.Windows.Forms.Label
        Friend WithEvents Label23 As System.Windows.Forms.Label
        Friend WithEvents Label24 As System.Windows.Forms.Label
        Friend WithEvents Label25 As System.Windows.Forms.Label
        Friend WithEvents Label26 As System.Windows.Forms.Label
        Friend WithEvents Label27 As System.Windows.Forms.Label
        Friend WithEvents Label28 As System.Windows.Forms.Label
        Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_CumGegevensKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_CumGegevensKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_CumGegevensBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_CumGegevensFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_CumGegevensFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_CumGegevensFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_CumGegevensSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_CumGegevensFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_CumGegevensFontName As System.Windows.Forms.TextBox
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_CumKopregelKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_CumKopregelKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_CumKopregelBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_CumKopregelFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_CumKopregelFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_CumKopregelFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_CumKopregelSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_CumKopregelFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_CumKopregelFontName As System.Windows.Forms.TextBox
        Friend WithEvents Label53 As System.Windows.Forms.Label
        Friend WithEvents cmd_BrutoNettoKopieren As System.Windows.Forms.Button
        Friend WithEvents lgs_BrutoNettoPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_BrutoNettoPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label35 As System.Windows.Forms.Label
        Friend WithEvents Label36 As System.Windows.Forms.Label
        Friend WithEvents Label37 As System.Windows.Forms.Label
        Friend WithEvents Label38 As System.Windows.Forms.Label
        Friend WithEvents Label39 As System.Windows.Forms.Label
        Friend WithEvents Label40 As System.Windows.Forms.Label
        Friend WithEvents Label41 As System.Windows.Forms.Label
        Friend WithEvents Label42 As System.Windows.Forms.Label
        Friend WithEvents Label43 As System.Windows.Forms.Label
        Friend WithEvents Label44 As System.Windows.Forms.Label
        Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_BrutoNettoGegevensRightColumnColor As System.Windows.Forms.Button
        Friend WithEvents cmd_BrutoNettoGegevensKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_BrutoNettoGegevensKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BrutoNettoGegevensBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_BrutoNettoGegevensFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_BrutoNettoGegevensFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_BrutoNettoGegevensFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BrutoNettoGegevensSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_BrutoNettoGegevensFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_BrutoNettoGegevensFontName As System.Windows.Forms.TextBox
        Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_BrutoNettoKopregelKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_BrutoNettoKopregelKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BrutoNettoKopregelBackcolor As System.Windows.Forms.Button
        Friend WithEvents cmd_BrutoNettoKopregelFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_BrutoNettoKopregelFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_BrutoNettoKopregelFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BrutoNettoKopregelSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_BrutoNettoKopregelFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_BrutoNettoKopregelFontName As System.Windows.Forms.TextBox
        Friend WithEvents tlt_ToolTipTeksten As System.Windows.Forms.ToolTip
        Friend WithEvents tbp_Reserveringen As System.Windows.Forms.TabPage
        Friend WithEvents cmd_ReserveringKopieer As System.Windows.Forms.Button
        Friend WithEvents lgs_ReserveringPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents lgs_ReserveringPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label29 As System.Windows.Forms.Label
        Friend WithEvents Label30 As System.Windows.Forms.Label
        Friend WithEvents Label45 As System.Windows.Forms.Label
        Friend WithEvents Label46 As System.Windows.Forms.Label
        Friend WithEvents Label47 As System.Windows.Forms.Label
        Friend WithEvents Label48 As System.Windows.Forms.Label
        Friend WithEvents Label49 As System.Windows.Forms.Label
        Friend WithEvents Label50 As System.Windows.Forms.Label
        Friend WithEvents Label51 As System.Windows.Forms.Label
        Friend WithEvents Label52 As System.Windows.Forms.Label
        Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_ReserveringGegevensKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_ReserveringGegevensKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_ReserveringGegevensBackcolor As System.Windows.Forms.Button
        Friend WithEvents cmd_ReserveringGegevensFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_ReserveringGegevensFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_ReserveringGegevensFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_ReserveringGegevensSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_ReserveringGegevensFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_ReserveringGegevensFontName As System.Windows.Forms.TextBox
        Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_ReserveringKopregelKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_ReserveringKopregelKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_ReserveringKopregelBackcolor As System.Windows.Forms.Button
        Friend WithEvents cmd_ReserveringKopregelFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_ReserveringKopregelFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_ReserveringKopregelFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_ReserveringKopregelSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_ReserveringKopregelFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_ReserveringKopregelFontName As System.Windows.Forms.TextBox
        Friend WithEvents tbp_SnipperVakantie As System.Windows.Forms.TabPage
        Friend WithEvents cmd_SnipVakKopieer As System.Windows.Forms.Button
        Friend WithEvents chk_SnipVakOnderReserveringen As System.Windows.Forms.CheckBox
        Friend WithEvents lgs_SnipVakPosTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label54 As System.Windows.Forms.Label
        Friend WithEvents lgs_SnipVakPosLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label55 As System.Windows.Forms.Label
        Friend WithEvents Label57 As System.Windows.Forms.Label
        Friend WithEvents Label58 As System.Windows.Forms.Label
        Friend WithEvents Label59 As System.Windows.Forms.Label
        Friend WithEvents Label60 As System.Windows.Forms.Label
        Friend WithEvents Label61 As System.Windows.Forms.Label
        Friend WithEvents Label62 As System.Windows.Forms.Label
        Friend WithEvents Label63 As System.Windows.Forms.Label
        Friend WithEvents Label64 As System.Windows.Forms.Label
        Friend WithEvents Label65 As System.Windows.Forms.Label
        Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_SnipVakGegevensKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_SnipVakGegevensKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_SnipVakGegevensBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_SnipVakGegevensFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_SnipVakGegevensFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_SnipVakGegevensFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_SnipVakGegevensSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_SnipVakGegevensFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_SnipVakGegevensFontName As System.Windows.Forms.TextBox
        Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
        Friend WithEvents cmd_SnipVakKopregelKaderLineColor As System.Windows.Forms.Button
        Friend WithEvents chk_SnipVakKopregelKader As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_SnipVakKopregelBackColor As System.Windows.Forms.Button
        Friend WithEvents cmd_SnipVakKopregelFontColor As System.Windows.Forms.Button
        Friend WithEvents chk_SnipVakKopregelFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_SnipVakKopregelFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_SnipVakKopregelSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_SnipVakKopregelFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_SnipVakKopregelFontName As System.Windows.Forms.TextBox
        Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
        Friend WithEvents grp_Boodschap As System.Windows.Forms.GroupBox
        Friend WithEvents lbl_BoodschapLetterKleur As System.Windows.Forms.Label
        Friend WithEvents cmd_BoodschapLetterKleur As System.Windows.Forms.Button
        Friend WithEvents lgs_BoodschapPageTop As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label69 As System.Windows.Forms.Label
        Friend WithEvents lgs_BoodschapPageLeft As SelnoDor.SelnoDorNumberBox
        Friend WithEvents Label70 As System.Windows.Forms.Label
        Friend WithEvents Label56 As System.Windows.Forms.Label
        Friend WithEvents Label66 As System.Windows.Forms.Label
        Friend WithEvents Label67 As System.Windows.Forms.Label
        Friend WithEvents Label68 As System.Windows.Forms.Label
        Friend WithEvents chk_BoodschapFontItalic As System.Windows.Forms.CheckBox
        Friend WithEvents chk_BoodschapFontBold As System.Windows.Forms.CheckBox
        Friend WithEvents cmd_BoodschapSetFont As System.Windows.Forms.Button
        Friend WithEvents txt_BoodschapFontSize As System.Windows.Forms.TextBox
        Friend WithEvents txt_BoodschapFontName As System.Windows.Forms.TextBox
        Friend WithEvents clr_KiesKleur As System.Windows.Forms.ColorDialog
        Friend WithEvents fnt_KiesLettertype As System.Windows.Forms.FontDialog
End Class
