Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.txt_Straat.Size = New System.Drawing.Size(173, 20)
        Me.txt_Straat.TabIndex = 2
        Me.txt_VoorVoegsel.Location = New System.Drawing.Point(249, 19)
        Me.txt_VoorVoegsel.Name = "txt_VoorVoegsel"
        Me.txt_VoorVoegsel.Size = New System.Drawing.Size(75, 20)
        Me.txt_VoorVoegsel.TabIndex = 1
        Me.txt_VoorLetters.Location = New System.Drawing.Point(151, 19)
        Me.txt_VoorLetters.Name = "txt_VoorLetters"
        Me.txt_VoorLetters.Size = New System.Drawing.Size(91, 20)
        Me.txt_VoorLetters.TabIndex = 0
        Me.lbl_HuisNummer.AutoSize = True
        Me.lbl_HuisNummer.Location = New System.Drawing.Point(18, 69)
        Me.lbl_HuisNummer.Name = "lbl_HuisNummer"
        Me.lbl_HuisNummer.Size = New System.Drawing.Size(65, 13)
        Me.lbl_HuisNummer.TabIndex = 3
        Me.lbl_HuisNummer.Text = "Huisnummer"
        Me.lbl_Straat.AutoSize = True
        Me.lbl_Straat.Location = New System.Drawing.Point(18, 45)
        Me.lbl_Straat.Name = "lbl_Straat"
        Me.lbl_Straat.Size = New System.Drawing.Size(35, 13)
        Me.lbl_Straat.TabIndex = 2
        Me.lbl_Straat.Text = "Straat"
        Me.lbl_VoorLetters.AutoSize = True
        Me.lbl_VoorLetters.Location = New System.Drawing.Point(18, 22)
        Me.lbl_VoorLetters.Name = "lbl_VoorLetters"
        Me.lbl_VoorLetters.Size = New System.Drawing.Size(127, 13)
        Me.lbl_VoorLetters.TabIndex = 1
        Me.lbl_VoorLetters.Text = "Voorletters + voorvoegsel"
        Me.tpg_Banken.Controls.Add(Me.chk_Clieop03)
        Me.tpg_Banken.Controls.Add(Me.tbc_Banken)
        Me.tpg_Banken.Location = New System.Drawing.Point(4, 22)
        Me.tpg_Banken.Name = "tpg_Banken"
        Me.tpg_Banken.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_Banken.Size = New System.Drawing.Size(727, 431)
        Me.tpg_Banken.TabIndex = 1
        Me.tpg_Banken.Text = "Banken"
        '
        'chk_Clieop03
        '
        Me.chk_Clieop03.AutoSize = True
        Me.chk_Clieop03.Location = New System.Drawing.Point(22, 347)
        Me.chk_Clieop03.Name = "chk_Clieop03"
        Me.chk_Clieop03.Size = New System.Drawing.Size(223, 17)
        Me.chk_Clieop03.TabIndex = 1
        Me.chk_Clieop03.Text = "Deze werknemer niet meenemen in SEPA"
        Me.chk_Clieop03.UseVisualStyleBackColor = True
        '
        'tbc_Banken
        '
        Me.tbc_Banken.Controls.Add(Me.tpg_BankenNetto1)
        Me.tbc_Banken.Controls.Add(Me.tpg_BankenNetto2)
        Me.tbc_Banken.Controls.Add(Me.tpg_BankenNetto3)
        Me.tbc_Banken.Controls.Add(Me.tpg_BankenReserve)
        Me.tbc_Banken.Controls.Add(Me.tpg_BankenLevensloop)
        Me.tbc_Banken.Controls.Add(Me.tpg_BankenBankSpaar)
        Me.tbc_Banken.ItemSize = New System.Drawing.Size(86, 18)
        Me.tbc_Banken.Location = New System.Drawing.Point(18, 22)
        Me.tbc_Banken.Name = "tbc_Banken"
        Me.tbc_Banken.SelectedIndex = 0
        Me.tbc_Banken.Size = New System.Drawing.Size(521, 299)
        Me.tbc_Banken.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbc_Banken.TabIndex = 0
        '
        'tpg_BankenNetto1
        '
        Me.tpg_BankenNetto1.Controls.Add(Me.lgs_Netto1RekNr)
        Me.tpg_BankenNetto1.Controls.Add(Me.txt_Netto1Woonplaats)
        Me.tpg_BankenNetto1.Controls.Add(Me.txt_Netto1Begunstigde)
        Me.tpg_BankenNetto1.Controls.Add(Me.lbl_Netto1Woonplaats)
        Me.tpg_BankenNetto1.Controls.Add(Me.lbl_Netto1Begunstigde)
        Me.tpg_BankenNetto1.Controls.Add(Me.chk_Netto1Printen)
        Me.tpg_BankenNetto1.Controls.Add(Me.txt_Netto1Omschrijving)
        Me.tpg_BankenNetto1.Controls.Add(Me.txt_Netto1Bic)
        Me.tpg_BankenNetto1.Controls.Add(Me.lbl_Netto1Omschrijving)
        Me.tpg_BankenNetto1.Controls.Add(Me.lbl_Netto1Bic)
        Me.tpg_BankenNetto1.Controls.Add(Me.lbl_Netto1RekNr)
        Me.tpg_BankenNetto1.Location = New System.Drawing.Point(4, 22)
        Me.tpg_BankenNetto1.Name = "tpg_BankenNetto1"
        Me.tpg_BankenNetto1.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_BankenNetto1.Size = New System.Drawing.Size(513, 273)
        Me.tpg_BankenNetto1.TabIndex = 0
        Me.tpg_BankenNetto1.Text = "Netto"
        '
        'lgs_Netto1RekNr
        '
        Me.lgs_Netto1RekNr.AllowEmptyField = True
        Me.lgs_Netto1RekNr.Location = New System.Drawing.Point(130, 22)
        Me.lgs_Netto1RekNr.MaxLength = 34
        Me.lgs_Netto1RekNr.Name = "lgs_Netto1RekNr"
        Me.lgs_Netto1RekNr.NoErrorMessage = False
        Me.lgs_Netto1RekNr.SelectAllOnFocus = True
        Me.lgs_Netto1RekNr.Size = New System.Drawing.Size(160, 20)
        Me.lgs_Netto1RekNr.TabIndex = 0
        '
        'txt_Netto1Woonplaats
        '
        Me.txt_Netto1Woonplaats.Location = New System.Drawing.Point(130, 173)
        Me.txt_Netto1Woonplaats.MaxLength = 22
        Me.txt_Netto1Woonplaats.Name = "txt_Netto1Woonplaats"
        Me.txt_Netto1Woonplaats.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto1Woonplaats.TabIndex = 21
        '
        'txt_Netto1Begunstigde
        '
        Me.txt_Netto1Begunstigde.Location = New System.Drawing.Point(130, 144)
        Me.txt_Netto1Begunstigde.MaxLength = 20
        Me.txt_Netto1Begunstigde.Name = "txt_Netto1Begunstigde"
        Me.txt_Netto1Begunstigde.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto1Begunstigde.TabIndex = 20
        '
        'lbl_Netto1Woonplaats
        '
        Me.lbl_Netto1Woonplaats.AutoSize = True
        Me.lbl_Netto1Woonplaats.Location = New System.Drawing.Point(16, 176)
        Me.lbl_Netto1Woonplaats.Name = "lbl_Netto1Woonplaats"
        Me.lbl_Netto1Woonplaats.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Netto1Woonplaats.TabIndex = 19
        Me.lbl_Netto1Woonplaats.Text = "Woonplaats"
        '
        'lbl_Netto1Begunstigde
        '
        Me.lbl_Netto1Begunstigde.AutoSize = True
        Me.lbl_Netto1Begunstigde.Location = New System.Drawing.Point(16, 147)
        Me.lbl_Netto1Begunstigde.Name = "lbl_Netto1Begunstigde"
        Me.lbl_Netto1Begunstigde.Size = New System.Drawing.Size(66, 13)
        Me.lbl_Netto1Begunstigde.TabIndex = 18
        Me.lbl_Netto1Begunstigde.Text = "Begunstigde"
        '
        'chk_Netto1Printen
        '
        Me.chk_Netto1Printen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Netto1Printen.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Netto1Printen.Location = New System.Drawing.Point(15, 116)
        Me.chk_Netto1Printen.Name = "chk_Netto1Printen"
        Me.chk_Netto1Printen.Size = New System.Drawing.Size(276, 17)
        Me.chk_Netto1Printen.TabIndex = 17
        Me.chk_Netto1Printen.Text = "Omschrijving printen op de salarisspecificatie         "
        Me.chk_Netto1Printen.UseVisualStyleBackColor = True
        '
        'txt_Netto1Omschrijving
        '
        Me.txt_Netto1Omschrijving.Location = New System.Drawing.Point(130, 81)
        Me.txt_Netto1Omschrijving.MaxLength = 31
        Me.txt_Netto1Omschrijving.Name = "txt_Netto1Omschrijving"
        Me.txt_Netto1Omschrijving.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto1Omschrijving.TabIndex = 1
        '
        'txt_Netto1Bic
        '
        Me.txt_Netto1Bic.Location = New System.Drawing.Point(130, 51)
        Me.txt_Netto1Bic.Name = "txt_Netto1Bic"
        Me.txt_Netto1Bic.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto1Bic.TabIndex = 15
        Me.txt_Netto1Bic.TabStop = False
        '
        'lbl_Netto1Omschrijving
        '
        Me.lbl_Netto1Omschrijving.AutoSize = True
        Me.lbl_Netto1Omschrijving.Location = New System.Drawing.Point(16, 84)
        Me.lbl_Netto1Omschrijving.Name = "lbl_Netto1Omschrijving"
        Me.lbl_Netto1Omschrijving.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Netto1Omschrijving.TabIndex = 13
        Me.lbl_Netto1Omschrijving.Text = "Omschrijving"
        '
        'lbl_Netto1Bic
        '
        Me.lbl_Netto1Bic.AutoSize = True
        Me.lbl_Netto1Bic.Location = New System.Drawing.Point(16, 54)
        Me.lbl_Netto1Bic.Name = "lbl_Netto1Bic"
        Me.lbl_Netto1Bic.Size = New System.Drawing.Size(24, 13)
        Me.lbl_Netto1Bic.TabIndex = 12
        Me.lbl_Netto1Bic.Text = "BIC"
        '
        'lbl_Netto1RekNr
        '
        Me.lbl_Netto1RekNr.AutoSize = True
        Me.lbl_Netto1RekNr.Location = New System.Drawing.Point(16, 25)
        Me.lbl_Netto1RekNr.Name = "lbl_Netto1RekNr"
        Me.lbl_Netto1RekNr.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Netto1RekNr.TabIndex = 11
        Me.lbl_Netto1RekNr.Text = "IBAN"
        '
        'tpg_BankenNetto2
        '
        Me.tpg_BankenNetto2.Controls.Add(Me.Label8)
        Me.tpg_BankenNetto2.Controls.Add(Me.cbo_LoonCodeTab2)
        Me.tpg_BankenNetto2.Controls.Add(Me.lgs_Netto2RekNr)
        Me.tpg_BankenNetto2.Controls.Add(Me.txt_Netto2Woonplaats)
        Me.tpg_BankenNetto2.Controls.Add(Me.txt_Netto2Begunstigde)
        Me.tpg_BankenNetto2.Controls.Add(Me.lbl_Netto2Woonplaats)
        Me.tpg_BankenNetto2.Controls.Add(Me.lbl_Netto2Begunstigde)
        Me.tpg_BankenNetto2.Controls.Add(Me.chk_Netto2Printen)
        Me.tpg_BankenNetto2.Controls.Add(Me.txt_Netto2Omschrijving)
        Me.tpg_BankenNetto2.Controls.Add(Me.txt_Netto2Bic)
        Me.tpg_BankenNetto2.Controls.Add(Me.lbl_Netto2Omschrijving)
        Me.tpg_BankenNetto2.Controls.Add(Me.lbl_Netto2Bic)
        Me.tpg_BankenNetto2.Controls.Add(Me.lbl_Netto2Reknr)
        Me.tpg_BankenNetto2.Location = New System.Drawing.Point(4, 22)
        Me.tpg_BankenNetto2.Name = "tpg_BankenNetto2"
        Me.tpg_BankenNetto2.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_BankenNetto2.Size = New System.Drawing.Size(513, 273)
        Me.tpg_BankenNetto2.TabIndex = 1
        Me.tpg_BankenNetto2.Text = "Netto 2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Koppel aan looncode"
        '
        'cbo_LoonCodeTab2
        '
        Me.cbo_LoonCodeTab2.FormattingEnabled = True
        Me.cbo_LoonCodeTab2.Location = New System.Drawing.Point(130, 202)
        Me.cbo_LoonCodeTab2.Name = "cbo_LoonCodeTab2"
        Me.cbo_LoonCodeTab2.Size = New System.Drawing.Size(260, 21)
        Me.cbo_LoonCodeTab2.TabIndex = 37
        '
        'lgs_Netto2RekNr
        '
        Me.lgs_Netto2RekNr.AllowEmptyField = True
        Me.lgs_Netto2RekNr.Location = New System.Drawing.Point(130, 22)
        Me.lgs_Netto2RekNr.MaxLength = 34
        Me.lgs_Netto2RekNr.Name = "lgs_Netto2RekNr"
        Me.lgs_Netto2RekNr.NoErrorMessage = False
        Me.lgs_Netto2RekNr.SelectAllOnFocus = True
        Me.lgs_Netto2RekNr.Size = New System.Drawing.Size(160, 20)
        Me.lgs_Netto2RekNr.TabIndex = 24
        '
        'txt_Netto2Woonplaats
        '
        Me.txt_Netto2Woonplaats.Location = New System.Drawing.Point(130, 173)
        Me.txt_Netto2Woonplaats.MaxLength = 22
        Me.txt_Netto2Woonplaats.Name = "txt_Netto2Woonplaats"
        Me.txt_Netto2Woonplaats.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto2Woonplaats.TabIndex = 32
        '
        'txt_Netto2Begunstigde
        '
        Me.txt_Netto2Begunstigde.Location = New System.Drawing.Point(130, 144)
        Me.txt_Netto2Begunstigde.MaxLength = 20
        Me.txt_Netto2Begunstigde.Name = "txt_Netto2Begunstigde"
        Me.txt_Netto2Begunstigde.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto2Begunstigde.TabIndex = 31
        '
        'lbl_Netto2Woonplaats
        '
        Me.lbl_Netto2Woonplaats.AutoSize = True
        Me.lbl_Netto2Woonplaats.Location = New System.Drawing.Point(16, 176)
        Me.lbl_Netto2Woonplaats.Name = "lbl_Netto2Woonplaats"
        Me.lbl_Netto2Woonplaats.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Netto2Woonplaats.TabIndex = 30
        Me.lbl_Netto2Woonplaats.Text = "Woonplaats"
        '
        'lbl_Netto2Begunstigde
        '
        Me.lbl_Netto2Begunstigde.AutoSize = True
        Me.lbl_Netto2Begunstigde.Location = New System.Drawing.Point(16, 147)
        Me.lbl_Netto2Begunstigde.Name = "lbl_Netto2Begunstigde"
        Me.lbl_Netto2Begunstigde.Size = New System.Drawing.Size(66, 13)
        Me.lbl_Netto2Begunstigde.TabIndex = 29
        Me.lbl_Netto2Begunstigde.Text = "Begunstigde"
        '
        'chk_Netto2Printen
        '
        Me.chk_Netto2Printen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Netto2Printen.Location = New System.Drawing.Point(15, 116)
        Me.chk_Netto2Printen.Name = "chk_Netto2Printen"
        Me.chk_Netto2Printen.Size = New System.Drawing.Size(276, 17)
        Me.chk_Netto2Printen.TabIndex = 28
        Me.chk_Netto2Printen.Text = "Omschrijving printen op de salarisspecificatie         "
        Me.chk_Netto2Printen.UseVisualStyleBackColor = True
        '
        'txt_Netto2Omschrijving
        '
        Me.txt_Netto2Omschrijving.Location = New System.Drawing.Point(130, 81)
        Me.txt_Netto2Omschrijving.MaxLength = 31
        Me.txt_Netto2Omschrijving.Name = "txt_Netto2Omschrijving"
        Me.txt_Netto2Omschrijving.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto2Omschrijving.TabIndex = 27
        '
        'txt_Netto2Bic
        '
        Me.txt_Netto2Bic.Location = New System.Drawing.Point(130, 51)
        Me.txt_Netto2Bic.Name = "txt_Netto2Bic"
        Me.txt_Netto2Bic.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto2Bic.TabIndex = 26
        Me.txt_Netto2Bic.TabStop = False
        '
        'lbl_Netto2Omschrijving
        '
        Me.lbl_Netto2Omschrijving.AutoSize = True
        Me.lbl_Netto2Omschrijving.Location = New System.Drawing.Point(16, 84)
        Me.lbl_Netto2Omschrijving.Name = "lbl_Netto2Omschrijving"
        Me.lbl_Netto2Omschrijving.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Netto2Omschrijving.TabIndex = 24
        Me.lbl_Netto2Omschrijving.Text = "Omschrijving"
        '
        'lbl_Netto2Bic
        '
        Me.lbl_Netto2Bic.AutoSize = True
        Me.lbl_Netto2Bic.Location = New System.Drawing.Point(16, 54)
        Me.lbl_Netto2Bic.Name = "lbl_Netto2Bic"
        Me.lbl_Netto2Bic.Size = New System.Drawing.Size(24, 13)
        Me.lbl_Netto2Bic.TabIndex = 23
        Me.lbl_Netto2Bic.Text = "BIC"
        '
        'lbl_Netto2Reknr
        '
        Me.lbl_Netto2Reknr.AutoSize = True
        Me.lbl_Netto2Reknr.Location = New System.Drawing.Point(16, 25)
        Me.lbl_Netto2Reknr.Name = "lbl_Netto2Reknr"
        Me.lbl_Netto2Reknr.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Netto2Reknr.TabIndex = 22
        Me.lbl_Netto2Reknr.Text = "IBAN"
        '
        'tpg_BankenNetto3
        '
        Me.tpg_BankenNetto3.Controls.Add(Me.lbl_LoonCodeTab3)
        Me.tpg_BankenNetto3.Controls.Add(Me.cbo_LoonCodeTab3)
        Me.tpg_BankenNetto3.Controls.Add(Me.lgs_Netto3RekNr)
        Me.tpg_BankenNetto3.Controls.Add(Me.txt_Netto3Woonplaats)
        Me.tpg_BankenNetto3.Controls.Add(Me.txt_Netto3Begunstigde)
        Me.tpg_BankenNetto3.Controls.Add(Me.lbl_Netto3Woonplaats)
        Me.tpg_BankenNetto3.Controls.Add(Me.lbl_Netto3Begunstigde)
        Me.tpg_BankenNetto3.Controls.Add(Me.chk_Netto3Printen)
        Me.tpg_BankenNetto3.Controls.Add(Me.txt_Netto3Omschrijving)
        Me.tpg_BankenNetto3.Controls.Add(Me.txt_Netto3Bic)
        Me.tpg_BankenNetto3.Controls.Add(Me.lbl_Netto3Omschrijving)
        Me.tpg_BankenNetto3.Controls.Add(Me.lbl_Netto3Bic)
        Me.tpg_BankenNetto3.Controls.Add(Me.lbl_Netto3RekNr)
        Me.tpg_BankenNetto3.Location = New System.Drawing.Point(4, 22)
        Me.tpg_BankenNetto3.Name = "tpg_BankenNetto3"
        Me.tpg_BankenNetto3.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_BankenNetto3.Size = New System.Drawing.Size(513, 273)
        Me.tpg_BankenNetto3.TabIndex = 2
        Me.tpg_BankenNetto3.Text = "Netto 3"
        '
        'lbl_LoonCodeTab3
        '
        Me.lbl_LoonCodeTab3.AutoSize = True
        Me.lbl_LoonCodeTab3.Location = New System.Drawing.Point(16, 205)
        Me.lbl_LoonCodeTab3.Name = "lbl_LoonCodeTab3"
        Me.lbl_LoonCodeTab3.Size = New System.Drawing.Size(108, 13)
        Me.lbl_LoonCodeTab3.TabIndex = 45
        Me.lbl_LoonCodeTab3.Text = "Koppel aan looncode"
        '
        'cbo_LoonCodeTab3
        '
        Me.cbo_LoonCodeTab3.FormattingEnabled = True
        Me.cbo_LoonCodeTab3.Location = New System.Drawing.Point(130, 202)
        Me.cbo_LoonCodeTab3.Name = "cbo_LoonCodeTab3"
        Me.cbo_LoonCodeTab3.Size = New System.Drawing.Size(260, 21)
        Me.cbo_LoonCodeTab3.TabIndex = 44
        '
        'lgs_Netto3RekNr
        '
        Me.lgs_Netto3RekNr.AllowEmptyField = True
        Me.lgs_Netto3RekNr.Location = New System.Drawing.Point(130, 22)
        Me.lgs_Netto3RekNr.MaxLength = 34
        Me.lgs_Netto3RekNr.Name = "lgs_Netto3RekNr"
        Me.lgs_Netto3RekNr.NoErrorMessage = False
        Me.lgs_Netto3RekNr.SelectAllOnFocus = True
        Me.lgs_Netto3RekNr.Size = New System.Drawing.Size(160, 20)
        Me.lgs_Netto3RekNr.TabIndex = 36
        '
        'txt_Netto3Woonplaats
        '
        Me.txt_Netto3Woonplaats.Location = New System.Drawing.Point(130, 173)
        Me.txt_Netto3Woonplaats.MaxLength = 22
        Me.txt_Netto3Woonplaats.Name = "txt_Netto3Woonplaats"
        Me.txt_Netto3Woonplaats.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto3Woonplaats.TabIndex = 43
        '
        'txt_Netto3Begunstigde
        '
        Me.txt_Netto3Begunstigde.Location = New System.Drawing.Point(130, 144)
        Me.txt_Netto3Begunstigde.MaxLength = 20
        Me.txt_Netto3Begunstigde.Name = "txt_Netto3Begunstigde"
        Me.txt_Netto3Begunstigde.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto3Begunstigde.TabIndex = 42
        '
        'lbl_Netto3Woonplaats
        '
        Me.lbl_Netto3Woonplaats.AutoSize = True
        Me.lbl_Netto3Woonplaats.Location = New System.Drawing.Point(16, 176)
        Me.lbl_Netto3Woonplaats.Name = "lbl_Netto3Woonplaats"
        Me.lbl_Netto3Woonplaats.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Netto3Woonplaats.TabIndex = 41
        Me.lbl_Netto3Woonplaats.Text = "Woonplaats"
        '
        'lbl_Netto3Begunstigde
        '
        Me.lbl_Netto3Begunstigde.AutoSize = True
        Me.lbl_Netto3Begunstigde.Location = New System.Drawing.Point(16, 147)
        Me.lbl_Netto3Begunstigde.Name = "lbl_Netto3Begunstigde"
        Me.lbl_Netto3Begunstigde.Size = New System.Drawing.Size(66, 13)
        Me.lbl_Netto3Begunstigde.TabIndex = 40
        Me.lbl_Netto3Begunstigde.Text = "Begunstigde"
        '
        'chk_Netto3Printen
        '
        Me.chk_Netto3Printen.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chk_Netto3Printen.Location = New System.Drawing.Point(15, 116)
        Me.chk_Netto3Printen.Name = "chk_Netto3Printen"
        Me.chk_Netto3Printen.Size = New System.Drawing.Size(276, 17)
        Me.chk_Netto3Printen.TabIndex = 39
        Me.chk_Netto3Printen.Text = "Omschrijving printen op de salarisspecificatie         "
        Me.chk_Netto3Printen.UseVisualStyleBackColor = True
        '
        'txt_Netto3Omschrijving
        '
        Me.txt_Netto3Omschrijving.Location = New System.Drawing.Point(130, 81)
        Me.txt_Netto3Omschrijving.MaxLength = 31
        Me.txt_Netto3Omschrijving.Name = "txt_Netto3Omschrijving"
        Me.txt_Netto3Omschrijving.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto3Omschrijving.TabIndex = 38
        '
        'txt_Netto3Bic
        '
        Me.txt_Netto3Bic.Location = New System.Drawing.Point(130, 51)
        Me.txt_Netto3Bic.Name = "txt_Netto3Bic"
        Me.txt_Netto3Bic.Size = New System.Drawing.Size(160, 20)
        Me.txt_Netto3Bic.TabIndex = 37
        Me.txt_Netto3Bic.TabStop = False
        '
        'lbl_Netto3Omschrijving
        '
        Me.lbl_Netto3Omschrijving.AutoSize = True
        Me.lbl_Netto3Omschrijving.Location = New System.Drawing.Point(16, 84)
        Me.lbl_Netto3Omschrijving.Name = "lbl_Netto3Omschrijving"
        Me.lbl_Netto3Omschrijving.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Netto3Omschrijving.TabIndex = 35
        Me.lbl_Netto3Omschrijving.Text = "Omschrijving"
        '
        'lbl_Netto3Bic
        '
        Me.lbl_Netto3Bic.AutoSize = True
        Me.lbl_Netto3Bic.Location = New System.Drawing.Point(16, 54)
        Me.lbl_Netto3Bic.Name = "lbl_Netto3Bic"
        Me.lbl_Netto3Bic.Size = New System.Drawing.Size(24, 13)
        Me.lbl_Netto3Bic.TabIndex = 34
        Me.lbl_Netto3Bic.Text = "BIC"
        '
        'lbl_Netto3RekNr
        '
        Me.lbl_Netto3RekNr.AutoSize = True
        Me.lbl_Netto3RekNr.Location = New System.Drawing.Point(16, 25)
        Me.lbl_Netto3RekNr.Name = "lbl_Netto3RekNr"
        Me.lbl_Netto3RekNr.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Netto3RekNr.TabIndex = 33
        Me.lbl_Netto3RekNr.Text = "IBAN"
        '
        'tpg_BankenReserve
        '
        Me.tpg_BankenReserve.Controls.Add(Me.lbl_LoonCodeTab4)
        Me.tpg_BankenReserve.Controls.Add(Me.cbo_LoonCodeTab4)
        Me.tpg_BankenReserve.Controls.Add(Me.lgs_ReserveRekNr)
        Me.tpg_BankenReserve.Controls.Add(Me.txt_ReserveWoonplaats)
        Me.tpg_BankenReserve.Controls.Add(Me.txt_ReserveBegunstigde)
        Me.tpg_BankenReserve.Controls.Add(Me.lbl_ReserveWoonplaats)
        Me.tpg_BankenReserve.Controls.Add(Me.lbl_ReserveBegunstigde)
        Me.tpg_BankenReserve.Controls.Add(Me.chk_ReservePrinten)
        Me.tpg_BankenReserve.Controls.Add(Me.txt_ReserveOmschrijving)
        Me.tpg_BankenReserve.Controls.Add(Me.txt_ReserveBic)
        Me.tpg_BankenReserve.Controls.Add(Me.lbl_ReserveOmschrijving)
        Me.tpg_BankenReserve.Controls.Add(Me.lbl_ReserveBic)
        Me.tpg_BankenReserve.Controls.Add(Me.lbl_ReserveRekNr)
        Me.tpg_BankenReserve.Location = New System.Drawing.Point(4, 22)
        Me.tpg_BankenReserve.Name = "tpg_BankenReserve"
        Me.tpg_BankenReserve.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_BankenReserve.Size = New System.Drawing.Size(513, 273)
        Me.tpg_BankenReserve.TabIndex = 3
        Me.tpg_BankenReserve.Text = "Netto 4"
        '
        'lbl_LoonCodeTab4
        '
        Me.lbl_LoonCodeTab4.AutoSize = True
        Me.lbl_LoonCodeTab4.Location = New System.Drawing.Point(16, 205)
        Me.lbl_LoonCodeTab4.Name = "lbl_LoonCodeTab4"
        Me.lbl_LoonCodeTab4.Size = New System.Drawing.Size(108, 13)
        Me.lbl_LoonCodeTab4.TabIndex = 47
        Me.lbl_LoonCodeTab4.Text = "Koppel aan looncode"
        '
        'cbo_LoonCodeTab4
        '
        Me.cbo_LoonCodeTab4.FormattingEnabled = True
        Me.cbo_LoonCodeTab4.Location = New System.Drawing.Point(130, 202)
        Me.cbo_LoonCodeTab4.Name = "cbo_LoonCodeTab4"
        Me.cbo_LoonCodeTab4.Size = New System.Drawing.Size(260, 21)
        Me.cbo_LoonCodeTab4.TabIndex = 46
        '
        'lgs_ReserveRekNr
        '
        Me.lgs_ReserveRekNr.AllowEmptyField = True
        Me.lgs_ReserveRekNr.Location = New System.Drawing.Point(130, 22)
        Me.lgs_ReserveRekNr.MaxLength = 34
        Me.lgs_ReserveRekNr.Name = "lgs_ReserveRekNr"
        Me.lgs_ReserveRekNr.NoErrorMessage = False
        Me.lgs_ReserveRekNr.SelectAllOnFocus = True
        Me.lgs_ReserveRekNr.Size = New System.Drawing.Size(160, 20)
        Me.lgs_ReserveRekNr.TabIndex = 25
        '
        'txt_ReserveWoonplaats
        '
        Me.txt_ReserveWoonplaats.Location = New System.Drawing.Point(130, 173)
        Me.txt_ReserveWoonplaats.MaxLength = 22
        Me.txt_ReserveWoonplaats.Name = "txt_ReserveWoonplaats"
        Me.txt_ReserveWoonplaats.Size = New System.Drawing.Size(160, 20)
        Me.txt_ReserveWoonplaats.TabIndex = 32
        '
        'txt_ReserveBegunstigde
        '
        Me.txt_ReserveBegunstigde.Location = New System.Drawing.Point(130, 144)
        Me.txt_ReserveBegunstigde.MaxLength = 20
        Me.txt_ReserveBegunstigde.Name = "txt_ReserveBegunstigde"
        Me.txt_ReserveBegunstigde.Size = New System.Drawing.Size(160, 20)
        Me.txt_ReserveBegunstigde.TabIndex = 31
        '
        'lbl_ReserveWoonplaats
        '
        Me.lbl_ReserveWoonplaats.AutoSize = True
        Me.lbl_ReserveWoonplaats.Location = New System.Drawing.Point(16, 176)
        Me.lbl_ReserveWoonplaats.Name = "lbl_ReserveWoonplaats"
        Me.lbl_ReserveWoonplaats.Size = New System.Drawing.Size(64, 13)
        Me.lbl_ReserveWoonplaats.TabIndex = 30
        Me.lbl_ReserveWoonplaats.Text = "Woonplaats"
        '
        'lbl_ReserveBegunstigde
        '
        Me.lbl_ReserveBegunstigde.AutoSize = True
        Me.lbl_ReserveBegunstigde.Location = New System.Drawing.Point(16, 147)
        Me.lbl_ReserveBegunstigde.Name = "lbl_ReserveBegunstigde"
        Me.lbl_ReserveBegunstigde.Size = New System.Drawing.Size(66, 13)
        Me.lbl_ReserveBegunstigde.TabIndex = 29
        Me.lbl_ReserveBegunstigde.Text = "Begunstigde"
        '
        'chk_ReservePrinten
        '
        Me.chk_ReservePrinten.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chk_ReservePrinten.Location = New System.Drawing.Point(15, 116)
        Me.chk_ReservePrinten.Name = "chk_ReservePrinten"
        Me.chk_ReservePrinten.Size = New System.Drawing.Size(276, 17)
        Me.chk_ReservePrinten.TabIndex = 28
        Me.chk_ReservePrinten.Text = "Omschrijving printen op de salarisspecificatie         "
        Me.chk_ReservePrinten.UseVisualStyleBackColor = True
        '
        'txt_ReserveOmschrijving
        '
        Me.txt_ReserveOmschrijving.Location = New System.Drawing.Point(130, 81)
        Me.txt_ReserveOmschrijving.MaxLength = 31
        Me.txt_ReserveOmschrijving.Name = "txt_ReserveOmschrijving"
        Me.txt_ReserveOmschrijving.Size = New System.Drawing.Size(160, 20)
        Me.txt_ReserveOmschrijving.TabIndex = 27
        '
        'txt_ReserveBic
        '
        Me.txt_ReserveBic.Location = New System.Drawing.Point(130, 51)
        Me.txt_ReserveBic.Name = "txt_ReserveBic"
        Me.txt_ReserveBic.Size = New System.Drawing.Size(160, 20)
        Me.txt_ReserveBic.TabIndex = 26
        Me.txt_ReserveBic.TabStop = False
        '
        'lbl_ReserveOmschrijving
        '
        Me.lbl_ReserveOmschrijving.AutoSize = True
        Me.lbl_ReserveOmschrijving.Location = New System.Drawing.Point(16, 84)
        Me.lbl_ReserveOmschrijving.Name = "lbl_ReserveOmschrijving"
        Me.lbl_ReserveOmschrijving.Size = New System.Drawing.Size(67, 13)
        Me.lbl_ReserveOmschrijving.TabIndex = 24
        Me.lbl_ReserveOmschrijving.Text = "Omschrijving"
        '
        'lbl_ReserveBic
        '
        Me.lbl_ReserveBic.AutoSize = True
        Me.lbl_ReserveBic.Location = New System.Drawing.Point(16, 54)
        Me.lbl_ReserveBic.Name = "lbl_ReserveBic"
        Me.lbl_ReserveBic.Size = New System.Drawing.Size(24, 13)
        Me.lbl_ReserveBic.TabIndex = 23
        Me.lbl_ReserveBic.Text = "BIC"
        '
        'lbl_ReserveRekNr
        '
        Me.lbl_ReserveRekNr.AutoSize = True
        Me.lbl_ReserveRekNr.Location = New System.Drawing.Point(16, 25)
        Me.lbl_ReserveRekNr.Name = "lbl_ReserveRekNr"
        Me.lbl_ReserveRekNr.Size = New System.Drawing.Size(32, 13)
        Me.lbl_ReserveRekNr.TabIndex = 22
        Me.lbl_ReserveRekNr.Text = "IBAN"
        '
        'tpg_BankenLevensloop
        '
        Me.tpg_BankenLevensloop.Controls.Add(Me.lbl_LoonCodeTab5)
        Me.tpg_BankenLevensloop.Controls.Add(Me.cbo_LoonCodeTab5)
        Me.tpg_BankenLevensloop.Controls.Add(Me.lgs_LevensloopRekNr)
        Me.tpg_BankenLevensloop.Controls.Add(Me.txt_LevensloopWoonplaats)
        Me.tpg_BankenLevensloop.Controls.Add(Me.txt_LevensloopBegunstigde)
        Me.tpg_BankenLevensloop.Controls.Add(Me.lbl_LevensloopWoonplaats)
        Me.tpg_BankenLevensloop.Controls.Add(Me.lbl_LevensloopBegunstigde)
        Me.tpg_BankenLevensloop.Controls.Add(Me.chk_LevensloopPrinten)
        Me.tpg_BankenLevensloop.Controls.Add(Me.txt_LevensloopOmschrijving)
        Me.tpg_BankenLevensloop.Controls.Add(Me.txt_LevensloopBic)
        Me.tpg_BankenLevensloop.Controls.Add(Me.lbl_LevensloopOmschrijving)
        Me.tpg_BankenLevensloop.Controls.Add(Me.lbl_LevensloopBic)
        Me.tpg_BankenLevensloop.Controls.Add(Me.lbl_LevensloopRekNr)
        Me.tpg_BankenLevensloop.Location = New System.Drawing.Point(4, 22)
        Me.tpg_BankenLevensloop.Name = "tpg_BankenLevensloop"
        Me.tpg_BankenLevensloop.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_BankenLevensloop.Size = New System.Drawing.Size(513, 273)
        Me.tpg_BankenLevensloop.TabIndex = 4
        Me.tpg_BankenLevensloop.Text = "Levensloop"
        '
        'lbl_LoonCodeTab5
        '
        Me.lbl_LoonCodeTab5.AutoSize = True
        Me.lbl_LoonCodeTab5.Location = New System.Drawing.Point(16, 205)
        Me.lbl_LoonCodeTab5.Name = "lbl_LoonCodeTab5"
        Me.lbl_LoonCodeTab5.Size = New System.Drawing.Size(108, 13)
        Me.lbl_LoonCodeTab5.TabIndex = 49
        Me.lbl_LoonCodeTab5.Text = "Koppel aan looncode"
        '
        'cbo_LoonCodeTab5
        '
        Me.cbo_LoonCodeTab5.FormattingEnabled = True
        Me.cbo_LoonCodeTab5.Location = New System.Drawing.Point(130, 202)
        Me.cbo_LoonCodeTab5.Name = "cbo_LoonCodeTab5"
        Me.cbo_LoonCodeTab5.Size = New System.Drawing.Size(260, 21)
        Me.cbo_LoonCodeTab5.TabIndex = 48
        '
        'lgs_LevensloopRekNr
        '
        Me.lgs_LevensloopRekNr.AllowEmptyField = True
        Me.lgs_LevensloopRekNr.Location = New System.Drawing.Point(130, 22)
        Me.lgs_LevensloopRekNr.MaxLength = 34
        Me.lgs_LevensloopRekNr.Name = "lgs_LevensloopRekNr"
        Me.lgs_LevensloopRekNr.NoErrorMessage = False
        Me.lgs_LevensloopRekNr.SelectAllOnFocus = True
        Me.lgs_LevensloopRekNr.Size = New System.Drawing.Size(160, 20)
        Me.lgs_LevensloopRekNr.TabIndex = 25
        '
        'txt_LevensloopWoonplaats
        '
        Me.txt_LevensloopWoonplaats.Location = New System.Drawing.Point(130, 173)
        Me.txt_LevensloopWoonplaats.MaxLength = 22
        Me.txt_LevensloopWoonplaats.Name = "txt_LevensloopWoonplaats"
        Me.txt_LevensloopWoonplaats.Size = New System.Drawing.Size(160, 20)
        Me.txt_LevensloopWoonplaats.TabIndex = 32
        '
        'txt_LevensloopBegunstigde
        '
        Me.txt_LevensloopBegunstigde.Location = New System.Drawing.Point(130, 144)
        Me.txt_LevensloopBegunstigde.MaxLength = 20
        Me.txt_LevensloopBegunstigde.Name = "txt_LevensloopBegunstigde"
        Me.txt_LevensloopBegunstigde.Size = New System.Drawing.Size(160, 20)
        Me.txt_LevensloopBegunstigde.TabIndex = 31
        '
        'lbl_LevensloopWoonplaats
        '
        Me.lbl_LevensloopWoonplaats.AutoSize = True
        Me.lbl_LevensloopWoonplaats.Location = New System.Drawing.Point(16, 176)
        Me.lbl_LevensloopWoonplaats.Name = "lbl_LevensloopWoonplaats"
        Me.lbl_LevensloopWoonplaats.Size = New System.Drawing.Size(64, 13)
        Me.lbl_LevensloopWoonplaats.TabIndex = 30
        Me.lbl_LevensloopWoonplaats.Text = "Woonplaats"
        '
        'lbl_LevensloopBegunstigde
        '
        Me.lbl_LevensloopBegunstigde.AutoSize = True
        Me.lbl_LevensloopBegunstigde.Location = New System.Drawing.Point(16, 147)
        Me.lbl_LevensloopBegunstigde.Name = "lbl_LevensloopBegunstigde"
        Me.lbl_LevensloopBegunstigde.Size = New System.Drawing.Size(66, 13)
        Me.lbl_LevensloopBegunstigde.TabIndex = 29
        Me.lbl_LevensloopBegunstigde.Text = "Begunstigde"
        '
        'chk_LevensloopPrinten
        '
        Me.chk_LevensloopPrinten.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chk_LevensloopPrinten.Location = New System.Drawing.Point(15, 116)
        Me.chk_LevensloopPrinten.Name = "chk_LevensloopPrinten"
        Me.chk_LevensloopPrinten.Size = New System.Drawing.Size(276, 17)
        Me.chk_LevensloopPrinten.TabIndex = 28
        Me.chk_LevensloopPrinten.Text = "Omschrijving printen op de salarisspecificatie         "
        Me.chk_LevensloopPrinten.UseVisualStyleBackColor = True
        '
        'txt_LevensloopOmschrijving
        '
        Me.txt_LevensloopOmschrijving.Location = New System.Drawing.Point(130, 81)
        Me.txt_LevensloopOmschrijving.MaxLength = 31
        Me.txt_LevensloopOmschrijving.Name = "txt_LevensloopOmschrijving"
        Me.txt_LevensloopOmschrijving.Size = New System.Drawing.Size(160, 20)
        Me.txt_LevensloopOmschrijving.TabIndex = 27
        '
        'txt_LevensloopBic
        '
        Me.txt_LevensloopBic.Location = New System.Drawing.Point(130, 51)
        Me.txt_LevensloopBic.Name = "txt_LevensloopBic"
        Me.txt_LevensloopBic.Size = New System.Drawing.Size(160, 20)
        Me.txt_LevensloopBic.TabIndex = 26
        Me.txt_LevensloopBic.TabStop = False
        '
        'lbl_LevensloopOmschrijving
        '
        Me.lbl_LevensloopOmschrijving.AutoSize = True
        Me.lbl_LevensloopOmschrijving.Location = New System.Drawing.Point(16, 84)
        Me.lbl_LevensloopOmschrijving.Name = "lbl_LevensloopOmschrijving"
        Me.lbl_LevensloopOmschrijving.Size = New System.Drawing.Size(67, 13)
        Me.lbl_LevensloopOmschrijving.TabIndex = 24
        Me.lbl_LevensloopOmschrijving.Text = "Omschrijving"
        '
        'lbl_LevensloopBic
        '
        Me.lbl_LevensloopBic.AutoSize = True
        Me.lbl_LevensloopBic.Location = New System.Drawing.Point(16, 54)
        Me.lbl_LevensloopBic.Name = "lbl_LevensloopBic"
        Me.lbl_LevensloopBic.Size = New System.Drawing.Size(24, 13)
        Me.lbl_LevensloopBic.TabIndex = 23
        Me.lbl_LevensloopBic.Text = "BIC"
        '
        'lbl_LevensloopRekNr
        '
        Me.lbl_LevensloopRekNr.AutoSize = True
        Me.lbl_LevensloopRekNr.Location = New System.Drawing.Point(16, 25)
        Me.lbl_LevensloopRekNr.Name = "lbl_LevensloopRekNr"
        Me.lbl_LevensloopRekNr.Size = New System.Drawing.Size(32, 13)
        Me.lbl_LevensloopRekNr.TabIndex = 22
        Me.lbl_LevensloopRekNr.Text = "IBAN"
        '
        'tpg_BankenBankSpaar
        '
        Me.tpg_BankenBankSpaar.Controls.Add(Me.lbl_LoonCodeTab6)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.cbo_LoonCodeTab6)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.lgs_BankSpaarRekNr)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.txt_BankSpaarWoonplaats)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.txt_BankSpaarBegunstigde)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.Label1)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.Label2)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.chk_BankSpaarPrinten)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.txt_BankSpaarOmschrijving)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.txt_BankSpaarBic)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.Label5)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.Label6)
        Me.tpg_BankenBankSpaar.Controls.Add(Me.Label7)
        Me.tpg_BankenBankSpaar.Location = New System.Drawing.Point(4, 22)
        Me.tpg_BankenBankSpaar.Name = "tpg_BankenBankSpaar"
        Me.tpg_BankenBankSpaar.Size = New System.Drawing.Size(513, 273)
        Me.tpg_BankenBankSpaar.TabIndex = 5
        Me.tpg_BankenBankSpaar.Text = "Bankspaar"
        '
        'lbl_LoonCodeTab6
        '
        Me.lbl_LoonCodeTab6.AutoSize = True
        Me.lbl_LoonCodeTab6.Location = New System.Drawing.Point(16, 205)
        Me.lbl_LoonCodeTab6.Name = "lbl_LoonCodeTab6"
        Me.lbl_LoonCodeTab6.Size = New System.Drawing.Size(108, 13)
        Me.lbl_LoonCodeTab6.TabIndex = 51
        Me.lbl_LoonCodeTab6.Text = "Koppel aan looncode"
        '
        'cbo_LoonCodeTab6
        '
        Me.cbo_LoonCodeTab6.FormattingEnabled = True
        Me.cbo_LoonCodeTab6.Location = New System.Drawing.Point(130, 202)
        Me.cbo_LoonCodeTab6.Name = "cbo_LoonCodeTab6"
        Me.cbo_LoonCodeTab6.Size = New System.Drawing.Size(260, 21)
        Me.cbo_LoonCodeTab6.TabIndex = 50
        '
        'lgs_BankSpaarRekNr
        '
        Me.lgs_BankSpaarRekNr.AllowEmptyField = True
        Me.lgs_BankSpaarRekNr.Location = New System.Drawing.Point(130, 22)
        Me.lgs_BankSpaarRekNr.MaxLength = 34
        Me.lgs_BankSpaarRekNr.Name = "lgs_BankSpaarRekNr"
        Me.lgs_BankSpaarRekNr.NoErrorMessage = False
        Me.lgs_BankSpaarRekNr.SelectAllOnFocus = True
        Me.lgs_BankSpaarRekNr.Size = New System.Drawing.Size(160, 20)
        Me.lgs_BankSpaarRekNr.TabIndex = 36
        '
        'txt_BankSpaarWoonplaats
        '
        Me.txt_BankSpaarWoonplaats.Location = New System.Drawing.Point(130, 173)
        Me.txt_BankSpaarWoonplaats.MaxLength = 22
        Me.txt_BankSpaarWoonplaats.Name = "txt_BankSpaarWoonplaats"
        Me.txt_BankSpaarWoonplaats.Size = New System.Drawing.Size(160, 20)
        Me.txt_BankSpaarWoonplaats.TabIndex = 43
        '
        'txt_BankSpaarBegunstigde
        '
        Me.txt_BankSpaarBegunstigde.Location = New System.Drawing.Point(130, 144)
        Me.txt_BankSpaarBegunstigde.MaxLength = 20
        Me.txt_BankSpaarBegunstigde.Name = "txt_BankSpaarBegunstigde"
        Me.txt_BankSpaarBegunstigde.Size = New System.Drawing.Size(160, 20)
        Me.txt_BankSpaarBegunstigde.TabIndex = 42
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Woonplaats"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Begunstigde"
        '
        'chk_BankSpaarPrinten
        '
        Me.chk_BankSpaarPrinten.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chk_BankSpaarPrinten.Location = New System.Drawing.Point(15, 116)
        Me.chk_BankSpaarPrinten.Name = "chk_BankSpaarPrinten"
        Me.chk_BankSpaarPrinten.Size = New System.Drawing.Size(276, 17)
        Me.chk_BankSpaarPrinten.TabIndex = 39
        Me.chk_BankSpaarPrinten.Text = "Omschrijving printen op de salarisspecificatie         "
        Me.chk_BankSpaarPrinten.UseVisualStyleBackColor = True
        '
        'txt_BankSpaarOmschrijving
        '
        Me.txt_BankSpaarOmschrijving.Location = New System.Drawing.Point(130, 81)
        Me.txt_BankSpaarOmschrijving.MaxLength = 31
        Me.txt_BankSpaarOmschrijving.Name = "txt_BankSpaarOmschrijving"
        Me.txt_BankSpaarOmschrijving.Size = New System.Drawing.Size(160, 20)
        Me.txt_BankSpaarOmschrijving.TabIndex = 38
        '
        'txt_BankSpaarBic
        '
        Me.txt_BankSpaarBic.Location = New System.Drawing.Point(130, 51)
        Me.txt_BankSpaarBic.Name = "txt_BankSpaarBic"
        Me.txt_BankSpaarBic.Size = New System.Drawing.Size(160, 20)
        Me.txt_BankSpaarBic.TabIndex = 37
        Me.txt_BankSpaarBic.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Omschrijving"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "BIC"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "IBAN"
        '
        'tpg_CAO
        '
        Me.tpg_CAO.Controls.Add(Me.lblCodeCaoAlg)
        Me.tpg_CAO.Controls.Add(Me.cmd_CAO)
        Me.tpg_CAO.Controls.Add(Me.cbo_Cao)
        Me.tpg_CAO.Controls.Add(Me.grpUitzend)
        Me.tpg_CAO.Controls.Add(Me.lbl_BouwVerbijzonderingIkvCode)
        Me.tpg_CAO.Controls.Add(Me.cbo_BouwVerbijzonderingIkvCode)
        Me.tpg_CAO.Controls.Add(Me.grpDetail)
        Me.tpg_CAO.Controls.Add(Me.grpColland)
        Me.tpg_CAO.Controls.Add(Me.lbl_CodeBroepZorg)
        Me.tpg_CAO.Controls.Add(Me.txt_CodeBeroepZorg)
        Me.tpg_CAO.Controls.Add(Me.grpSchoonmaak)
        Me.tpg_CAO.Controls.Add(Me.grpBouw)
        Me.tpg_CAO.Location = New System.Drawing.Point(4, 22)
        Me.tpg_CAO.Name = "tpg_CAO"
        Me.tpg_CAO.Size = New System.Drawing.Size(727, 431)
        Me.tpg_CAO.TabIndex = 10
        Me.tpg_CAO.Text = "Cao"
        Me.tpg_CAO.UseVisualStyleBackColor = True
        '
        'lblCodeCaoAlg
        '
        Me.lblCodeCaoAlg.AutoSize = True
        Me.lblCodeCaoAlg.Location = New System.Drawing.Point(7, 21)
        Me.lblCodeCaoAlg.Name = "lblCodeCaoAlg"
        Me.lblCodeCaoAlg.Size = New System.Drawing.Size(57, 13)
        Me.lblCodeCaoAlg.TabIndex = 123
        Me.lblCodeCaoAlg.Text = "Code CAO"
        '
        'cmd_CAO
        '
        Me.cmd_CAO.Location = New System.Drawing.Point(511, 18)
        Me.cmd_CAO.Name = "cmd_CAO"
        Me.cmd_CAO.Size = New System.Drawing.Size(112, 21)
        Me.cmd_CAO.TabIndex = 122
        Me.cmd_CAO.Text = "Neem Cao van Wg."
        Me.cmd_CAO.UseVisualStyleBackColor = True
        '
        'cbo_Cao
        '
        Me.cbo_Cao.DropDownWidth = 650
        Me.cbo_Cao.FormattingEnabled = True
        Me.cbo_Cao.Location = New System.Drawing.Point(148, 18)
        Me.cbo_Cao.Name = "cbo_Cao"
        Me.cbo_Cao.Size = New System.Drawing.Size(357, 21)
        Me.cbo_Cao.TabIndex = 121
        '
        'grpUitzend
        '
        Me.grpUitzend.Controls.Add(Me.lbl_uitzendFaseFZ)
        Me.grpUitzend.Controls.Add(Me.cbo_UitzendFaseFZ)
        Me.grpUitzend.Controls.Add(Me.lblCaoInlener)
        Me.grpUitzend.Controls.Add(Me.cbo_CaoInlener)
        Me.grpUitzend.Location = New System.Drawing.Point(370, 308)
        Me.grpUitzend.Name = "grpUitzend"
        Me.grpUitzend.Size = New System.Drawing.Size(353, 81)
        Me.grpUitzend.TabIndex = 120
        Me.grpUitzend.TabStop = False
        Me.grpUitzend.Text = "Uitzend"
        '
        'lbl_uitzendFaseFZ
        '
        Me.lbl_uitzendFaseFZ.AutoSize = True
        Me.lbl_uitzendFaseFZ.Location = New System.Drawing.Point(6, 26)
        Me.lbl_uitzendFaseFZ.Name = "lbl_uitzendFaseFZ"
        Me.lbl_uitzendFaseFZ.Size = New System.Drawing.Size(116, 13)
        Me.lbl_uitzendFaseFZ.TabIndex = 120
        Me.lbl_uitzendFaseFZ.Text = "Code fase-indeling F&&Z"
        '
        'cbo_UitzendFaseFZ
        '
        Me.cbo_UitzendFaseFZ.DropDownWidth = 231
        Me.cbo_UitzendFaseFZ.FormattingEnabled = True
        Me.cbo_UitzendFaseFZ.Location = New System.Drawing.Point(154, 23)
        Me.cbo_UitzendFaseFZ.Name = "cbo_UitzendFaseFZ"
        Me.cbo_UitzendFaseFZ.Size = New System.Drawing.Size(184, 21)
        Me.cbo_UitzendFaseFZ.TabIndex = 118
        '
        'lblCaoInlener
        '
        Me.lblCaoInlener.AutoSize = True
        Me.lblCaoInlener.Location = New System.Drawing.Point(6, 53)
        Me.lblCaoInlener.Name = "lblCaoInlener"
        Me.lblCaoInlener.Size = New System.Drawing.Size(92, 13)
        Me.lblCaoInlener.TabIndex = 117
        Me.lblCaoInlener.Text = "Code CAO Inlener"
        '
        'cbo_CaoInlener
        '
        Me.cbo_CaoInlener.DropDownWidth = 650
        Me.cbo_CaoInlener.FormattingEnabled = True
        Me.cbo_CaoInlener.Location = New System.Drawing.Point(154, 50)
        Me.cbo_CaoInlener.Name = "cbo_CaoInlener"
        Me.cbo_CaoInlener.Size = New System.Drawing.Size(184, 21)
        Me.cbo_CaoInlener.TabIndex = 116
        '
        'lbl_BouwVerbijzonderingIkvCode
        '
        Me.lbl_BouwVerbijzonderingIkvCode.AutoSize = True
        Me.lbl_BouwVerbijzonderingIkvCode.Location = New System.Drawing.Point(7, 53)
        Me.lbl_BouwVerbijzonderingIkvCode.Name = "lbl_BouwVerbijzonderingIkvCode"
        Me.lbl_BouwVerbijzonderingIkvCode.Size = New System.Drawing.Size(123, 13)
        Me.lbl_BouwVerbijzonderingIkvCode.TabIndex = 93
        Me.lbl_BouwVerbijzonderingIkvCode.Text = "Code verbijzondering ikv"
        '
        'cbo_BouwVerbijzonderingIkvCode
        '
        Me.cbo_BouwVerbijzonderingIkvCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_BouwVerbijzonderingIkvCode.DropDownWidth = 231
        Me.cbo_BouwVerbijzonderingIkvCode.FormattingEnabled = True
        Me.cbo_BouwVerbijzonderingIkvCode.Location = New System.Drawing.Point(148, 47)
        Me.cbo_BouwVerbijzonderingIkvCode.Name = "cbo_BouwVerbijzonderingIkvCode"
        Me.cbo_BouwVerbijzonderingIkvCode.Size = New System.Drawing.Size(210, 21)
        Me.cbo_BouwVerbijzonderingIkvCode.TabIndex = 92
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.lgs_DetailHandelBeroepsCode)
        Me.grpDetail.Controls.Add(Me.lbl_DetailHandelBeroepsCode)
        Me.grpDetail.Controls.Add(Me.lbl_DetailHandelRelatieNummerPensioen)
        Me.grpDetail.Controls.Add(Me.txt_DetailHandelRelatieNummerPensioen)
        Me.grpDetail.Location = New System.Drawing.Point(10, 308)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(354, 81)
        Me.grpDetail.TabIndex = 91
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "Detailhandel"
        '
        'lgs_DetailHandelBeroepsCode
        '
        Me.lgs_DetailHandelBeroepsCode.AantalDecimalen = 0
        Me.lgs_DetailHandelBeroepsCode.AllowMinSign = False
        Me.lgs_DetailHandelBeroepsCode.AutoFill = False
        Me.lgs_DetailHandelBeroepsCode.Currency = False
        Me.lgs_DetailHandelBeroepsCode.Location = New System.Drawing.Point(200, 49)
        Me.lgs_DetailHandelBeroepsCode.MaxLength = 10
        Me.lgs_DetailHandelBeroepsCode.Name = "lgs_DetailHandelBeroepsCode"
        Me.lgs_DetailHandelBeroepsCode.Percentage = False
        Me.lgs_DetailHandelBeroepsCode.SelectAllOnFocus = True
        Me.lgs_DetailHandelBeroepsCode.Size = New System.Drawing.Size(141, 20)
        Me.lgs_DetailHandelBeroepsCode.TabIndex = 92
        Me.lgs_DetailHandelBeroepsCode.VerplichtNegatief = False
        '
        'lbl_DetailHandelBeroepsCode
        '
        Me.lbl_DetailHandelBeroepsCode.AutoSize = True
        Me.lbl_DetailHandelBeroepsCode.Location = New System.Drawing.Point(14, 53)
        Me.lbl_DetailHandelBeroepsCode.Name = "lbl_DetailHandelBeroepsCode"
        Me.lbl_DetailHandelBeroepsCode.Size = New System.Drawing.Size(68, 13)
        Me.lbl_DetailHandelBeroepsCode.TabIndex = 91
        Me.lbl_DetailHandelBeroepsCode.Text = "Code beroep"
        '
        'lbl_DetailHandelRelatieNummerPensioen
        '
        Me.lbl_DetailHandelRelatieNummerPensioen.AutoSize = True
        Me.lbl_DetailHandelRelatieNummerPensioen.Location = New System.Drawing.Point(15, 26)
        Me.lbl_DetailHandelRelatieNummerPensioen.Name = "lbl_DetailHandelRelatieNummerPensioen"
        Me.lbl_DetailHandelRelatieNummerPensioen.Size = New System.Drawing.Size(95, 13)
        Me.lbl_DetailHandelRelatieNummerPensioen.TabIndex = 82
        Me.lbl_DetailHandelRelatieNummerPensioen.Text = "Relatienr pensioen"
        '
        'txt_DetailHandelRelatieNummerPensioen
        '
        Me.txt_DetailHandelRelatieNummerPensioen.Location = New System.Drawing.Point(200, 23)
        Me.txt_DetailHandelRelatieNummerPensioen.Name = "txt_DetailHandelRelatieNummerPensioen"
        Me.txt_DetailHandelRelatieNummerPensioen.Size = New System.Drawing.Size(141, 20)
        Me.txt_DetailHandelRelatieNummerPensioen.TabIndex = 81
        '
        'grpColland
        '
        Me.grpColland.Controls.Add(Me.lbl_AgrarischCodeColland)
        Me.grpColland.Controls.Add(Me.cbo_AgrarischCodeColland)
        Me.grpColland.Controls.Add(Me.lbl_AgrarischCaoCode)
        Me.grpColland.Controls.Add(Me.cbo_AgrarischCaoCode)
        Me.grpColland.Location = New System.Drawing.Point(370, 214)
        Me.grpColland.Name = "grpColland"
        Me.grpColland.Size = New System.Drawing.Size(354, 88)
        Me.grpColland.TabIndex = 88
        Me.grpColland.TabStop = False
        Me.grpColland.Text = "Colland"
        '
        'lbl_AgrarischCodeColland
        '
        Me.lbl_AgrarischCodeColland.AutoSize = True
        Me.lbl_AgrarischCodeColland.Location = New System.Drawing.Point(15, 52)
        Me.lbl_AgrarischCodeColland.Name = "lbl_AgrarischCodeColland"
        Me.lbl_AgrarischCodeColland.Size = New System.Drawing.Size(56, 13)
        Me.lbl_AgrarischCodeColland.TabIndex = 97
        Me.lbl_AgrarischCodeColland.Text = "Code OLP"
        '
        'cbo_AgrarischCodeColland
        '
        Me.cbo_AgrarischCodeColland.DropDownWidth = 231
        Me.cbo_AgrarischCodeColland.FormattingEnabled = True
        Me.cbo_AgrarischCodeColland.Location = New System.Drawing.Point(102, 49)
        Me.cbo_AgrarischCodeColland.Name = "cbo_AgrarischCodeColland"
        Me.cbo_AgrarischCodeColland.Size = New System.Drawing.Size(239, 21)
        Me.cbo_AgrarischCodeColland.TabIndex = 95
        '
        'lbl_AgrarischCaoCode
        '
        Me.lbl_AgrarischCaoCode.AutoSize = True
        Me.lbl_AgrarischCaoCode.Location = New System.Drawing.Point(15, 25)
        Me.lbl_AgrarischCaoCode.Name = "lbl_AgrarischCaoCode"
        Me.lbl_AgrarischCaoCode.Size = New System.Drawing.Size(57, 13)
        Me.lbl_AgrarischCaoCode.TabIndex = 96
        Me.lbl_AgrarischCaoCode.Text = "Code CAO"
        '
        'cbo_AgrarischCaoCode
        '
        Me.cbo_AgrarischCaoCode.DropDownWidth = 231
        Me.cbo_AgrarischCaoCode.FormattingEnabled = True
        Me.cbo_AgrarischCaoCode.Location = New System.Drawing.Point(102, 22)
        Me.cbo_AgrarischCaoCode.Name = "cbo_AgrarischCaoCode"
        Me.cbo_AgrarischCaoCode.Size = New System.Drawing.Size(239, 21)
        Me.cbo_AgrarischCaoCode.TabIndex = 94
        '
        'lbl_CodeBroepZorg
        '
        Me.lbl_CodeBroepZorg.AutoSize = True
        Me.lbl_CodeBroepZorg.Location = New System.Drawing.Point(493, 9)
        Me.lbl_CodeBroepZorg.Name = "lbl_CodeBroepZorg"
        Me.lbl_CodeBroepZorg.Size = New System.Drawing.Size(130, 13)
        Me.lbl_CodeBroepZorg.TabIndex = 87
        Me.lbl_CodeBroepZorg.Text = "Code Beroep Zorg/Detam"
        Me.lbl_CodeBroepZorg.Visible = False
        '
        'txt_CodeBeroepZorg
        '
        Me.txt_CodeBeroepZorg.Location = New System.Drawing.Point(578, 3)
        Me.txt_CodeBeroepZorg.Name = "txt_CodeBeroepZorg"
        Me.txt_CodeBeroepZorg.Size = New System.Drawing.Size(145, 20)
        Me.txt_CodeBeroepZorg.TabIndex = 86
        Me.txt_CodeBeroepZorg.Visible = False
        '
        'grpSchoonmaak
        '
        Me.grpSchoonmaak.Controls.Add(Me.lbl_SchoonmaakOlpCode)
        Me.grpSchoonmaak.Controls.Add(Me.cbo_SchoonmaakOlpCode)
        Me.grpSchoonmaak.Controls.Add(Me.lgs_SchoonmaakBeroepsCode)
        Me.grpSchoonmaak.Controls.Add(Me.lbl_SchoonmaakBeroepsCode)
        Me.grpSchoonmaak.Controls.Add(Me.lbl_SchoonmaakCao)
        Me.grpSchoonmaak.Controls.Add(Me.cbo_SchoonmaakCao)
        Me.grpSchoonmaak.Controls.Add(Me.lbl_RenlavioNrSchoonmaak)
        Me.grpSchoonmaak.Controls.Add(Me.txt_RenlavioNrSchoonmaak)
        Me.grpSchoonmaak.Location = New System.Drawing.Point(370, 77)
        Me.grpSchoonmaak.Name = "grpSchoonmaak"
        Me.grpSchoonmaak.Size = New System.Drawing.Size(354, 131)
        Me.grpSchoonmaak.TabIndex = 85
        Me.grpSchoonmaak.TabStop = False
        Me.grpSchoonmaak.Text = "Schoonmaak"
        '
        'lbl_SchoonmaakOlpCode
        '
        Me.lbl_SchoonmaakOlpCode.AutoSize = True
        Me.lbl_SchoonmaakOlpCode.Location = New System.Drawing.Point(15, 50)
        Me.lbl_SchoonmaakOlpCode.Name = "lbl_SchoonmaakOlpCode"
        Me.lbl_SchoonmaakOlpCode.Size = New System.Drawing.Size(56, 13)
        Me.lbl_SchoonmaakOlpCode.TabIndex = 91
        Me.lbl_SchoonmaakOlpCode.Text = "Code OLP"
        '
        'cbo_SchoonmaakOlpCode
        '
        Me.cbo_SchoonmaakOlpCode.DropDownWidth = 231
        Me.cbo_SchoonmaakOlpCode.FormattingEnabled = True
        Me.cbo_SchoonmaakOlpCode.Location = New System.Drawing.Point(102, 47)
        Me.cbo_SchoonmaakOlpCode.Name = "cbo_SchoonmaakOlpCode"
        Me.cbo_SchoonmaakOlpCode.Size = New System.Drawing.Size(239, 21)
        Me.cbo_SchoonmaakOlpCode.TabIndex = 90
        '
        'lgs_SchoonmaakBeroepsCode
        '
        Me.lgs_SchoonmaakBeroepsCode.AantalDecimalen = 0
        Me.lgs_SchoonmaakBeroepsCode.AllowMinSign = False
        Me.lgs_SchoonmaakBeroepsCode.AutoFill = False
        Me.lgs_SchoonmaakBeroepsCode.Currency = False
        Me.lgs_SchoonmaakBeroepsCode.Location = New System.Drawing.Point(270, 101)
        Me.lgs_SchoonmaakBeroepsCode.MaxLength = 10
        Me.lgs_SchoonmaakBeroepsCode.Name = "lgs_SchoonmaakBeroepsCode"
        Me.lgs_SchoonmaakBeroepsCode.Percentage = False
        Me.lgs_SchoonmaakBeroepsCode.SelectAllOnFocus = True
        Me.lgs_SchoonmaakBeroepsCode.Size = New System.Drawing.Size(71, 20)
        Me.lgs_SchoonmaakBeroepsCode.TabIndex = 88
        Me.lgs_SchoonmaakBeroepsCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_SchoonmaakBeroepsCode.VerplichtNegatief = False
        '
        'lbl_SchoonmaakBeroepsCode
        '
        Me.lbl_SchoonmaakBeroepsCode.AutoSize = True
        Me.lbl_SchoonmaakBeroepsCode.Location = New System.Drawing.Point(15, 104)
        Me.lbl_SchoonmaakBeroepsCode.Name = "lbl_SchoonmaakBeroepsCode"
        Me.lbl_SchoonmaakBeroepsCode.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SchoonmaakBeroepsCode.TabIndex = 89
        Me.lbl_SchoonmaakBeroepsCode.Text = "Code beroep"
        '
        'lbl_SchoonmaakCao
        '
        Me.lbl_SchoonmaakCao.AutoSize = True
        Me.lbl_SchoonmaakCao.Location = New System.Drawing.Point(15, 77)
        Me.lbl_SchoonmaakCao.Name = "lbl_SchoonmaakCao"
        Me.lbl_SchoonmaakCao.Size = New System.Drawing.Size(57, 13)
        Me.lbl_SchoonmaakCao.TabIndex = 87
        Me.lbl_SchoonmaakCao.Text = "Code CAO"
        '
        'cbo_SchoonmaakCao
        '
        Me.cbo_SchoonmaakCao.DropDownWidth = 231
        Me.cbo_SchoonmaakCao.FormattingEnabled = True
        Me.cbo_SchoonmaakCao.Location = New System.Drawing.Point(102, 74)
        Me.cbo_SchoonmaakCao.Name = "cbo_SchoonmaakCao"
        Me.cbo_SchoonmaakCao.Size = New System.Drawing.Size(239, 21)
        Me.cbo_SchoonmaakCao.TabIndex = 86
        '
        'lbl_RenlavioNrSchoonmaak
        '
        Me.lbl_RenlavioNrSchoonmaak.AutoSize = True
        Me.lbl_RenlavioNrSchoonmaak.Location = New System.Drawing.Point(15, 24)
        Me.lbl_RenlavioNrSchoonmaak.Name = "lbl_RenlavioNrSchoonmaak"
        Me.lbl_RenlavioNrSchoonmaak.Size = New System.Drawing.Size(91, 13)
        Me.lbl_RenlavioNrSchoonmaak.TabIndex = 85
        Me.lbl_RenlavioNrSchoonmaak.Text = "Registratienr RENLAVIO"
        '
        'txt_RenlavioNrSchoonmaak
        '
        Me.txt_RenlavioNrSchoonmaak.Location = New System.Drawing.Point(196, 21)
        Me.txt_RenlavioNrSchoonmaak.Name = "txt_RenlavioNrSchoonmaak"
        Me.txt_RenlavioNrSchoonmaak.Size = New System.Drawing.Size(145, 20)
        Me.txt_RenlavioNrSchoonmaak.TabIndex = 84
        '
        'grpBouw
        '
        Me.grpBouw.Controls.Add(Me.lbl_RenlavioRelatieNr)
        Me.grpBouw.Controls.Add(Me.txt_RenlavioRelatienr)
        Me.grpBouw.Controls.Add(Me.lbl_BouwSoortLoon)
        Me.grpBouw.Controls.Add(Me.cbo_BouwSoortLoon)
        Me.grpBouw.Controls.Add(Me.lbl_BouwIndividueleVrijstelling)
        Me.grpBouw.Controls.Add(Me.cbo_BouwIndividueleVrijstelling)
        Me.grpBouw.Controls.Add(Me.lbl_BouwGemoedsbezwaarde)
        Me.grpBouw.Controls.Add(Me.cbo_BouwGemoedsBezwaarde)
        Me.grpBouw.Controls.Add(Me.lbl_BouwBeroepsCode)
        Me.grpBouw.Controls.Add(Me.lgs_BouwBeroepsCode)
        Me.grpBouw.Controls.Add(Me.lbl_BouwCaoCode)
        Me.grpBouw.Controls.Add(Me.cbo_BouwCao)
        Me.grpBouw.Location = New System.Drawing.Point(10, 112)
        Me.grpBouw.Name = "grpBouw"
        Me.grpBouw.Size = New System.Drawing.Size(354, 190)
        Me.grpBouw.TabIndex = 79
        Me.grpBouw.TabStop = False
        Me.grpBouw.Text = "Bouw"
        '
        'lbl_RenlavioRelatieNr
        '
        Me.lbl_RenlavioRelatieNr.AutoSize = True
        Me.lbl_RenlavioRelatieNr.Location = New System.Drawing.Point(10, 24)
        Me.lbl_RenlavioRelatieNr.Name = "lbl_RenlavioRelatieNr"
        Me.lbl_RenlavioRelatieNr.Size = New System.Drawing.Size(91, 13)
    End Sub

End Class
