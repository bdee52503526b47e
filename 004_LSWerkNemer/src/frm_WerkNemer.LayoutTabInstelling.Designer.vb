Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.chk_Wajong.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Wajong.Location = New System.Drawing.Point(24, 182)
        Me.chk_Wajong.Name = "chk_Wajong"
        Me.chk_Wajong.Size = New System.Drawing.Size(313, 17)
        Me.chk_Wajong.TabIndex = 5
        Me.chk_Wajong.Text = "In loon begrepen = Wajong uitkering"
        Me.chk_Wajong.UseVisualStyleBackColor = True
        '
        'chk_AowAlleenstaandeOuder
        '
        Me.chk_AowAlleenstaandeOuder.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AowAlleenstaandeOuder.Location = New System.Drawing.Point(24, 159)
        Me.chk_AowAlleenstaandeOuder.Name = "chk_AowAlleenstaandeOuder"
        Me.chk_AowAlleenstaandeOuder.Size = New System.Drawing.Size(313, 17)
        Me.chk_AowAlleenstaandeOuder.TabIndex = 4
        Me.chk_AowAlleenstaandeOuder.Text = "In loon begrepen = Aow alleenstaande (ouder)"
        Me.chk_AowAlleenstaandeOuder.UseVisualStyleBackColor = True
        '
        'chk_PersoneelsLening
        '
        Me.chk_PersoneelsLening.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PersoneelsLening.Location = New System.Drawing.Point(24, 136)
        Me.chk_PersoneelsLening.Name = "chk_PersoneelsLening"
        Me.chk_PersoneelsLening.Size = New System.Drawing.Size(313, 17)
        Me.chk_PersoneelsLening.TabIndex = 3
        Me.chk_PersoneelsLening.Text = "Personeelslening waarvan rente niet tot loon gerekend"
        Me.chk_PersoneelsLening.UseVisualStyleBackColor = True
        '
        'chk_CarpoolOud
        '
        Me.chk_CarpoolOud.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_CarpoolOud.Location = New System.Drawing.Point(24, 113)
        Me.chk_CarpoolOud.Name = "chk_CarpoolOud"
        Me.chk_CarpoolOud.Size = New System.Drawing.Size(313, 17)
        Me.chk_CarpoolOud.TabIndex = 2
        Me.chk_CarpoolOud.Text = "Oude carpoolregeling toegepast"
        Me.chk_CarpoolOud.UseVisualStyleBackColor = True
        '
        'chk_VervoerWerkGever
        '
        Me.chk_VervoerWerkGever.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VervoerWerkGever.Location = New System.Drawing.Point(24, 90)
        Me.chk_VervoerWerkGever.Name = "chk_VervoerWerkGever"
        Me.chk_VervoerWerkGever.Size = New System.Drawing.Size(313, 17)
        Me.chk_VervoerWerkGever.TabIndex = 1
        Me.chk_VervoerWerkGever.Text = "Vervoer vanwege de werkgever"
        Me.chk_VervoerWerkGever.UseVisualStyleBackColor = True
        '
        'lbl_InkomensCode
        '
        Me.lbl_InkomensCode.AutoSize = True
        Me.lbl_InkomensCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_InkomensCode.Location = New System.Drawing.Point(26, 61)
        Me.lbl_InkomensCode.Name = "lbl_InkomensCode"
        Me.lbl_InkomensCode.Size = New System.Drawing.Size(77, 13)
        Me.lbl_InkomensCode.TabIndex = 1
        Me.lbl_InkomensCode.Text = "Inkomenscode"
        '
        'lbl_FiscaleVragen
        '
        Me.lbl_FiscaleVragen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FiscaleVragen.Location = New System.Drawing.Point(26, 24)
        Me.lbl_FiscaleVragen.Name = "lbl_FiscaleVragen"
        Me.lbl_FiscaleVragen.Size = New System.Drawing.Size(615, 26)
        Me.lbl_FiscaleVragen.TabIndex = 0
        Me.lbl_FiscaleVragen.Text = "Deze vragen dienen uitsluitend de loonaangifte en hebben geen directe invloed op " &
            "de berekeningen."
        '
        'tpg_Subsidie
        '
        Me.tpg_Subsidie.Controls.Add(Me.chkLkvHerplaatsAgh)
        Me.tpg_Subsidie.Controls.Add(Me.chkLkvBanenafspraak)
        Me.tpg_Subsidie.Controls.Add(Me.chkLkvGehandicapt)
        Me.tpg_Subsidie.Controls.Add(Me.chkLkvOuderen)
        Me.tpg_Subsidie.Location = New System.Drawing.Point(4, 22)
        Me.tpg_Subsidie.Name = "tpg_Subsidie"
        Me.tpg_Subsidie.Size = New System.Drawing.Size(727, 431)
        Me.tpg_Subsidie.TabIndex = 9
        Me.tpg_Subsidie.Text = "Subsidies"
        '
        'chkLkvHerplaatsAgh
        '
        Me.chkLkvHerplaatsAgh.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLkvHerplaatsAgh.Location = New System.Drawing.Point(40, 132)
        Me.chkLkvHerplaatsAgh.Name = "chkLkvHerplaatsAgh"
        Me.chkLkvHerplaatsAgh.Size = New System.Drawing.Size(381, 19)
        Me.chkLkvHerplaatsAgh.TabIndex = 3
        Me.chkLkvHerplaatsAgh.Text = "Loonkostenvoordeel herplaatsen arbeidsgehandicapte werknemer"
        Me.chkLkvHerplaatsAgh.UseVisualStyleBackColor = True
        '
        'chkLkvBanenafspraak
        '
        Me.chkLkvBanenafspraak.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLkvBanenafspraak.Location = New System.Drawing.Point(40, 107)
        Me.chkLkvBanenafspraak.Name = "chkLkvBanenafspraak"
        Me.chkLkvBanenafspraak.Size = New System.Drawing.Size(381, 19)
        Me.chkLkvBanenafspraak.TabIndex = 2
        Me.chkLkvBanenafspraak.Text = "Loonkostenvoordeel doelgroep banenafspraak en scholingsbelemmerden"
        Me.chkLkvBanenafspraak.UseVisualStyleBackColor = True
        '
        'chkLkvGehandicapt
        '
        Me.chkLkvGehandicapt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLkvGehandicapt.Location = New System.Drawing.Point(40, 82)
        Me.chkLkvGehandicapt.Name = "chkLkvGehandicapt"
        Me.chkLkvGehandicapt.Size = New System.Drawing.Size(381, 19)
        Me.chkLkvGehandicapt.TabIndex = 1
        Me.chkLkvGehandicapt.Text = "Loonkostenvoordeel arbeidsgehandicapte werknemer"
        Me.chkLkvGehandicapt.UseVisualStyleBackColor = True
        '
        'chkLkvOuderen
        '
        Me.chkLkvOuderen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLkvOuderen.Location = New System.Drawing.Point(40, 57)
        Me.chkLkvOuderen.Name = "chkLkvOuderen"
        Me.chkLkvOuderen.Size = New System.Drawing.Size(381, 19)
        Me.chkLkvOuderen.TabIndex = 0
        Me.chkLkvOuderen.Text = "Loonkostenvoordeel oudere werknemer"
        Me.chkLkvOuderen.UseVisualStyleBackColor = True
        '
        'tpg_Instelling
        '
        Me.tpg_Instelling.Controls.Add(Me.lbl_NietMeenemenOlp)
        Me.tpg_Instelling.Controls.Add(Me.cbo_NietMeenemenOlp)
        Me.tpg_Instelling.Controls.Add(Me.GrpWW)
        Me.tpg_Instelling.Controls.Add(Me.chk_WnOverslaan)
        Me.tpg_Instelling.Controls.Add(Me.tbc_Instelling)
        Me.tpg_Instelling.Location = New System.Drawing.Point(4, 22)
        Me.tpg_Instelling.Name = "tpg_Instelling"
        Me.tpg_Instelling.Size = New System.Drawing.Size(727, 431)
        Me.tpg_Instelling.TabIndex = 5
        Me.tpg_Instelling.Text = "Instelling"
        '
        'lbl_NietMeenemenOlp
        '
        Me.lbl_NietMeenemenOlp.AutoSize = True
        Me.lbl_NietMeenemenOlp.Location = New System.Drawing.Point(296, 381)
        Me.lbl_NietMeenemenOlp.Name = "lbl_NietMeenemenOlp"
        Me.lbl_NietMeenemenOlp.Size = New System.Drawing.Size(175, 13)
        Me.lbl_NietMeenemenOlp.TabIndex = 86
        Me.lbl_NietMeenemenOlp.Text = "Uitzonderen Pensioenaangifte/OLP"
        '
        'cbo_NietMeenemenOlp
        '
        Me.cbo_NietMeenemenOlp.DropDownWidth = 231
        Me.cbo_NietMeenemenOlp.FormattingEnabled = True
        Me.cbo_NietMeenemenOlp.Location = New System.Drawing.Point(486, 378)
        Me.cbo_NietMeenemenOlp.Name = "cbo_NietMeenemenOlp"
        Me.cbo_NietMeenemenOlp.Size = New System.Drawing.Size(64, 21)
        Me.cbo_NietMeenemenOlp.TabIndex = 85
        '
        'GrpWW
        '
        Me.GrpWW.Controls.Add(Me.BtnMail)
        Me.GrpWW.Controls.Add(Me.txtWwPdfSpec)
        Me.GrpWW.Location = New System.Drawing.Point(569, 331)
        Me.GrpWW.Name = "GrpWW"
        Me.GrpWW.Size = New System.Drawing.Size(146, 89)
        Me.GrpWW.TabIndex = 34
        Me.GrpWW.TabStop = False
        Me.GrpWW.Text = "Wachtwoord Salspec pdf"
        '
        'BtnMail
        '
        Me.BtnMail.Location = New System.Drawing.Point(6, 56)
        Me.BtnMail.Name = "BtnMail"
        Me.BtnMail.Size = New System.Drawing.Size(134, 23)
        Me.BtnMail.TabIndex = 34
        Me.BtnMail.Text = "E-mail wachtwoord"
        Me.BtnMail.UseVisualStyleBackColor = True
        '
        'txtWwPdfSpec
        '
        Me.txtWwPdfSpec.Location = New System.Drawing.Point(6, 30)
        Me.txtWwPdfSpec.Name = "txtWwPdfSpec"
        Me.txtWwPdfSpec.Size = New System.Drawing.Size(134, 20)
        Me.txtWwPdfSpec.TabIndex = 6
        '
        'chk_WnOverslaan
        '
        Me.chk_WnOverslaan.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_WnOverslaan.Location = New System.Drawing.Point(22, 378)
        Me.chk_WnOverslaan.Name = "chk_WnOverslaan"
        Me.chk_WnOverslaan.Size = New System.Drawing.Size(207, 17)
        Me.chk_WnOverslaan.TabIndex = 2
        Me.chk_WnOverslaan.Text = "Deze wn overslaan bij serieverwerking"
        Me.chk_WnOverslaan.UseVisualStyleBackColor = True
        '
        'tbc_Instelling
        '
        Me.tbc_Instelling.Controls.Add(Me.tpg_WerknemersVerzekeringen)
        Me.tbc_Instelling.Controls.Add(Me.tpg_PensioenAchtigen)
        Me.tbc_Instelling.Controls.Add(Me.tpg_SocialeFondsen)
        Me.tbc_Instelling.ItemSize = New System.Drawing.Size(181, 18)
        Me.tbc_Instelling.Location = New System.Drawing.Point(3, 18)
        Me.tbc_Instelling.Name = "tbc_Instelling"
        Me.tbc_Instelling.SelectedIndex = 0
        Me.tbc_Instelling.Size = New System.Drawing.Size(547, 337)
        Me.tbc_Instelling.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbc_Instelling.TabIndex = 0
        '
        'tpg_WerknemersVerzekeringen
        '
        Me.tpg_WerknemersVerzekeringen.Controls.Add(Me.chk_ZwVerzekerd)
        Me.tpg_WerknemersVerzekeringen.Controls.Add(Me.grb_VerzekeringenToepassen)
        Me.tpg_WerknemersVerzekeringen.Controls.Add(Me.grb_VerzekeringWnDeel)
        Me.tpg_WerknemersVerzekeringen.Location = New System.Drawing.Point(4, 22)
        Me.tpg_WerknemersVerzekeringen.Name = "tpg_WerknemersVerzekeringen"
        Me.tpg_WerknemersVerzekeringen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_WerknemersVerzekeringen.Size = New System.Drawing.Size(539, 311)
        Me.tpg_WerknemersVerzekeringen.TabIndex = 1
        Me.tpg_WerknemersVerzekeringen.Text = "Werknemersverz"
        '
        'chk_ZwVerzekerd
        '
        Me.chk_ZwVerzekerd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ZwVerzekerd.Location = New System.Drawing.Point(42, 285)
        Me.chk_ZwVerzekerd.Name = "chk_ZwVerzekerd"
        Me.chk_ZwVerzekerd.Size = New System.Drawing.Size(180, 17)
        Me.chk_ZwVerzekerd.TabIndex = 3
        Me.chk_ZwVerzekerd.Text = "Verzekerd voor ZW"
        Me.chk_ZwVerzekerd.UseVisualStyleBackColor = True
        '
        'grb_VerzekeringenToepassen
        '
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen20)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen19)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen18)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen17)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen16)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen15)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen14)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen13)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen12)
        Me.grb_VerzekeringenToepassen.Controls.Add(Me.chk_VerzekeringToepassen11)
        Me.grb_VerzekeringenToepassen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_VerzekeringenToepassen.Location = New System.Drawing.Point(23, 18)
        Me.grb_VerzekeringenToepassen.Name = "grb_VerzekeringenToepassen"
        Me.grb_VerzekeringenToepassen.Size = New System.Drawing.Size(228, 261)
        Me.grb_VerzekeringenToepassen.TabIndex = 1
        Me.grb_VerzekeringenToepassen.TabStop = False
        Me.grb_VerzekeringenToepassen.Text = "Toepassen j/n"
        '
        'chk_VerzekeringToepassen20
        '
        Me.chk_VerzekeringToepassen20.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen20.Location = New System.Drawing.Point(19, 229)
        Me.chk_VerzekeringToepassen20.Name = "chk_VerzekeringToepassen20"
        Me.chk_VerzekeringToepassen20.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen20.TabIndex = 9
        Me.chk_VerzekeringToepassen20.Text = "Check1"
        Me.chk_VerzekeringToepassen20.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen19
        '
        Me.chk_VerzekeringToepassen19.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen19.Location = New System.Drawing.Point(19, 206)
        Me.chk_VerzekeringToepassen19.Name = "chk_VerzekeringToepassen19"
        Me.chk_VerzekeringToepassen19.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen19.TabIndex = 8
        Me.chk_VerzekeringToepassen19.Text = "Check1"
        Me.chk_VerzekeringToepassen19.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen18
        '
        Me.chk_VerzekeringToepassen18.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen18.Location = New System.Drawing.Point(19, 183)
        Me.chk_VerzekeringToepassen18.Name = "chk_VerzekeringToepassen18"
        Me.chk_VerzekeringToepassen18.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen18.TabIndex = 7
        Me.chk_VerzekeringToepassen18.Text = "Check1"
        Me.chk_VerzekeringToepassen18.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen17
        '
        Me.chk_VerzekeringToepassen17.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen17.Location = New System.Drawing.Point(19, 160)
        Me.chk_VerzekeringToepassen17.Name = "chk_VerzekeringToepassen17"
        Me.chk_VerzekeringToepassen17.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen17.TabIndex = 6
        Me.chk_VerzekeringToepassen17.Text = "Check1"
        Me.chk_VerzekeringToepassen17.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen16
        '
        Me.chk_VerzekeringToepassen16.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen16.Location = New System.Drawing.Point(19, 137)
        Me.chk_VerzekeringToepassen16.Name = "chk_VerzekeringToepassen16"
        Me.chk_VerzekeringToepassen16.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen16.TabIndex = 5
        Me.chk_VerzekeringToepassen16.Text = "Check1"
        Me.chk_VerzekeringToepassen16.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen15
        '
        Me.chk_VerzekeringToepassen15.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen15.Location = New System.Drawing.Point(19, 114)
        Me.chk_VerzekeringToepassen15.Name = "chk_VerzekeringToepassen15"
        Me.chk_VerzekeringToepassen15.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen15.TabIndex = 4
        Me.chk_VerzekeringToepassen15.Text = "Check1"
        Me.chk_VerzekeringToepassen15.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen14
        '
        Me.chk_VerzekeringToepassen14.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen14.Location = New System.Drawing.Point(19, 91)
        Me.chk_VerzekeringToepassen14.Name = "chk_VerzekeringToepassen14"
        Me.chk_VerzekeringToepassen14.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen14.TabIndex = 3
        Me.chk_VerzekeringToepassen14.Text = "Check1"
        Me.chk_VerzekeringToepassen14.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen13
        '
        Me.chk_VerzekeringToepassen13.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen13.Location = New System.Drawing.Point(19, 68)
        Me.chk_VerzekeringToepassen13.Name = "chk_VerzekeringToepassen13"
        Me.chk_VerzekeringToepassen13.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen13.TabIndex = 2
        Me.chk_VerzekeringToepassen13.Text = "Check1"
        Me.chk_VerzekeringToepassen13.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen12
        '
        Me.chk_VerzekeringToepassen12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen12.Location = New System.Drawing.Point(19, 45)
        Me.chk_VerzekeringToepassen12.Name = "chk_VerzekeringToepassen12"
        Me.chk_VerzekeringToepassen12.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen12.TabIndex = 1
        Me.chk_VerzekeringToepassen12.Text = "Check1"
        Me.chk_VerzekeringToepassen12.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringToepassen11
        '
        Me.chk_VerzekeringToepassen11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringToepassen11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringToepassen11.Location = New System.Drawing.Point(19, 22)
        Me.chk_VerzekeringToepassen11.Name = "chk_VerzekeringToepassen11"
        Me.chk_VerzekeringToepassen11.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringToepassen11.TabIndex = 0
        Me.chk_VerzekeringToepassen11.Text = "Check1"
        Me.chk_VerzekeringToepassen11.UseVisualStyleBackColor = True
        '
        'grb_VerzekeringWnDeel
        '
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel20)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel19)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel18)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel17)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel16)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel15)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel14)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel13)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel12)
        Me.grb_VerzekeringWnDeel.Controls.Add(Me.chk_VerzekeringWnDeel11)
        Me.grb_VerzekeringWnDeel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_VerzekeringWnDeel.Location = New System.Drawing.Point(23, 6)
        Me.grb_VerzekeringWnDeel.Name = "grb_VerzekeringWnDeel"
        Me.grb_VerzekeringWnDeel.Size = New System.Drawing.Size(228, 261)
        Me.grb_VerzekeringWnDeel.TabIndex = 2
        Me.grb_VerzekeringWnDeel.TabStop = False
        Me.grb_VerzekeringWnDeel.Text = "Werknemersdeel"
        Me.grb_VerzekeringWnDeel.Visible = False
        '
        'chk_VerzekeringWnDeel20
        '
        Me.chk_VerzekeringWnDeel20.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel20.Location = New System.Drawing.Point(19, 229)
        Me.chk_VerzekeringWnDeel20.Name = "chk_VerzekeringWnDeel20"
        Me.chk_VerzekeringWnDeel20.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel20.TabIndex = 9
        Me.chk_VerzekeringWnDeel20.Text = "Check1"
        Me.chk_VerzekeringWnDeel20.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel19
        '
        Me.chk_VerzekeringWnDeel19.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel19.Location = New System.Drawing.Point(19, 206)
        Me.chk_VerzekeringWnDeel19.Name = "chk_VerzekeringWnDeel19"
        Me.chk_VerzekeringWnDeel19.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel19.TabIndex = 8
        Me.chk_VerzekeringWnDeel19.Text = "Check1"
        Me.chk_VerzekeringWnDeel19.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel18
        '
        Me.chk_VerzekeringWnDeel18.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel18.Location = New System.Drawing.Point(19, 183)
        Me.chk_VerzekeringWnDeel18.Name = "chk_VerzekeringWnDeel18"
        Me.chk_VerzekeringWnDeel18.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel18.TabIndex = 7
        Me.chk_VerzekeringWnDeel18.Text = "Check1"
        Me.chk_VerzekeringWnDeel18.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel17
        '
        Me.chk_VerzekeringWnDeel17.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel17.Location = New System.Drawing.Point(19, 160)
        Me.chk_VerzekeringWnDeel17.Name = "chk_VerzekeringWnDeel17"
        Me.chk_VerzekeringWnDeel17.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel17.TabIndex = 6
        Me.chk_VerzekeringWnDeel17.Text = "Check1"
        Me.chk_VerzekeringWnDeel17.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel16
        '
        Me.chk_VerzekeringWnDeel16.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel16.Location = New System.Drawing.Point(19, 137)
        Me.chk_VerzekeringWnDeel16.Name = "chk_VerzekeringWnDeel16"
        Me.chk_VerzekeringWnDeel16.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel16.TabIndex = 5
        Me.chk_VerzekeringWnDeel16.Text = "Check1"
        Me.chk_VerzekeringWnDeel16.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel15
        '
        Me.chk_VerzekeringWnDeel15.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel15.Location = New System.Drawing.Point(19, 114)
        Me.chk_VerzekeringWnDeel15.Name = "chk_VerzekeringWnDeel15"
        Me.chk_VerzekeringWnDeel15.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel15.TabIndex = 4
        Me.chk_VerzekeringWnDeel15.Text = "Check1"
        Me.chk_VerzekeringWnDeel15.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel14
        '
        Me.chk_VerzekeringWnDeel14.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel14.Location = New System.Drawing.Point(19, 91)
        Me.chk_VerzekeringWnDeel14.Name = "chk_VerzekeringWnDeel14"
        Me.chk_VerzekeringWnDeel14.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel14.TabIndex = 3
        Me.chk_VerzekeringWnDeel14.Text = "Check1"
        Me.chk_VerzekeringWnDeel14.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel13
        '
        Me.chk_VerzekeringWnDeel13.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel13.Location = New System.Drawing.Point(19, 68)
        Me.chk_VerzekeringWnDeel13.Name = "chk_VerzekeringWnDeel13"
        Me.chk_VerzekeringWnDeel13.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel13.TabIndex = 2
        Me.chk_VerzekeringWnDeel13.Text = "Check1"
        Me.chk_VerzekeringWnDeel13.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel12
        '
        Me.chk_VerzekeringWnDeel12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel12.Location = New System.Drawing.Point(19, 45)
        Me.chk_VerzekeringWnDeel12.Name = "chk_VerzekeringWnDeel12"
        Me.chk_VerzekeringWnDeel12.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel12.TabIndex = 1
        Me.chk_VerzekeringWnDeel12.Text = "Check1"
        Me.chk_VerzekeringWnDeel12.UseVisualStyleBackColor = True
        '
        'chk_VerzekeringWnDeel11
        '
        Me.chk_VerzekeringWnDeel11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerzekeringWnDeel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_VerzekeringWnDeel11.Location = New System.Drawing.Point(19, 22)
        Me.chk_VerzekeringWnDeel11.Name = "chk_VerzekeringWnDeel11"
        Me.chk_VerzekeringWnDeel11.Size = New System.Drawing.Size(180, 17)
        Me.chk_VerzekeringWnDeel11.TabIndex = 0
        Me.chk_VerzekeringWnDeel11.Text = "Check1"
        Me.chk_VerzekeringWnDeel11.UseVisualStyleBackColor = True
        '
        'tpg_PensioenAchtigen
        '
        Me.tpg_PensioenAchtigen.Controls.Add(Me.grb_PensioenWNDeel)
        Me.tpg_PensioenAchtigen.Controls.Add(Me.grb_PensioenWGDeel)
        Me.tpg_PensioenAchtigen.Location = New System.Drawing.Point(4, 22)
        Me.tpg_PensioenAchtigen.Name = "tpg_PensioenAchtigen"
        Me.tpg_PensioenAchtigen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_PensioenAchtigen.Size = New System.Drawing.Size(539, 311)
        Me.tpg_PensioenAchtigen.TabIndex = 0
        Me.tpg_PensioenAchtigen.Text = "Pensioenachtigen"
        '
        'grb_PensioenWNDeel
        '
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel10)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel9)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel8)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel7)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel6)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel5)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel4)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel3)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel2)
        Me.grb_PensioenWNDeel.Controls.Add(Me.chk_PensioenWnDeel1)
        Me.grb_PensioenWNDeel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_PensioenWNDeel.Location = New System.Drawing.Point(282, 18)
        Me.grb_PensioenWNDeel.Name = "grb_PensioenWNDeel"
        Me.grb_PensioenWNDeel.Size = New System.Drawing.Size(228, 261)
        Me.grb_PensioenWNDeel.TabIndex = 10
        Me.grb_PensioenWNDeel.TabStop = False
        Me.grb_PensioenWNDeel.Text = "Werknemersdeel"
        '
        'chk_PensioenWnDeel10
        '
        Me.chk_PensioenWnDeel10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel10.Location = New System.Drawing.Point(19, 229)
        Me.chk_PensioenWnDeel10.Name = "chk_PensioenWnDeel10"
        Me.chk_PensioenWnDeel10.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel10.TabIndex = 9
        Me.chk_PensioenWnDeel10.Text = "Check1"
        Me.chk_PensioenWnDeel10.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel9
        '
        Me.chk_PensioenWnDeel9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel9.Location = New System.Drawing.Point(19, 206)
        Me.chk_PensioenWnDeel9.Name = "chk_PensioenWnDeel9"
        Me.chk_PensioenWnDeel9.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel9.TabIndex = 8
        Me.chk_PensioenWnDeel9.Text = "Check1"
        Me.chk_PensioenWnDeel9.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel8
        '
        Me.chk_PensioenWnDeel8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel8.Location = New System.Drawing.Point(19, 183)
        Me.chk_PensioenWnDeel8.Name = "chk_PensioenWnDeel8"
        Me.chk_PensioenWnDeel8.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel8.TabIndex = 7
        Me.chk_PensioenWnDeel8.Text = "Check1"
        Me.chk_PensioenWnDeel8.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel7
        '
        Me.chk_PensioenWnDeel7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel7.Location = New System.Drawing.Point(19, 160)
        Me.chk_PensioenWnDeel7.Name = "chk_PensioenWnDeel7"
        Me.chk_PensioenWnDeel7.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel7.TabIndex = 6
        Me.chk_PensioenWnDeel7.Text = "Check1"
        Me.chk_PensioenWnDeel7.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel6
        '
        Me.chk_PensioenWnDeel6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel6.Location = New System.Drawing.Point(19, 137)
        Me.chk_PensioenWnDeel6.Name = "chk_PensioenWnDeel6"
        Me.chk_PensioenWnDeel6.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel6.TabIndex = 5
        Me.chk_PensioenWnDeel6.Text = "Check1"
        Me.chk_PensioenWnDeel6.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel5
        '
        Me.chk_PensioenWnDeel5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel5.Location = New System.Drawing.Point(19, 114)
        Me.chk_PensioenWnDeel5.Name = "chk_PensioenWnDeel5"
        Me.chk_PensioenWnDeel5.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel5.TabIndex = 4
        Me.chk_PensioenWnDeel5.Text = "Check1"
        Me.chk_PensioenWnDeel5.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel4
        '
        Me.chk_PensioenWnDeel4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel4.Location = New System.Drawing.Point(19, 91)
        Me.chk_PensioenWnDeel4.Name = "chk_PensioenWnDeel4"
        Me.chk_PensioenWnDeel4.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel4.TabIndex = 3
        Me.chk_PensioenWnDeel4.Text = "Check1"
        Me.chk_PensioenWnDeel4.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel3
        '
        Me.chk_PensioenWnDeel3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel3.Location = New System.Drawing.Point(19, 68)
        Me.chk_PensioenWnDeel3.Name = "chk_PensioenWnDeel3"
        Me.chk_PensioenWnDeel3.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel3.TabIndex = 2
        Me.chk_PensioenWnDeel3.Text = "Check1"
        Me.chk_PensioenWnDeel3.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel2
        '
        Me.chk_PensioenWnDeel2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel2.Location = New System.Drawing.Point(19, 45)
        Me.chk_PensioenWnDeel2.Name = "chk_PensioenWnDeel2"
        Me.chk_PensioenWnDeel2.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel2.TabIndex = 1
        Me.chk_PensioenWnDeel2.Text = "Check1"
        Me.chk_PensioenWnDeel2.UseVisualStyleBackColor = True
        '
        'chk_PensioenWnDeel1
        '
        Me.chk_PensioenWnDeel1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWnDeel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWnDeel1.Location = New System.Drawing.Point(19, 22)
        Me.chk_PensioenWnDeel1.Name = "chk_PensioenWnDeel1"
        Me.chk_PensioenWnDeel1.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWnDeel1.TabIndex = 0
        Me.chk_PensioenWnDeel1.Text = "Check1"
        Me.chk_PensioenWnDeel1.UseVisualStyleBackColor = True
        '
        'grb_PensioenWGDeel
        '
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel10)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel9)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel8)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel7)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel6)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel5)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel4)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel3)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel2)
        Me.grb_PensioenWGDeel.Controls.Add(Me.chk_PensioenWgDeel1)
        Me.grb_PensioenWGDeel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_PensioenWGDeel.Location = New System.Drawing.Point(23, 18)
        Me.grb_PensioenWGDeel.Name = "grb_PensioenWGDeel"
        Me.grb_PensioenWGDeel.Size = New System.Drawing.Size(228, 261)
        Me.grb_PensioenWGDeel.TabIndex = 0
        Me.grb_PensioenWGDeel.TabStop = False
        Me.grb_PensioenWGDeel.Text = "Werkgeversdeel"
        '
        'chk_PensioenWgDeel10
        '
        Me.chk_PensioenWgDeel10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel10.Location = New System.Drawing.Point(19, 229)
        Me.chk_PensioenWgDeel10.Name = "chk_PensioenWgDeel10"
        Me.chk_PensioenWgDeel10.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel10.TabIndex = 9
        Me.chk_PensioenWgDeel10.Text = "Check1"
        Me.chk_PensioenWgDeel10.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel9
        '
        Me.chk_PensioenWgDeel9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel9.Location = New System.Drawing.Point(19, 206)
        Me.chk_PensioenWgDeel9.Name = "chk_PensioenWgDeel9"
        Me.chk_PensioenWgDeel9.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel9.TabIndex = 8
        Me.chk_PensioenWgDeel9.Text = "Check1"
        Me.chk_PensioenWgDeel9.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel8
        '
        Me.chk_PensioenWgDeel8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel8.Location = New System.Drawing.Point(19, 183)
        Me.chk_PensioenWgDeel8.Name = "chk_PensioenWgDeel8"
        Me.chk_PensioenWgDeel8.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel8.TabIndex = 7
        Me.chk_PensioenWgDeel8.Text = "Check1"
        Me.chk_PensioenWgDeel8.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel7
        '
        Me.chk_PensioenWgDeel7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel7.Location = New System.Drawing.Point(19, 160)
        Me.chk_PensioenWgDeel7.Name = "chk_PensioenWgDeel7"
        Me.chk_PensioenWgDeel7.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel7.TabIndex = 6
        Me.chk_PensioenWgDeel7.Text = "Check1"
        Me.chk_PensioenWgDeel7.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel6
        '
        Me.chk_PensioenWgDeel6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel6.Location = New System.Drawing.Point(19, 137)
        Me.chk_PensioenWgDeel6.Name = "chk_PensioenWgDeel6"
        Me.chk_PensioenWgDeel6.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel6.TabIndex = 5
        Me.chk_PensioenWgDeel6.Text = "Check1"
        Me.chk_PensioenWgDeel6.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel5
        '
        Me.chk_PensioenWgDeel5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel5.Location = New System.Drawing.Point(19, 114)
        Me.chk_PensioenWgDeel5.Name = "chk_PensioenWgDeel5"
        Me.chk_PensioenWgDeel5.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel5.TabIndex = 4
        Me.chk_PensioenWgDeel5.Text = "Check1"
        Me.chk_PensioenWgDeel5.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel4
        '
        Me.chk_PensioenWgDeel4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel4.Location = New System.Drawing.Point(19, 91)
        Me.chk_PensioenWgDeel4.Name = "chk_PensioenWgDeel4"
        Me.chk_PensioenWgDeel4.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel4.TabIndex = 3
        Me.chk_PensioenWgDeel4.Text = "Check1"
        Me.chk_PensioenWgDeel4.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel3
        '
        Me.chk_PensioenWgDeel3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel3.Location = New System.Drawing.Point(19, 68)
        Me.chk_PensioenWgDeel3.Name = "chk_PensioenWgDeel3"
        Me.chk_PensioenWgDeel3.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel3.TabIndex = 2
        Me.chk_PensioenWgDeel3.Text = "Check1"
        Me.chk_PensioenWgDeel3.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel2
        '
        Me.chk_PensioenWgDeel2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel2.Location = New System.Drawing.Point(19, 45)
        Me.chk_PensioenWgDeel2.Name = "chk_PensioenWgDeel2"
        Me.chk_PensioenWgDeel2.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel2.TabIndex = 1
        Me.chk_PensioenWgDeel2.Text = "Check1"
        Me.chk_PensioenWgDeel2.UseVisualStyleBackColor = True
        '
        'chk_PensioenWgDeel1
        '
        Me.chk_PensioenWgDeel1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PensioenWgDeel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_PensioenWgDeel1.Location = New System.Drawing.Point(19, 22)
        Me.chk_PensioenWgDeel1.Name = "chk_PensioenWgDeel1"
        Me.chk_PensioenWgDeel1.Size = New System.Drawing.Size(180, 17)
        Me.chk_PensioenWgDeel1.TabIndex = 0
        Me.chk_PensioenWgDeel1.Text = "Check1"
        Me.chk_PensioenWgDeel1.UseVisualStyleBackColor = True
        '
        'tpg_SocialeFondsen
        '
        Me.tpg_SocialeFondsen.Controls.Add(Me.grb_SocialeFondsenWnDeel)
        Me.tpg_SocialeFondsen.Controls.Add(Me.grb_SocialeFondsenWgDeel)
        Me.tpg_SocialeFondsen.Location = New System.Drawing.Point(4, 22)
        Me.tpg_SocialeFondsen.Name = "tpg_SocialeFondsen"
        Me.tpg_SocialeFondsen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_SocialeFondsen.Size = New System.Drawing.Size(539, 311)
        Me.tpg_SocialeFondsen.TabIndex = 2
        Me.tpg_SocialeFondsen.Text = "Sociale Fondsen"
        '
        'grb_SocialeFondsenWnDeel
        '
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel30)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel29)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel28)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel27)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel26)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel25)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel24)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel23)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel22)
        Me.grb_SocialeFondsenWnDeel.Controls.Add(Me.chk_SocialeFondsenWnDeel21)
        Me.grb_SocialeFondsenWnDeel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_SocialeFondsenWnDeel.Location = New System.Drawing.Point(282, 18)
        Me.grb_SocialeFondsenWnDeel.Name = "grb_SocialeFondsenWnDeel"
        Me.grb_SocialeFondsenWnDeel.Size = New System.Drawing.Size(228, 261)
        Me.grb_SocialeFondsenWnDeel.TabIndex = 12
        Me.grb_SocialeFondsenWnDeel.TabStop = False
        Me.grb_SocialeFondsenWnDeel.Text = "Werknemersdeel"
        '
        'chk_SocialeFondsenWnDeel30
        '
        Me.chk_SocialeFondsenWnDeel30.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel30.Location = New System.Drawing.Point(19, 229)
        Me.chk_SocialeFondsenWnDeel30.Name = "chk_SocialeFondsenWnDeel30"
        Me.chk_SocialeFondsenWnDeel30.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel30.TabIndex = 9
        Me.chk_SocialeFondsenWnDeel30.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel30.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel29
        '
        Me.chk_SocialeFondsenWnDeel29.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel29.Location = New System.Drawing.Point(19, 206)
        Me.chk_SocialeFondsenWnDeel29.Name = "chk_SocialeFondsenWnDeel29"
        Me.chk_SocialeFondsenWnDeel29.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel29.TabIndex = 8
        Me.chk_SocialeFondsenWnDeel29.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel29.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel28
        '
        Me.chk_SocialeFondsenWnDeel28.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel28.Location = New System.Drawing.Point(19, 183)
        Me.chk_SocialeFondsenWnDeel28.Name = "chk_SocialeFondsenWnDeel28"
        Me.chk_SocialeFondsenWnDeel28.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel28.TabIndex = 7
        Me.chk_SocialeFondsenWnDeel28.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel28.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel27
        '
        Me.chk_SocialeFondsenWnDeel27.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel27.Location = New System.Drawing.Point(19, 160)
        Me.chk_SocialeFondsenWnDeel27.Name = "chk_SocialeFondsenWnDeel27"
        Me.chk_SocialeFondsenWnDeel27.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel27.TabIndex = 6
        Me.chk_SocialeFondsenWnDeel27.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel27.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel26
        '
        Me.chk_SocialeFondsenWnDeel26.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel26.Location = New System.Drawing.Point(19, 137)
        Me.chk_SocialeFondsenWnDeel26.Name = "chk_SocialeFondsenWnDeel26"
        Me.chk_SocialeFondsenWnDeel26.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel26.TabIndex = 5
        Me.chk_SocialeFondsenWnDeel26.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel26.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel25
        '
        Me.chk_SocialeFondsenWnDeel25.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel25.Location = New System.Drawing.Point(19, 114)
        Me.chk_SocialeFondsenWnDeel25.Name = "chk_SocialeFondsenWnDeel25"
        Me.chk_SocialeFondsenWnDeel25.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel25.TabIndex = 4
        Me.chk_SocialeFondsenWnDeel25.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel25.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel24
        '
        Me.chk_SocialeFondsenWnDeel24.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel24.Location = New System.Drawing.Point(19, 91)
        Me.chk_SocialeFondsenWnDeel24.Name = "chk_SocialeFondsenWnDeel24"
        Me.chk_SocialeFondsenWnDeel24.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel24.TabIndex = 3
        Me.chk_SocialeFondsenWnDeel24.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel24.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel23
        '
        Me.chk_SocialeFondsenWnDeel23.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel23.Location = New System.Drawing.Point(19, 68)
        Me.chk_SocialeFondsenWnDeel23.Name = "chk_SocialeFondsenWnDeel23"
        Me.chk_SocialeFondsenWnDeel23.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel23.TabIndex = 2
        Me.chk_SocialeFondsenWnDeel23.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel23.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel22
        '
        Me.chk_SocialeFondsenWnDeel22.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel22.Location = New System.Drawing.Point(19, 45)
        Me.chk_SocialeFondsenWnDeel22.Name = "chk_SocialeFondsenWnDeel22"
        Me.chk_SocialeFondsenWnDeel22.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel22.TabIndex = 1
        Me.chk_SocialeFondsenWnDeel22.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel22.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWnDeel21
        '
        Me.chk_SocialeFondsenWnDeel21.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWnDeel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWnDeel21.Location = New System.Drawing.Point(19, 22)
        Me.chk_SocialeFondsenWnDeel21.Name = "chk_SocialeFondsenWnDeel21"
        Me.chk_SocialeFondsenWnDeel21.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWnDeel21.TabIndex = 0
        Me.chk_SocialeFondsenWnDeel21.Text = "Check1"
        Me.chk_SocialeFondsenWnDeel21.UseVisualStyleBackColor = True
        '
        'grb_SocialeFondsenWgDeel
        '
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel30)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel29)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel28)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel27)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel26)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel25)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel24)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel23)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel22)
        Me.grb_SocialeFondsenWgDeel.Controls.Add(Me.chk_SocialeFondsenWgDeel21)
        Me.grb_SocialeFondsenWgDeel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_SocialeFondsenWgDeel.Location = New System.Drawing.Point(23, 18)
        Me.grb_SocialeFondsenWgDeel.Name = "grb_SocialeFondsenWgDeel"
        Me.grb_SocialeFondsenWgDeel.Size = New System.Drawing.Size(228, 261)
        Me.grb_SocialeFondsenWgDeel.TabIndex = 11
        Me.grb_SocialeFondsenWgDeel.TabStop = False
        Me.grb_SocialeFondsenWgDeel.Text = "Werkgeversdeel"
        '
        'chk_SocialeFondsenWgDeel30
        '
        Me.chk_SocialeFondsenWgDeel30.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWgDeel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWgDeel30.Location = New System.Drawing.Point(19, 229)
        Me.chk_SocialeFondsenWgDeel30.Name = "chk_SocialeFondsenWgDeel30"
        Me.chk_SocialeFondsenWgDeel30.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWgDeel30.TabIndex = 9
        Me.chk_SocialeFondsenWgDeel30.Text = "Check1"
        Me.chk_SocialeFondsenWgDeel30.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWgDeel29
        '
        Me.chk_SocialeFondsenWgDeel29.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWgDeel29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWgDeel29.Location = New System.Drawing.Point(19, 206)
        Me.chk_SocialeFondsenWgDeel29.Name = "chk_SocialeFondsenWgDeel29"
        Me.chk_SocialeFondsenWgDeel29.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWgDeel29.TabIndex = 8
        Me.chk_SocialeFondsenWgDeel29.Text = "Check1"
        Me.chk_SocialeFondsenWgDeel29.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWgDeel28
        '
        Me.chk_SocialeFondsenWgDeel28.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWgDeel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SocialeFondsenWgDeel28.Location = New System.Drawing.Point(19, 183)
        Me.chk_SocialeFondsenWgDeel28.Name = "chk_SocialeFondsenWgDeel28"
        Me.chk_SocialeFondsenWgDeel28.Size = New System.Drawing.Size(180, 17)
        Me.chk_SocialeFondsenWgDeel28.TabIndex = 7
        Me.chk_SocialeFondsenWgDeel28.Text = "Check1"
        Me.chk_SocialeFondsenWgDeel28.UseVisualStyleBackColor = True
        '
        'chk_SocialeFondsenWgDeel27
        '
        Me.chk_SocialeFondsenWgDeel27.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SocialeFondsenWgDeel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
