' Moves a print layout's settings, held as strings in the SV array, onto this options form's
' controls, and copies the same SV values into the shared LO table under the active layout's
' block. SVToScherm reads fixed SV positions into text boxes, check boxes, colour buttons and the
' lgs_ controls. LayoutToLO writes SV positions 1 to 200 into a 200-entry block of LO, and
' SetToolTips attaches help texts. All three methods reset fase and ErBnaam first. On any
' exception each stores its module name in ErModule and calls ErPres, so a failure skips the rest
' of that method instead of propagating.
Imports SelnoDor.GeneralFunctions
Partial Public Class frm_LayoutOptions
    Inherits Form

    ''' <summary>
    ''' Fills every layout control from SV in groups, and fase is given a new value before each
    ''' group. One Try covers the whole body, so a bad value in one group leaves all later groups
    ''' unfilled, and fase then holds the group that was in progress.
    ''' </summary>
    Private Sub SVToScherm()
        Try
            fase = 0
            ErBnaam = ""
            txt_Naam.Text = SV(192)
            txt_Omschrijving.Text = SV(193)
            txt_ExtraInfo.Text = SV(194)

            fase = 10
            ' Flags are stored as numbers: after ConvertToInt32, Convert.ToBoolean checks the box
            ' for any non-zero result, so 1 checks and 0 clears.
            chk_LogoAfdrukken.Checked = Convert.ToBoolean(ConvertToInt32(SV(180)))
            ' The logo slots are not in left/top order: left is SV(182), top SV(181), width
            ' SV(184) and the file name SV(183).
            lgs_LogoLeft.AddValue(SV(182))
            lgs_LogoTop.AddValue(SV(181))
            lgs_LogoBreed.AddValue(SV(184))
            txt_LogoBestandsNaam.Text = SV(183)
            fase = 20
            chk_KaderPrinten.Checked = Convert.ToBoolean(ConvertToInt32(SV(1)))
            lgs_KaderLeft.AddValue(SV(5))
            lgs_KaderRight.AddValue(SV(6))
            lgs_KaderTop.AddValue(SV(7))
            lgs_KaderBottom.AddValue(SV(8))
            ' Colours are stored as OLE colour integers, and ColorTranslator.FromOle turns them
            ' back into a Color shown as the button's background.
            cmd_KaderLijnKleur.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(4)))
            fase = 30
            ' Unlike the numeric flags, this one is a text marker: the box is checked only when
            ' SV(9) equals "LOPAC", and any other value, including empty, leaves it clear.
            chk_GeenKoppen.Checked = If(SV(9) = "LOPAC", True, False)
            fase = 40
            chk_LicentieHouderPrint.Checked = Convert.ToBoolean(ConvertToInt32(SV(18)))
            chk_SelnoDorPrint.Checked = Convert.ToBoolean(ConvertToInt32(SV(19)))
            lgs_PositieLicentieHouder.AddValue(SV(10))
            txt_LicFontName.Text = SV(11)
            txt_LicFontSize.Text = SV(12)
            chk_LicFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(15)))
            chk_LicFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(16)))
            cmd_LicFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(13)))
            ' SV(23) holds a one-based choice while SelectedIndex is zero-based, hence the -1. A
            ' stored 3 selects index 2, and a stored 0 gives -1, which means no selection.
            lst_Weergave.SelectedIndex = ConvertToInt32(SV(23)) - 1
            lgs_PositieSelnodor.AddValue(SV(20))
            fase = 50
            ' The werkgever and werknemer blocks share one layout starting at a base of 30 or 50:
            ' left, top and line spacing at base+0 to +2, then font name and size at +3 and +4,
            ' colour at +5, and bold and italic at +6 and +7. A frame block follows at base+10,
            ' with the flag at +10, the four edges at +12 to +15 and the back and line colours at
            ' +16 and +17.
            lgs_WerkgeverPosLeft.AddValue(SV(30))
            lgs_WerkgeverPosTop.AddValue(SV(31))
            lgs_WerkgeverRegelafstand.AddValue(SV(32))
            txt_WerkgeverFontName.Text = SV(33)
            txt_WerkgeverFontSize.Text = SV(34)
            chk_WerkgeverFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(36)))
            chk_WerkgeverFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(37)))
            cmd_WerkgeverFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(35)))
            fase = 60
            chk_WerkgeverKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(40)))
            lgs_WerkgeverKaderPosLeft.AddValue(SV(42))
            lgs_WerkgeverKaderPosTop.AddValue(SV(43))
            lgs_WerkgeverKaderPosRight.AddValue(SV(44))
            lgs_WerkgeverKaderPosBottom.AddValue(SV(45))
            cmd_WerkgeverKaderBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(46)))
            cmd_WerkgeverKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(47)))
            fase = 70
            lgs_WerknemerPosLeft.AddValue(SV(50))
            lgs_WerknemerPosTop.AddValue(SV(51))
            lgs_WerknemerRegelAfstand.AddValue(SV(52))
            txt_WerknemerFontName.Text = SV(53)
            txt_WerknemerFontSize.Text = SV(54)
            chk_WerknemerFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(56)))
            chk_WerknemerFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(57)))
            cmd_WerknemerFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(55)))
            fase = 80
            chk_WerknemerKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(60)))
            lgs_WerknemerKaderPosLeft.AddValue(SV(62))
            lgs_WerknemerKaderPosTop.AddValue(SV(63))
            lgs_WerknemerKaderPosRight.AddValue(SV(64))
            lgs_WerknemerKaderPosBottom.AddValue(SV(65))
            cmd_WerknemerkaderBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(66)))
            cmd_WerknemerKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(67)))
            fase = 90
            lgs_BasisPosLeft.AddValue(SV(70))
            lgs_BasisPosTop.AddValue(SV(71))
            ' Each table section from here on (basis, cumulative, bruto/netto, reservering,
            ' snipvak) stores a header row and then a data row as eight consecutive slots. These
            ' are font name, size, font colour, back colour, bold, italic, frame flag and frame
            ' line colour, so basis uses 72 to 79 and 80 to 87.
            txt_KopRegelFontName.Text = SV(72)
            txt_KopRegelFontSize.Text = SV(73)
            cmd_KopRegelFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(74)))
            cmd_KopRegelKaderBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(75)))
            chk_KopRegelFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(76)))
            chk_KopRegelFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(77)))
            chk_KopregelKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(78)))
            cmd_KopRegelKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(79)))
            fase = 100
            txt_BasisFontName.Text = SV(80)
            txt_BasisFontSize.Text = SV(81)
            cmd_BasisFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(82)))
            cmd_BasisKaderBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(83)))
            chk_BasisFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(84)))
            chk_BasisFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(85)))
            chk_BasisKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(86)))
            cmd_BasisKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(87)))
            lgs_BasisKolom1Breedte.AddValue(SV(88))
            lgs_BasisKolom2Breedte.AddValue(SV(89))
            fase = 110
            lgs_CumKolom1Breedte.AddValue(SV(90))
            lgs_CumKolom2Breedte.AddValue(SV(91))
            txt_CumKopregelFontName.Text = SV(92)
            txt_CumKopregelFontSize.Text = SV(93)
            cmd_CumKopregelFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(94)))
            cmd_CumKopregelBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(95)))
            chk_CumKopregelFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(96)))
            chk_CumKopregelFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(97)))
            chk_CumKopregelKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(98)))
            cmd_CumKopregelKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(99)))
            fase = 120
            txt_CumGegevensFontName.Text = SV(100)
            txt_CumGegevensFontSize.Text = SV(101)
            cmd_CumGegevensFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(102)))
            cmd_CumGegevensBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(103)))
            chk_CumGegevensFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(104)))
            chk_CumGegevensFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(105)))
            chk_CumGegevensKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(106)))
            cmd_CumGegevensKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(107)))
            chk_CumEvenlangBasis.Checked = Convert.ToBoolean(ConvertToInt32(SV(108)))
            chk_CumDirectOnderBasis.Checked = Convert.ToBoolean(ConvertToInt32(SV(109)))
            fase = 130
            lgs_BrutoNettoPosLeft.AddValue(SV(110))
            lgs_BrutoNettoPosTop.AddValue(SV(111))
            txt_BrutoNettoKopregelFontName.Text = SV(112)
            txt_BrutoNettoKopregelFontSize.Text = SV(113)
            cmd_BrutoNettoKopregelFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(114)))
            cmd_BrutoNettoKopregelBackcolor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(115)))
            chk_BrutoNettoKopregelFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(116)))
            chk_BrutoNettoKopregelFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(117)))
            chk_BrutoNettoKopregelKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(118)))
            cmd_BrutoNettoKopregelKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(119)))
            fase = 140
            txt_BrutoNettoGegevensFontName.Text = SV(120)
            txt_BrutoNettoGegevensFontSize.Text = SV(121)
            cmd_BrutoNettoGegevensFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(122)))
            cmd_BrutoNettoGegevensBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(123)))
            chk_BrutoNettoGegevensFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(124)))
            chk_BrutoNettoGegevensFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(125)))
            chk_BrutoNettoGegevensKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(126)))
            cmd_BrutoNettoGegevensKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(127)))
            cmd_BrutoNettoGegevensRightColumnColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(128)))
            fase = 150
            lgs_ReserveringPosLeft.AddValue(SV(140))
            lgs_ReserveringPosTop.AddValue(SV(141))
            txt_ReserveringKopregelFontName.Text = SV(142)
            txt_ReserveringKopregelFontSize.Text = SV(143)
            cmd_ReserveringKopregelFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(144)))
            cmd_ReserveringKopregelBackcolor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(145)))
            chk_ReserveringKopregelFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(146)))
            chk_ReserveringKopregelFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(147)))
            chk_ReserveringKopregelKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(148)))
            cmd_ReserveringKopregelKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(149)))
            fase = 160
            txt_ReserveringGegevensFontName.Text = SV(150)
            txt_ReserveringGegevensFontSize.Text = SV(151)
            cmd_ReserveringGegevensFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(152)))
            cmd_ReserveringGegevensBackcolor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(153)))
            chk_ReserveringGegevensFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(154)))
            chk_ReserveringGegevensFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(155)))
            chk_ReserveringGegevensKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(156)))
            cmd_ReserveringGegevensKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(157)))
            fase = 170
            ' This snipvak flag sits at SV(179), outside the 160 to 177 range used by the rest of
            ' the snipvak section.
            chk_SnipVakOnderReserveringen.Checked = Convert.ToBoolean(ConvertToInt32(SV(179)))
            lgs_SnipVakPosLeft.AddValue(SV(160))
            lgs_SnipVakPosTop.AddValue(SV(161))
            txt_SnipVakKopregelFontName.Text = SV(162)
            txt_SnipVakKopregelFontSize.Text = SV(163)
            cmd_SnipVakKopregelFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(164)))
            cmd_SnipVakKopregelBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(165)))
            chk_SnipVakKopregelFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(166)))
            chk_SnipVakKopregelFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(167)))
            chk_SnipVakKopregelKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(168)))
            cmd_SnipVakKopregelKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(169)))
            fase = 180
            txt_SnipVakGegevensFontName.Text = SV(170)
            txt_SnipVakGegevensFontSize.Text = SV(171)
            cmd_SnipVakGegevensFontColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(172)))
            cmd_SnipVakGegevensBackColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(173)))
            chk_SnipVakGegevensFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(174)))
            chk_SnipVakGegevensFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(175)))
            chk_SnipVakGegevensKader.Checked = Convert.ToBoolean(ConvertToInt32(SV(176)))
            cmd_SnipVakGegevensKaderLineColor.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(177)))
            ' fase jumps from 180 to 320 here, so an exception in the message settings leaves fase
            ' at 320.
            fase = 320
            txt_BoodschapFontName.Text = SV(185)
            txt_BoodschapFontSize.Text = SV(186)
            chk_BoodschapFontBold.Checked = Convert.ToBoolean(ConvertToInt32(SV(189)))
            chk_BoodschapFontItalic.Checked = Convert.ToBoolean(ConvertToInt32(SV(190)))
            cmd_BoodschapLetterKleur.BackColor = ColorTranslator.FromOle(ConvertToInt32(SV(187)))
            ' A left position that is empty, blank or exactly "0" is replaced by 24. Only the
            ' untrimmed string is compared with "0", so a value such as " 0" is passed through
            ' unchanged.
            If SV(188).Trim.Length = 0 Or SV(188) = "0" Then
                lgs_BoodschapPageLeft.AddValue("24")
            Else
                lgs_BoodschapPageLeft.AddValue(SV(188))
            End If
            ' The top position falls back to 265 in the same way. Its value comes from SV(178),
            ' which is separate from the message slots 185 to 190.
            If SV(178).Trim.Length = 0 Or SV(178) = "0" Then
                lgs_BoodschapPageTop.AddValue("265")
            Else
                lgs_BoodschapPageTop.AddValue(SV(178))
            End If

        Catch ex As Exception
            ' The method is identified only by setting ErModule before the argument-less ErPres
            ' call, and the exception object ex is not passed on.
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SVToScherm"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the current SV values into the LO table for the selected layout, where each layout
    ''' owns the 200 entries from Ij * 200 + 1 to Ij * 200 + 200.
    ''' </summary>
    Private Sub LayoutToLO()
        Try
            fase = 0
            ErBnaam = ""
            Dim Ix As Integer
            Dim Ij As Integer
            ' When instellingen.multiUser equals "199959" the layout number comes from gebruiker,
            ' otherwise from instellingen. Either way the number is one-based, so layout 1 maps to
            ' Ij = 0, and a layOutCode of 0 would give Ij = -1 and negative indexes.
            If instellingen.multiUser = "199959" Then
                Ij = gebruiker.layOutCode - 1
            Else
                Ij = instellingen.layOutCode - 1
            End If
            ' SV(1) to SV(190) shift up ten places into block offsets 11 to 200. With layOutCode
            ' 2, Ij is 1, so SV(1) lands in LO(211) and SV(190) in LO(400).
            For Ix = 1 To 190
                LO(Ij * 200 + Ix + 10) = SV(Ix)
            Next

            ' SV(191) to SV(200) fill the first ten offsets of the block. The name, description
            ' and extra info that SVToScherm reads from SV(192) to SV(194) therefore land at
            ' LO(202) to LO(204) for layout 2. SV(0) and LO(Ij * 200) are never written.
            For Ix = 1 To 10
                LO(Ij * 200 + Ix) = SV(190 + Ix)
            Next
        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-LayoutToLO"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Attaches Dutch help texts to the logo file name, the two position selectors and the three
    ''' font buttons. The position tips ask for a digit from 1 to 6.
    ''' </summary>
    Private Sub SetToolTips()
        Try
            fase = 0
            ErBnaam = ""
            tlt_ToolTipTeksten.SetToolTip(txt_LogoBestandsNaam, "Het bestand moet staan in de map waarin SelnoDor is geinstalleerd. Standaard C:\SALARIS\SELNODOR20??")
            tlt_ToolTipTeksten.SetToolTip(lgs_PositieLicentieHouder, "Aanduiding dmv cijfer 1-6 zie rechts")
            tlt_ToolTipTeksten.SetToolTip(lgs_PositieSelnodor, "Aanduiding dmv cijfer 1-6 zie rechts")
            tlt_ToolTipTeksten.SetToolTip(cmd_WerkgeverFont, "Klik hier om lettertype te wijzigen.")
            tlt_ToolTipTeksten.SetToolTip(cmd_WerknemerFont, "Klik hier om lettertype te wijzigen.")
            tlt_ToolTipTeksten.SetToolTip(cmd_BoodschapSetFont, "Klik hier om lettertype te wijzigen.")

        Catch ex As Exception
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SetToolTips"
            ErPres()
        End Try


    End Sub


End Class
