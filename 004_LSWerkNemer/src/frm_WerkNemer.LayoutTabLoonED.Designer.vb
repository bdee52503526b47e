Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
    Dim DataGridViewCellStyle183 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle184 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    '
    'chk_SocialeFondsenWgDeel27
    '
    Me.chk_SocialeFondsenWgDeel27.Location = New System.Drawing.Point(19, 160)
    Me.chk_SocialeFondsenWgDeel27.Name = "chk_SocialeFondsenWgDeel27"
    Me.chk_SocialeFondsenWgDeel27.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel27.TabIndex = 6
    Me.chk_SocialeFondsenWgDeel27.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel27.UseVisualStyleBackColor = True
    '
    'chk_SocialeFondsenWgDeel26
    '
    Me.chk_SocialeFondsenWgDeel26.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_SocialeFondsenWgDeel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chk_SocialeFondsenWgDeel26.Location = New System.Drawing.Point(19, 137)
    Me.chk_SocialeFondsenWgDeel26.Name = "chk_SocialeFondsenWgDeel26"
    Me.chk_SocialeFondsenWgDeel26.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel26.TabIndex = 5
    Me.chk_SocialeFondsenWgDeel26.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel26.UseVisualStyleBackColor = True
    '
    'chk_SocialeFondsenWgDeel25
    '
    Me.chk_SocialeFondsenWgDeel25.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_SocialeFondsenWgDeel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chk_SocialeFondsenWgDeel25.Location = New System.Drawing.Point(19, 114)
    Me.chk_SocialeFondsenWgDeel25.Name = "chk_SocialeFondsenWgDeel25"
    Me.chk_SocialeFondsenWgDeel25.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel25.TabIndex = 4
    Me.chk_SocialeFondsenWgDeel25.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel25.UseVisualStyleBackColor = True
    '
    'chk_SocialeFondsenWgDeel24
    '
    Me.chk_SocialeFondsenWgDeel24.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_SocialeFondsenWgDeel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chk_SocialeFondsenWgDeel24.Location = New System.Drawing.Point(19, 91)
    Me.chk_SocialeFondsenWgDeel24.Name = "chk_SocialeFondsenWgDeel24"
    Me.chk_SocialeFondsenWgDeel24.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel24.TabIndex = 3
    Me.chk_SocialeFondsenWgDeel24.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel24.UseVisualStyleBackColor = True
    '
    'chk_SocialeFondsenWgDeel23
    '
    Me.chk_SocialeFondsenWgDeel23.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_SocialeFondsenWgDeel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chk_SocialeFondsenWgDeel23.Location = New System.Drawing.Point(19, 68)
    Me.chk_SocialeFondsenWgDeel23.Name = "chk_SocialeFondsenWgDeel23"
    Me.chk_SocialeFondsenWgDeel23.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel23.TabIndex = 2
    Me.chk_SocialeFondsenWgDeel23.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel23.UseVisualStyleBackColor = True
    '
    'chk_SocialeFondsenWgDeel22
    '
    Me.chk_SocialeFondsenWgDeel22.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_SocialeFondsenWgDeel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chk_SocialeFondsenWgDeel22.Location = New System.Drawing.Point(19, 45)
    Me.chk_SocialeFondsenWgDeel22.Name = "chk_SocialeFondsenWgDeel22"
    Me.chk_SocialeFondsenWgDeel22.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel22.TabIndex = 1
    Me.chk_SocialeFondsenWgDeel22.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel22.UseVisualStyleBackColor = True
    '
    'chk_SocialeFondsenWgDeel21
    '
    Me.chk_SocialeFondsenWgDeel21.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_SocialeFondsenWgDeel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chk_SocialeFondsenWgDeel21.Location = New System.Drawing.Point(19, 22)
    Me.chk_SocialeFondsenWgDeel21.Name = "chk_SocialeFondsenWgDeel21"
    Me.chk_SocialeFondsenWgDeel21.Size = New System.Drawing.Size(180, 17)
    Me.chk_SocialeFondsenWgDeel21.TabIndex = 0
    Me.chk_SocialeFondsenWgDeel21.Text = "Check1"
    Me.chk_SocialeFondsenWgDeel21.UseVisualStyleBackColor = True
    '
    'tpg_Resver
    '
    Me.tpg_Resver.Controls.Add(Me.lbl_GeenReservering)
    Me.tpg_Resver.Controls.Add(Me.grb_ReserveringenOpties)
    Me.tpg_Resver.Controls.Add(Me.lbl_ResNamen)
    Me.tpg_Resver.Controls.Add(Me.lst_Reserveringen)
    Me.tpg_Resver.Location = New System.Drawing.Point(4, 22)
    Me.tpg_Resver.Name = "tpg_Resver"
    Me.tpg_Resver.Size = New System.Drawing.Size(727, 431)
    Me.tpg_Resver.TabIndex = 6
    Me.tpg_Resver.Text = "Resver"
    '
    'lbl_GeenReservering
    '
    Me.lbl_GeenReservering.AutoSize = True
    Me.lbl_GeenReservering.Location = New System.Drawing.Point(24, 333)
    Me.lbl_GeenReservering.Name = "lbl_GeenReservering"
    Me.lbl_GeenReservering.Size = New System.Drawing.Size(146, 13)
    Me.lbl_GeenReservering.TabIndex = 26
    Me.lbl_GeenReservering.Text = "Deze reservering is niet actief"
    '
    'grb_ReserveringenOpties
    '
    Me.grb_ReserveringenOpties.Controls.Add(Me.lgs_ReserveringBegin)
    Me.grb_ReserveringenOpties.Controls.Add(Me.lgs_ReserveringPB)
    Me.grb_ReserveringenOpties.Controls.Add(Me.chk_ReserveringVrijval)
    Me.grb_ReserveringenOpties.Controls.Add(Me.lbl_ReserveringBegin)
    Me.grb_ReserveringenOpties.Controls.Add(Me.lbl_ReserveringPB)
    Me.grb_ReserveringenOpties.Controls.Add(Me.chk_ReserveringOpbouw)
    Me.grb_ReserveringenOpties.Controls.Add(Me.chk_ReserveringPrinten)
    Me.grb_ReserveringenOpties.Controls.Add(Me.chk_ReserveringToepassen)
    Me.grb_ReserveringenOpties.Controls.Add(Me.lbl_LoonCodeBouwL)
    Me.grb_ReserveringenOpties.Controls.Add(Me.lst_LoonCodeBouwL)
    Me.grb_ReserveringenOpties.Location = New System.Drawing.Point(268, 39)
    Me.grb_ReserveringenOpties.Name = "grb_ReserveringenOpties"
    Me.grb_ReserveringenOpties.Size = New System.Drawing.Size(433, 335)
    Me.grb_ReserveringenOpties.TabIndex = 13
    Me.grb_ReserveringenOpties.TabStop = False
    '
    'lgs_ReserveringBegin
    '
    Me.lgs_ReserveringBegin.AantalDecimalen = 2
    Me.lgs_ReserveringBegin.AllowMinSign = True
    Me.lgs_ReserveringBegin.AutoFill = False
    Me.lgs_ReserveringBegin.Currency = False
    Me.lgs_ReserveringBegin.Location = New System.Drawing.Point(351, 123)
    Me.lgs_ReserveringBegin.MaxLength = 10
    Me.lgs_ReserveringBegin.Name = "lgs_ReserveringBegin"
    Me.lgs_ReserveringBegin.Percentage = False
    Me.lgs_ReserveringBegin.SelectAllOnFocus = True
    Me.lgs_ReserveringBegin.Size = New System.Drawing.Size(60, 20)
    Me.lgs_ReserveringBegin.TabIndex = 5
    Me.lgs_ReserveringBegin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_ReserveringBegin.VerplichtNegatief = False
    '
    'lgs_ReserveringPB
    '
    Me.lgs_ReserveringPB.AantalDecimalen = 2
    Me.lgs_ReserveringPB.AllowMinSign = False
    Me.lgs_ReserveringPB.AutoFill = False
    Me.lgs_ReserveringPB.Currency = False
    Me.lgs_ReserveringPB.Location = New System.Drawing.Point(351, 98)
    Me.lgs_ReserveringPB.MaxLength = 7
    Me.lgs_ReserveringPB.Name = "lgs_ReserveringPB"
    Me.lgs_ReserveringPB.Percentage = False
    Me.lgs_ReserveringPB.SelectAllOnFocus = True
    Me.lgs_ReserveringPB.Size = New System.Drawing.Size(60, 20)
    Me.lgs_ReserveringPB.TabIndex = 4
    Me.lgs_ReserveringPB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_ReserveringPB.VerplichtNegatief = False
    '
    'chk_ReserveringVrijval
    '
    Me.chk_ReserveringVrijval.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_ReserveringVrijval.Location = New System.Drawing.Point(32, 150)
    Me.chk_ReserveringVrijval.Name = "chk_ReserveringVrijval"
    Me.chk_ReserveringVrijval.Size = New System.Drawing.Size(379, 17)
    Me.chk_ReserveringVrijval.TabIndex = 6
    Me.chk_ReserveringVrijval.Text = "Automatische vrijval toepassen bij elke boeking"
    Me.chk_ReserveringVrijval.UseVisualStyleBackColor = True
    '
    'lbl_ReserveringBegin
    '
    Me.lbl_ReserveringBegin.AutoSize = True
    Me.lbl_ReserveringBegin.Location = New System.Drawing.Point(36, 126)
    Me.lbl_ReserveringBegin.Name = "lbl_ReserveringBegin"
    Me.lbl_ReserveringBegin.Size = New System.Drawing.Size(60, 13)
    Me.lbl_ReserveringBegin.TabIndex = 19
    Me.lbl_ReserveringBegin.Text = "Beginstand"
    '
    'lbl_ReserveringPB
    '
    Me.lbl_ReserveringPB.AutoSize = True
    Me.lbl_ReserveringPB.Location = New System.Drawing.Point(36, 101)
    Me.lbl_ReserveringPB.Name = "lbl_ReserveringPB"
    Me.lbl_ReserveringPB.Size = New System.Drawing.Size(94, 13)
    Me.lbl_ReserveringPB.TabIndex = 18
    Me.lbl_ReserveringPB.Text = "lbl_ReserveringPB"
    '
    'chk_ReserveringOpbouw
    '
    Me.chk_ReserveringOpbouw.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_ReserveringOpbouw.Location = New System.Drawing.Point(32, 75)
    Me.chk_ReserveringOpbouw.Name = "chk_ReserveringOpbouw"
    Me.chk_ReserveringOpbouw.Size = New System.Drawing.Size(379, 17)
    Me.chk_ReserveringOpbouw.TabIndex = 3
    Me.chk_ReserveringOpbouw.Text = "Automatische opbouw toepassen voor deze werknemer"
    Me.chk_ReserveringOpbouw.UseVisualStyleBackColor = True
    '
    'chk_ReserveringPrinten
    '
    Me.chk_ReserveringPrinten.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_ReserveringPrinten.Location = New System.Drawing.Point(32, 52)
    Me.chk_ReserveringPrinten.Name = "chk_ReserveringPrinten"
    Me.chk_ReserveringPrinten.Size = New System.Drawing.Size(379, 17)
    Me.chk_ReserveringPrinten.TabIndex = 2
    Me.chk_ReserveringPrinten.Text = "Printen op salarisspecificatie"
    Me.chk_ReserveringPrinten.UseVisualStyleBackColor = True
    '
    'chk_ReserveringToepassen
    '
    Me.chk_ReserveringToepassen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chk_ReserveringToepassen.Location = New System.Drawing.Point(32, 29)
    Me.chk_ReserveringToepassen.Name = "chk_ReserveringToepassen"
    Me.chk_ReserveringToepassen.Size = New System.Drawing.Size(379, 17)
    Me.chk_ReserveringToepassen.TabIndex = 1
    Me.chk_ReserveringToepassen.Text = "Deze reservering toepassen voor deze werknemer"
    Me.chk_ReserveringToepassen.UseVisualStyleBackColor = True
    '
    'lbl_LoonCodeBouwL
    '
    Me.lbl_LoonCodeBouwL.AutoSize = True
    Me.lbl_LoonCodeBouwL.Location = New System.Drawing.Point(34, 192)
    Me.lbl_LoonCodeBouwL.Name = "lbl_LoonCodeBouwL"
    Me.lbl_LoonCodeBouwL.Size = New System.Drawing.Size(125, 13)
    Me.lbl_LoonCodeBouwL.TabIndex = 14
    Me.lbl_LoonCodeBouwL.Text = "45% gaat naar looncode:"
    '
    'lst_LoonCodeBouwL
    '
    Me.lst_LoonCodeBouwL.FormattingEnabled = True
    Me.lst_LoonCodeBouwL.Location = New System.Drawing.Point(160, 192)
    Me.lst_LoonCodeBouwL.Name = "lst_LoonCodeBouwL"
    Me.lst_LoonCodeBouwL.Size = New System.Drawing.Size(251, 121)
    Me.lst_LoonCodeBouwL.TabIndex = 7
    '
    'lbl_ResNamen
    '
    Me.lbl_ResNamen.AutoSize = True
    Me.lbl_ResNamen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_ResNamen.Location = New System.Drawing.Point(18, 22)
    Me.lbl_ResNamen.Name = "lbl_ResNamen"
    Me.lbl_ResNamen.Size = New System.Drawing.Size(89, 13)
    Me.lbl_ResNamen.TabIndex = 4
    Me.lbl_ResNamen.Text = "Reserveringen"
    '
    'lst_Reserveringen
    '
    Me.lst_Reserveringen.FormattingEnabled = True
    Me.lst_Reserveringen.Location = New System.Drawing.Point(21, 39)
    Me.lst_Reserveringen.Name = "lst_Reserveringen"
    Me.lst_Reserveringen.Size = New System.Drawing.Size(151, 134)
    Me.lst_Reserveringen.TabIndex = 0
    '
    'tpg_Extra
    '
    Me.tpg_Extra.Controls.Add(Me.Cmd0BestjeWg)
    Me.tpg_Extra.Controls.Add(Me.cmd_Bestand)
    Me.tpg_Extra.Controls.Add(Me.grp_VrijVeld)
    Me.tpg_Extra.Controls.Add(Me.txt_BoodschapSlip)
    Me.tpg_Extra.Controls.Add(Me.lbl_BoodschapSlip)
    Me.tpg_Extra.Controls.Add(Me.txt_Boodschap)
    Me.tpg_Extra.Controls.Add(Me.lbl_Boodschap)
    Me.tpg_Extra.Controls.Add(Me.rtb_Notities)
    Me.tpg_Extra.Controls.Add(Me.lbl_Algemeen)
    Me.tpg_Extra.Location = New System.Drawing.Point(4, 22)
    Me.tpg_Extra.Name = "tpg_Extra"
    Me.tpg_Extra.Size = New System.Drawing.Size(727, 431)
    Me.tpg_Extra.TabIndex = 7
    Me.tpg_Extra.Text = "Extra"
    '
    'Cmd0BestjeWg
    '
    Me.Cmd0BestjeWg.Location = New System.Drawing.Point(635, 136)
    Me.Cmd0BestjeWg.Name = "Cmd0BestjeWg"
    Me.Cmd0BestjeWg.Size = New System.Drawing.Size(77, 23)
    Me.Cmd0BestjeWg.TabIndex = 107
    Me.Cmd0BestjeWg.Text = "Bestand Wg"
    Me.Cmd0BestjeWg.UseVisualStyleBackColor = True
    '
    'cmd_Bestand
    '
    Me.cmd_Bestand.Location = New System.Drawing.Point(635, 41)
    Me.cmd_Bestand.Name = "cmd_Bestand"
    Me.cmd_Bestand.Size = New System.Drawing.Size(77, 23)
    Me.cmd_Bestand.TabIndex = 7
    Me.cmd_Bestand.Text = "&Uw Bestand"
    Me.cmd_Bestand.UseVisualStyleBackColor = True
    '
    'grp_VrijVeld
    '
    Me.grp_VrijVeld.Controls.Add(Me.txt_BGWaarde)
    Me.grp_VrijVeld.Controls.Add(Me.txt_BGOmschrijving)
    Me.grp_VrijVeld.Controls.Add(Me.lbl_BGWaarde)
    Me.grp_VrijVeld.Controls.Add(Me.lbl_BGOmschrijving)
    Me.grp_VrijVeld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grp_VrijVeld.Location = New System.Drawing.Point(19, 289)
    Me.grp_VrijVeld.Name = "grp_VrijVeld"
    Me.grp_VrijVeld.Size = New System.Drawing.Size(608, 94)
    Me.grp_VrijVeld.TabIndex = 6
    Me.grp_VrijVeld.TabStop = False
    Me.grp_VrijVeld.Text = "Vrij veld op salarisspecificatie in sectie basisgegevens"
    '
    'txt_BGWaarde
    '
    Me.txt_BGWaarde.Location = New System.Drawing.Point(212, 55)
    Me.txt_BGWaarde.Name = "txt_BGWaarde"
    Me.txt_BGWaarde.Size = New System.Drawing.Size(148, 20)
    Me.txt_BGWaarde.TabIndex = 4
    '
    'txt_BGOmschrijving
    '
    Me.txt_BGOmschrijving.Location = New System.Drawing.Point(212, 29)
    Me.txt_BGOmschrijving.Name = "txt_BGOmschrijving"
    Me.txt_BGOmschrijving.Size = New System.Drawing.Size(148, 20)
    Me.txt_BGOmschrijving.TabIndex = 3
    '
    'lbl_BGWaarde
    '
    Me.lbl_BGWaarde.AutoSize = True
    Me.lbl_BGWaarde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_BGWaarde.Location = New System.Drawing.Point(16, 60)
    Me.lbl_BGWaarde.Name = "lbl_BGWaarde"
    Me.lbl_BGWaarde.Size = New System.Drawing.Size(174, 13)
    Me.lbl_BGWaarde.TabIndex = 1
    Me.lbl_BGWaarde.Text = "Waarde c.q. inhoud (rechterkolom:)"
    '
    'lbl_BGOmschrijving
    '
    Me.lbl_BGOmschrijving.AutoSize = True
    Me.lbl_BGOmschrijving.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_BGOmschrijving.Location = New System.Drawing.Point(16, 32)
    Me.lbl_BGOmschrijving.Name = "lbl_BGOmschrijving"
    Me.lbl_BGOmschrijving.Size = New System.Drawing.Size(180, 13)
    Me.lbl_BGOmschrijving.TabIndex = 0
    Me.lbl_BGOmschrijving.Text = "Omschrijving op de slip (linkerkolom):"
    '
    'txt_BoodschapSlip
    '
    Me.txt_BoodschapSlip.Location = New System.Drawing.Point(19, 251)
    Me.txt_BoodschapSlip.MaxLength = 330
    Me.txt_BoodschapSlip.Name = "txt_BoodschapSlip"
    Me.txt_BoodschapSlip.Size = New System.Drawing.Size(608, 20)
    Me.txt_BoodschapSlip.TabIndex = 2
    '
    'lbl_BoodschapSlip
    '
    Me.lbl_BoodschapSlip.AutoSize = True
    Me.lbl_BoodschapSlip.Location = New System.Drawing.Point(16, 235)
    Me.lbl_BoodschapSlip.Name = "lbl_BoodschapSlip"
    Me.lbl_BoodschapSlip.Size = New System.Drawing.Size(206, 13)
    Me.lbl_BoodschapSlip.TabIndex = 4
    Me.lbl_BoodschapSlip.Text = "De regel hieronder wordt op de slip geprint"
    '
    'txt_Boodschap
    '
    Me.txt_Boodschap.Location = New System.Drawing.Point(19, 202)
    Me.txt_Boodschap.Name = "txt_Boodschap"
    Me.txt_Boodschap.Size = New System.Drawing.Size(608, 20)
    Me.txt_Boodschap.TabIndex = 1
    '
    'lbl_Boodschap
    '
    Me.lbl_Boodschap.AutoSize = True
    Me.lbl_Boodschap.Location = New System.Drawing.Point(16, 186)
    Me.lbl_Boodschap.Name = "lbl_Boodschap"
    Me.lbl_Boodschap.Size = New System.Drawing.Size(393, 13)
    Me.lbl_Boodschap.TabIndex = 2
    Me.lbl_Boodschap.Text = "De regel hieronder wordt bij berekenen van de specificatie(s) werknemer getoond "
    '
    'rtb_Notities
    '
    Me.rtb_Notities.Location = New System.Drawing.Point(21, 41)
    Me.rtb_Notities.Name = "rtb_Notities"
    Me.rtb_Notities.Size = New System.Drawing.Size(608, 118)
    Me.rtb_Notities.TabIndex = 0
    Me.rtb_Notities.Text = ""
    '
    'lbl_Algemeen
    '
    Me.lbl_Algemeen.AutoSize = True
    Me.lbl_Algemeen.Location = New System.Drawing.Point(18, 22)
    Me.lbl_Algemeen.Name = "lbl_Algemeen"
    Me.lbl_Algemeen.Size = New System.Drawing.Size(369, 13)
    Me.lbl_Algemeen.TabIndex = 0
    Me.lbl_Algemeen.Text = "Notities, deze kunt u inzien bij Bereken en printen via menu Lijsten > Notities."
    '
    'tpg_LoonED
    '
    Me.tpg_LoonED.Controls.Add(Me.grpGenPact)
    Me.tpg_LoonED.Controls.Add(Me.lbl_RekenUL)
    Me.tpg_LoonED.Controls.Add(Me.lbl_Uurloon)
    Me.tpg_LoonED.Controls.Add(Me.lbl_ToevoegenInfo)
    Me.tpg_LoonED.Controls.Add(Me.cmd_VastLoon)
    Me.tpg_LoonED.Controls.Add(Me.lbl_VastJaarLoon)
    Me.tpg_LoonED.Controls.Add(Me.lbl_AfwijkendNettoUurLoon)
    Me.tpg_LoonED.Controls.Add(Me.lbl_AfwijkendBrutoUurLoon)
    Me.tpg_LoonED.Controls.Add(Me.cmd_Rooster)
    Me.tpg_LoonED.Controls.Add(Me.pnl_LoonVergoedingen)
    Me.tpg_LoonED.Controls.Add(Me.lbl_UrenWeek)
    Me.tpg_LoonED.Controls.Add(Me.Label9)
    Me.tpg_LoonED.Controls.Add(Me.lbl_SchaalSalarisVolTijd)
    Me.tpg_LoonED.Controls.Add(Me.lgs_VastJaarLoon)
    Me.tpg_LoonED.Controls.Add(Me.lgs_AfwijkendNettoUurLoon)
    Me.tpg_LoonED.Controls.Add(Me.lgs_AfwijkendBrutoUurLoon)
    Me.tpg_LoonED.Controls.Add(Me.lgs_UrenWeek)
    Me.tpg_LoonED.Controls.Add(Me.lgs_LoonDagenWeek)
    Me.tpg_LoonED.Controls.Add(Me.lgs_SchaalSalarisVoltijd)
    Me.tpg_LoonED.Controls.Add(Me.lst_TabelPeriode)
    Me.tpg_LoonED.Controls.Add(Me.lbl_TabelPeriode)
    Me.tpg_LoonED.Controls.Add(Me.cmd_LoonCodeWijzigen)
    Me.tpg_LoonED.Controls.Add(Me.cmd_LoonCodeVerwijderen)
    Me.tpg_LoonED.Controls.Add(Me.lbl_LoonCodes)
    Me.tpg_LoonED.Controls.Add(Me.dgv_LoonCodes)
    Me.tpg_LoonED.Controls.Add(Me.cmd_LoonCodeToevoegen)
    Me.tpg_LoonED.Location = New System.Drawing.Point(4, 22)
    Me.tpg_LoonED.Name = "tpg_LoonED"
    Me.tpg_LoonED.Size = New System.Drawing.Size(727, 431)
    Me.tpg_LoonED.TabIndex = 8
    Me.tpg_LoonED.Text = "Loon e.d."
    '
    'grpGenPact
    '
    Me.grpGenPact.Controls.Add(Me.rdbGP8085100)
    Me.grpGenPact.Controls.Add(Me.rdbGP60)
    Me.grpGenPact.Controls.Add(Me.rdbGP70)
    Me.grpGenPact.Controls.Add(Me.rdbGP80)
    Me.grpGenPact.Controls.Add(Me.rdbGPnvt)
    Me.grpGenPact.Location = New System.Drawing.Point(176, 24)
    Me.grpGenPact.Name = "grpGenPact"
    Me.grpGenPact.Size = New System.Drawing.Size(140, 113)
    Me.grpGenPact.TabIndex = 37
    Me.grpGenPact.TabStop = False
    Me.grpGenPact.Text = "Generatiepact"
    '
    'rdbGP8085100
    '
    Me.rdbGP8085100.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.rdbGP8085100.Location = New System.Drawing.Point(6, 95)
    Me.rdbGP8085100.Name = "rdbGP8085100"
    Me.rdbGP8085100.Size = New System.Drawing.Size(112, 17)
    Me.rdbGP8085100.TabIndex = 23
    Me.rdbGP8085100.Text = "80-85-100"
    Me.rdbGP8085100.UseVisualStyleBackColor = True
    '
    'rdbGP60
    '
    Me.rdbGP60.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.rdbGP60.Location = New System.Drawing.Point(6, 76)
    Me.rdbGP60.Name = "rdbGP60"
    Me.rdbGP60.Size = New System.Drawing.Size(112, 17)
    Me.rdbGP60.TabIndex = 22
    Me.rdbGP60.Text = "60-80-100"
    Me.rdbGP60.UseVisualStyleBackColor = True
    '
    'rdbGP70
    '
    Me.rdbGP70.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.rdbGP70.Location = New System.Drawing.Point(6, 57)
    Me.rdbGP70.Name = "rdbGP70"
    Me.rdbGP70.Size = New System.Drawing.Size(112, 17)
    Me.rdbGP70.TabIndex = 21
    Me.rdbGP70.Text = "70-85-100"
    Me.rdbGP70.UseVisualStyleBackColor = True
    '
    'rdbGP80
    '
    Me.rdbGP80.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.rdbGP80.Location = New System.Drawing.Point(6, 38)
    Me.rdbGP80.Name = "rdbGP80"
    Me.rdbGP80.Size = New System.Drawing.Size(112, 17)
    Me.rdbGP80.TabIndex = 20
    Me.rdbGP80.Text = "80-90-100"
    Me.rdbGP80.UseVisualStyleBackColor = True
    '
    'rdbGPnvt
    '
    Me.rdbGPnvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.rdbGPnvt.Location = New System.Drawing.Point(6, 19)
    Me.rdbGPnvt.Name = "rdbGPnvt"
    Me.rdbGPnvt.Size = New System.Drawing.Size(112, 17)
    Me.rdbGPnvt.TabIndex = 19
    Me.rdbGPnvt.Text = "Nvt"
    Me.rdbGPnvt.UseVisualStyleBackColor = True
    '
    'lbl_RekenUL
    '
    Me.lbl_RekenUL.AutoSize = True
    Me.lbl_RekenUL.Location = New System.Drawing.Point(18, 283)
    Me.lbl_RekenUL.Name = "lbl_RekenUL"
    Me.lbl_RekenUL.Size = New System.Drawing.Size(91, 13)
    Me.lbl_RekenUL.TabIndex = 36
    Me.lbl_RekenUL.Text = "Berekend uurloon"
    Me.lbl_RekenUL.Visible = False
    '
    'lbl_Uurloon
    '
    Me.lbl_Uurloon.Location = New System.Drawing.Point(210, 281)
    Me.lbl_Uurloon.Name = "lbl_Uurloon"
    Me.lbl_Uurloon.Size = New System.Drawing.Size(91, 16)
    Me.lbl_Uurloon.TabIndex = 35
    Me.lbl_Uurloon.Text = "0"
    Me.lbl_Uurloon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbl_Uurloon.Visible = False
    '
    'lbl_ToevoegenInfo
    '
    Me.lbl_ToevoegenInfo.AutoSize = True
    Me.lbl_ToevoegenInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_ToevoegenInfo.Location = New System.Drawing.Point(393, 241)
    Me.lbl_ToevoegenInfo.Name = "lbl_ToevoegenInfo"
    Me.lbl_ToevoegenInfo.Size = New System.Drawing.Size(258, 26)
    Me.lbl_ToevoegenInfo.TabIndex = 34
    Me.lbl_ToevoegenInfo.Text = "Klik op toevoegen om deze werknemer loon " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "en/of onkostenvern" &
    "oeding enz. te geven"
    '
    'cmd_VastLoon
    '
    Me.cmd_VastLoon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmd_VastLoon.Location = New System.Drawing.Point(304, 359)
    Me.cmd_VastLoon.Name = "cmd_VastLoon"
    Me.cmd_VastLoon.Size = New System.Drawing.Size(26, 21)
    Me.cmd_VastLoon.TabIndex = 8
    Me.cmd_VastLoon.Text = "!"
    Me.cmd_VastLoon.UseVisualStyleBackColor = True
    '
    'lbl_VastJaarLoon
    '
    Me.lbl_VastJaarLoon.Location = New System.Drawing.Point(18, 354)
    Me.lbl_VastJaarLoon.Name = "lbl_VastJaarLoon"
    Me.lbl_VastJaarLoon.Size = New System.Drawing.Size(152, 36)
    Me.lbl_VastJaarLoon.TabIndex = 23
    Me.lbl_VastJaarLoon.Text = "Vast overeengekomen jaarloon op basis van voltijd"
    '
    'lbl_AfwijkendNettoUurLoon
    '
    Me.lbl_AfwijkendNettoUurLoon.AutoSize = True
    Me.lbl_AfwijkendNettoUurLoon.Location = New System.Drawing.Point(18, 330)
    Me.lbl_AfwijkendNettoUurLoon.Name = "lbl_AfwijkendNettoUurLoon"
    Me.lbl_AfwijkendNettoUurLoon.Size = New System.Drawing.Size(171, 13)
    Me.lbl_AfwijkendNettoUurLoon.TabIndex = 22
    Me.lbl_AfwijkendNettoUurLoon.Text = "Afwijkend netto (overwerk)-uurloon"
    '
    'lbl_AfwijkendBrutoUurLoon
    '
    Me.lbl_AfwijkendBrutoUurLoon.AutoSize = True
    Me.lbl_AfwijkendBrutoUurLoon.Location = New System.Drawing.Point(18, 306)
    Me.lbl_AfwijkendBrutoUurLoon.Name = "lbl_AfwijkendBrutoUurLoon"
    Me.lbl_AfwijkendBrutoUurLoon.Size = New System.Drawing.Size(171, 13)
    Me.lbl_AfwijkendBrutoUurLoon.TabIndex = 21
    Me.lbl_AfwijkendBrutoUurLoon.Text = "Afwijkend bruto (overwerk)-uurloon"
    '
    'cmd_Rooster
    '
    Me.cmd_Rooster.Location = New System.Drawing.Point(204, 245)
    Me.cmd_Rooster.Name = "cmd_Rooster"
    Me.cmd_Rooster.Size = New System.Drawing.Size(95, 23)
    Me.cmd_Rooster.TabIndex = 4
    Me.cmd_Rooster.Text = "Rooster"
    Me.cmd_Rooster.UseVisualStyleBackColor = True
    '
    'pnl_LoonVergoedingen
    '
    Me.pnl_LoonVergoedingen.Controls.Add(Me.lgs_LoonCodeBedrag)
    Me.pnl_LoonVergoedingen.Controls.Add(Me.lbl_LoonCodeUitleg)
    Me.pnl_LoonVergoedingen.Controls.Add(Me.cmd_LoonCodeCancel)
    Me.pnl_LoonVergoedingen.Controls.Add(Me.cmd_LoonCodeUitvoeren)
    Me.pnl_LoonVergoedingen.Controls.Add(Me.lst_LoonCodes)
    Me.pnl_LoonVergoedingen.Location = New System.Drawing.Point(393, 255)
    Me.pnl_LoonVergoedingen.Name = "pnl_LoonVergoedingen"
    Me.pnl_LoonVergoedingen.Size = New System.Drawing.Size(315, 165)
    Me.pnl_LoonVergoedingen.TabIndex = 16
    Me.pnl_LoonVergoedingen.Visible = False
    '
    'lgs_LoonCodeBedrag
    '
    Me.lgs_LoonCodeBedrag.AantalDecimalen = 2
    Me.lgs_LoonCodeBedrag.AllowMinSign = True
    Me.lgs_LoonCodeBedrag.AutoFill = False
    Me.lgs_LoonCodeBedrag.Currency = False
    Me.lgs_LoonCodeBedrag.Location = New System.Drawing.Point(211, 42)
    Me.lgs_LoonCodeBedrag.MaxLength = 10
    Me.lgs_LoonCodeBedrag.Name = "lgs_LoonCodeBedrag"
    Me.lgs_LoonCodeBedrag.Percentage = False
    Me.lgs_LoonCodeBedrag.SelectAllOnFocus = True
    Me.lgs_LoonCodeBedrag.Size = New System.Drawing.Size(95, 20)
    Me.lgs_LoonCodeBedrag.TabIndex = 1
    Me.lgs_LoonCodeBedrag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_LoonCodeBedrag.VerplichtNegatief = False
    '
    'lbl_LoonCodeUitleg
    '
    Me.lbl_LoonCodeUitleg.AutoSize = True
    Me.lbl_LoonCodeUitleg.Location = New System.Drawing.Point(-2, 9)
    Me.lbl_LoonCodeUitleg.Name = "lbl_LoonCodeUitleg"
    Me.lbl_LoonCodeUitleg.Size = New System.Drawing.Size(264, 13)
    Me.lbl_LoonCodeUitleg.TabIndex = 10
    Me.lbl_LoonCodeUitleg.Text = "Geef hieronder het nieuwe bedrag en klik op uitvoeren"
    '
    'cmd_LoonCodeCancel
    '
    Me.cmd_LoonCodeCancel.Location = New System.Drawing.Point(211, 101)
    Me.cmd_LoonCodeCancel.Name = "cmd_LoonCodeCancel"
    Me.cmd_LoonCodeCancel.Size = New System.Drawing.Size(95, 23)
    Me.cmd_LoonCodeCancel.TabIndex = 3
    Me.cmd_LoonCodeCancel.Text = "Annuleren"
    Me.cmd_LoonCodeCancel.UseVisualStyleBackColor = True
    '
    'cmd_LoonCodeUitvoeren
    '
    Me.cmd_LoonCodeUitvoeren.Location = New System.Drawing.Point(211, 72)
    Me.cmd_LoonCodeUitvoeren.Name = "cmd_LoonCodeUitvoeren"
    Me.cmd_LoonCodeUitvoeren.Size = New System.Drawing.Size(95, 23)
    Me.cmd_LoonCodeUitvoeren.TabIndex = 2
    Me.cmd_LoonCodeUitvoeren.Text = "Uitvoeren"
    Me.cmd_LoonCodeUitvoeren.UseVisualStyleBackColor = True
    '
    'lst_LoonCodes
    '
    Me.lst_LoonCodes.BackColor = System.Drawing.SystemColors.Window
    Me.lst_LoonCodes.FormattingEnabled = True
    Me.lst_LoonCodes.Location = New System.Drawing.Point(1, 42)
    Me.lst_LoonCodes.Name = "lst_LoonCodes"
    Me.lst_LoonCodes.Size = New System.Drawing.Size(186, 108)
    Me.lst_LoonCodes.TabIndex = 0
    '
    'lbl_UrenWeek
    '
    Me.lbl_UrenWeek.AutoSize = True
    Me.lbl_UrenWeek.Location = New System.Drawing.Point(18, 222)
    Me.lbl_UrenWeek.Name = "lbl_UrenWeek"
    Me.lbl_UrenWeek.Size = New System.Drawing.Size(147, 13)
    Me.lbl_UrenWeek.TabIndex = 15
    Me.lbl_UrenWeek.Text = "Aantal contracturen per week"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(18, 194)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(137, 13)
    Me.Label9.TabIndex = 14
    Me.Label9.Text = "Aantal loondagen per week"
    '
    'lbl_SchaalSalarisVolTijd
    '
    Me.lbl_SchaalSalarisVolTijd.AutoSize = True
    Me.lbl_SchaalSalarisVolTijd.Location = New System.Drawing.Point(18, 165)
    Me.lbl_SchaalSalarisVolTijd.Name = "lbl_SchaalSalarisVolTijd"
    Me.lbl_SchaalSalarisVolTijd.Size = New System.Drawing.Size(99, 13)
    Me.lbl_SchaalSalarisVolTijd.TabIndex = 13
    Me.lbl_SchaalSalarisVolTijd.Text = "Schaalsalaris voltijd"
    '
    'lgs_VastJaarLoon
    '
    Me.lgs_VastJaarLoon.AantalDecimalen = 2
    Me.lgs_VastJaarLoon.AllowMinSign = False
    Me.lgs_VastJaarLoon.AutoFill = False
    Me.lgs_VastJaarLoon.Currency = False
    Me.lgs_VastJaarLoon.Location = New System.Drawing.Point(204, 360)
    Me.lgs_VastJaarLoon.MaxLength = 10
    Me.lgs_VastJaarLoon.Name = "lgs_VastJaarLoon"
    Me.lgs_VastJaarLoon.Percentage = False
    Me.lgs_VastJaarLoon.SelectAllOnFocus = True
    Me.lgs_VastJaarLoon.Size = New System.Drawing.Size(95, 20)
    Me.lgs_VastJaarLoon.TabIndex = 7
    Me.lgs_VastJaarLoon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_VastJaarLoon.VerplichtNegatief = False
    '
    'lgs_AfwijkendNettoUurLoon
    '
    Me.lgs_AfwijkendNettoUurLoon.AantalDecimalen = 2
    Me.lgs_AfwijkendNettoUurLoon.AllowMinSign = False
    Me.lgs_AfwijkendNettoUurLoon.AutoFill = False
    Me.lgs_AfwijkendNettoUurLoon.Currency = False
    Me.lgs_AfwijkendNettoUurLoon.Location = New System.Drawing.Point(204, 327)
    Me.lgs_AfwijkendNettoUurLoon.MaxLength = 10
    Me.lgs_AfwijkendNettoUurLoon.Name = "lgs_AfwijkendNettoUurLoon"
    Me.lgs_AfwijkendNettoUurLoon.Percentage = False
    Me.lgs_AfwijkendNettoUurLoon.SelectAllOnFocus = True
    Me.lgs_AfwijkendNettoUurLoon.Size = New System.Drawing.Size(95, 20)
    Me.lgs_AfwijkendNettoUurLoon.TabIndex = 6
    Me.lgs_AfwijkendNettoUurLoon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_AfwijkendNettoUurLoon.VerplichtNegatief = False
    '
    'lgs_AfwijkendBrutoUurLoon
    '
    Me.lgs_AfwijkendBrutoUurLoon.AantalDecimalen = 2
    Me.lgs_AfwijkendBrutoUurLoon.AllowMinSign = False
    Me.lgs_AfwijkendBrutoUurLoon.AutoFill = False
    Me.lgs_AfwijkendBrutoUurLoon.Currency = False
    Me.lgs_AfwijkendBrutoUurLoon.Location = New System.Drawing.Point(204, 303)
    Me.lgs_AfwijkendBrutoUurLoon.MaxLength = 10
    Me.lgs_AfwijkendBrutoUurLoon.Name = "lgs_AfwijkendBrutoUurLoon"
    Me.lgs_AfwijkendBrutoUurLoon.Percentage = False
    Me.lgs_AfwijkendBrutoUurLoon.SelectAllOnFocus = True
    Me.lgs_AfwijkendBrutoUurLoon.Size = New System.Drawing.Size(95, 20)
    Me.lgs_AfwijkendBrutoUurLoon.TabIndex = 5
    Me.lgs_AfwijkendBrutoUurLoon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_AfwijkendBrutoUurLoon.VerplichtNegatief = False
    '
    'lgs_UrenWeek
    '
    Me.lgs_UrenWeek.AantalDecimalen = 2
    Me.lgs_UrenWeek.AllowMinSign = False
    Me.lgs_UrenWeek.AutoFill = False
    Me.lgs_UrenWeek.Currency = False
    Me.lgs_UrenWeek.Location = New System.Drawing.Point(204, 219)
    Me.lgs_UrenWeek.MaxLength = 5
    Me.lgs_UrenWeek.Name = "lgs_UrenWeek"
    Me.lgs_UrenWeek.Percentage = False
    Me.lgs_UrenWeek.SelectAllOnFocus = True
    Me.lgs_UrenWeek.Size = New System.Drawing.Size(95, 20)
    Me.lgs_UrenWeek.TabIndex = 3
    Me.lgs_UrenWeek.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_UrenWeek.VerplichtNegatief = False
    '
    'lgs_LoonDagenWeek
    '
    Me.lgs_LoonDagenWeek.AantalDecimalen = 2
    Me.lgs_LoonDagenWeek.AllowMinSign = False
    Me.lgs_LoonDagenWeek.AutoFill = False
    Me.lgs_LoonDagenWeek.Currency = False
    Me.lgs_LoonDagenWeek.Location = New System.Drawing.Point(204, 191)
    Me.lgs_LoonDagenWeek.MaxLength = 10
    Me.lgs_LoonDagenWeek.Name = "lgs_LoonDagenWeek"
    Me.lgs_LoonDagenWeek.Percentage = False
    Me.lgs_LoonDagenWeek.SelectAllOnFocus = True
    Me.lgs_LoonDagenWeek.Size = New System.Drawing.Size(95, 20)
    Me.lgs_LoonDagenWeek.TabIndex = 2
    Me.lgs_LoonDagenWeek.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_LoonDagenWeek.VerplichtNegatief = False
    '
    'lgs_SchaalSalarisVoltijd
    '
    Me.lgs_SchaalSalarisVoltijd.AantalDecimalen = 2
    Me.lgs_SchaalSalarisVoltijd.AllowMinSign = False
    Me.lgs_SchaalSalarisVoltijd.AutoFill = False
    Me.lgs_SchaalSalarisVoltijd.Currency = False
    Me.lgs_SchaalSalarisVoltijd.Location = New System.Drawing.Point(204, 162)
    Me.lgs_SchaalSalarisVoltijd.MaxLength = 10
    Me.lgs_SchaalSalarisVoltijd.Name = "lgs_SchaalSalarisVoltijd"
    Me.lgs_SchaalSalarisVoltijd.Percentage = False
    Me.lgs_SchaalSalarisVoltijd.SelectAllOnFocus = True
    Me.lgs_SchaalSalarisVoltijd.Size = New System.Drawing.Size(95, 20)
    Me.lgs_SchaalSalarisVoltijd.TabIndex = 1
    Me.lgs_SchaalSalarisVoltijd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.lgs_SchaalSalarisVoltijd.VerplichtNegatief = False
    '
    'lst_TabelPeriode
    '
    Me.lst_TabelPeriode.BackColor = System.Drawing.SystemColors.Window
    Me.lst_TabelPeriode.FormattingEnabled = True
    Me.lst_TabelPeriode.Items.AddRange(New Object() {"Maand", "Week", "4 Weken", "Kwartaal", "Dag", "Jaar"})
    Me.lst_TabelPeriode.Location = New System.Drawing.Point(21, 42)
    Me.lst_TabelPeriode.Name = "lst_TabelPeriode"
    Me.lst_TabelPeriode.Size = New System.Drawing.Size(111, 95)
    Me.lst_TabelPeriode.TabIndex = 0
    '
    'lbl_TabelPeriode
    '
    Me.lbl_TabelPeriode.AutoSize = True
    Me.lbl_TabelPeriode.Location = New System.Drawing.Point(18, 22)
    Me.lbl_TabelPeriode.Name = "lbl_TabelPeriode"
    Me.lbl_TabelPeriode.Size = New System.Drawing.Size(119, 13)
    Me.lbl_TabelPeriode.TabIndex = 11
    Me.lbl_TabelPeriode.Text = "Loon wordt betaald per:"
    '
    'cmd_LoonCodeWijzigen
    '
    Me.cmd_LoonCodeWijzigen.Enabled = False
    Me.cmd_LoonCodeWijzigen.Location = New System.Drawing.Point(609, 209)
    Me.cmd_LoonCodeWijzigen.Name = "cmd_LoonCodeWijzigen"
    Me.cmd_LoonCodeWijzigen.Size = New System.Drawing.Size(90, 23)
    Me.cmd_LoonCodeWijzigen.TabIndex = 12
    Me.cmd_LoonCodeWijzigen.Text = "Wijzigen"
    Me.cmd_LoonCodeWijzigen.UseVisualStyleBackColor = True
    '
    'cmd_LoonCodeVerwijderen
    '
    Me.cmd_LoonCodeVerwijderen.Enabled = False
    Me.cmd_LoonCodeVerwijderen.Location = New System.Drawing.Point(504, 209)
    Me.cmd_LoonCodeVerwijderen.Name = "cmd_LoonCodeVerwijderen"
    Me.cmd_LoonCodeVerwijderen.Size = New System.Drawing.Size(90, 23)
    Me.cmd_LoonCodeVerwijderen.TabIndex = 11
    Me.cmd_LoonCodeVerwijderen.Text = "Verwijderen"
    Me.cmd_LoonCodeVerwijderen.UseVisualStyleBackColor = True
    '
    'lbl_LoonCodes
    '
    Me.lbl_LoonCodes.AutoSize = True
    Me.lbl_LoonCodes.Location = New System.Drawing.Point(390, 22)
    Me.lbl_LoonCodes.Name = "lbl_LoonCodes"
    Me.lbl_LoonCodes.Size = New System.Drawing.Size(60, 13)
    Me.lbl_LoonCodes.TabIndex = 8
    Me.lbl_LoonCodes.Text = "Looncodes"
    '
    'dgv_LoonCodes
    '
    Me.dgv_LoonCodes.AllowUserToAddRows = False
    Me.dgv_LoonCodes.AllowUserToDeleteRows = False
    Me.dgv_LoonCodes.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
    DataGridViewCellStyle183.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle183.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    DataGridViewCellStyle183.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle183.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle183.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle183.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle183.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgv_LoonCodes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle183
    Me.dgv_LoonCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgv_LoonCodes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_LoonCodeNr, Me.col_Omschrijving, Me.col_Bedrag, Me.dummy})
    Me.dgv_LoonCodes.Location = New System.Drawing.Point(393, 43)
    Me.dgv_LoonCodes.MultiSelect = False
    Me.dgv_LoonCodes.Name = "dgv_LoonCodes"
    Me.dgv_LoonCodes.ReadOnly = True
    DataGridViewCellStyle184.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle184.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    DataGridViewCellStyle184.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle184.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle184.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle184.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle184.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgv_LoonCodes.RowHeadersDefaultCellStyle = DataGridViewCellStyle184
    Me.dgv_LoonCodes.RowHeadersWidth = 30
    Me.dgv_LoonCodes.RowTemplate.Height = 20
    Me.dgv_LoonCodes.RowTemplate.ReadOnly = True
    Me.dgv_LoonCodes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_LoonCodes.Size = New System.Drawing.Size(306, 160)
    Me.dgv_LoonCodes.TabIndex = 9
    '
    'col_LoonCodeNr
    '
    Me.col_LoonCodeNr.HeaderText = "Nr"
    Me.col_LoonCodeNr.Name = "col_LoonCodeNr"
    Me.col_LoonCodeNr.ReadOnly = True
    Me.col_LoonCodeNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.col_LoonCodeNr.Width = 37
    '
    'col_Omschrijving
    '
    Me.col_Omschrijving.HeaderText = "Omschrijving"
    Me.col_Omschrijving.Name = "col_Omschrijving"
    Me.col_Omschrijving.ReadOnly = True
    Me.col_Omschrijving.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.col_Omschrijving.Width = 160
    '
    'col_Bedrag
    '
    Me.col_Bedrag.HeaderText = "Bedrag"
    Me.col_Bedrag.Name = "col_Bedrag"
    Me.col_Bedrag.ReadOnly = True
    Me.col_Bedrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.col_Bedrag.Width = 60
    '
    'dummy
    '
    Me.dummy.HeaderText = ""
    Me.dummy.Name = "dummy"
    Me.dummy.ReadOnly = True
    Me.dummy.Width = 15
    '
    'cmd_LoonCodeToevoegen
    '
    Me.cmd_LoonCodeToevoegen.Location = New System.Drawing.Point(393, 209)
    Me.cmd_LoonCodeToevoegen.Name = "cmd_LoonCodeToevoegen"
    Me.cmd_LoonCodeToevoegen.Size = New System.Drawing.Size(95, 23)
    Me.cmd_LoonCodeToevoegen.TabIndex = 10
    Me.cmd_LoonCodeToevoegen.Text = "Toevoegen"
    Me.cmd_LoonCodeToevoegen.UseVisualStyleBackColor = True
    '
    'lbl_WerkNemerNummer
    '
    Me.lbl_WerkNemerNummer.AutoSize = True
    Me.lbl_WerkNemerNummer.Location = New System.Drawing.Point(32, 101)
    Me.lbl_WerkNemerNummer.Name = "lbl_WerkNemerNummer"
    Me.lbl_WerkNemerNummer.Size = New System.Drawing.Size(39, 13)
    Me.lbl_WerkNemerNummer.TabIndex = 2
    Me.lbl_WerkNemerNummer.Text = "Label1"
    '
    'lbl_AchterNaam
    '
    Me.lbl_AchterNaam.AutoSize = True
    End Sub

#End Region

End Class
