Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_WerkNemer))
        Me.lbl_RenlavioRelatieNr.TabIndex = 93
        Me.lbl_RenlavioRelatieNr.Text = "Registratienr RENLAVIO"
        Me.txt_RenlavioRelatienr.Location = New System.Drawing.Point(248, 21)
        Me.txt_RenlavioRelatienr.Name = "txt_RenlavioRelatienr"
        Me.txt_RenlavioRelatienr.Size = New System.Drawing.Size(100, 20)
        Me.txt_RenlavioRelatienr.TabIndex = 92
        '
        'lbl_BouwSoortLoon
        '
        Me.lbl_BouwSoortLoon.AutoSize = True
        Me.lbl_BouwSoortLoon.Location = New System.Drawing.Point(10, 157)
        Me.lbl_BouwSoortLoon.Name = "lbl_BouwSoortLoon"
        Me.lbl_BouwSoortLoon.Size = New System.Drawing.Size(55, 13)
        Me.lbl_BouwSoortLoon.TabIndex = 91
        Me.lbl_BouwSoortLoon.Text = "Soort loon"
        '
        'cbo_BouwSoortLoon
        '
        Me.cbo_BouwSoortLoon.DropDownWidth = 64
        Me.cbo_BouwSoortLoon.FormattingEnabled = True
        Me.cbo_BouwSoortLoon.Location = New System.Drawing.Point(249, 154)
        Me.cbo_BouwSoortLoon.Name = "cbo_BouwSoortLoon"
        Me.cbo_BouwSoortLoon.Size = New System.Drawing.Size(100, 21)
        Me.cbo_BouwSoortLoon.TabIndex = 90
        '
        'lbl_BouwIndividueleVrijstelling
        '
        Me.lbl_BouwIndividueleVrijstelling.AutoSize = True
        Me.lbl_BouwIndividueleVrijstelling.Location = New System.Drawing.Point(10, 130)
        Me.lbl_BouwIndividueleVrijstelling.Name = "lbl_BouwIndividueleVrijstelling"
        Me.lbl_BouwIndividueleVrijstelling.Size = New System.Drawing.Size(106, 13)
        Me.lbl_BouwIndividueleVrijstelling.TabIndex = 89
        Me.lbl_BouwIndividueleVrijstelling.Text = "Individuele vrijstelling"
        '
        'cbo_BouwIndividueleVrijstelling
        '
        Me.cbo_BouwIndividueleVrijstelling.DropDownWidth = 64
        Me.cbo_BouwIndividueleVrijstelling.FormattingEnabled = True
        Me.cbo_BouwIndividueleVrijstelling.Location = New System.Drawing.Point(285, 127)
        Me.cbo_BouwIndividueleVrijstelling.Name = "cbo_BouwIndividueleVrijstelling"
        Me.cbo_BouwIndividueleVrijstelling.Size = New System.Drawing.Size(64, 21)
        Me.cbo_BouwIndividueleVrijstelling.TabIndex = 88
        '
        'lbl_BouwGemoedsbezwaarde
        '
        Me.lbl_BouwGemoedsbezwaarde.AutoSize = True
        Me.lbl_BouwGemoedsbezwaarde.Location = New System.Drawing.Point(10, 103)
        Me.lbl_BouwGemoedsbezwaarde.Name = "lbl_BouwGemoedsbezwaarde"
        Me.lbl_BouwGemoedsbezwaarde.Size = New System.Drawing.Size(104, 13)
        Me.lbl_BouwGemoedsbezwaarde.TabIndex = 85
        Me.lbl_BouwGemoedsbezwaarde.Text = "Gemoedsbezwaarde"
        '
        'cbo_BouwGemoedsBezwaarde
        '
        Me.cbo_BouwGemoedsBezwaarde.DropDownWidth = 64
        Me.cbo_BouwGemoedsBezwaarde.FormattingEnabled = True
        Me.cbo_BouwGemoedsBezwaarde.Location = New System.Drawing.Point(285, 100)
        Me.cbo_BouwGemoedsBezwaarde.Name = "cbo_BouwGemoedsBezwaarde"
        Me.cbo_BouwGemoedsBezwaarde.Size = New System.Drawing.Size(64, 21)
        Me.cbo_BouwGemoedsBezwaarde.TabIndex = 84
        '
        'lbl_BouwBeroepsCode
        '
        Me.lbl_BouwBeroepsCode.AutoSize = True
        Me.lbl_BouwBeroepsCode.Location = New System.Drawing.Point(10, 77)
        Me.lbl_BouwBeroepsCode.Name = "lbl_BouwBeroepsCode"
        Me.lbl_BouwBeroepsCode.Size = New System.Drawing.Size(70, 13)
        Me.lbl_BouwBeroepsCode.TabIndex = 83
        Me.lbl_BouwBeroepsCode.Text = "Beroepscode"
        '
        'lgs_BouwBeroepsCode
        '
        Me.lgs_BouwBeroepsCode.AantalDecimalen = 0
        Me.lgs_BouwBeroepsCode.AllowMinSign = False
        Me.lgs_BouwBeroepsCode.AutoFill = False
        Me.lgs_BouwBeroepsCode.Currency = False
        Me.lgs_BouwBeroepsCode.Location = New System.Drawing.Point(278, 74)
        Me.lgs_BouwBeroepsCode.MaxLength = 10
        Me.lgs_BouwBeroepsCode.Name = "lgs_BouwBeroepsCode"
        Me.lgs_BouwBeroepsCode.Percentage = False
        Me.lgs_BouwBeroepsCode.SelectAllOnFocus = True
        Me.lgs_BouwBeroepsCode.Size = New System.Drawing.Size(71, 20)
        Me.lgs_BouwBeroepsCode.TabIndex = 82
        Me.lgs_BouwBeroepsCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_BouwBeroepsCode.VerplichtNegatief = False
        '
        'lbl_BouwCaoCode
        '
        Me.lbl_BouwCaoCode.AutoSize = True
        Me.lbl_BouwCaoCode.Location = New System.Drawing.Point(10, 52)
        Me.lbl_BouwCaoCode.Name = "lbl_BouwCaoCode"
        Me.lbl_BouwCaoCode.Size = New System.Drawing.Size(57, 13)
        Me.lbl_BouwCaoCode.TabIndex = 81
        Me.lbl_BouwCaoCode.Text = "Code CAO"
        '
        'cbo_BouwCao
        '
        Me.cbo_BouwCao.DropDownWidth = 231
        Me.cbo_BouwCao.FormattingEnabled = True
        Me.cbo_BouwCao.Location = New System.Drawing.Point(139, 47)
        Me.cbo_BouwCao.Name = "cbo_BouwCao"
        Me.cbo_BouwCao.Size = New System.Drawing.Size(210, 21)
        Me.cbo_BouwCao.TabIndex = 80
        '
        'tpg_Sociaal
        '
        Me.tpg_Sociaal.Controls.Add(Me.grpAWf)
        Me.tpg_Sociaal.Controls.Add(Me.cbo_AardArbVerh)
        Me.tpg_Sociaal.Controls.Add(Me.cbo_CodeLagerLoon)
        Me.tpg_Sociaal.Controls.Add(Me.lbl_AardArbeidsVerhouding)
        Me.tpg_Sociaal.Controls.Add(Me.lbl_CodeLagerLoon)
        Me.tpg_Sociaal.Location = New System.Drawing.Point(4, 22)
        Me.tpg_Sociaal.Name = "tpg_Sociaal"
        Me.tpg_Sociaal.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_Sociaal.Size = New System.Drawing.Size(727, 431)
        Me.tpg_Sociaal.TabIndex = 2
        Me.tpg_Sociaal.Text = "Sociaal"
        '
        'grpAWf
        '
        Me.grpAWf.Controls.Add(Me.ChkIsUitzendbeding)
        Me.grpAWf.Controls.Add(Me.btnHelp)
        Me.grpAWf.Controls.Add(Me.chkJongereHoog)
        Me.grpAWf.Controls.Add(Me.lblAwfFVH)
        Me.grpAWf.Controls.Add(Me.lbl_InvloedVerzPlicht)
        Me.grpAWf.Controls.Add(Me.cbo_InvloedVerzekeringsPlicht)
        Me.grpAWf.Controls.Add(Me.cboAoSchr)
        Me.grpAWf.Controls.Add(Me.lblAoSchr)
        Me.grpAWf.Controls.Add(Me.lblContractDuur)
        Me.grpAWf.Controls.Add(Me.cboContractDuur)
        Me.grpAWf.Controls.Add(Me.chkWgBetaling)
        Me.grpAWf.Controls.Add(Me.chkUrenGrensAwf)
        Me.grpAWf.Controls.Add(Me.chkJaarurennorm)
        Me.grpAWf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAWf.Location = New System.Drawing.Point(26, 105)
        Me.grpAWf.Name = "grpAWf"
        Me.grpAWf.Size = New System.Drawing.Size(383, 272)
        Me.grpAWf.TabIndex = 118
        Me.grpAWf.TabStop = False
        Me.grpAWf.Text = "WAB-AWf (situatie 1ste dag aangiftetijdvak)"
        '
        'ChkIsUitzendbeding
        '
        Me.ChkIsUitzendbeding.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkIsUitzendbeding.Location = New System.Drawing.Point(6, 197)
        Me.ChkIsUitzendbeding.Name = "ChkIsUitzendbeding"
        Me.ChkIsUitzendbeding.Size = New System.Drawing.Size(353, 21)
        Me.ChkIsUitzendbeding.TabIndex = 126
        Me.ChkIsUitzendbeding.Text = "Is uitzendbeding"
        Me.ChkIsUitzendbeding.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(330, 241)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(26, 21)
        Me.btnHelp.TabIndex = 125
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'chkJongereHoog
        '
        Me.chkJongereHoog.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkJongereHoog.Location = New System.Drawing.Point(4, 174)
        Me.chkJongereHoog.Name = "chkJongereHoog"
        Me.chkJongereHoog.Size = New System.Drawing.Size(355, 17)
        Me.chkJongereHoog.TabIndex = 124
        Me.chkJongereHoog.Text = "Jongere <21 die altijd onder hoog valt"
        Me.chkJongereHoog.UseVisualStyleBackColor = True
        '
        'lblAwfFVH
        '
        Me.lblAwfFVH.AutoSize = True
        Me.lblAwfFVH.Location = New System.Drawing.Point(3, 245)
        Me.lblAwfFVH.Name = "lblAwfFVH"
        Me.lblAwfFVH.Size = New System.Drawing.Size(128, 13)
        Me.lblAwfFVH.TabIndex = 123
        Me.lblAwfFVH.Text = "AWf wordt nader bepaald"
        '
        'lbl_InvloedVerzPlicht
        '
        Me.lbl_InvloedVerzPlicht.AutoSize = True
        Me.lbl_InvloedVerzPlicht.Location = New System.Drawing.Point(6, 84)
        Me.lbl_InvloedVerzPlicht.Name = "lbl_InvloedVerzPlicht"
        Me.lbl_InvloedVerzPlicht.Size = New System.Drawing.Size(130, 13)
        Me.lbl_InvloedVerzPlicht.TabIndex = 122
        Me.lbl_InvloedVerzPlicht.Text = "Invloed verzekeringsplicht"
        '
        'cbo_InvloedVerzekeringsPlicht
        '
        Me.cbo_InvloedVerzekeringsPlicht.DropDownWidth = 231
        Me.cbo_InvloedVerzekeringsPlicht.FormattingEnabled = True
        Me.cbo_InvloedVerzekeringsPlicht.Location = New System.Drawing.Point(192, 82)
        Me.cbo_InvloedVerzekeringsPlicht.Name = "cbo_InvloedVerzekeringsPlicht"
        Me.cbo_InvloedVerzekeringsPlicht.Size = New System.Drawing.Size(167, 21)
        Me.cbo_InvloedVerzekeringsPlicht.TabIndex = 121
        '
        'cboAoSchr
        '
        Me.cboAoSchr.DropDownWidth = 64
        Me.cboAoSchr.FormattingEnabled = True
        Me.cboAoSchr.Items.AddRange(New Object() {"Onbekend", "Schriftelijk", "Niet schriftelijk"})
        Me.cboAoSchr.Location = New System.Drawing.Point(249, 55)
        Me.cboAoSchr.Name = "cboAoSchr"
        Me.cboAoSchr.Size = New System.Drawing.Size(110, 21)
        Me.cboAoSchr.TabIndex = 120
        '
        'lblAoSchr
        '
        Me.lblAoSchr.AutoSize = True
        Me.lblAoSchr.Location = New System.Drawing.Point(6, 58)
        Me.lblAoSchr.Name = "lblAoSchr"
        Me.lblAoSchr.Size = New System.Drawing.Size(109, 13)
        Me.lblAoSchr.TabIndex = 119
        Me.lblAoSchr.Text = "Arbeidsovereenkomst"
        '
        'lblContractDuur
        '
        Me.lblContractDuur.AutoSize = True
        Me.lblContractDuur.Location = New System.Drawing.Point(6, 31)
        Me.lblContractDuur.Name = "lblContractDuur"
        Me.lblContractDuur.Size = New System.Drawing.Size(71, 13)
        Me.lblContractDuur.TabIndex = 118
        Me.lblContractDuur.Text = "Contract-duur"
        '
        'cboContractDuur
        '
        Me.cboContractDuur.DropDownWidth = 64
        Me.cboContractDuur.FormattingEnabled = True
        Me.cboContractDuur.Items.AddRange(New Object() {"Onbekend", "Onbepaalde tijd", "Bepaalde tijd"})
        Me.cboContractDuur.Location = New System.Drawing.Point(249, 28)
        Me.cboContractDuur.Name = "cboContractDuur"
        Me.cboContractDuur.Size = New System.Drawing.Size(110, 21)
        Me.cboContractDuur.TabIndex = 117
        '
        'chkWgBetaling
        '
        Me.chkWgBetaling.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWgBetaling.Location = New System.Drawing.Point(4, 108)
        Me.chkWgBetaling.Name = "chkWgBetaling"
        Me.chkWgBetaling.Size = New System.Drawing.Size(355, 17)
        Me.chkWgBetaling.TabIndex = 116
        Me.chkWgBetaling.Text = "Werkgeversbetaling (AWf laag)"
        Me.chkWgBetaling.UseVisualStyleBackColor = True
        '
        'chkUrenGrensAwf
        '
        Me.chkUrenGrensAwf.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUrenGrensAwf.Location = New System.Drawing.Point(4, 152)
        Me.chkUrenGrensAwf.Name = "chkUrenGrensAwf"
        Me.chkUrenGrensAwf.Size = New System.Drawing.Size(355, 17)
        Me.chkUrenGrensAwf.TabIndex = 115
        Me.chkUrenGrensAwf.Text = "Jongere <21 blijft vermoedelijk onder urengrens AWf"
        Me.chkUrenGrensAwf.UseVisualStyleBackColor = True
        '
        'chkJaarurennorm
        '
        Me.chkJaarurennorm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkJaarurennorm.Location = New System.Drawing.Point(4, 130)
        Me.chkJaarurennorm.Name = "chkJaarurennorm"
        Me.chkJaarurennorm.Size = New System.Drawing.Size(355, 17)
        Me.chkJaarurennorm.TabIndex = 114
        Me.chkJaarurennorm.Text = "Jaarurennorm"
        Me.chkJaarurennorm.UseVisualStyleBackColor = True
        '
        'cbo_AardArbVerh
        '
        Me.cbo_AardArbVerh.DropDownWidth = 231
        Me.cbo_AardArbVerh.FormattingEnabled = True
        Me.cbo_AardArbVerh.Location = New System.Drawing.Point(170, 15)
        Me.cbo_AardArbVerh.Name = "cbo_AardArbVerh"
        Me.cbo_AardArbVerh.Size = New System.Drawing.Size(239, 21)
        Me.cbo_AardArbVerh.TabIndex = 112
        '
        'cbo_CodeLagerLoon
        '
        Me.cbo_CodeLagerLoon.DropDownWidth = 231
        Me.cbo_CodeLagerLoon.FormattingEnabled = True
        Me.cbo_CodeLagerLoon.Location = New System.Drawing.Point(170, 42)
        Me.cbo_CodeLagerLoon.Name = "cbo_CodeLagerLoon"
        Me.cbo_CodeLagerLoon.Size = New System.Drawing.Size(239, 21)
        Me.cbo_CodeLagerLoon.TabIndex = 113
        '
        'lbl_AardArbeidsVerhouding
        '
        Me.lbl_AardArbeidsVerhouding.AutoSize = True
        Me.lbl_AardArbeidsVerhouding.Location = New System.Drawing.Point(23, 18)
        Me.lbl_AardArbeidsVerhouding.Name = "lbl_AardArbeidsVerhouding"
        Me.lbl_AardArbeidsVerhouding.Size = New System.Drawing.Size(119, 13)
        Me.lbl_AardArbeidsVerhouding.TabIndex = 117
        Me.lbl_AardArbeidsVerhouding.Text = "Aard arbeidsverhouding"
        '
        'lbl_CodeLagerLoon
        '
        Me.lbl_CodeLagerLoon.AutoSize = True
        Me.lbl_CodeLagerLoon.Location = New System.Drawing.Point(23, 45)
        Me.lbl_CodeLagerLoon.Name = "lbl_CodeLagerLoon"
        Me.lbl_CodeLagerLoon.Size = New System.Drawing.Size(108, 13)
        Me.lbl_CodeLagerLoon.TabIndex = 116
        Me.lbl_CodeLagerLoon.Text = "Incidenteel lager loon"
        '
        'tpg_Fiscaal
        '
        Me.tpg_Fiscaal.Controls.Add(Me.tbc_Fiscaal)
        Me.tpg_Fiscaal.Location = New System.Drawing.Point(4, 22)
        Me.tpg_Fiscaal.Name = "tpg_Fiscaal"
        Me.tpg_Fiscaal.Size = New System.Drawing.Size(727, 431)
        Me.tpg_Fiscaal.TabIndex = 3
        Me.tpg_Fiscaal.Text = "Fiscaal"
        '
        'tbc_Fiscaal
        '
        Me.tbc_Fiscaal.Controls.Add(Me.Tpg_FiscaalAlgemeen)
        Me.tbc_Fiscaal.Controls.Add(Me.tpg_FiscaalBijzonder)
        Me.tbc_Fiscaal.Controls.Add(Me.tpg_FiscaalVragen)
        Me.tbc_Fiscaal.ItemSize = New System.Drawing.Size(224, 18)
        Me.tbc_Fiscaal.Location = New System.Drawing.Point(18, 22)
        Me.tbc_Fiscaal.Name = "tbc_Fiscaal"
        Me.tbc_Fiscaal.SelectedIndex = 0
        Me.tbc_Fiscaal.Size = New System.Drawing.Size(676, 397)
        Me.tbc_Fiscaal.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbc_Fiscaal.TabIndex = 0
        '
        'Tpg_FiscaalAlgemeen
        '
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.BtnHelpDisabledColor)
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.lgs_InkomstenVerhoudingNummer)
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.lst_TabelKleur)
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.lbl_TabelKleur)
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.grb_BijzonderTarief)
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.grb_LoonHeffing)
        Me.Tpg_FiscaalAlgemeen.Controls.Add(Me.lbl_InkomstenVerhoudingNummer)
        Me.Tpg_FiscaalAlgemeen.Location = New System.Drawing.Point(4, 22)
        Me.Tpg_FiscaalAlgemeen.Name = "Tpg_FiscaalAlgemeen"
        Me.Tpg_FiscaalAlgemeen.Padding = New System.Windows.Forms.Padding(3)
        Me.Tpg_FiscaalAlgemeen.Size = New System.Drawing.Size(668, 371)
        Me.Tpg_FiscaalAlgemeen.TabIndex = 0
        Me.Tpg_FiscaalAlgemeen.Text = "Algemeen"
        '
        'BtnHelpDisabledColor
        '
        Me.BtnHelpDisabledColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnHelpDisabledColor.Location = New System.Drawing.Point(273, 319)
        Me.BtnHelpDisabledColor.Name = "BtnHelpDisabledColor"
        Me.BtnHelpDisabledColor.Size = New System.Drawing.Size(26, 21)
        Me.BtnHelpDisabledColor.TabIndex = 126
        Me.BtnHelpDisabledColor.Text = "?"
        Me.BtnHelpDisabledColor.UseVisualStyleBackColor = True
        '
        'lgs_InkomstenVerhoudingNummer
        '
        Me.lgs_InkomstenVerhoudingNummer.AantalDecimalen = 0
        Me.lgs_InkomstenVerhoudingNummer.AllowMinSign = False
        Me.lgs_InkomstenVerhoudingNummer.AutoFill = False
        Me.lgs_InkomstenVerhoudingNummer.Currency = False
        Me.lgs_InkomstenVerhoudingNummer.Location = New System.Drawing.Point(556, 316)
        Me.lgs_InkomstenVerhoudingNummer.MaxLength = 4
        Me.lgs_InkomstenVerhoudingNummer.Name = "lgs_InkomstenVerhoudingNummer"
        Me.lgs_InkomstenVerhoudingNummer.Percentage = False
        Me.lgs_InkomstenVerhoudingNummer.SelectAllOnFocus = True
        Me.lgs_InkomstenVerhoudingNummer.Size = New System.Drawing.Size(60, 20)
        Me.lgs_InkomstenVerhoudingNummer.TabIndex = 6
        Me.lgs_InkomstenVerhoudingNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_InkomstenVerhoudingNummer.VerplichtNegatief = False
        '
        'lst_TabelKleur
        '
        Me.lst_TabelKleur.FormattingEnabled = True
        Me.lst_TabelKleur.Items.AddRange(New Object() {"Wit", "Groen"})
        Me.lst_TabelKleur.Location = New System.Drawing.Point(163, 319)
        Me.lst_TabelKleur.Name = "lst_TabelKleur"
        Me.lst_TabelKleur.Size = New System.Drawing.Size(109, 30)
        Me.lst_TabelKleur.TabIndex = 5
        '
        'lbl_TabelKleur
        '
        Me.lbl_TabelKleur.AutoSize = True
        Me.lbl_TabelKleur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelKleur.Location = New System.Drawing.Point(24, 319)
        Me.lbl_TabelKleur.Name = "lbl_TabelKleur"
        Me.lbl_TabelKleur.Size = New System.Drawing.Size(68, 13)
        Me.lbl_TabelKleur.TabIndex = 4
        Me.lbl_TabelKleur.Text = "TabelKleur"
        '
        'grb_BijzonderTarief
        '
        Me.grb_BijzonderTarief.Controls.Add(Me.lgs_BijzonderTariefPercentage)
        Me.grb_BijzonderTarief.Controls.Add(Me.lgs_LoonLHVorigJaar)
        Me.grb_BijzonderTarief.Controls.Add(Me.lbl_BijzonderTariefUitleg2)
        Me.grb_BijzonderTarief.Controls.Add(Me.lbl_LoonLHVorigJaar)
        Me.grb_BijzonderTarief.Controls.Add(Me.lbl_BijzonderTariefUitleg1)
        Me.grb_BijzonderTarief.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_BijzonderTarief.Location = New System.Drawing.Point(348, 16)
        Me.grb_BijzonderTarief.Name = "grb_BijzonderTarief"
        Me.grb_BijzonderTarief.Size = New System.Drawing.Size(272, 290)
        Me.grb_BijzonderTarief.TabIndex = 3
        Me.grb_BijzonderTarief.TabStop = False
        Me.grb_BijzonderTarief.Text = "Bijzonder tarief voor de loonheffing"
        '
        'lgs_BijzonderTariefPercentage
        '
        Me.lgs_BijzonderTariefPercentage.AantalDecimalen = 2
        Me.lgs_BijzonderTariefPercentage.AllowMinSign = False
        Me.lgs_BijzonderTariefPercentage.AutoFill = False
        Me.lgs_BijzonderTariefPercentage.Currency = False
        Me.lgs_BijzonderTariefPercentage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_BijzonderTariefPercentage.Location = New System.Drawing.Point(161, 204)
        Me.lgs_BijzonderTariefPercentage.MaxLength = 10
        Me.lgs_BijzonderTariefPercentage.Name = "lgs_BijzonderTariefPercentage"
        Me.lgs_BijzonderTariefPercentage.Percentage = False
        Me.lgs_BijzonderTariefPercentage.SelectAllOnFocus = True
        Me.lgs_BijzonderTariefPercentage.Size = New System.Drawing.Size(76, 20)
        Me.lgs_BijzonderTariefPercentage.TabIndex = 6
        Me.lgs_BijzonderTariefPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_BijzonderTariefPercentage.VerplichtNegatief = False
        '
        'lgs_LoonLHVorigJaar
        '
        Me.lgs_LoonLHVorigJaar.AantalDecimalen = 2
        Me.lgs_LoonLHVorigJaar.AllowMinSign = False
        Me.lgs_LoonLHVorigJaar.AutoFill = False
        Me.lgs_LoonLHVorigJaar.Currency = False
        Me.lgs_LoonLHVorigJaar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_LoonLHVorigJaar.Location = New System.Drawing.Point(159, 118)
        Me.lgs_LoonLHVorigJaar.MaxLength = 10
        Me.lgs_LoonLHVorigJaar.Name = "lgs_LoonLHVorigJaar"
        Me.lgs_LoonLHVorigJaar.Percentage = False
        Me.lgs_LoonLHVorigJaar.SelectAllOnFocus = True
        Me.lgs_LoonLHVorigJaar.Size = New System.Drawing.Size(76, 20)
        Me.lgs_LoonLHVorigJaar.TabIndex = 5
        Me.lgs_LoonLHVorigJaar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LoonLHVorigJaar.VerplichtNegatief = False
        '
        'lbl_BijzonderTariefUitleg2
        '
        Me.lbl_BijzonderTariefUitleg2.AutoSize = True
        Me.lbl_BijzonderTariefUitleg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_BijzonderTariefUitleg2.Location = New System.Drawing.Point(16, 158)
        Me.lbl_BijzonderTariefUitleg2.Name = "lbl_BijzonderTariefUitleg2"
        Me.lbl_BijzonderTariefUitleg2.Size = New System.Drawing.Size(234, 39)
        Me.lbl_BijzonderTariefUitleg2.TabIndex = 3
        Me.lbl_BijzonderTariefUitleg2.Text = "U of de inspecteur kunt het % ook zelf bepalen. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vul dan hi" & _
    "eronder dat percentage in. Dit % zal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dan zonder meer worden toegepast."
        '
        'lbl_LoonLHVorigJaar
        '
        Me.lbl_LoonLHVorigJaar.AutoSize = True
        Me.lbl_LoonLHVorigJaar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LoonLHVorigJaar.Location = New System.Drawing.Point(16, 121)
        Me.lbl_LoonLHVorigJaar.Name = "lbl_LoonLHVorigJaar"
        Me.lbl_LoonLHVorigJaar.Size = New System.Drawing.Size(94, 13)
        Me.lbl_LoonLHVorigJaar.TabIndex = 1
        Me.lbl_LoonLHVorigJaar.Text = "Loon LH vorig jaar"
        '
        'lbl_BijzonderTariefUitleg1
        '
        Me.lbl_BijzonderTariefUitleg1.AutoSize = True
        Me.lbl_BijzonderTariefUitleg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_BijzonderTariefUitleg1.Location = New System.Drawing.Point(14, 30)
        Me.lbl_BijzonderTariefUitleg1.Name = "lbl_BijzonderTariefUitleg1"
        Me.lbl_BijzonderTariefUitleg1.Size = New System.Drawing.Size(241, 78)
        Me.lbl_BijzonderTariefUitleg1.TabIndex = 0
        Me.lbl_BijzonderTariefUitleg1.Text = resources.GetString("lbl_BijzonderTariefUitleg1.Text")
        '
        'grb_LoonHeffing
        '
        Me.grb_LoonHeffing.Controls.Add(Me.ChkInwEu)
        Me.grb_LoonHeffing.Controls.Add(Me.ChkInwNL)
        Me.grb_LoonHeffing.Controls.Add(Me.lgs_LoonHeffingTijdvak3)
        Me.grb_LoonHeffing.Controls.Add(Me.lgs_LoonHeffingTijdvak2)
        Me.grb_LoonHeffing.Controls.Add(Me.lgs_LoonHeffingTijdvak1)
        Me.grb_LoonHeffing.Controls.Add(Me.chk_JongGehandicapteKorting)
        Me.grb_LoonHeffing.Controls.Add(Me.lbl_Tijdvak3)
        Me.grb_LoonHeffing.Controls.Add(Me.lbl_Tijdvak2)
        Me.grb_LoonHeffing.Controls.Add(Me.lbl_Tijdvak1)
        Me.grb_LoonHeffing.Controls.Add(Me.lst_LoonHeffingTijdvak3)
        Me.grb_LoonHeffing.Controls.Add(Me.lst_LoonHeffingTijdvak2)
        Me.grb_LoonHeffing.Controls.Add(Me.lst_LoonHeffingTijdvak1)
        Me.grb_LoonHeffing.Controls.Add(Me.lbl_JaNee)
        Me.grb_LoonHeffing.Controls.Add(Me.lbl_MetIngangVan)
        Me.grb_LoonHeffing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_LoonHeffing.Location = New System.Drawing.Point(27, 16)
        Me.grb_LoonHeffing.Name = "grb_LoonHeffing"
        Me.grb_LoonHeffing.Size = New System.Drawing.Size(272, 290)
        Me.grb_LoonHeffing.TabIndex = 2
        Me.grb_LoonHeffing.TabStop = False
        Me.grb_LoonHeffing.Text = "Loonheffingskorting"
        '
        'ChkInwEu
        '
        Me.ChkInwEu.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkInwEu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkInwEu.Location = New System.Drawing.Point(23, 258)
        Me.ChkInwEu.Name = "ChkInwEu"
        Me.ChkInwEu.Size = New System.Drawing.Size(222, 17)
        Me.ChkInwEu.TabIndex = 17
        Me.ChkInwEu.Text = "Inwoner landenkring Eu EER Zw BES"
        Me.ChkInwEu.UseVisualStyleBackColor = True
        '
        'ChkInwNL
        '
        Me.ChkInwNL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkInwNL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkInwNL.Location = New System.Drawing.Point(23, 235)
        Me.ChkInwNL.Name = "ChkInwNL"
        Me.ChkInwNL.Size = New System.Drawing.Size(222, 17)
        Me.ChkInwNL.TabIndex = 16
        Me.ChkInwNL.Text = "Inwoner Nederland"
        Me.ChkInwNL.UseVisualStyleBackColor = True
        '
        'lgs_LoonHeffingTijdvak3
        '
        Me.lgs_LoonHeffingTijdvak3.AllowZeros = True
        Me.lgs_LoonHeffingTijdvak3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_LoonHeffingTijdvak3.Location = New System.Drawing.Point(71, 155)
        Me.lgs_LoonHeffingTijdvak3.Mask = "00/00"
        Me.lgs_LoonHeffingTijdvak3.Name = "lgs_LoonHeffingTijdvak3"
        Me.lgs_LoonHeffingTijdvak3.SelectAllOnFocus = True
        Me.lgs_LoonHeffingTijdvak3.Size = New System.Drawing.Size(40, 20)
        Me.lgs_LoonHeffingTijdvak3.TabIndex = 15
        '
        'lgs_LoonHeffingTijdvak2
        '
        Me.lgs_LoonHeffingTijdvak2.AllowZeros = True
        Me.lgs_LoonHeffingTijdvak2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_LoonHeffingTijdvak2.Location = New System.Drawing.Point(71, 106)
        Me.lgs_LoonHeffingTijdvak2.Mask = "00/00"
        Me.lgs_LoonHeffingTijdvak2.Name = "lgs_LoonHeffingTijdvak2"
        Me.lgs_LoonHeffingTijdvak2.SelectAllOnFocus = True
        Me.lgs_LoonHeffingTijdvak2.Size = New System.Drawing.Size(40, 20)
        Me.lgs_LoonHeffingTijdvak2.TabIndex = 14
        '
        'lgs_LoonHeffingTijdvak1
        '
        Me.lgs_LoonHeffingTijdvak1.AllowZeros = False
        Me.lgs_LoonHeffingTijdvak1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgs_LoonHeffingTijdvak1.Location = New System.Drawing.Point(71, 57)
        Me.lgs_LoonHeffingTijdvak1.Mask = "00/00"
        Me.lgs_LoonHeffingTijdvak1.Name = "lgs_LoonHeffingTijdvak1"
        Me.lgs_LoonHeffingTijdvak1.SelectAllOnFocus = True
        Me.lgs_LoonHeffingTijdvak1.Size = New System.Drawing.Size(40, 20)
        Me.lgs_LoonHeffingTijdvak1.TabIndex = 13
        '
        'chk_JongGehandicapteKorting
        '
        Me.chk_JongGehandicapteKorting.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_JongGehandicapteKorting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_JongGehandicapteKorting.Location = New System.Drawing.Point(23, 212)
        Me.chk_JongGehandicapteKorting.Name = "chk_JongGehandicapteKorting"
        Me.chk_JongGehandicapteKorting.Size = New System.Drawing.Size(222, 17)
        Me.chk_JongGehandicapteKorting.TabIndex = 11
        Me.chk_JongGehandicapteKorting.Text = "Jonggehandicaptenkorting"
        Me.chk_JongGehandicapteKorting.UseVisualStyleBackColor = True
        '
        'lbl_Tijdvak3
        '
        Me.lbl_Tijdvak3.AutoSize = True
        Me.lbl_Tijdvak3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tijdvak3.Location = New System.Drawing.Point(20, 158)
        Me.lbl_Tijdvak3.Name = "lbl_Tijdvak3"
        Me.lbl_Tijdvak3.Size = New System.Drawing.Size(19, 13)
        Me.lbl_Tijdvak3.TabIndex = 10
        Me.lbl_Tijdvak3.Text = "3e"
        '
        'lbl_Tijdvak2
        '
        Me.lbl_Tijdvak2.AutoSize = True
        Me.lbl_Tijdvak2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tijdvak2.Location = New System.Drawing.Point(20, 109)
        Me.lbl_Tijdvak2.Name = "lbl_Tijdvak2"
        Me.lbl_Tijdvak2.Size = New System.Drawing.Size(19, 13)
        Me.lbl_Tijdvak2.TabIndex = 9
        Me.lbl_Tijdvak2.Text = "2e"
        '
        'lbl_Tijdvak1
        '
        Me.lbl_Tijdvak1.AutoSize = True
        Me.lbl_Tijdvak1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tijdvak1.Location = New System.Drawing.Point(20, 60)
        Me.lbl_Tijdvak1.Name = "lbl_Tijdvak1"
        Me.lbl_Tijdvak1.Size = New System.Drawing.Size(27, 13)
        Me.lbl_Tijdvak1.TabIndex = 8
        Me.lbl_Tijdvak1.Text = "1ste"
        '
        'lst_LoonHeffingTijdvak3
        '
        Me.lst_LoonHeffingTijdvak3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_LoonHeffingTijdvak3.FormattingEnabled = True
        Me.lst_LoonHeffingTijdvak3.Items.AddRange(New Object() {"Nvt", "Ja", "Nee"})
        Me.lst_LoonHeffingTijdvak3.Location = New System.Drawing.Point(183, 155)
        Me.lst_LoonHeffingTijdvak3.Name = "lst_LoonHeffingTijdvak3"
        Me.lst_LoonHeffingTijdvak3.Size = New System.Drawing.Size(62, 43)
        Me.lst_LoonHeffingTijdvak3.TabIndex = 5
        '
        'lst_LoonHeffingTijdvak2
        '
        Me.lst_LoonHeffingTijdvak2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_LoonHeffingTijdvak2.FormattingEnabled = True
        Me.lst_LoonHeffingTijdvak2.Items.AddRange(New Object() {"Nvt", "Ja", "Nee"})
        Me.lst_LoonHeffingTijdvak2.Location = New System.Drawing.Point(183, 106)
        Me.lst_LoonHeffingTijdvak2.Name = "lst_LoonHeffingTijdvak2"
        Me.lst_LoonHeffingTijdvak2.Size = New System.Drawing.Size(62, 43)
        Me.lst_LoonHeffingTijdvak2.TabIndex = 4
        '
        'lst_LoonHeffingTijdvak1
        '
        Me.lst_LoonHeffingTijdvak1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_LoonHeffingTijdvak1.FormattingEnabled = True
        Me.lst_LoonHeffingTijdvak1.Items.AddRange(New Object() {"Nvt", "Ja", "Nee"})
        Me.lst_LoonHeffingTijdvak1.Location = New System.Drawing.Point(183, 57)
        Me.lst_LoonHeffingTijdvak1.Name = "lst_LoonHeffingTijdvak1"
        Me.lst_LoonHeffingTijdvak1.Size = New System.Drawing.Size(62, 43)
        Me.lst_LoonHeffingTijdvak1.TabIndex = 3
        '
        'lbl_JaNee
        '
        Me.lbl_JaNee.AutoSize = True
        Me.lbl_JaNee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_JaNee.Location = New System.Drawing.Point(180, 30)
        Me.lbl_JaNee.Name = "lbl_JaNee"
        Me.lbl_JaNee.Size = New System.Drawing.Size(65, 13)
        Me.lbl_JaNee.TabIndex = 1
        Me.lbl_JaNee.Text = "Ja/Nee/Nvt"
        '
        'lbl_MetIngangVan
        '
        Me.lbl_MetIngangVan.AutoSize = True
        Me.lbl_MetIngangVan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_MetIngangVan.Location = New System.Drawing.Point(78, 30)
        Me.lbl_MetIngangVan.Name = "lbl_MetIngangVan"
        Me.lbl_MetIngangVan.Size = New System.Drawing.Size(33, 13)
        Me.lbl_MetIngangVan.TabIndex = 0
        Me.lbl_MetIngangVan.Text = "M.i.v."
        '
        'lbl_InkomstenVerhoudingNummer
        '
        Me.lbl_InkomstenVerhoudingNummer.AutoSize = True
        Me.lbl_InkomstenVerhoudingNummer.Location = New System.Drawing.Point(362, 319)
        Me.lbl_InkomstenVerhoudingNummer.Name = "lbl_InkomstenVerhoudingNummer"
        Me.lbl_InkomstenVerhoudingNummer.Size = New System.Drawing.Size(190, 13)
        Me.lbl_InkomstenVerhoudingNummer.TabIndex = 1
        Me.lbl_InkomstenVerhoudingNummer.Text = "Nr Inkomstenverhouding (loonaangifte)"
        '
        'tpg_FiscaalBijzonder
        '
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chkZeevarende)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_GeenWerkBonus)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_Aannemer)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_GeenLoonheffing)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_RegelingLH)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_RegelingSV)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_Afkoop)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_ProstitutieRegeling)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_GemoedsBezwaarde)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_AnoniemTarief)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_Nedeco)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_Student)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.lbl_SporterBuitenlandGage)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_SporterBuitenland)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.lbl_ArtiestGage)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_ArtiestBuitenland)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.chk_ArtiestBinnenland)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.grb_VakantieBonnen)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.lbl_BijzondereCategorien)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.lgs_SporterBuitenlandGage)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.lgs_ArtiestGage)
        Me.tpg_FiscaalBijzonder.Controls.Add(Me.lst_BijzondereCategorien)
        Me.tpg_FiscaalBijzonder.Location = New System.Drawing.Point(4, 22)
        Me.tpg_FiscaalBijzonder.Name = "tpg_FiscaalBijzonder"
        Me.tpg_FiscaalBijzonder.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_FiscaalBijzonder.Size = New System.Drawing.Size(668, 371)
        Me.tpg_FiscaalBijzonder.TabIndex = 1
        Me.tpg_FiscaalBijzonder.Text = "Bijzondere instellingen"
        '
        'chkZeevarende
        '
        Me.chkZeevarende.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkZeevarende.Location = New System.Drawing.Point(351, 161)
        Me.chkZeevarende.Name = "chkZeevarende"
        Me.chkZeevarende.Size = New System.Drawing.Size(283, 20)
        Me.chkZeevarende.TabIndex = 21
        Me.chkZeevarende.Text = "Zeevarende"
        Me.chkZeevarende.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkZeevarende.UseVisualStyleBackColor = True
        '
        'chk_GeenWerkBonus
        '
        Me.chk_GeenWerkBonus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GeenWerkBonus.Location = New System.Drawing.Point(351, 322)
        Me.chk_GeenWerkBonus.Name = "chk_GeenWerkBonus"
        Me.chk_GeenWerkBonus.Size = New System.Drawing.Size(283, 20)
        Me.chk_GeenWerkBonus.TabIndex = 19
        Me.chk_GeenWerkBonus.Text = "Werkbonus NIET toepassen"
        Me.chk_GeenWerkBonus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_GeenWerkBonus.UseVisualStyleBackColor = True
        Me.chk_GeenWerkBonus.Visible = False
        '
        'chk_Aannemer
        '
        Me.chk_Aannemer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Aannemer.Location = New System.Drawing.Point(351, 18)
        Me.chk_Aannemer.Name = "chk_Aannemer"
        Me.chk_Aannemer.Size = New System.Drawing.Size(283, 20)
        Me.chk_Aannemer.TabIndex = 3
        Me.chk_Aannemer.Text = "Aannemer/thuiswerker/gelijkgestelde"
        Me.chk_Aannemer.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_Aannemer.UseVisualStyleBackColor = True
        '
        'chk_GeenLoonheffing
        '
        Me.chk_GeenLoonheffing.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GeenLoonheffing.Location = New System.Drawing.Point(351, 342)
        Me.chk_GeenLoonheffing.Name = "chk_GeenLoonheffing"
        Me.chk_GeenLoonheffing.Size = New System.Drawing.Size(283, 20)
        Me.chk_GeenLoonheffing.TabIndex = 20
        Me.chk_GeenLoonheffing.Text = "Voor deze werknemer geen loonheffing inhouden"
        Me.chk_GeenLoonheffing.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_GeenLoonheffing.UseVisualStyleBackColor = True
        '
        'chk_RegelingLH
        '
        Me.chk_RegelingLH.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_RegelingLH.Location = New System.Drawing.Point(351, 302)
        Me.chk_RegelingLH.Name = "chk_RegelingLH"
        Me.chk_RegelingLH.Size = New System.Drawing.Size(283, 20)
        Me.chk_RegelingLH.TabIndex = 18
        Me.chk_RegelingLH.Text = "Doorbetaald loonregeling LH/Zvw wel. SV niet"
        Me.chk_RegelingLH.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_RegelingLH.UseVisualStyleBackColor = True
        '
        'chk_RegelingSV
        '
        Me.chk_RegelingSV.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_RegelingSV.Location = New System.Drawing.Point(351, 282)
        Me.chk_RegelingSV.Name = "chk_RegelingSV"
        Me.chk_RegelingSV.Size = New System.Drawing.Size(283, 20)
        Me.chk_RegelingSV.TabIndex = 17
        Me.chk_RegelingSV.Text = "Doorbetaald loonregeling SV wel. LH/Zvw niet"
        Me.chk_RegelingSV.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_RegelingSV.UseVisualStyleBackColor = True
        '
        'chk_Afkoop
        '
        Me.chk_Afkoop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Afkoop.Location = New System.Drawing.Point(351, 262)
        Me.chk_Afkoop.Name = "chk_Afkoop"
        Me.chk_Afkoop.Size = New System.Drawing.Size(283, 20)
        Me.chk_Afkoop.TabIndex = 16
        Me.chk_Afkoop.Text = "Negatieve uitgaven bij afkoop 52%"
        Me.chk_Afkoop.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_Afkoop.UseVisualStyleBackColor = True
        '
        'chk_ProstitutieRegeling
        '
        Me.chk_ProstitutieRegeling.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ProstitutieRegeling.Location = New System.Drawing.Point(351, 242)
        Me.chk_ProstitutieRegeling.Name = "chk_ProstitutieRegeling"
        Me.chk_ProstitutieRegeling.Size = New System.Drawing.Size(283, 20)
        Me.chk_ProstitutieRegeling.TabIndex = 15
        Me.chk_ProstitutieRegeling.Text = "Prostitutieregeling OptingIn"
        Me.chk_ProstitutieRegeling.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_ProstitutieRegeling.UseVisualStyleBackColor = True
        '
        'chk_GemoedsBezwaarde
        '
        Me.chk_GemoedsBezwaarde.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GemoedsBezwaarde.Location = New System.Drawing.Point(351, 222)
        Me.chk_GemoedsBezwaarde.Name = "chk_GemoedsBezwaarde"
        Me.chk_GemoedsBezwaarde.Size = New System.Drawing.Size(283, 20)
        Me.chk_GemoedsBezwaarde.TabIndex = 14
        Me.chk_GemoedsBezwaarde.Text = "Gemoedsbezwaarde"
        Me.chk_GemoedsBezwaarde.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_GemoedsBezwaarde.UseVisualStyleBackColor = True
        '
        'chk_AnoniemTarief
        '
        Me.chk_AnoniemTarief.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AnoniemTarief.Location = New System.Drawing.Point(351, 202)
        Me.chk_AnoniemTarief.Name = "chk_AnoniemTarief"
        Me.chk_AnoniemTarief.Size = New System.Drawing.Size(283, 20)
        Me.chk_AnoniemTarief.TabIndex = 13
        Me.chk_AnoniemTarief.Text = "Anoniementarief"
        Me.chk_AnoniemTarief.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_AnoniemTarief.UseVisualStyleBackColor = True
        '
        'chk_Nedeco
        '
        Me.chk_Nedeco.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Nedeco.Location = New System.Drawing.Point(351, 182)
        Me.chk_Nedeco.Name = "chk_Nedeco"
        Me.chk_Nedeco.Size = New System.Drawing.Size(283, 20)
        Me.chk_Nedeco.TabIndex = 12
        Me.chk_Nedeco.Text = "30% regeling"
        Me.chk_Nedeco.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_Nedeco.UseVisualStyleBackColor = True
        '
        'chk_Student
        '
        Me.chk_Student.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Student.Location = New System.Drawing.Point(351, 140)
        Me.chk_Student.Name = "chk_Student"
        Me.chk_Student.Size = New System.Drawing.Size(283, 20)
        Me.chk_Student.TabIndex = 11
        Me.chk_Student.Text = "Student (kwartaaltabel)"
        Me.chk_Student.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_Student.UseVisualStyleBackColor = True
        '
        'lbl_SporterBuitenlandGage
        '
        Me.lbl_SporterBuitenlandGage.AutoSize = True
        Me.lbl_SporterBuitenlandGage.Location = New System.Drawing.Point(352, 120)
        Me.lbl_SporterBuitenlandGage.Name = "lbl_SporterBuitenlandGage"
        Me.lbl_SporterBuitenlandGage.Size = New System.Drawing.Size(189, 13)
        Me.lbl_SporterBuitenlandGage.TabIndex = 9
        Me.lbl_SporterBuitenlandGage.Text = "Bedrag beschikking kostenvergoeding"
        '
        'chk_SporterBuitenland
        '
        Me.chk_SporterBuitenland.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SporterBuitenland.Location = New System.Drawing.Point(351, 100)
        Me.chk_SporterBuitenland.Name = "chk_SporterBuitenland"
        Me.chk_SporterBuitenland.Size = New System.Drawing.Size(283, 20)
        Me.chk_SporterBuitenland.TabIndex = 8
        Me.chk_SporterBuitenland.Text = "Beroepssporter buitenland"
        Me.chk_SporterBuitenland.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_SporterBuitenland.UseVisualStyleBackColor = True
        '
        'lbl_ArtiestGage
        '
        Me.lbl_ArtiestGage.AutoSize = True
        Me.lbl_ArtiestGage.Location = New System.Drawing.Point(352, 80)
        Me.lbl_ArtiestGage.Name = "lbl_ArtiestGage"
        Me.lbl_ArtiestGage.Size = New System.Drawing.Size(189, 13)
        Me.lbl_ArtiestGage.TabIndex = 6
        Me.lbl_ArtiestGage.Text = "Bedrag beschikking kostenvergoeding"
        '
        'chk_ArtiestBuitenland
        '
        Me.chk_ArtiestBuitenland.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ArtiestBuitenland.Location = New System.Drawing.Point(351, 58)
        Me.chk_ArtiestBuitenland.Name = "chk_ArtiestBuitenland"
        Me.chk_ArtiestBuitenland.Size = New System.Drawing.Size(283, 20)
        Me.chk_ArtiestBuitenland.TabIndex = 5
        Me.chk_ArtiestBuitenland.Text = "Artiest buitenland"
        Me.chk_ArtiestBuitenland.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_ArtiestBuitenland.UseVisualStyleBackColor = True
        '
        'chk_ArtiestBinnenland
        '
        Me.chk_ArtiestBinnenland.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ArtiestBinnenland.Location = New System.Drawing.Point(351, 38)
        Me.chk_ArtiestBinnenland.Name = "chk_ArtiestBinnenland"
        Me.chk_ArtiestBinnenland.Size = New System.Drawing.Size(283, 20)
        Me.chk_ArtiestBinnenland.TabIndex = 4
        Me.chk_ArtiestBinnenland.Text = "Artiest binnenland"
        Me.chk_ArtiestBinnenland.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_ArtiestBinnenland.UseVisualStyleBackColor = True
        '
        'grb_VakantieBonnen
        '
        Me.grb_VakantieBonnen.Controls.Add(Me.rdb_VakantieDagenPlus20)
        Me.grb_VakantieBonnen.Controls.Add(Me.rdb_VakantieDagenMin20)
        Me.grb_VakantieBonnen.Controls.Add(Me.rdb_VakantieNormaleTabel)
        Me.grb_VakantieBonnen.Location = New System.Drawing.Point(17, 262)
        Me.grb_VakantieBonnen.Name = "grb_VakantieBonnen"
        Me.grb_VakantieBonnen.Size = New System.Drawing.Size(309, 90)
        Me.grb_VakantieBonnen.TabIndex = 2
        Me.grb_VakantieBonnen.TabStop = False
        Me.grb_VakantieBonnen.Text = "Welke tabel moet worden toegepast"
        Me.grb_VakantieBonnen.Visible = False
        '
        'rdb_VakantieDagenPlus20
        '
        Me.rdb_VakantieDagenPlus20.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_VakantieDagenPlus20.Location = New System.Drawing.Point(19, 59)
        Me.rdb_VakantieDagenPlus20.Name = "rdb_VakantieDagenPlus20"
        Me.rdb_VakantieDagenPlus20.Size = New System.Drawing.Size(223, 17)
        Me.rdb_VakantieDagenPlus20.TabIndex = 2
        Me.rdb_VakantieDagenPlus20.TabStop = True
        Me.rdb_VakantieDagenPlus20.Text = "Wn met vakbonnen 20 vakdagen of meer"
        Me.rdb_VakantieDagenPlus20.UseVisualStyleBackColor = True
        '
        'rdb_VakantieDagenMin20
        '
        Me.rdb_VakantieDagenMin20.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_VakantieDagenMin20.Location = New System.Drawing.Point(19, 40)
        Me.rdb_VakantieDagenMin20.Name = "rdb_VakantieDagenMin20"
        Me.rdb_VakantieDagenMin20.Size = New System.Drawing.Size(223, 17)
        Me.rdb_VakantieDagenMin20.TabIndex = 1
        Me.rdb_VakantieDagenMin20.TabStop = True
        Me.rdb_VakantieDagenMin20.Text = "Wn met vakbonnen <20 vakdagen"
        Me.rdb_VakantieDagenMin20.UseVisualStyleBackColor = True
        '
        'rdb_VakantieNormaleTabel
        '
        Me.rdb_VakantieNormaleTabel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_VakantieNormaleTabel.Location = New System.Drawing.Point(19, 21)
        Me.rdb_VakantieNormaleTabel.Name = "rdb_VakantieNormaleTabel"
        Me.rdb_VakantieNormaleTabel.Size = New System.Drawing.Size(223, 17)
        Me.rdb_VakantieNormaleTabel.TabIndex = 1
        Me.rdb_VakantieNormaleTabel.TabStop = True
        Me.rdb_VakantieNormaleTabel.Text = "Normale tabel"
        Me.rdb_VakantieNormaleTabel.UseVisualStyleBackColor = True
        '
        'lbl_BijzondereCategorien
        '
        Me.lbl_BijzondereCategorien.AutoSize = True
        Me.lbl_BijzondereCategorien.Location = New System.Drawing.Point(13, 12)
        Me.lbl_BijzondereCategorien.Name = "lbl_BijzondereCategorien"
        Me.lbl_BijzondereCategorien.Size = New System.Drawing.Size(255, 26)
        Me.lbl_BijzondereCategorien.TabIndex = 1
        Me.lbl_BijzondereCategorien.Text = "Bijzondere categorieën:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Let op. dit gaat niet over werknemersverzekeringen)"
        '
        'lgs_SporterBuitenlandGage
        '
        Me.lgs_SporterBuitenlandGage.AantalDecimalen = 2
        Me.lgs_SporterBuitenlandGage.AllowMinSign = False
        Me.lgs_SporterBuitenlandGage.AutoFill = False
        Me.lgs_SporterBuitenlandGage.Currency = False
        Me.lgs_SporterBuitenlandGage.Location = New System.Drawing.Point(567, 120)
        Me.lgs_SporterBuitenlandGage.MaxLength = 10
        Me.lgs_SporterBuitenlandGage.Name = "lgs_SporterBuitenlandGage"
        Me.lgs_SporterBuitenlandGage.Percentage = False
        Me.lgs_SporterBuitenlandGage.SelectAllOnFocus = True
        Me.lgs_SporterBuitenlandGage.Size = New System.Drawing.Size(67, 20)
        Me.lgs_SporterBuitenlandGage.TabIndex = 10
        Me.lgs_SporterBuitenlandGage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SporterBuitenlandGage.VerplichtNegatief = False
        '
        'lgs_ArtiestGage
        '
        Me.lgs_ArtiestGage.AantalDecimalen = 2
        Me.lgs_ArtiestGage.AllowMinSign = False
        Me.lgs_ArtiestGage.AutoFill = False
        Me.lgs_ArtiestGage.Currency = False
        Me.lgs_ArtiestGage.Location = New System.Drawing.Point(567, 80)
        Me.lgs_ArtiestGage.MaxLength = 10
        Me.lgs_ArtiestGage.Name = "lgs_ArtiestGage"
        Me.lgs_ArtiestGage.Percentage = False
        Me.lgs_ArtiestGage.SelectAllOnFocus = True
        Me.lgs_ArtiestGage.Size = New System.Drawing.Size(67, 20)
        Me.lgs_ArtiestGage.TabIndex = 7
        Me.lgs_ArtiestGage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_ArtiestGage.VerplichtNegatief = False
        '
        'lst_BijzondereCategorien
        '
        Me.lst_BijzondereCategorien.FormattingEnabled = True
        Me.lst_BijzondereCategorien.Location = New System.Drawing.Point(17, 41)
        Me.lst_BijzondereCategorien.Name = "lst_BijzondereCategorien"
        Me.lst_BijzondereCategorien.Size = New System.Drawing.Size(308, 173)
        Me.lst_BijzondereCategorien.TabIndex = 0
        '
        'tpg_FiscaalVragen
        '
        Me.tpg_FiscaalVragen.Controls.Add(Me.lgs_KostenVoordeel)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lbl_KostenVoordeel)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lgs_FiscaalContractLoon)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lbl_FiscaalContractLoon)
        Me.tpg_FiscaalVragen.Controls.Add(Me.cbo_InkomensCode)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lst_AutoVanDeZaak)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lbl_AutoVanDeZaak)
        Me.tpg_FiscaalVragen.Controls.Add(Me.chk_Wajong)
        Me.tpg_FiscaalVragen.Controls.Add(Me.chk_AowAlleenstaandeOuder)
        Me.tpg_FiscaalVragen.Controls.Add(Me.chk_PersoneelsLening)
        Me.tpg_FiscaalVragen.Controls.Add(Me.chk_CarpoolOud)
        Me.tpg_FiscaalVragen.Controls.Add(Me.chk_VervoerWerkGever)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lbl_InkomensCode)
        Me.tpg_FiscaalVragen.Controls.Add(Me.lbl_FiscaleVragen)
        Me.tpg_FiscaalVragen.Location = New System.Drawing.Point(4, 22)
        Me.tpg_FiscaalVragen.Name = "tpg_FiscaalVragen"
        Me.tpg_FiscaalVragen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_FiscaalVragen.Size = New System.Drawing.Size(668, 371)
        Me.tpg_FiscaalVragen.TabIndex = 2
        Me.tpg_FiscaalVragen.Text = "Fiscale vragen"
        '
        'lgs_KostenVoordeel
        '
        Me.lgs_KostenVoordeel.AantalDecimalen = 2
        Me.lgs_KostenVoordeel.AllowMinSign = False
        Me.lgs_KostenVoordeel.AutoFill = False
        Me.lgs_KostenVoordeel.Currency = False
        Me.lgs_KostenVoordeel.Location = New System.Drawing.Point(263, 232)
        Me.lgs_KostenVoordeel.MaxLength = 10
        Me.lgs_KostenVoordeel.Name = "lgs_KostenVoordeel"
        Me.lgs_KostenVoordeel.Percentage = False
        Me.lgs_KostenVoordeel.SelectAllOnFocus = True
        Me.lgs_KostenVoordeel.Size = New System.Drawing.Size(74, 20)
        Me.lgs_KostenVoordeel.TabIndex = 7
        Me.lgs_KostenVoordeel.Text = "0"
        Me.lgs_KostenVoordeel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_KostenVoordeel.VerplichtNegatief = False
        '
        'lbl_KostenVoordeel
        '
        Me.lbl_KostenVoordeel.AutoSize = True
        Me.lbl_KostenVoordeel.Location = New System.Drawing.Point(26, 235)
        Me.lbl_KostenVoordeel.Name = "lbl_KostenVoordeel"
        Me.lbl_KostenVoordeel.Size = New System.Drawing.Size(217, 13)
        Me.lbl_KostenVoordeel.TabIndex = 12
        Me.lbl_KostenVoordeel.Text = "Rente- of kostenvoordeel per aangiftetijdvak"
        '
        'lgs_FiscaalContractLoon
        '
        Me.lgs_FiscaalContractLoon.AantalDecimalen = 2
        Me.lgs_FiscaalContractLoon.AllowMinSign = False
        Me.lgs_FiscaalContractLoon.AutoFill = False
        Me.lgs_FiscaalContractLoon.Currency = False
        Me.lgs_FiscaalContractLoon.Location = New System.Drawing.Point(263, 206)
        Me.lgs_FiscaalContractLoon.MaxLength = 10
        Me.lgs_FiscaalContractLoon.Name = "lgs_FiscaalContractLoon"
        Me.lgs_FiscaalContractLoon.Percentage = False
        Me.lgs_FiscaalContractLoon.SelectAllOnFocus = True
        Me.lgs_FiscaalContractLoon.Size = New System.Drawing.Size(74, 20)
        Me.lgs_FiscaalContractLoon.TabIndex = 6
        Me.lgs_FiscaalContractLoon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_FiscaalContractLoon.VerplichtNegatief = False
        '
        'lbl_FiscaalContractLoon
        '
        Me.lbl_FiscaalContractLoon.AutoSize = True
        Me.lbl_FiscaalContractLoon.Location = New System.Drawing.Point(26, 209)
        Me.lbl_FiscaalContractLoon.Name = "lbl_FiscaalContractLoon"
        Me.lbl_FiscaalContractLoon.Size = New System.Drawing.Size(102, 13)
        Me.lbl_FiscaalContractLoon.TabIndex = 10
        Me.lbl_FiscaalContractLoon.Text = "Fiscaal contractloon"
        '
        'cbo_InkomensCode
        '
        Me.cbo_InkomensCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbo_InkomensCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbo_InkomensCode.DropDownWidth = 1000
        Me.cbo_InkomensCode.FormattingEnabled = True
        Me.cbo_InkomensCode.Location = New System.Drawing.Point(109, 58)
        Me.cbo_InkomensCode.Name = "cbo_InkomensCode"
        Me.cbo_InkomensCode.Size = New System.Drawing.Size(228, 21)
        Me.cbo_InkomensCode.TabIndex = 0
        '
        'lst_AutoVanDeZaak
        '
        Me.lst_AutoVanDeZaak.FormattingEnabled = True
        Me.lst_AutoVanDeZaak.Items.AddRange(New Object() {"Niet van toepassing", "Afspraak via werkgever met Belastingdienst", "Werknemer heeft beschikking Belastingdienst", "Ander bewijs (bijv. km adm)", "Doorlopend afwisselend gebruik bestelauto", "Uitsluitend zakelijk gebruik bestelauto"})
        Me.lst_AutoVanDeZaak.Location = New System.Drawing.Point(365, 81)
        Me.lst_AutoVanDeZaak.Name = "lst_AutoVanDeZaak"
        Me.lst_AutoVanDeZaak.Size = New System.Drawing.Size(275, 82)
        Me.lst_AutoVanDeZaak.TabIndex = 8
        '
        'lbl_AutoVanDeZaak
        '
        Me.lbl_AutoVanDeZaak.AutoSize = True
        Me.lbl_AutoVanDeZaak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AutoVanDeZaak.Location = New System.Drawing.Point(362, 61)
        Me.lbl_AutoVanDeZaak.Name = "lbl_AutoVanDeZaak"
        Me.lbl_AutoVanDeZaak.Size = New System.Drawing.Size(289, 13)
        Me.lbl_AutoVanDeZaak.TabIndex = 7
        Me.lbl_AutoVanDeZaak.Text = "Wel een auto van de zaak maar geen bijtelling. De reden is:"
    End Sub

End Class
